' Code behind for an inventory slip entry form: the constructor builds spread styles, reads user
' permissions and creates the slip manager, then Load reads master lists, numbering and saved
' layout before choosing the starting mode. Any failure in either step leaves text in strMsgTmp,
' and the Finally block turns that into a message box (and, in Load, the InitErr mode). Window
' bounds, column widths and the initial transaction index are read from the program's ini file on
' Load and written back in FormClosing, so these two methods must stay in step on key names and
' formats. The control event handlers route lookups, focus moves and edit tracking through shared
' helpers.
Imports System.Data.SqlClient
Imports GrapeCity.Win.Editors         '専用テキストボックスを使うのに必要です。
Imports GrapeCity.Win.Editors.Fields '専用テキストボックスを使うのに必要です。
Imports GrapeCity.Win.Editors.Design '専用テキストボックスを使うのに必要です。

Partial Public Class InventoryEntryForm
    Inherits FRM_COM01_001

#Region "変数定義（Make new ...）"
    ''' <summary>
    ''' When True, FormClosing writes the current column widths of MainSpread to the ini key
    ''' spdWidth, which Load reads back.
    ''' </summary>
    Private m_saveSpdWidth As Boolean = True
    Private m_curRow As Integer = -1
    Private m_curCol As Integer = -1
    Private m_SpdMouseDownFlg As Boolean = False
    Private m_bAutoDenpyoBox As Boolean = False
    ''' <summary>
    ''' Zero means no caller window; in quick edit mode it holds the numeric handle passed in
    ''' gstrAddParam(1), and FormClosing brings that window to the front.
    ''' </summary>
    Private m_Yobidasimoto_Handle As Integer = 0            '呼出元の画面固有のハンドル
    Private m_sZaikoSurFormat As String = ""
    Private m_sKnskInitJigyouCd As String = ""              'ログイン時の事業所CD :IniにKNSK_INIT_JIGYOUが設定されている時のみ
    ''' <summary>
    ''' Held to 1, 2 or 3: Load maps any other ini value to 1, and FormClosing saves it under
    ''' InitSyoriKbnIdx.
    ''' </summary>
    Private m_nInitSyoriKbnIdx As Integer = 1               'コンボボックス初期値
#End Region

#Region "自己定義イベント（主にカスタムコントロールに利用）"

    ''' <summary>
    ''' RaiseEvent may only be used inside the declaring class, so these public wrappers let other
    ''' code fire AfterBgwKousin and AfterBgwKick with this form as the sender.
    ''' </summary>
    Public Sub RaiseEvent_AfterBgwKousin()
        RaiseEvent AfterBgwKousin(Me)
    End Sub
    Public Sub RaiseEvent_AfterBgwKick()
        RaiseEvent AfterBgwKick(Me)
    End Sub
