' Drives the startup, shutdown and shared field events of a slip-entry form. The constructor
' prepares combos, grid styles, permission flags and data-access objects; if any step fails, the
' form's DialogResult is Abort. Load then fills master lists, gets numbering, applies saved
' settings and window layout, reads permissions for related programs, and picks a start mode from
' gstrAddParam and those permissions. FormClosing asks before discarding input, writes the window
' layout and column widths back to the same ini section, and brings the calling window to the
' front. The shared handlers route drop-down buttons and full-width spaces to per-field KeyDown
' logic, move focus on Enter, enable the update button once a field is modified, and trim text
' fields.
Option Strict On

Partial Public Class FRM_D21_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' When True, FormClosing writes the current grid column widths to the ini key "spdWidth",
    ''' which Load reads back; nothing in this file sets it to False.
    ''' </summary>
    Private m_saveSpdWidth As Boolean = True
    Private m_curRow As Integer = -1
    Private m_curCol As Integer = -1
    Private m_SpdMouseDownFlg As Boolean = False
    Private m_bCopyAddExMode As Boolean = False
    Private m_bAutoDenpyoBox As Boolean = False
    Private m_bEventPass As Boolean = False
    ''' <summary>
    ''' When True, FormClosing skips the discard confirmation even in the editing modes.
    ''' </summary>
    Private m_bAutoUnload As Boolean = False
    ''' <summary>
    ''' Window handle of the calling screen, parsed from gstrAddParam(1) in Load; 0 means no caller,
    ''' and any non-zero value makes FormClosing pass it to FK01_FncToTopGamenEx.
    ''' </summary>
    Private m_Yobidasimoto_Handle As Integer = 0
    Private m_IsSkip_GenkakeFl As Boolean = False
    ''' <summary>
    ''' Filled by FK25_SetTukaLst during Load along with cboTuka.
    ''' </summary>
    Private m_TukaLst As New List(Of MDL_FK25.gtypFK25Tuka)
    Private m_NyuukaByHMeiSeq As New List(Of typNyuukaByHMeiSeq)
    Private m_TaxLineOldData As New List(Of CLS_D21_Htu.gtypHtuBd)
    Private m_sZaikoSurFormat As String = ""
    ''' <summary>
    ''' Set only when FK02_Search_Hin for gunyZEI_CD returns 0; a positive return leaves it "" and
    ''' Load continues.
    ''' </summary>
    Private m_sHinSyuCd_Zei As String = ""
    ''' <summary>
    ''' Set to gstrInpJigyou only when gunyKNSK_INIT_JIGYOU is LoginJigyou; otherwise it stays "".
    ''' </summary>
    Private m_sKnskInitJigyouCd As String = ""
    Private m_sKaisyuCd As String = ""
    ''' <summary>
    ''' Height that hdCtl_GotFocus restores to grpHd when the group is visible but collapsed to 0;
    ''' this file never assigns it, so it stays 0 unless set elsewhere.
    ''' </summary>
    Private m_grpHdHeight As Integer = 0
    Private m_WRFileChangeFl As Boolean = False
    Private m_WRFileClearFl As Boolean = False

    Public Sub New()

        InitializeComponent()

        ' Holds the first error text. Each setup step returns 0 on success; any other value skips
        ' the remaining steps through Exit Try, and the Finally block reports sMsg.
        Dim sMsg As String = ""

        Try
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""

            SetNrmCtlProperty()

            If (0 <> SetStaticCombo(sMsg)) Then
                Exit Try
            End If

            If (0 <> SpdMakeNamedStyle(sMsg)) Then
                Exit Try
            End If

            If (0 <> SetSpdInfo(sMsg)) Then
                Exit Try
            End If

            ' Runs after the grid is configured and before permissions are read. A failure here
            ' also aborts construction, so the data-access objects below are never created.
            If (0 <> MDL_FK30_WebReport.GetC12Program("D21", sMsg)) Then
                Exit Try
            End If

            '権限の取得
            With m_Kengen
                .Syokai = FK01_Kengen_CanSyokai(-1)
                .Add = FK01_Kengen_CanAdd(-1)
                .Edit = FK01_Kengen_CanEdit(-1)
                .Delete = FK01_Kengen_CanDelete(-1)
            End With

            ' All four data-access objects share the gcnnMain connection.
            m_clsJyu = New CLS_D06_Jyu(gcnnMain)
            m_clsHtu = New CLS_D21_Htu(gcnnMain)
            m_clsSirsk = New CLS_M42_Sirsk(gcnnMain)
            m_clsKaisyu = New CLS_M23_Kaisyu(gcnnMain)

            titleMenu.Visible = True
            SetMyTitleMenu()

        Catch ex As Exception

            ' Frame 0 is this method, so the message gives the exception text, then the declaring
            ' type and method name, for support use.
            Dim objTrace As New StackTrace : Dim objFrame As StackFrame : objFrame = objTrace.GetFrame(0)
            sMsg = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod.ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name

        Finally

            ' Finally runs on both the error-return path and the exception path. A non-empty sMsg
            ' shows the message and sets DialogResult to Abort so the caller can tell construction
            ' failed.
            If (sMsg <> "") Then
                MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If

        End Try

    End Sub

    Private Sub FRM_D21_001_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim sMsg As String = ""
        Dim sData As String = ""
        ' Becomes True only after a start-mode branch has run; while False, Finally switches the
        ' form to InitErr mode.
        Dim blnSetYobidasimoto As Boolean = False
        Dim nDefaultIdx As Integer

        Try

            ' Only a negative return counts as a failure here; zero and positive results continue.
            Dim nRtn As Integer = FK01_UpdateActivePG(gstrPgID, Me.Handle, sMsg)
            If (0 > nRtn) Then
                Exit Try
            End If

            nRtn = SetShortcutsAll(sMsg)
            If (0 <> nRtn) Then
                Exit Try
            End If

            ' The value is a comma-separated width list. For "80,120,,x" columns 0 and 1 get 80
            ' and 120, columns 2 and 3 keep their designer widths because "" and "x" fail
            ' IsNumeric, and columns past the list's end are left as they are.
            nRtn = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "spdWidth", sData)
            If (0 = nRtn) Then
                Dim arrWidth() As String = sData.Split(","c)
                For nIdx As Integer = 0 To spd1.ActiveSheet.ColumnCount - 1
                    If (nIdx <= arrWidth.Count - 1 AndAlso IsNumeric(arrWidth(nIdx))) Then
                        spd1.ActiveSheet.Columns(nIdx).Width = CInt(arrWidth(nIdx))
                    End If
                Next nIdx
            End If

            '課税区分情報設定
            nRtn = FK14_SetKazeiInfo(m_KazeiAll, sMsg)
            ' Return code 15 gets its own "empty master" message. Other non-zero codes keep
            ' whatever text the callee put in sMsg.
            If (nRtn <> 0) Then
                If (nRtn = 15) Then
                    sMsg = "システムエラーです。" & C_CRLF & _
                            "（課税区分マスタのデータが空です。）"
                End If
                Exit Try
            End If

            '通貨コードリスト設定
            nRtn = FK25_SetTukaLst(m_TukaLst, nDefaultIdx, sMsg, cboTuka)
            ' A zero return is still fatal when nDefaultIdx is -1, because no default currency
            ' entry could be chosen.
            If (nRtn = 0) Then
                If (nDefaultIdx = -1) Then
                    sMsg = "システムエラーです。" & C_CRLF & _
                    "（通貨マスタの日本円のデータが削除されています。）"
                    Exit Try
                End If
            Else
                If (nRtn = 15) Then
                    sMsg = "システムエラーです。" & C_CRLF & _
                            "（通貨マスタのデータが空です。）"
                End If
                Exit Try
            End If

            '伝区コードリスト設定
            nRtn = FK07_SetDenkuLst("0", m_DenkuHtu, cboEditor_Denku, sMsg, 1, "", False)
            ' 15 again signals missing master data and gets a specific message; other codes keep
            ' the callee's text.
            If (0 <> nRtn) Then
                If (15 = nRtn) Then
                    sMsg = "システムエラーです。" & C_CRLF & _
                            "（伝区マスタのデータが不足しています。）"
                End If
                Exit Try
            End If

            ' No message variable is passed here, so a negative return exits with sMsg empty.
            ' Finally then sets InitErr mode without showing a dialog.
            nRtn = FK02_Search_Hin(gunyZEI_CD, False, FK02Siyokbn.SiyoAll, "", "", "", 0, 0, 0, "", 0, 0, 0, 0)
            If (0 = nRtn) Then
                m_sHinSyuCd_Zei = gusrFK02_Hin.HIN_SYU_CD_SIR
            ElseIf (0 > nRtn) Then
                Exit Try
            End If

            ' For these list loaders only negative returns abort; positive results leave the form
            ' usable with whatever the list holds.
            nRtn = FK07_SetHinsyuLst("0", m_Hinsyu, cboEditor_Hinsyu, sMsg, "", True)
            If (nRtn < 0) Then
                Exit Try
            End If

            nRtn = FK07_SetTaniLst(m_Tani, cboEditor_Tani, sMsg, "", True)
            If (nRtn < 0) Then
                Exit Try
            End If

            nRtn = FK07_SetBikouLst(m_Bikou, cboEditor_Bikou, sMsg, "", True)
            If (nRtn < 0) Then
                Exit Try
            End If

            nRtn = FK07_SetKazeiLst(genmZeibun.Sir, m_KazeiSir, cboEditor_Kazei, sMsg, False)
            If (nRtn < 0) Then
                Exit Try
            End If

            With m_KjnDate
                .Initialize()

                ' Server time, not the client clock, becomes both the startup date and the default
                ' slip date. The numbering call below uses the same date.
                .StartUpSysYmd = gcnnMain.GetSvrTime(True)
                .DefaultDenYmd = .StartUpSysYmd
            End With

            m_PreVal.Initialize()

            m_GamenKyoka.Initialize()

            If (gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou) Then
                m_sKnskInitJigyouCd = gstrInpJigyou
            End If

            '採番情報の取得
            With m_Saiban

                ' Fills the numbering method, data number, slip number and allowed number range in
                ' m_Saiban for the startup date; any non-zero result aborts Load.
                nRtn = FK01_GetSaiban(False, "0", m_KjnDate.StartUpSysYmd, .SAIBANHOU, .DATA_NO, .DEN_NO, sMsg, .MIN_NO, .MAX_NO)
                If (0 <> nRtn) Then
                    Exit Try
                End If

            End With

            nRtn = DispSetting_By_DenpyoKinou(sMsg)
            If (0 <> nRtn) Then
                Exit Try
            End If

            nRtn = SkipSetting_By_C11_KOUMOKU(sMsg)
            If (0 <> nRtn) Then
                Exit Try
            End If

            ' The main grid is emptied before the settings are read and applied, so the display
            ' and font-size changes start from zero rows.
            spd1_Main.RowCount = 0

            ' Settings are reset to defaults, then read, then applied; applying them before
            ' ReadUnyo_Settei would use the defaults only.
            g_Settei.Initialize()
            ReadUnyo_Settei()
            '設定に合わせて表示・非表示
            ChangeFromSettei_Hyoji()
            ChangeFromSettei_FontSize(g_Settei.FromFontSize)

            '見出し上部非表示の設定
            nRtn = ShrinkHeaderPanel(sMsg)
            If (0 <> nRtn) Then
                Exit Try
            End If

            '伝票明細部の初期化
            grpHd.Visible = False
            grpBd.Visible = False
            nRtn = SpdInitialize(sMsg)
            If (0 <> nRtn) Then
                Exit Try
            End If

            '現掛区分を非表示
            lblGenkakeFl_Title.Visible = False
            With pnlGenkakeFl
                .Enabled = False
                .Visible = False
            End With

            '画面の状態と位置とサイズを復元
            nRtn = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", sData)
            If (0 = nRtn AndAlso IsNumeric(sData)) Then
                Select Case CInt(sData)
                    Case CInt(FormWindowState.Minimized)
                        'なにもしない
                    Case CInt(FormWindowState.Maximized)
                        Me.WindowState = FormWindowState.Maximized
                    Case Else
                        nRtn = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", sData)
                        If (0 = nRtn AndAlso IsNumeric(sData)) Then
                            Me.Left = CInt(sData)
                        End If
                        nRtn = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", sData)
                        If (0 = nRtn AndAlso IsNumeric(sData)) Then
                            Me.Top = CInt(sData)
                        End If
                        nRtn = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", sData)
                        If (0 = nRtn AndAlso IsNumeric(sData)) Then
                            Me.Width = CInt(sData)
                        End If
                        nRtn = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", sData)
                        If (0 = nRtn AndAlso IsNumeric(sData)) Then
                            Me.Height = CInt(sData)
                        End If
                End Select
            End If

            '仕入先マスタ権限の取得
            nRtn = FK01_GetKengen(C_SIRMST_PGID, gstrInpMan, m_nKyokaKbn_SirMst, sMsg)
            If (0 <> nRtn) Then
                Exit Try
            End If

            '品目権限の取得
            nRtn = FK01_GetKengen(C_HINMST_PGID, gstrInpMan, m_nKyokaKbn_HinMst, sMsg)
            If (0 <> nRtn) Then
                Exit Try
            End If

            '受発注状況権限の取得
            nRtn = FK01_GetKengen(C_JYUDSP_PGID, gstrInpMan, m_nKyokaKbn_JyuDsp, sMsg)
            If (0 <> nRtn) Then
                Exit Try
            End If

            '入庫リスト権限の取得
            nRtn = FK01_GetKengen(C_CHULST_PGID, gstrInpMan, m_nKyokaKbn_ChuLst, sMsg)
            If (0 <> nRtn) Then
                Exit Try
            End If

            '売上発注一覧（発注額）権限の取得
            nRtn = FK01_GetKengen(C_GAILST_HTU_PGID, gstrInpMan, m_nKyokaKbn_GaiLstHtu, sMsg)
            If (0 <> nRtn) Then
                Exit Try
            End If

            '前回値などの初期化
            m_Target.Initialize()

            txtHtuNo.Text = ""
            txtJyuNo.Text = ""

            txtSirskCd.Text = ""
            m_Sirsk.Initialize(False)
            m_SimeYmdChkArgs.Initialize()
            m_Sihsk.Initialize(False)
            m_sKaisyuCd = ""

            txtSirskNm1.Text = ""
            txtSirskNm2.Text = ""

            '課税処理区分
            SetSelectedIndex_CboTaxProcFl(genmTaxProcFl.SeiqSoto)


            'オプション指定により処理分岐

            If (4 = gstrAddParam.Length AndAlso _
                IsNumeric(gstrAddParam(1)) AndAlso _
                gstrAddParam(2) = "即時修正" AndAlso _
                IsNumeric(gstrAddParam(3)) AndAlso _
                (m_Kengen.Edit Or m_Kengen.Syokai)) Then

                ' gstrAddParam holds the caller's window handle at index 1, a mode keyword at
                ' index 2 and a number at index 3. The caller branches are tested in order, and
                ' each also needs the matching permission; if none applies, the default start
                ' follows the Add, then Edit/Syokai, then Delete permission.
                m_Yobidasimoto_Handle = CInt(gstrAddParam(1))

                Call SubModeQuickEdit_2(CInt(gstrAddParam(3)), MyMode.Edit_2)

            ElseIf (4 = gstrAddParam.Length AndAlso _
                IsNumeric(gstrAddParam(1)) AndAlso _
                gstrAddParam(2) = "受注同時発注修正" AndAlso _
                IsNumeric(gstrAddParam(3)) AndAlso _
                (m_Kengen.Edit Or m_Kengen.Syokai)) Then

                m_Yobidasimoto_Handle = CInt(gstrAddParam(1))

                ' Same handle and number layout as the branch above, but the mode also covers an
                ' automatic unload.
                Call SubModeQuickEdit_2(CInt(gstrAddParam(3)), MyMode.QuickEditWithAutoUnload)

            ElseIf (6 <= gstrAddParam.Length AndAlso _
               IsNumeric(gstrAddParam(1)) AndAlso gstrAddParam(2) = "受注同時発注追加" _
               AndAlso gstrAddParam(3).Trim <> "" AndAlso IsNumeric(gstrAddParam(4)) AndAlso _
               IsNumeric(gstrAddParam(5)) AndAlso m_Kengen.Add) Then

                ' This branch needs at least six parameters: index 3 must be non-blank and indexes
                ' 4 and 5 numeric. The whole array is handed to SubModeJyuDoujiHtu.
                m_Yobidasimoto_Handle = CInt(gstrAddParam(1))

                Call SubModeJyuDoujiHtu(gstrAddParam)

            ElseIf (4 = gstrAddParam.Length AndAlso _
                IsNumeric(gstrAddParam(1)) AndAlso _
                gstrAddParam(2) = "受注同時発注削除" AndAlso _
                IsNumeric(gstrAddParam(3)) AndAlso _
                m_Kengen.Delete) Then

                ' Deletion from a caller needs only the Delete permission, not Edit or Syokai.
                m_Yobidasimoto_Handle = CInt(gstrAddParam(1))

                Call SubModeQuickEdit_2(CInt(gstrAddParam(3)), MyMode.QuickDeleteWithAutoUnload)

            ElseIf (m_Kengen.Add) Then
                '追加状態で起動

                Call SubModeAdd_1()

            ElseIf (m_Kengen.Edit Or m_Kengen.Syokai) Then
                '変更状態で起動

                Call SubModeEdit_1(MyMode.Edit_1)

            ElseIf (m_Kengen.Delete) Then
                '削除状態で起動

                Call SubModeEdit_1(MyMode.Delete_1)
            Else
                ' Reached when the user has none of the four permissions; Exit Try skips the flag
                ' below, so the form ends in InitErr mode with this message.
                sMsg = "この画面の操作権限がありません。"
                Exit Try
            End If
            ' Set only after a mode routine has returned without an exception; the
            ' permission-failure Else branch exits before reaching this line.
            blnSetYobidasimoto = True

        Catch ex As Exception

            Dim objTrace As New StackTrace : Dim objFrame As StackFrame : objFrame = objTrace.GetFrame(0)
            sMsg = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod.ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name

        Finally

            ' Any early exit or exception leaves the flag False, so the form is locked into
            ' InitErr mode whether or not a message is shown.
            If (False = blnSetYobidasimoto) Then
                Call SubChangeMode(MyMode.InitErr)
            End If

            If (sMsg <> "") Then
                ' Shows the form first so the message box appears over a visible window during
                ' Load.
                MyBase.Show()
                MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

    End Sub

    ''' <summary>
    ''' Disabling the form shows the wait cursor and starts the progress animation, and re-enabling
    ''' stops both. Long operations therefore only need to toggle Enabled.
    ''' </summary>
    Private Sub FRM_D21_001_EnabledChanged(sender As Object, e As System.EventArgs) Handles MyBase.EnabledChanged
        If (Me.Enabled = True) Then
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub

    Private Sub FRM_D21_001_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Confirmation is asked only in the input modes and only while btnF5 is enabled and no
        ' auto-unload is pending. Cancelling returns before anything is logged or saved.
        Select Case m_Mode
            Case MyMode.Add_2, MyMode.Edit_2, MyMode.QuickEditWithAutoUnload, MyMode.JyuDoujiHtu
                If (btnF5.Enabled = True And Not m_bAutoUnload) Then
                    If (MessageBox.Show("入力内容を破棄して、終了してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes) Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
        End Select

        ' The empty Catch lets the form close even if logging, the ini writes or the caller
        ' activation throw.
        Try

            FK01_WriteOpeLog("終了", "")

            FK03Htu.EndSansyo()

            '画面の状態と位置とサイズを保持
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))

            ' Every width is followed by a comma, so the saved list ends with an empty element;
            ' Load skips it because "" fails IsNumeric.
            If (m_saveSpdWidth) Then
                Dim sWkdata As String = ""
                For nIdx As Integer = 0 To spd1.ActiveSheet.ColumnCount - 1
                    sWkdata = sWkdata & CStr(spd1.ActiveSheet.Columns(nIdx).Width) & ","
                Next
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "spdWidth", sWkdata)
            End If


            ' Returns focus to the window that opened this form via the parameters parsed in Load.
            If (0 <> m_Yobidasimoto_Handle) Then
                FK01_FncToTopGamenEx(CType(m_Yobidasimoto_Handle, IntPtr), "")
            End If


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Cancels the control's own drop-down and instead calls that field's KeyDown handler with a
    ''' made-up F4 key, so clicking the drop-down button does the same thing as pressing F4. A
    ''' sender whose name matches no case is just cancelled.
    ''' </summary>
    Private Sub NrmCtrl_DropDownOpening(ByVal sender As Object, _
                                        ByVal e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles txtHtuNo.DropDownOpening, _
                                                                                                           txtSirskCd.DropDownOpening, _
                                                                                                           txtTanCd.DropDownOpening, _
                                                                                                           txtChokusoCd.DropDownOpening, _
                                                                                                           txtTekiCd.DropDownOpening, _
                                                                                                           txtZeiSum.DropDownOpening, _
                                                                                                           txtJyuNo.DropDownOpening

        e.Cancel = True

        Dim f4key As New KeyEventArgs(Keys.F4)

        Select Case DirectCast(sender, Control).Name

            Case txtHtuNo.Name
                txtHtuNo_KeyDown(sender, f4key)
            Case txtSirskCd.Name
                txtSirskCd_KeyDown(sender, f4key)
            Case txtTanCd.Name
                txtTanCd_KeyDown(sender, f4key)
            Case txtChokusoCd.Name
                txtChokusoCd_KeyDown(sender, f4key)
            Case txtTekiCd.Name
                txtTekiCd_KeyDown(sender, f4key)
            Case txtZeiSum.Name
                txtZeiSum_KeyDown(sender, f4key)
            Case txtJyuNo.Name
                txtJyuNo_KeyDown(sender, f4key)
        End Select


    End Sub

    ''' <summary>
    ''' Shows the help text for the focused control; -1, -1 is passed as the row and column for
    ''' non-grid controls.
    ''' </summary>
    Private Sub NrmCtl_GotFocus(ByVal sender As Object, _
                                  ByVal e As EventArgs) _
                      Handles txtHtuNo.GotFocus, _
                              txtDenYmd.GotFocus, _
                              txtSirskCd.GotFocus, _
                              txtTanCd.GotFocus, _
                              txtChokusoCd.GotFocus, _
                              txtChokusoNm1.GotFocus, _
                              txtAdr2.GotFocus, _
                              txtAdr1.GotFocus, _
                              txtChokusoNm2.GotFocus, _
                              txtPostNo.GotFocus, _
                              txtTelNo.GotFocus, _
                              txtTikuCd.GotFocus, _
                              txtTekiCd.GotFocus, _
                              txtTekiNm1.GotFocus, _
                              txtTekiNm2.GotFocus, _
                              btnMemo.GotFocus, _
                              txtZeiSum.GotFocus, _
                              txtKenmei.GotFocus, _
                              pnlGenkakeFl.Enter, _
                              cboTaxProcFl.GotFocus, _
                              txtFaxNo.GotFocus, _
                              txtSirskNm2.GotFocus, _
                              txtSirskNm1.GotFocus, _
                              txtGotantou.GotFocus, _
                              txtNoukiYmd.GotFocus, _
                              txtJyuNo.GotFocus, _
                              txtAdr3.GotFocus, _
                              txtAdr4.GotFocus, _
                              btnShipVia.GotFocus, _
                              cboTuka.GotFocus, _
                              txtRate.GotFocus, _
                              lblFilePath.GotFocus, _
                              chkDenchoUpload.GotFocus, _
                              btnF5.GotFocus, _
                              btnF6.GotFocus, _
                              btnF7.GotFocus, _
                              btnF8.GotFocus, _
                              btnF9.GotFocus, _
                              btnF10.GotFocus, _
                              btnF11.GotFocus, _
                              btnF12.GotFocus

        ShowSetumei(DirectCast(sender, Control).Name, -1, -1)

        ' The type is checked by its name string. The month is selected only when the date has a
        ' value, so an empty date keeps its default caret.
        If TypeName(sender) = "Ctl_GcColorDate" Then
            '日付項目にフォーカスが来たときに月をselect状態にする
            Dim txt As Ctl_GcColorDate = DirectCast(sender, Ctl_GcColorDate)

            If Not IsNothing(txt.Value) Then

                ' Selects the two characters starting at position 4 of the control's text.
                txt.SelectionStart = 4
                txt.SelectionLength = 2
            End If
        End If


    End Sub
    ''' <summary>
    ''' Runs alongside NrmCtl_GotFocus for the header fields. If the header group is visible but
    ''' collapsed to height 0, focusing any of these fields re-expands it to m_grpHdHeight.
    ''' </summary>
    Private Sub hdCtl_GotFocus(ByVal sender As Object, _
                                    ByVal e As EventArgs) _
                        Handles txtDenYmd.GotFocus, _
                                txtTanCd.GotFocus, _
                                txtChokusoCd.GotFocus, _
                                txtChokusoNm1.GotFocus, _
                                txtAdr2.GotFocus, _
                                txtAdr1.GotFocus, _
                                txtChokusoNm2.GotFocus, _
                                txtPostNo.GotFocus, _
                                txtTelNo.GotFocus, _
                                txtTikuCd.GotFocus, _
                                txtTekiCd.GotFocus, _
                                txtTekiNm1.GotFocus, _
                                txtTekiNm2.GotFocus, _
                                btnMemo.GotFocus, _
                                txtKenmei.GotFocus, _
                                pnlGenkakeFl.Enter, _
                                txtFaxNo.GotFocus, _
                                txtGotantou.GotFocus, _
                                txtNoukiYmd.GotFocus, _
                                txtAdr3.GotFocus, _
                                txtAdr4.GotFocus, _
                                btnShipVia.GotFocus, _
                                cboTuka.GotFocus, _
                                txtRate.GotFocus, _
                                chkDenchoUpload.GotFocus

        If (grpHd.Visible = True AndAlso grpHd.Height = 0) Then
            grpHd.Height = m_grpHdHeight
        End If
    End Sub

    ''' <summary>
    ''' ModifiedChanged fires when the flag is both set and cleared. Only a change to modified
    ''' enables the update button, and clearing the flag never disables it.
    ''' </summary>
    Private Sub NrmCtl_ModifiedChanged(ByVal sender As Object, _
                                     ByVal e As System.EventArgs) Handles txtHtuNo.ModifiedChanged, _
                                                                          txtDenYmd.ModifiedChanged, _
                                                                          txtSirskCd.ModifiedChanged, _
                                                                          txtTanCd.ModifiedChanged, _
                                                                          txtChokusoCd.ModifiedChanged, _
                                                                          txtChokusoNm1.ModifiedChanged, _
                                                                          txtAdr2.ModifiedChanged, _
                                                                          txtAdr1.ModifiedChanged, _
                                                                          txtChokusoNm2.ModifiedChanged, _
                                                                          txtPostNo.ModifiedChanged, _
                                                                          txtTelNo.ModifiedChanged, _
                                                                          txtTikuCd.ModifiedChanged, _
                                                                          txtTekiCd.ModifiedChanged, _
                                                                          txtTekiNm1.ModifiedChanged, _
                                                                          txtTekiNm2.ModifiedChanged, _
                                                                          txtZeiSum.ModifiedChanged, _
                                                                          txtKenmei.ModifiedChanged, _
                                                                          cboTaxProcFl.ModifiedChanged, _
                                                                          txtFaxNo.ModifiedChanged, _
                                                                          txtSirskNm2.ModifiedChanged, _
                                                                          txtSirskNm1.ModifiedChanged, _
                                                                          txtGotantou.ModifiedChanged, _
                                                                          txtNoukiYmd.ModifiedChanged, _
                                                                          txtJyuNo.ModifiedChanged, _
                                                                          txtAdr3.ModifiedChanged, _
                                                                          txtAdr4.ModifiedChanged, _
                                                                          cboTuka.ModifiedChanged, _
                                                                          txtRate.ModifiedChanged

        Dim bModified As Boolean = False
        ' Matching is done by type name; a sender of any other type leaves bModified False and has
        ' no effect.
        Select Case TypeName(sender)
            Case "Ctl_GcColorText"
                bModified = DirectCast(sender, Ctl_GcColorText).Modified
            Case "Ctl_GcColorNum"
                bModified = DirectCast(sender, Ctl_GcColorNum).Modified
            Case "Ctl_GcColorDate"
                bModified = DirectCast(sender, Ctl_GcColorDate).Modified
            Case "Ctl_GcColorCombo"
                bModified = DirectCast(sender, Ctl_GcColorCombo).Modified
            Case "Ctl_GcCdBox"
                bModified = DirectCast(sender, Ctl_GcCdBox).Modified
        End Select

        If bModified Then
            Call ChangeKosinBtnStateToCanUse()
        Else
            '更新ボタン状態の変更は行わない
        End If

    End Sub
    Private Sub NrmCtl_KeyDown(ByVal sender As System.Object, _
                               ByVal e As System.Windows.Forms.KeyEventArgs) _
                               Handles txtDenYmd.KeyDown, _
                                       txtChokusoNm1.KeyDown, _
                                       txtAdr2.KeyDown, _
                                       txtAdr1.KeyDown, _
                                       txtChokusoNm2.KeyDown, _
                                       txtPostNo.KeyDown, _
                                       txtTelNo.KeyDown, _
                                       txtTikuCd.KeyDown, _
                                       txtTekiNm1.KeyDown, _
                                       txtTekiNm2.KeyDown, _
                                       btnMemo.KeyDown, _
                                       txtZeiSum.KeyDown, _
                                       txtKenmei.KeyDown, _
                                       radGenkakeFl_Mae.KeyDown, _
                                       radGenkakeFl_Cash.KeyDown, _
                                       radGenkakeFl_Kake.KeyDown, _
                                       txtFaxNo.KeyDown, _
                                       txtSirskNm2.KeyDown, _
                                       txtSirskNm1.KeyDown, _
                                       txtGotantou.KeyDown, _
                                       txtNoukiYmd.KeyDown, _
                                       txtAdr3.KeyDown, _
                                       txtAdr4.KeyDown, _
                                       btnShipVia.KeyDown, _
                                       cboTuka.KeyDown, _
                                       txtRate.KeyDown, _
                                       chkDenchoUpload.KeyDown

        ' While a drop-down list is open, Enter is left to the list so it can confirm the choice.
        If Not GetCustomControlIsDroppedDown(sender) Then

            Select Case e.KeyCode
                Case Keys.Enter
                    e.Handled = True
                    ' Shift+Enter moves focus backward and Enter moves forward; Handled stops the
                    ' key from also reaching the control.
                    Call SetFocusToNextControl(Me, DirectCast(sender, Control), Not e.Shift, DirectCast(sender, Control).TabStop, True)   'Enterキーの押下によるフォーカスの移動
            End Select
        Else
            '何もしない
        End If

    End Sub

    Private Sub txtNrmCtrl_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSirskCd.KeyPress, _
                                                                                                                              txtTanCd.KeyPress, _
                                                                                                                              txtChokusoCd.KeyPress, _
                                                                                                                              txtTekiCd.KeyPress, _
                                                                                                                              txtZeiSum.KeyPress, _
                                                                                                                              txtJyuNo.KeyPress
        ' A full-width space is handled like the Space key. Handled stops the character from being
        ' typed, and the field's KeyDown handler gets Keys.Space even though the variable is named
        ' f4key. txtHtuNo is not wired here, so a full-width space is typed there as usual.
        If CStr(e.KeyChar) = "　" Then '全角スペース

            e.Handled = True
            Dim f4key As New KeyEventArgs(Keys.Space)

            Select Case DirectCast(sender, Control).Name

                Case txtSirskCd.Name
                    txtSirskCd_KeyDown(sender, f4key)
                Case txtTanCd.Name
                    txtTanCd_KeyDown(sender, f4key)
                Case txtJyuNo.Name
                    txtJyuNo_KeyDown(sender, f4key)
                Case txtChokusoCd.Name
                    txtChokusoCd_KeyDown(sender, f4key)
                Case txtTekiCd.Name
                    txtTekiCd_KeyDown(sender, f4key)
                Case txtZeiSum.Name
                    txtZeiSum_KeyDown(sender, f4key)

            End Select
        End If
    End Sub
    Private Sub txtNrmCtl_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtChokusoNm1.Validating, _
                                                                                                                             txtAdr2.Validating, _
                                                                                                                             txtAdr1.Validating, _
                                                                                                                             txtChokusoNm2.Validating, _
                                                                                                                             txtPostNo.Validating, _
                                                                                                                             txtTelNo.Validating, _
                                                                                                                             txtTekiNm1.Validating, _
                                                                                                                             txtTekiNm2.Validating, _
                                                                                                                             txtKenmei.Validating, _
                                                                                                                             txtFaxNo.Validating, _
                                                                                                                             txtSirskNm2.Validating, _
                                                                                                                             txtSirskNm1.Validating, _
                                                                                                                             txtGotantou.Validating, _
                                                                                                                             txtAdr3.Validating, _
                                                                                                                             txtAdr4.Validating
        ' The direct cast requires every listed control to derive from GcTextBox; a sender of any
        ' other type would throw here.
        Dim txt As GrapeCity.Win.Editors.GcTextBox = DirectCast(sender, GrapeCity.Win.Editors.GcTextBox)
        txt.Text = txt.Text.Trim
    End Sub
    Private Sub cboUnEditableFirstBlank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboEditor_Hinsyu.KeyDown

        ' Delete and Backspace reset the item-kind combo only while its list is closed, and only
        ' when it is enabled, editable and not already at index 0. This avoids setting Modified
        ' when nothing changes.
        If Not GetCustomControlIsDroppedDown(sender) Then

            Select Case e.KeyCode
                Case Keys.Delete, Keys.Back
                    e.Handled = True
                    Dim cbo As Ctl_GcColorCombo = DirectCast(sender, Ctl_GcColorCombo)
                    If cbo.Enabled AndAlso Not cbo.ReadOnly AndAlso Not cbo.SelectedIndex = 0 Then
                        cbo.SelectedIndex = 0
                        ' Setting Modified by hand records that the selection was cleared by
                        ' keyboard and not by choosing from the list.
                        cbo.Modified = True
                    End If
            End Select
        End If
    End Sub

End Class
