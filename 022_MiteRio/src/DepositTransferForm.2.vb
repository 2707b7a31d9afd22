' Code-behind for a deposit transfer screen that works in two modes held in m_Mode: Joken, where a
' slip number is chosen, and Kekka, where the chosen slip's rows are edited in spd1_Main. Load
' checks the numbering method and the transfer slip type, restores the saved window geometry from
' the ini file, and then enters Joken mode, or InitErr mode on any failure. A slip number is set
' either by typing it, which txtDenNo_Validating looks up, or through the FK03Nyk reference
' dialog. Either way the header labels and m_Target.DATA_NO are filled before SubMode_Kekka is
' called. The grid handlers refill or copy amounts record by record, stepping by m_SpdInfo.DanSuu
' sheet rows, and call RefreshTotal afterwards. Closing asks for confirmation while edits are
' possible, then logs and saves the window geometry.
Option Explicit On

Imports FarPoint.Win.Spread
Imports SpdComm2

Imports CtlDef
Imports FK01
Imports FKDef

Partial Public Class DepositTransferForm
    Inherits FRM_COM01_001

    '画面共通処理用定数定義
    Private m_curRow As Integer = -1
    ''' <summary>
    ''' Together with m_curRow, this holds the grid cell passed to ShowSetumei when an in-grid
    ''' editor gets focus; -1 stands for no cell.
    ''' </summary>
    Private m_curCol As Integer = -1
    Private m_SpdMouseDownFlg As Boolean = False



    ''' <summary>
    ''' Visual Basic only allows RaiseEvent inside the declaring class, so this public wrapper lets
    ''' other code fire AfterBgwKousin with this form as the argument.
    ''' </summary>
    Public Sub RaiseEvent_AfterBgwKousin()

        RaiseEvent AfterBgwKousin(Me)

    End Sub

    ''' <summary>
    ''' This is the same wrapper for AfterBgwKick, which also passes this form.
    ''' </summary>
    Public Sub RaiseEvent_AfterBgwKick()

        RaiseEvent AfterBgwKick(Me)

    End Sub

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        MyBase.New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strMsg As String = ""

        ' Every step reports failure through strMsg, and a Return inside Try still runs Finally,
        ' so a message from SpdMakeNamedStyle or SetSpdInfo is shown and the dialog result becomes
        ' Abort.
        Try

            ' The window caption is copied from the title label, and the help label starts out
            ' empty.
            Me.Text = Me.lblFrmTitle.Text
            Me.lblSetumei.Text = ""

            '旧コントロール用プロパティセット
            SetNrmCtlProperty()

            'スプレッドスタイル宣言
            If SpdMakeNamedStyle(strMsg) <> 0 Then Return

            'スプレッドイベント宣言・列インデックス設定
            If SetSpdInfo(strMsg) <> 0 Then Return


            ' All three data access objects share the FK01.gcnnMain connection, and they are only
            ' created when both spread setup calls return 0.
            m_clsNyk = New ReceiptDataAccess(FK01.gcnnMain)
            m_clsToksk = New CLS_M32_Toksk(FK01.gcnnMain)
            m_clsKaisyu = New CLS_M23_Kaisyu(FK01.gcnnMain)

        Catch ex As Exception
            ' GetFrame(0) of a fresh StackTrace is the current method, so the message names this
            ' method and its class, not the place where the exception was thrown.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "入金振替処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    Private Sub FRM_M21_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' Every step below exits on failure, and Finally then picks the starting mode from bInitOK
        ' and shows any message.
        Dim ret As Integer = 0
        Dim strMsg As String = ""
        Dim strTmp As String = ""
        Dim bInitOK As Boolean = False              '画面初期化成功フラグ


        Try
            'ステータスバーに現在の処理モード名を表示
            ret = FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg)
            ' Only a negative return counts as failure here, whereas the later calls stop on any
            ' nonzero value.
            If ret < 0 Then Exit Sub

            'フォームのショートカットキー対応ボタン設定
            ret = SetShortcutsAll(strMsg)
            If ret <> 0 Then Exit Sub

            '採番
            Dim enmSaiban As genmSaibanHou = genmSaibanHou.EikyuRenban
            Dim bLogWrite As Boolean = False
            Dim strShoriKbn As String = "6"
            ' The invariant culture keeps the yyyyMMdd string on the Gregorian calendar with ASCII
            ' digits, whatever the user's regional settings are.
            Dim strDenYmd As String = Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            Dim nRetu As Integer = 0
            Dim nKoza As Integer = 0
            Dim nCnt As Integer = 0
            Dim ndLevel As Integer = 0

            ' The check below reads enmSaiban after this call, so the mode that comes back decides
            ' whether the form can continue.
            ret = FK01_GetSaiban(bLogWrite, strShoriKbn, strDenYmd, enmSaiban, nRetu, nKoza, strMsg, nCnt, ndLevel)
            If ret <> 0 Then Exit Sub

            ' With strMsg set and bInitOK still False, Finally switches to InitErr and shows this
            ' message.
            If enmSaiban = genmSaibanHou.Nyuryoku Then
                strMsg = "入金伝票の採番方法が「手入力」のため、処理できません"
                Exit Sub
            End If


            Dim strDenkuShoriKbn As String = "6"                'FK07の処理区分
            ' The list is filtered to DENKU_CD '660' and stored in m_DenkuNyk_KakeFuri. A return
            ' of 15 is replaced by a message about missing slip type data, while any other nonzero
            ' code keeps the callee's strMsg.
            ret = FK07.FK07_SetDenkuLst(strDenkuShoriKbn, m_DenkuNyk_KakeFuri, Nothing, strMsg, 1, "DENKU_CD = '660'", False) '売掛金振替（有無：無
            If ret <> 0 Then
                If ret = 15 Then
                    strMsg = "システムエラーです。売掛金振替の入金伝区がありません。" & vbCrLf &
                        "（伝区マスタのデータが不足しています。）"
                End If
                Exit Sub
            End If


            ' Load hides the body group and never shows it again itself.
            BodyGroup.Visible = False

            'ｽﾌﾟﾚｯﾄﾞを標準化
            ret = SpdInitialize(strMsg)
            If ret <> 0 Then Exit Sub


            '画面の前回サイズ／位置復元
            ret = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strTmp)
            ' The saved value is the integer form of FormWindowState. If it is 1 (minimized),
            ' nothing is restored. If it is 2, only maximize is restored. Any other number
            ' restores the four bounds one by one, each only when it is numeric; for example, a
            ' saved 0 with GamenLeft 120 and a non-numeric GamenTop sets Left to 120 and keeps the
            ' designer Top.
            If ret = 0 AndAlso IsNumeric(strTmp) Then
                Select Case CInt(strTmp)
                    Case 1
                    Case 2
                        Me.WindowState = FormWindowState.Maximized
                    Case Else
                        ret = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strTmp)
                        If ret = 0 AndAlso IsNumeric(strTmp) Then Me.Left = CInt(strTmp)
                        ret = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strTmp)
                        If ret = 0 AndAlso IsNumeric(strTmp) Then Me.Top = CInt(strTmp)
                        ret = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strTmp)
                        If ret = 0 AndAlso IsNumeric(strTmp) Then Me.Width = CInt(strTmp)
                        ret = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strTmp)
                        If ret = 0 AndAlso IsNumeric(strTmp) Then Me.Height = CInt(strTmp)
                End Select
            End If

            'セキュリティ情報取得
            ret = FK01.FK01_GetKengen(C_SEQSUI_PGID, FK01.gstrInpMan, m_nKyokaKbn_SeqSui, strMsg)
            If ret <> 0 Then Exit Sub

            ' The header starts blank, so a slip has to be picked before Kekka mode.
            m_Target.Initialize()
            Me.txtDenNo.Text = ""
            lblTokskCd.Text = ""
            lblTokskNm.Text = ""
            lblNyukinGrpKbn.Text = ""
            lblDenYmd.Text = ""
            lblDenSimeYmd.Text = ""
            lblKin.Text = ""

            m_Toksk.Initialize(False)

            ' This is reached only when every step above returned success.
            bInitOK = True

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name

        Finally
            ' Show is called before the message box, so the message appears over the visible form
            ' rather than before it is displayed.
            If bInitOK = False Then
                SubChangeMode(MyMode.InitErr)
            Else
                Call SubChangeMode(MyMode.Joken)
            End If
            If strMsg <> "" Then
                Me.Show()
                MessageBox.Show(strMsg, "入金振替処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    Private Sub FRM_D06_001_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.EnabledChanged
        ' Any code that disables the form gets a wait cursor and the progress animation
        ' automatically, and re-enabling the form stops both.
        If Me.Enabled = False Then
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        Else
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        End If
    End Sub


    Private Sub FRM_D06_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Confirmation is asked only in Kekka mode while btnF5 is enabled. Answering No cancels
        ' the close and returns before anything is logged or saved.
        Select Case m_Mode
            Case MyMode.Kekka
                If btnF5.Enabled = True Then     '更新可能で一覧か共通で入力中の場合
                    If MessageBox.Show("入力内容を破棄して、終了してもよろしいですか？", "入金振替処理", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = _
                        Windows.Forms.DialogResult.Yes Then
                    Else
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
        End Select


        Try
            ' The Catch is empty, so if any step here throws, the steps after it are skipped and
            ' the close still goes ahead.
            FK01_WriteOpeLog("終了", "")

            FK03Nyk.EndSansyo()     '入金伝票照会クラスアンロード

            '前回サイズを設定ファイルに保存
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))

        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' 伝票番号のドロップダウンリスト表示（使用不可）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub NrmCtrl_DropDownOpening(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles txtDenNo.DropDownOpening
        ' Cancelling the drop-down and replaying it as F4 makes the drop-down button open the same
        ' reference dialog as the F4 key path in txtDenNo_KeyDown.
        e.Cancel = True

        Dim eve As KeyEventArgs = New KeyEventArgs(Keys.F4)
        If CType(sender, Control).Name = Me.txtDenNo.Name Then
            Call Me.txtDenNo_KeyDown(sender, eve)
        End If
    End Sub

    Private Sub NrmCtl_GotFocus(ByVal sender As Object, ByVal e As EventArgs) _
        Handles txtDenNo.GotFocus,
                BillingDateEditor.GotFocus,
                btnSetAllFurikaeKin.GotFocus,
                btnF5.GotFocus, btnF6.GotFocus, btnF7.GotFocus, btnF8.GotFocus, btnF9.GotFocus, btnF10.GotFocus, btnF11.GotFocus, btnF12.GotFocus
        '説明表示
        ShowSetumei(CType(sender, Control).Name, -1, -1)

        ' The selection is moved only when the date has a value; an empty date keeps the control's
        ' default selection.
        If TypeOf (sender) Is Ctl_GcColorDate Then
            'フォーカスを取得すると、デフォルトで年月日と指定されるので日にフォーカス設定
            With CType(sender, Ctl_GcColorDate)
                If Not IsNothing(.Value) Then
                    .SelectionStart = 4
                    .SelectionLength = 2
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Enterを次へのTABに設定
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub NrmCtl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles BillingDateEditor.KeyDown,
                btnSetAllFurikaeKin.KeyDown
        ' While a drop-down is open, Enter is left to the control so that it can pick an item.
        If GetCustomControlIsDroppedDown(sender) = True Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                'カーソルを次へ移動（２つ目の引数によって左右を決定）
                Com09.SetFocusToNextControl(Me, CType(sender, Control), e.Shift = False, CType(sender, Control).TabStop, True)

        End Select

    End Sub

    ''' <summary>
    ''' 非編集項目で先頭が空行のcboにエンターや左右の移動が使用不可にならないようする
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cboUnEditableFirstBlank_KeyDown(sender As Object, e As KeyEventArgs) Handles cboEditor_Koza.KeyDown

    End Sub

    ''' <summary>
    ''' 伝票番号キーダウンイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtDenNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                                    Handles txtDenNo.KeyDown
        ' ShowSansyo fills this list, and it is read only when the call returns 0, always at index
        ' 0.
        Dim colData As New List(Of FK03Nyk.ReceiptRecord)

        Select Case e.KeyCode
            Case Keys.Enter
                Select Case m_Mode
                    Case MyMode.Joken

                        e.Handled = True            'ここで Enter キーの音声操作を止めないとビープ音が鳴ります。
                        ' Validation is run directly so that a typed number is looked up first,
                        ' and its CancelEventArgs is never read. If the lookup fails, the box is
                        ' cleared and the empty check below opens the reference dialog instead.
                        Call txtDenNo_Validating(sender, Nothing)
                        If Trim(Me.txtDenNo.Text) = "" Then
                            Dim ret As Integer = FK03Nyk.ShowSansyo(Me, colData, False, False, FK03Nyk.genmFK03NykInitialCond_LogData.OutOfUse)
                            ' This call runs whatever the dialog returned.
                            FK01_FncToTopGamen(Me.Handle, "")

                            If ret = 0 Then
                                ' A result of 0 is taken to mean that at least one record was
                                ' chosen.
                                With colData(0)
                                    txtDenNo.Text = .DEN_NO
                                    txtDenNo.Modified = False

                                    lblTokskCd.Text = .TOKSK_CD
                                    lblTokskNm.Text = .TOKSK_NM1 & " " & .TOKSK_NM2
                                    lblNyukinGrpKbn.Text = .NYUKIN_GRP_KBN
                                    lblDenYmd.Text = Com06_DayFmt(.DEN_YMD)
                                    lblDenSimeYmd.Text = Com06_DayFmt(Com06_99toDD(.SIME_YMD))

                                    lblKin.Text = .TOTAL_KIN.ToString("#,##0")
                                End With

                                '参照表示時は伝票番号にとびび付けている
                                m_Target.DATA_NO = colData(0).DATA_NO
                            End If
                        End If

                        ' Kekka mode starts after either a successful lookup or a dialog pick; an
                        ' empty box keeps the form in Joken mode.
                        If Trim(Me.txtDenNo.Text) <> "" Then
                            Call SubMode_Kekka()
                            Exit Sub
                        End If

                    ' In any mode other than Joken, Enter only moves focus.
                    Case Else

                        e.Handled = True            'ここで Enter キーの音声操作を止めないとビープ音が鳴ります。

                        '次項目に移動
                        Com09.SetFocusToNextControl(Me, CType(sender, Control), e.Shift = False, CType(sender, Control).TabStop, True)

                End Select


            ' Unlike Enter, Space and F4 skip validation and go straight to the dialog. Kekka mode
            ' starts only when a record was chosen.
            Case Keys.Space, Keys.F4         'スペースキーでも開く（編集不可でない場合）
                If txtDenNo.ReadOnly = True Then Exit Sub
                e.Handled = True            'ここで Space キーの音声操作を止めないとビープ音（謎の間があく）が鳴ります
                Dim ret As Integer = FK03Nyk.ShowSansyo(Me, colData, False, False, FK03Nyk.genmFK03NykInitialCond_LogData.OutOfUse)
                FK01_FncToTopGamen(Me.Handle, "")
                If ret = 0 Then
                    txtDenNo.Text = colData(0).DEN_NO
                    txtDenNo.Modified = False

                    With colData(0)
                        lblTokskCd.Text = .TOKSK_CD
                        lblTokskNm.Text = .TOKSK_NM1 & " " & .TOKSK_NM2
                        lblNyukinGrpKbn.Text = .NYUKIN_GRP_KBN
                        lblDenYmd.Text = Com06_DayFmt(.DEN_YMD)
                        lblDenSimeYmd.Text = Com06_DayFmt(Com06_99toDD(.SIME_YMD))
                        lblKin.Text = .TOTAL_KIN.ToString("#,##0")
                    End With

                    '参照表示時は伝票番号にとびび付けている
                    m_Target.DATA_NO = colData(0).DATA_NO

                    Call SubMode_Kekka()
                End If

        End Select

    End Sub
    ''' <summary>
    ''' 伝票番号バリデーション
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtDenNo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles txtDenNo.Validating
        Dim strMsg As String = ""

        Dim ret As Integer

        Dim colData As New List(Of ReceiptDataAccess.ReceiptHeader)

        ' Only Joken mode queries the database; other modes just trim the text.
        Select Case m_Mode
            Case MyMode.Joken
                If txtDenNo.Text <> "" Then
                    With m_clsNyk.m_Joken
                        .Initialize()
                        .DenNo_Fr = txtDenNo.Text
                        .DenNo_To = txtDenNo.Text
                        ' The from and to values are the same number, so only that slip matches.
                        ' Sorting newest first makes index 0 the latest slip.
                        .OrderBy = "NH.DEN_YMD DESC, NH.DATA_NO DESC"         '伝票年月日の降順(最新を上にする)

                        ret = m_clsNyk.GetDenpyoLst(colData, strMsg, True)      '売上伝票用
                    End With

                    If ret = 0 Then
                        '画面反映用処理
                        Dim nIdx As Integer = 0

                        ' With several matches, ShowSansyoForDenNo offers a choice; nIdx starts at
                        ' 0, which is the newest slip.
                        If colData.Count > 1 Then
                            ShowSansyoForDenNo(colData, nIdx)   ' 伝票選択画面（複数件時）
                        End If


                        With colData(nIdx)
                            ' The typed text is replaced by the stored slip number.
                            txtDenNo.Text = .DEN_NO

                            lblTokskCd.Text = .TOKSK_CD
                            lblTokskNm.Text = .TOKSK_NM1 & " " & .TOKSK_NM2
                            lblNyukinGrpKbn.Text = .NYUKIN_GRP_KBN

                            lblDenYmd.Text = Com06_DayFmt(.DEN_YMD)
                            lblDenSimeYmd.Text = Com06_DayFmt(Com06_99toDD(.SIME_YMD))
                            lblKin.Text = .TOTAL_KIN.ToString("#,##0")
                        End With

                        '参照表示時は伝票番号にとびび付けている
                        m_Target.DATA_NO = colData(nIdx).DATA_NO

                    Else
                        ' A failed lookup clears the box, every header label and m_Target.
                        txtDenNo.Text = ""

                        lblTokskCd.Text = ""
                        lblTokskNm.Text = ""
                        lblNyukinGrpKbn.Text = ""

                        lblDenYmd.Text = ""
                        lblDenSimeYmd.Text = ""
                        lblKin.Text = ""

                        m_Target.Initialize()

                        ' A return of 15 clears the header without a message; any other failure
                        ' shows strMsg.
                        If ret = 15 Then
                        Else
                            MessageBox.Show(strMsg, "入金振替処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If

                Else

                    txtDenNo.Text = ""

                    lblTokskCd.Text = ""
                    lblTokskNm.Text = ""
                    lblNyukinGrpKbn.Text = ""

                    lblDenYmd.Text = ""
                    lblDenSimeYmd.Text = ""
                    lblKin.Text = ""

                    m_Target.Initialize()

                End If

            Case Else
                txtDenNo.Text = txtDenNo.Text.Trim
        End Select

        ' Modified is reset on every path, so the text set above is not treated as a user edit.
        txtDenNo.Modified = False
    End Sub

    ''' <summary>
    ''' 取引先を元に修正対象に指定した売上請求の請求額を補填する（配下の修正対象データも補填されます）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtSyukei_SeiqYmd_Validated(sender As Object, e As EventArgs) _
                Handles BillingDateEditor.Validated

        Dim strMsg As String = ""

        Try
            ' Nothing happens unless the date text was edited. The open grid editor is closed
            ' first so that its value does not overwrite the cells set below.
            If Me.BillingDateEditor.Modified = True Then
                HideEditor(False)

                m_Joken.Syukei_SeiqYmd = Me.BillingDateEditor.Text
                ' GetSeqGaku runs for the new date before the loop reads dtSeqsk, and a nonzero
                ' return aborts with its message shown in Finally.
                If GetSeqGaku(m_Joken.Syukei_SeiqYmd, False, strMsg) <> 0 Then Exit Sub

                Dim i As Integer
                Dim strSeqsk_Cd As String
                Dim drSrch() As DataRow
                With m_SpdInfo
                    ' This loop visits the first sheet row of each record, with the row offset added by
                    ' .Fld(n).Dan.
                    For i = 0 To spd1_Main.RowCount - 1 Step .DanSuu

                        '修正対象として指定された売上請求コードを元に売上請求マスタの請求額を発行額に入れ込む
                        strSeqsk_Cd = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(0).Dan, .Fld(0).Retu)

                        ' Single quotes are doubled so that a code containing an apostrophe stays
                        ' a valid filter literal; for example, A'B becomes 'A''B'. Records with no
                        ' match keep their amount, and only the first match is used.
                        drSrch = dtSeqsk.Select("SEQSK_CD = '" & Replace(strSeqsk_Cd, "'", "''") & "'")
                        If drSrch.Length > 0 Then
                            SpdComm.SetCellValue_Decimal(spd1_Main, i + .Fld(3).Dan, .Fld(3).Retu,
                                CDec(drSrch(0).Item("SEIQ_KIN")), False)
                        End If

                    Next
                End With
                ' RefreshTotal runs once after all records are updated.
                RefreshTotal()

            End If


        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "入金振替処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub

    ''' <summary>
    ''' 修正対象を取引先で一括指定する（修正対象に指定した売上伝票データの配下伝票を含む）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSetAllFurikaeKin_Click(sender As Object, e As EventArgs) _
                        Handles btnSetAllFurikaeKin.Click
        Dim strMsg As String = ""

        Try

            HideEditor(False)

            Dim bFndFlg As Boolean
            Dim decSeiq_Kin As Decimal
            With m_SpdInfo
                'スプレッドの入金額を全て今行の取引先の入金額に設定する
                For i As Integer = 0 To spd1_Main.RowCount - 1 Step .DanSuu

                    ' The Fld(3) amount is copied into Fld(4) for every record whose trimmed
                    ' Fld(0) code differs from the header's lblTokskCd. For example, with header
                    ' 100 and records 100 and 200, only record 200 is changed.
                    bFndFlg = True
                    If SpdComm.GetCellValue_String(spd1_Main, i + .Fld(0).Dan, .Fld(0).Retu).Trim =
                                    lblTokskCd.Text.Trim Then bFndFlg = False

                    If bFndFlg = True Then

                        decSeiq_Kin = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(3).Dan, .Fld(3).Retu)

                        '請求額に操作行の入金額を設定
                        SpdComm.SetCellValue_Decimal(spd1_Main, i + .Fld(4).Dan, .Fld(4).Retu,
                                    decSeiq_Kin, True)
                    End If
                Next
            End With


            ' RefreshTotal runs once after the loop.
            Call RefreshTotal()


        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "入金振替処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub txtEditor_DropDownOpen(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) _
                    Handles txtEditorStr_Cd.DropDownOpening, txtEditorNum.DropDownOpening, txtEditorStr_Nm.DropDownOpening

    End Sub


    Private Sub txtEditor_GotFocus(ByVal sender As Object, ByVal e As EventArgs) _
        Handles txtEditorStr_Cd.GotFocus, txtEditorStr_Nm.GotFocus, txtEditorNum.GotFocus,
                cboEditor_Denku.GotFocus, txtEditorYmd.GotFocus, cboEditor_Koza.GotFocus

        '説明表示
        '旧コントロール対応
        ShowSetumei("", m_curRow, m_curCol)

        If TypeOf (sender) Is Ctl_GcColorDate Then
            'フォーカスを取得すると、デフォルトで年月日と指定されるので日にフォーカス設定
            With CType(sender, Ctl_GcColorDate)
                If Not IsNothing(.Value) Then
                    .SelectionStart = 4
                    .SelectionLength = 2
                End If
            End With
        End If
    End Sub


    ''' <summary>
    ''' Enter/Escを次へのTABに設定
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtEditor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txtEditorYmd.KeyDown,
                cboEditor_Denku.KeyDown, cboEditor_Koza.KeyDown

        ' Keys are skipped while a drop-down is open or once they are already handled; the rest go
        ' to FncItiranKeyDown.
        If GetCustomControlIsDroppedDown(sender) = True Then Exit Sub
        If e.Handled = True Then Exit Sub

        Call FncItiranKeyDown(sender, e)

    End Sub


End Class