#End Region


    Public Sub New()
        InitializeComponent()

        ' Each setup step reports failure through strMsgTmp; Exit Sub inside the Try still runs
        ' the Finally block, which shows that text and marks the dialog result as Abort.
        Dim strMsgTmp As String = String.Empty
        Try
            Me.Text = Me.lblFrmTitle.Text       'タスクバー用の画面タイトルの設定
            Me.lblSetumei.Text = String.Empty
            SetNrmCtlProperty()
            If Me.SpdMakeNamedStyle(strMsgTmp) <> RTN_OK Then Exit Sub
            If Me.SetSpdInfo(strMsgTmp) <> RTN_OK Then Exit Sub
            With m_Kengen
                ' Permissions are read once here and then decide in Load which mode the form opens
                ' in.
                .Syokai = FK01.FK01_Kengen_CanSyokai(-1)
                .Add = FK01.FK01_Kengen_CanAdd(-1)
                .Edit = FK01.FK01_Kengen_CanEdit(-1)
                .Delete = FK01.FK01_Kengen_CanDelete(-1)
            End With
            ' The slip manager is built on the main connection.
            Me._voucherManager = New StockMovementSlips(FK01.gcnnMain)
            Me.titleMenu.Visible = True
            Me.SetMyTitleMenu()
        Catch ex As Exception
            ' A new StackTrace taken here has the constructor as frame 0, so the message names
            ' this class and method after the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsgTmp = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & st.GetMethod().ReflectedType.ToString() & Chr(13) & Chr(10) & st.GetMethod().Name
        Finally
            If strMsgTmp <> String.Empty Then
                MessageBox.Show(strMsgTmp, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    Private Sub FRM_D41_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i_ErrNum As Integer
        Dim strMsgTmp As String = String.Empty
        Dim strIniVal As String = String.Empty
        Dim bLoadOK As Boolean = False

        Try
            ' A negative result stops the load; Finally then switches to InitErr and shows
            ' strMsgTmp if it was filled.
            i_ErrNum = FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strMsgTmp)
            If i_ErrNum < 0 Then
                Exit Sub
            End If

            i_ErrNum = Me.SetShortcutsAll(strMsgTmp)
            If i_ErrNum <> RTN_OK Then Exit Sub

            i_ErrNum = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "spdWidth", strIniVal)
            If i_ErrNum = RTN_OK Then
                ' FormClosing writes widths with a trailing comma, so "80,120," splits into "80",
                ' "120" and "". With three columns, columns 0 and 1 get 80 and 120, while column 2
                ' keeps its designed width because "" fails IsNumeric.
                Dim pa As String() = strIniVal.Split(","c)
                For nCol As Integer = 0 To Me.MainSpread.ActiveSheet.ColumnCount - 1
                    If nCol <= pa.Count - 1 AndAlso IsNumeric(pa(nCol)) Then
                        Me.MainSpread.ActiveSheet.Columns(nCol).Width = CInt(pa(nCol))
                    End If
                Next

            End If
            ' The result for the input user is kept in m_InpMan; result 15 is given its own
            ' message naming the missing user master record, and any other failure exits with
            ' whatever strMsgTmp already holds.
            i_ErrNum = FK02.FK02_Search_Tanto(FK01.gstrInpMan, False, FK02.FK02Siyokbn.SiyoAll, "", "")
            If i_ErrNum = RTN_OK Then
                m_InpMan = FK02.gusrFK02_Tanto
            Else
                If i_ErrNum = 15 Then
                    strMsgTmp = "システムエラーです。" & Chr(13) & Chr(10) & "（入力担当者の担当者マスタのレコードがありません。）"
                End If
                Exit Sub
            End If

            i_ErrNum = Me.SetStaticCombo(strMsgTmp)
            If i_ErrNum <> RTN_OK Then Exit Sub

            '伝区
            i_ErrNum = FK07.FK07_SetDenkuLst("7", m_DenkuNskAll, Nothing, strMsgTmp)
            If i_ErrNum <> RTN_OK Then
                If i_ErrNum = 15 Then
                    strMsgTmp = "システムエラーです。" & Chr(13) & Chr(10) & "（伝区マスタのデータが不足しています。）"
                End If
                Exit Sub
            End If

            ' Here only results below RTN_OK stop the load, unlike the earlier checks, which stop
            ' on any value other than RTN_OK.
            i_ErrNum = FK07.FK07_SetHinsyuLst("7", m_Hinsyu, cboEditor_Hinsyu, strMsgTmp, , True)
            If i_ErrNum < RTN_OK Then Exit Sub
            i_ErrNum = FK07.FK07_SetTaniLst(m_Tani, cboEditor_Tani, strMsgTmp, , True)
            If i_ErrNum < RTN_OK Then Exit Sub

            i_ErrNum = FK07.FK07_SetBikouLst(m_Bikou, cboEditor_Bikou, strMsgTmp, , True)
            If i_ErrNum < RTN_OK Then Exit Sub

            Me.m_KjnDate.Initialize()
            ' The startup date is taken from the server clock, not the local PC, as yyyyMMdd, and
            ' also becomes the default slip date.
            m_KjnDate.StartUpSysYmd = Format(CDate(FK01.gcnnMain.GetSvrTime), "yyyyMMdd")
            m_KjnDate.DefaultDenYmd = m_KjnDate.StartUpSysYmd

            Me.m_PreVal.Initialize()
            Me.m_GamenKyoka.Initialize()

            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                Me.m_sKnskInitJigyouCd = FK01.gstrInpJigyou
            End If

            ' Numbering for the startup date is loaded into m_Saiban before the display and skip
            ' settings are applied.
            i_ErrNum = FK01.FK01_GetSaiban(False, "7", Me.m_KjnDate.StartUpSysYmd, _
                                          Me.m_Saiban.SAIBANHOU, Me.m_Saiban.DATA_NO, Me.m_Saiban.DEN_NO, _
                                          strMsgTmp, Me.m_Saiban.MIN_NO, Me.m_Saiban.MAX_NO)
            If i_ErrNum <> RTN_OK Then Exit Sub

            i_ErrNum = Me.DispSetting_By_DenpyoKinou(strMsgTmp)
            If i_ErrNum <> RTN_OK Then Exit Sub
            i_ErrNum = Me.SkipSetting_By_C11_KOUMOKU(strMsgTmp)
            If i_ErrNum <> RTN_OK Then Exit Sub

            '読み取った伝票データを削除
            Me.spd1_Main.RowCount = 0
            ' Settings are reset before ReadUnyo_Settei so values from an earlier use of the form
            ' cannot carry over; display and font size are then applied from them.
            g_Settei.Initialize()
            Me.ReadUnyo_Settei()
            Me.ChangeFromSettei_Hyoji()
            Me.ChangeFromSettei_FontSize(g_Settei.FromFontSize)
            i_ErrNum = Me.ShrinkHeaderPanel(strMsgTmp)
            If i_ErrNum <> RTN_OK Then Exit Sub
            ' Both header groups are hidden before the spread is initialised; the later mode
            ' change decides what becomes visible.
            Me.HeaderGroup.Visible = False
            Me.grpBd.Visible = False
            i_ErrNum = Me.SpdInitialize(strMsgTmp)
            If i_ErrNum <> RTN_OK Then Exit Sub

            i_ErrNum = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strIniVal)
            If i_ErrNum = RTN_OK AndAlso IsNumeric(strIniVal) Then
                ' A saved Minimized state is ignored so the form never opens minimised; Maximized
                ' is restored as is, and any other number restores left, top, width and height,
                ' each only if its key holds a number.
                Select Case CInt(strIniVal)
                    Case FormWindowState.Minimized

                    Case FormWindowState.Maximized
                        Me.WindowState = FormWindowState.Maximized

                    Case Else
                        i_ErrNum = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strIniVal)
                        If i_ErrNum = RTN_OK AndAlso IsNumeric(strIniVal) Then
                            Me.Left = CInt(strIniVal)
                        End If
                        i_ErrNum = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strIniVal)
                        If i_ErrNum = RTN_OK AndAlso IsNumeric(strIniVal) Then
                            Me.Top = CInt(strIniVal)
                        End If
                        i_ErrNum = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strIniVal)
                        If i_ErrNum = RTN_OK AndAlso IsNumeric(strIniVal) Then
                            Me.Width = CInt(strIniVal)
                        End If
                        i_ErrNum = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strIniVal)
                        If i_ErrNum = RTN_OK AndAlso IsNumeric(strIniVal) Then
                            Me.Height = CInt(strIniVal)
                        End If
                End Select
            End If

            i_ErrNum = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "InitSyoriKbnIdx", strIniVal)
            If i_ErrNum = RTN_OK AndAlso IsNumeric(strIniVal) Then
                ' Example: a saved 3 gives index 3, while 0, 7 or any other number falls back to
                ' 1.
                Select Case CInt(strIniVal)
                    Case 2
                        m_nInitSyoriKbnIdx = 2 '取引区分＝受入れ
                    Case 3
                        m_nInitSyoriKbnIdx = 3 '取引区分＝移動出庫
                    Case Else 'その他の場合
                        m_nInitSyoriKbnIdx = 1 '取引区分＝払出し
                End Select
            End If

            ' The permission for the product master program is stored in m_nKyokaKbn_HinMst.
            i_ErrNum = FK01.FK01_GetKengen(C_HINMST_PGID, FK01.gstrInpMan, Me.m_nKyokaKbn_HinMst, strMsgTmp)
            If i_ErrNum <> RTN_OK Then Exit Sub
            Me.m_Target.Initialize()

            ' Header fields and both warehouse selections are cleared before the start mode is
            ' chosen.
            Me.txtDenNo.Text = String.Empty
            Me.cboSyoriKbn.SelectedIndex = 0
            Me.txtNyuSoukoCd.Text = String.Empty
            Me.m_NyuSouko.Initialize()
            Me.lblNyuSoukoRm.Text = String.Empty
            Me.txtSyuSoukoCd.Text = String.Empty
            Me.m_SyuSouko.Initialize()
            Me.lblSyuSoukoRm.Text = String.Empty
            '本当は資料選択の終了処理を呼ばないといけないが、ロード時のため不要。

            If FK01.gstrAddParam.Length = 4 AndAlso _
                IsNumeric(FK01.gstrAddParam(1)) AndAlso _
                FK01.gstrAddParam(2) = "即時修正" AndAlso _
                IsNumeric(FK01.gstrAddParam(3)) AndAlso _
                (Me.m_Kengen.Edit = True Or Me.m_Kengen.Syokai = True) Then
                Me.m_Yobidasimoto_Handle = CInt(FK01.gstrAddParam(1))
                Me.BeginQuickEditMode(CInt(FK01.gstrAddParam(3)))
            ElseIf Me.m_Kengen.Add = True Then
                Me.BeginAddMode()
            ElseIf Me.m_Kengen.Edit = True Or Me.m_Kengen.Syokai = True Then
                Me.BeginEditMode(MyMode.EditSelectVoucher)
            ElseIf Me.m_Kengen.Delete = True Then
                Me.BeginEditMode(MyMode.DeleteSelectVoucher)
            Else
                strMsgTmp = "この画面の操作権限がありません。"
                Exit Sub
            End If

            ' Reached only when every step succeeded; any Exit Sub above leaves bLoadOK False so
            ' Finally switches to InitErr.
            bLoadOK = True

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsgTmp = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & st.GetMethod().ReflectedType.ToString() & Chr(13) & Chr(10) & st.GetMethod().Name
        Finally
            If Not bLoadOK Then
                Me.SubChangeMode(MyMode.InitErr)

            End If
            If strMsgTmp <> String.Empty Then
                ' The form is shown first so the error message appears over a visible window
                ' during Load.
                MyBase.Show()
                MessageBox.Show(strMsgTmp, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub FRM_D41_001_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged
        ' Disabling the form is used as the busy signal: the wait cursor and progress animation
        ' run until the form is enabled again.
        If Me.Enabled Then
            '待機中
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            '処理中
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub

    Private Sub FRM_D41_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Select Case m_Mode
            Case MyMode.EditEntry, MyMode.AddEntry
                ' In add or edit entry, an enabled btnF5 is taken as pending input, and the user
                ' must confirm before closing; any answer other than Yes cancels the close.
                If btnF5.Enabled Then
                    If MessageBox.Show("入力内容を破棄して、終了してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
        End Select

        ' Any exception while logging or saving layout is caught and ignored, so closing always
        ' goes ahead once the user has confirmed.
        Try
            FK01.FK01_WriteOpeLog("終了")
            FK03Nsk.EndSansyo()         '資料選択終了
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))

            If m_saveSpdWidth Then
                Dim sbdIniString As String = ""
                ' Each width is followed by a comma, e.g. "80,120,", which the Load parser accepts
                ' because the empty last element fails IsNumeric.
                For c As Integer = 0 To Me.MainSpread.ActiveSheet.ColumnCount - 1
                    sbdIniString &= Me.MainSpread.ActiveSheet.Columns(c).Width & ","
                Next
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "spdWidth", sbdIniString)
            End If

            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "InitSyoriKbnIdx", CStr(m_nInitSyoriKbnIdx))

            ' Only set in quick edit mode, so other modes leave the caller window alone.
            If Me.m_Yobidasimoto_Handle <> 0 Then
                FK01.FK01_FncToTopGamenEx(New IntPtr(Me.m_Yobidasimoto_Handle), "")
            End If

        Catch ex As Exception
        End Try
    End Sub


#Region "コントロールイベント"
    Private Sub NrmCtrl_DropDownOpening(ByVal sender As Object, ByVal e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles _
                                                        txtDenNo.DropDownOpening _
                                                        , txtTanCd.DropDownOpening _
                                                        , txtTekiCd.DropDownOpening _
                                                        , txtNyuSoukoCd.DropDownOpening _
                                                        , txtSyuSoukoCd.DropDownOpening _
                                                        , txtIdoSoukoCd.DropDownOpening

        ' The control's own drop-down is cancelled and an F4 KeyDown is built instead, so opening
        ' the list and pressing F4 run the same lookup code in each field's KeyDown handler.
        e.Cancel = True
        Dim evKey As New KeyEventArgs(Keys.F4)
        '直接の発生でもF4キーの発生でに対応できるようにするための処理
        'なんかちょっとなあ・・・・と思っていてもこれでやる。
        '将来直接の発生とF4キーの発生でイベントハンドラの呼び分けが必要になった時には修正できるだろう。
        Dim objCtrlName As String = DirectCast(sender, System.Windows.Forms.Control).Name
        ' Dispatch is by control name; a sender not listed here is cancelled with nothing else
        ' done.
        Select Case objCtrlName
            Case Me.txtDenNo.Name
                Me.txtDenNo_KeyDown(sender, evKey)
            Case Me.txtSyuSoukoCd.Name
                Me.txtSyuSoukoCd_KeyDown(sender, evKey)
            Case Me.txtNyuSoukoCd.Name
                Me.txtNyuSoukoCd_KeyDown(sender, evKey)
            Case Me.txtIdoSoukoCd.Name
                Me.txtIdoSoukoCd_KeyDown(sender, evKey)
            Case Me.txtTanCd.Name
                Me.txtTanCd_KeyDown(sender, evKey)
            Case Me.txtTekiCd.Name
                Me.txtTekiCd_KeyDown(sender, evKey)
        End Select
    End Sub

    Private Sub NrmCtl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
                            Handles _
                                    txtOutYmd.GotFocus _
                                    , txtDenNo.GotFocus _
                                    , txtDenYmd.GotFocus _
                                    , txtTanCd.GotFocus _
                                    , txtTekiCd.GotFocus _
                                    , txtTekiNm1.GotFocus _
                                    , txtTekiNm2.GotFocus _
                                    , cboSyoriKbn.GotFocus _
                                    , txtNyuSoukoCd.GotFocus _
                                    , txtSyuSoukoCd.GotFocus _
                                    , txtIdoSoukoCd.GotFocus _
                                    , txtInYmd.GotFocus _
                                    , btnF5.GotFocus _
                                    , btnF6.GotFocus _
                                    , btnF7.GotFocus _
                                    , btnF8.GotFocus _
                                    , btnF9.GotFocus _
                                    , btnF10.GotFocus _
                                    , btnF11.GotFocus _
                                    , btnF12.GotFocus

        ' The help label text is chosen by the name of the control that took focus.
        Me.ShowSetumei(DirectCast(sender, System.Windows.Forms.Control).Name)

        'GcGotFocus
        If TypeName(sender) = "Ctl_GcColorDate" Then
            Dim objClColorDate As Ctl_GcColorDate = CType(sender, Ctl_GcColorDate)
            If Not IsNothing(objClColorDate.Value) Then
                objClColorDate.SelectionStart = 4
                objClColorDate.SelectionLength = 2
            End If
            objClColorDate = Nothing
        End If

    End Sub

    Private Sub NrmCtl_ModifiedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
                            Handles _
                                    txtOutYmd.ModifiedChanged _
                                    , txtDenNo.ModifiedChanged _
                                    , txtDenYmd.ModifiedChanged _
                                    , txtTanCd.ModifiedChanged _
                                    , txtTekiCd.ModifiedChanged _
                                    , txtTekiNm1.ModifiedChanged _
                                    , txtTekiNm2.ModifiedChanged _
                                    , txtNyuSoukoCd.ModifiedChanged _
                                    , txtSyuSoukoCd.ModifiedChanged _
                                    , txtIdoSoukoCd.ModifiedChanged _
                                    , txtInYmd.ModifiedChanged

        ' ModifiedChanged fires both when Modified turns on and when it turns off; only the
        ' turn-on case, on one of the listed control types, enables the update button state. Any
        ' other type leaves the flag False.
        Dim bModifiedChanged As Boolean = False
        Select Case TypeName(sender)
            Case "Ctl_GcColorText"
                bModifiedChanged = CType(sender, Ctl_GcColorText).Modified
            Case "Ctl_GcColorNum"
                bModifiedChanged = CType(sender, Ctl_GcColorNum).Modified
            Case "Ctl_GcColorDate"
                bModifiedChanged = CType(sender, Ctl_GcColorDate).Modified
            Case "Ctl_GcColorCombo"
                bModifiedChanged = CType(sender, Ctl_GcColorCombo).Modified
            Case "Ctl_GcCdBox"
                bModifiedChanged = CType(sender, Ctl_GcCdBox).Modified
        End Select
        If bModifiedChanged Then
            ChangeKosinBtnStateToCanUse()

        End If
    End Sub

    Private Sub NrmCtl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                            Handles _
                                    txtOutYmd.KeyDown _
                                    , txtDenYmd.KeyDown _
                                    , txtTekiNm1.KeyDown _
                                    , txtTekiNm2.KeyDown _
                                    , cboSyoriKbn.KeyDown _
                                    , txtInYmd.KeyDown

        'グリッドやコンボがドロップダウンしていないときにエンターキーが押されたときの処理
        If Not GetCustomControlIsDroppedDown(sender) Then
            Select Case e.KeyCode
                Case Keys.Enter
                    'Returnキーのピープ音消し
                    e.Handled = True
                    ' Shift+Enter passes False as the direction and moves focus backwards.
                    SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, DirectCast(sender, Control).TabStop, True)
            End Select
        End If
    End Sub

    Private Sub txtNrmCtrl_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                            Handles _
                                    txtDenNo.KeyPress _
                                    , txtTanCd.KeyPress _
                                    , txtTekiCd.KeyPress _
                                    , txtNyuSoukoCd.KeyPress _
                                    , txtSyuSoukoCd.KeyPress _
                                    , txtIdoSoukoCd.KeyPress
        '全角スペースの時の処理
        If CStr(e.KeyChar) = "　" Then
            'ピープ音を消す
            e.Handled = True
            ' A Space KeyDown is built and sent to the field's own KeyDown handler, the same
            ' routing used for F4 in NrmCtrl_DropDownOpening.
            Dim evKey As New KeyEventArgs(Keys.Space)
            '直接の発生でもspaceキーの発生でに対応できるようにするための処理
            'なんかちょっとなあ・・・・と思っていてもこれでやる。
            '将来直接の発生とspaceキーの発生でイベントハンドラの呼び分けが必要になった時には修正できるだろう。
            Dim objCtrlName As String = DirectCast(sender, System.Windows.Forms.Control).Name
            Select Case objCtrlName
                Case Me.txtDenNo.Name
                    Me.txtDenNo_KeyDown(sender, evKey)
                Case Me.txtSyuSoukoCd.Name
                    Me.txtSyuSoukoCd_KeyDown(sender, evKey)
                Case Me.txtNyuSoukoCd.Name
                    Me.txtNyuSoukoCd_KeyDown(sender, evKey)
                Case Me.txtIdoSoukoCd.Name
                    Me.txtIdoSoukoCd_KeyDown(sender, evKey)
                Case Me.txtTanCd.Name
                    Me.txtTanCd_KeyDown(sender, evKey)
                Case Me.txtTekiCd.Name
                    Me.txtTekiCd_KeyDown(sender, evKey)
            End Select

        End If
    End Sub

    Private Sub txtNrmCtl_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
                            Handles _
                                    txtTekiNm1.Validating _
                                    , txtTekiNm2.Validating

        ' Both name fields lose leading and trailing spaces when validated, so stored names never
        ' start or end with blanks.
        Dim textbox As GrapeCity.Win.Editors.GcTextBox = CType(sender, GrapeCity.Win.Editors.GcTextBox)
        textbox.Text = textbox.Text.Trim
    End Sub

#End Region

End Class
