' Builds fixed-length 120-character FB transfer records for a chosen payment date and writes them
' as text files, one per bank group, then prints or previews a transfer schedule from an Excel
' template. SubMainProc drives a run: ErrCheck_Joken validates the inputs,
' ZenginFileData.ReadShaData loads bank groups with their account groups and transfer details,
' MakeFbTxt writes the records through the FbTxt_Write* functions, and ReportOut pages the same
' list onto the report through ReportOut_SetOneLine. The constructor and InitPrinter restore
' window, checkbox, folder and printer settings from the ini file, and FormClosing with WriteIni
' saves them again. Every step reports failure by returning -255 and setting a message; the caller
' exits its Try on anything other than C_ERROR_SUCCESS and shows the message in its Finally.
Option Strict On
Option Explicit On

Public Class FbTransferForm
    Inherits FRM_COM01_001

#Region "構造体定義等"

    ''' <summary>
    ''' Screen modes used by SubChangeMode. InitErr hides the input panel and disables every
    ''' function key, while Init shows the panel and enables only F5.
    ''' </summary>
    Private Enum MyMode As Integer
        InitErr = 0         '初期処理中にエラー発生時
        Init                '初期処理中(データの初期処理正常終了時)
    End Enum

    ''' <summary>
    ''' Layout of the Excel template. Rows 1 to 33 make up one page and hold 22 detail rows.
    ''' ReportOut repeats those rows with the literals 1 and 33, so a change to the template's page
    ''' height has to be made there as well as here.
    ''' </summary>
    Private Enum RptDesign As Integer
        Page_StartRow = 1   'テンプレートxlsxの開始行
        Page_EndRow = 33    'テンプレートxlsxの終了行
        Dtl_RowCnt = 22     'テンプレートxlsxの1ページ分明細行数
        Dtl_Dansuu = 1      '出力段数
    End Enum

    ''' <summary>
    ''' Character width of each field of the four FB record types. Each type adds up to 120: header
    ''' 1+2+1+10+40+4+4+15+3+15+1+7+17, data 1+4+15+3+15+4+1+7+30+10+1+10+10+1+1+7, trailer
    ''' 1+6+12+101, end 1+119.
    ''' </summary>
    Private Enum enmFbKeta As Integer
        Hd_DataKbn = 1
        Hd_SyubetuCd = 2
        Hd_CdKbn = 1
        Hd_IraiCd = 10
        Hd_IraiNm = 40
        Hd_FuriDate = 4
        Hd_BankCd = 4
        Hd_BankKana = 15
        Hd_SitenCd = 3
        Hd_SitenKana = 15
        Hd_IraiYokinSyu = 1
        Hd_IraiKozaNo = 7
        Hd_Blank = 17

        Dt_DataKbn = 1
        Dt_BankCd = 4
        Dt_BankKana = 15
        Dt_SitenCd = 3
        Dt_SitenKana = 15
        Dt_TegKoukanNo = 4
        Dt_YokinSyu = 1
        Dt_KozaNo = 7
        Dt_YokinNm = 30
        Dt_FuriKin = 10
        Dt_SinkiCd = 1
        Dt_CustomerCd1 = 10
        Dt_CustomerCd2 = 10
        Dt_ShaSiteiKbn = 1
        Dt_Sikibetu = 1
        Dt_Blank = 7

        Tr_DataKbn = 1
        Tr_GokeiCnt = 6
        Tr_GokeiKin = 12
        Tr_Blank = 101

        Ed_DataKbn = 1
        Ed_Blank = 119
    End Enum


#End Region

#Region "定数・変数定義"

    ''' <summary>
    ''' Name of the worksheet that ReportOut opens with Page.Start for each bank group. If the
    ''' template has no sheet with this name, the run stops with an error.
    ''' </summary>
    Private Const C_XLS_SHEET_NM As String = "FB送信振込予定一覧表"

    ''' <summary>
    ''' Last mode applied by SubChangeMode. It is set after the Select, so it is assigned even when
    ''' the Case Else branch reports an invalid mode.
    ''' </summary>
    Private m_mode As MyMode         '画面モード

    ''' <summary>
    ''' Template file name built in the constructor from gstrPgID and gstrPgNm. It is read from
    ''' gstrXlsDirNm both by the existence check in SubMainProc and again in ReportOut.
    ''' </summary>
    Public m_ExcelTemplateNm As String

    ''' <summary>
    ''' Server time taken once per run in SubMainProc. Every FB file name in that run shares this
    ''' timestamp, and the report prints it as the issue date.
    ''' </summary>
    Private m_dSyoriTime As DateTime
#End Region

    ''' <summary>
    ''' Any message collected here, whether a missing permission, an ini value that fails to convert
    ''' to Integer, or a printer setup error, is shown in Finally and sets DialogResult to Abort.
    ''' </summary>
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim strMsg As String = ""
        Dim strPath As String = ""
        Dim strDir As String = ""

        Try
            With Me
                Me.Text = Me.lblFrmTitle.Text

                .pnl1.Visible = False
                .pnl1.Dock = DockStyle.Fill

                'No1.実行権限チェック（実行権限無し、且つ、管理・運用者でない場合）
                If FK01_Kengen_CanExecute(-1) = False Then
                    strMsg = gstrPgNm & "の実行権限がありません。"
                    Exit Try
                End If

                ' Size and position are restored only when the saved WindowState is neither
                ' Maximized nor Minimized. A saved Maximized state maximizes the form without
                ' touching its size, and a saved Minimized state leaves the designer defaults in
                ' place.
                If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strPath) = C_INI_COM_SUCCESS And strPath <> "" Then
                    If strPath = CType(FormWindowState.Maximized, Integer).ToString Then
                        Me.WindowState = FormWindowState.Maximized
                    ElseIf strPath <> CType(FormWindowState.Minimized, Integer).ToString Then
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strPath) = C_INI_COM_SUCCESS And strPath <> "" Then
                            .Width = CType(strPath, Integer)
                        End If
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strPath) = C_INI_COM_SUCCESS And strPath <> "" Then
                            .Height = CType(strPath, Integer)
                        End If
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strPath) = C_INI_COM_SUCCESS And strPath <> "" Then
                            .Top = CType(strPath, Integer)
                        End If
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strPath) = C_INI_COM_SUCCESS And strPath <> "" Then
                            .Left = CType(strPath, Integer)
                        End If
                    End If
                End If

                ' These three checkboxes start checked unless the ini holds exactly "0", which is
                ' the value WriteIni stores when a box is unchecked. A missing key or any other
                ' value counts as checked.
                If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "IncludeCrlf", strPath) = C_INI_COM_SUCCESS And strPath = "0" Then
                    .LineBreakCheck.Checked = False
                Else
                    .LineBreakCheck.Checked = True
                End If

                If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "IncludeEof", strPath) = C_INI_COM_SUCCESS And strPath = "0" Then
                    .chkEof.Checked = False
                Else
                    .chkEof.Checked = True
                End If

                If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", strPath) = C_INI_COM_SUCCESS And strPath = "0" Then
                    .chkPreview.Checked = False
                Else
                    .chkPreview.Checked = True
                End If

                'FBテキストファイルの出力先フォルダ
                If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "FbTxtDirNm", strPath) = C_INI_COM_SUCCESS Then
                    ' The saved output folder is trimmed here but only put into OutputDirBox
                    ' further down, after the folder has been confirmed to exist.
                    strDir = strPath.Trim
                End If

                'No7.Excelテンプレートファイル名の生成
                m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"

                'フォーム全体
                Me.pnl1.SendToBack()
                Me.pnlFoot.SendToBack()
                Me.pnlTitle.SendToBack()

                'Default値セット
                Me.txtDenYmd.Text = gcnnMain.GetSvrTime(True)
                '出力先フォルダ
                Me.OutputDirBox.Text = ""
                ' For the existence test a trailing backslash is removed, while the text put into
                ' the box keeps the saved form. If Dir finds nothing, the box stays empty, and
                ' ErrCheck_Joken will then ask for a folder.
                If strDir <> "" Then
                    Dim strWk As String = ""
                    strWk = strDir
                    If Strings.Right(strWk, 1) = "\" Then
                        strWk = Trim(Strings.Left(strWk, strWk.Length - 1))
                    Else
                    End If
                    strPath = Dir(strWk, FileAttribute.Directory)
                    If strPath = "" OrElse strPath Is Nothing Then
                        '存在しない
                    Else
                        Me.OutputDirBox.Text = strDir
                    End If
                End If

                ' InitPrinter writes any error into strMsg, so a printer setup failure is reported
                ' by the Finally below like the other constructor errors.
                InitPrinter(strMsg)
            End With
        Catch ex As Exception
            ' This same block appears in every method of this form. It turns an exception into a
            ' message made of its text, the reflected type name and the name of the method from
            ' frame 0, and the caller's Finally then displays it.
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString() & vbCrLf _
                    & sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "FBデータ作成", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub
    'フォームロード時処理
    Private Sub FbTransferForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strMsg As String = ""

        Try
            ' A negative result from FK01_UpdateActivePG skips the shortcut and mode setup. If it
            ' also filled strMsg, the Finally shows the message and switches to InitErr.
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg) < 0 Then Exit Try

            'ショートカットキーの設定
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            'ボタン、入力可能項目の制御
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString() & vbCrLf _
                    & sf.GetMethod.Name
        Finally
            ' Only a non-empty message switches to InitErr. When FK01_UpdateActivePG returns
            ' negative without a message, the form stays in its designer state.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "FBデータ作成", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' SubMainProc disables the form for the whole run, so this handler shows the wait cursor while
    ''' a run is in progress and restores the default cursor afterwards.
    ''' </summary>
    Private Sub FbTransferForm_EnabledChanged(sender As Object, e As EventArgs) Handles MyBase.EnabledChanged
        If Me.Enabled Then
            Me.Cursor = Cursors.Default
        Else
            Me.Cursor = Cursors.WaitCursor
        End If
    End Sub

    ''' <summary>
    ''' フォームの終了処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FbTransferForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' The geometry saved here is read back by the constructor. Width and Height are saved even
        ' while the form is maximized, but they are applied again only when the saved state is
        ' Normal.
        FK01_WriteOpeLog("終了", "")

        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CType(Me.WindowState, Integer).ToString)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width.ToString)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height.ToString)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top.ToString)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left.ToString)

        ' WriteIni saves the checkboxes, the printer and the output folder under the same section,
        ' Me.Name, that the constructor reads from.
        WriteIni()
    End Sub


    Private Sub FbTransferForm_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        ' Keys are ignored while a custom dropdown is open or while the form is disabled during a
        ' run. Beyond that no key is handled.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub
        If Not Enabled Then Exit Sub

        ' No keys are handled here yet; a new key case goes in this Select.
        Select Case e.KeyCode
            Case Else '処理なし
        End Select
    End Sub

    Private Sub btnForderDialog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnForderDialog.Click
        Dim strMsg As String = ""

        Try
            ' The dialog opens at the folder currently in the box, and a cancel leaves the box
            ' unchanged.
            With FolderBrowserDialog1
                .Description = "FBデータのテキストファイルの出力先ディレクトリを選択して下さい"
                .SelectedPath = OutputDirBox.Text

                If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    OutputDirBox.Text = .SelectedPath
                Else
                    'Cancelされたときの処理
                End If
            End With
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString() & vbCrLf _
                    & sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "FBデータ作成", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' ボタン入力可能項目の制御
    ''' </summary>
    ''' <param name="PI_Mode">画面モード</param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' SubChangeMode sets the panel's visibility and the enabled state of the function keys F5
        ' to F11, then records the mode in m_mode.
        Dim strMsg As String = ""

        Try

#Region "初期処理"

            Select Case PI_Mode
                ' InitErr hides the input panel and puts every key from F5 to F11 out of use, so
                ' no run can be started after a failed load.
                Case MyMode.InitErr
                    Me.pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Init enables only F5, which starts SubMainProc. F6 to F11 stay out of use
                ' because their handlers below are empty.
                Case MyMode.Init
                    Me.pnl1.Visible = True
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    '初期フォーカス設定
                    Me.ActiveControl = Me.txtDenYmd


                ' Only reached for a value outside the enum. The message is shown by the Finally.
                Case Else 'ここにはこない

                    strMsg = "入力パラメータが不正です。" & vbCrLf _
                           & "PI_Mode = " & CType(PI_Mode, Integer).ToString() & "  SubChangeModeプロシージャ"

            End Select
            m_mode = PI_Mode
#End Region

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame

            sf = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                   & sf.GetMethod.ReflectedType.ToString() & vbCrLf _
                   & sf.GetMethod.Name
        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "FBデータ作成", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    'F5ボタン押下時処理
    Protected Overrides Sub SubF5Syori()

        ' F5 is the only function key that does any work on this form.
        SubMainProc()

    End Sub

    'F6ボタン押下時処理
    Protected Overrides Sub SubF6Syori()
    End Sub

    'F7ボタン押下時処理
    Protected Overrides Sub SubF7Syori()
    End Sub

    'F8ボタン押下時処理
    Protected Overrides Sub SubF8Syori()
    End Sub

    'F9ボタン押下時処理
    Protected Overrides Sub SubF9Syori()
    End Sub

    'F10ボタン押下時処理
    Protected Overrides Sub SubF10Syori()
    End Sub

    'F11ボタン押下時処理
    Protected Overrides Sub SubF11Syori()
    End Sub

    '-----------------------------------------------------------------------------
    '　作成ボタン・メインの処理
    '-----------------------------------------------------------------------------
    Private Sub SubMainProc()
        ' Error flow: each step that fails sets strMsg and leaves the Try. The Finally then closes
        ' the progress dialog, re-enables the form, moves focus and shows strMsg, so every exit
        ' path restores the screen.
        Dim intRtn As Integer
        Dim strMsg As String = ""
        Dim objFocusCtl As Control = Nothing

        ' The bank groups returned by ReadShaData, each holding account groups with their transfer
        ' details. The same list is used first for the text files and then for the report.
        ' intGokeiCntOfAll is the overall record count that sizes both progress bars.
        Dim lstFbMyBank As New List(Of ZenginFileData.BankGroup)
        Dim intGokeiCntOfAll As Integer


        Try

            '最後までキー入力を抑止
            Me.Enabled = False

            ' The operation log records the payment date as the user sees it, even when the
            ' validation that follows fails.
            FK01_WriteOpeLog("作成", "支払日: " & txtDenYmd.DisplayText)
            'エラーチェック
            intRtn = ErrCheck_Joken(objFocusCtl, strMsg)
            ' On failure, objFocusCtl names the control to focus in the Finally.
            If intRtn <> C_ERROR_SUCCESS Then Exit Try

            '定型帳票ファイルの存在チェック
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> C_ERROR_SUCCESS Then
                ' The template is checked before any data is read or any file is written, so a
                ' missing template stops the run before anything is created.
                strMsg = "デザインファイルがありません" & vbCrLf _
                        & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            '処理時間
            m_dSyoriTime = CType(gcnnMain.GetSvrTime(False), DateTime)

            '進捗ダイアログの表示
            m_frmSyori = New FRM_COM09_001(Me, True, "対象の支払データを読み込み", _
                                           "FBデータのテキストファイルを作成")
            ' A return of 15 is reported as no matching data. Any other failure leaves the message
            ' set by ReadShaData in strMsg.
            intRtn = ZenginFileData.ReadShaData(txtDenYmd.Text, lstFbMyBank, intGokeiCntOfAll, strMsg)
            Select Case intRtn
                Case C_ERROR_SUCCESS
                Case 15
                    strMsg = "該当するデータがありません。"
                    Exit Try
                Case Else
                    Exit Try
            End Select

            'FBテキストファイルの作成
            intRtn = MakeFbTxt(lstFbMyBank, intGokeiCntOfAll, strMsg)
            ' If MakeFbTxt fails or is cancelled, the report is skipped. Any files it finished
            ' before stopping stay in the output folder.
            If intRtn <> C_ERROR_SUCCESS Then Exit Try

            '進捗ダイアログの終了
            Try
                ' The first progress dialog is closed before the message box, and a new one is
                ' opened for the report. Errors while closing are ignored.
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            'トップ画面をAcitveにする
            FK01_FncToTopGamen(Me.Handle, "")


            ' The wording of the message follows chkPreview, the same flag ReportOut uses to
            ' choose between showing the preview dialog and printing directly.
            If Me.chkPreview.Checked Then
                MessageBox.Show("FBデータを作成しました。" & vbCrLf _
                                & vbCrLf _
                                & "引き続き、FB送信振込予定一覧表のプレビューを作成します。" & vbCrLf _
                                & "印刷や保存を行いたい場合は、プレビュー画面から行って下さい。" _
                               , "FBデータ作成", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("FBデータを作成しました。" & vbCrLf _
                                & vbCrLf _
                                & "引き続き、FB送信振込予定一覧表の印刷を行います" _
                               , "FBデータ作成", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            '進捗ダイアログの表示
            m_frmSyori = New FRM_COM09_001(Me, True, "FB送信振込予定一覧表を作成")
            'Reportの内容を出力
            intRtn = ReportOut(lstFbMyBank, intGokeiCntOfAll, strMsg)
            ' A negative result from ReportOut ends the run and leaves its message in strMsg for
            ' the Finally.
            If intRtn < 0 Then Exit Try
            '終わった後で進捗ダイアログを消す
            Try
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString() & vbCrLf _
                    & sf.GetMethod.Name
        Finally
            ' After a normal run m_frmSyori is already Nothing, and the exception from calling
            ' Close on it is swallowed by this inner Try. After an early exit, this is where the
            ' dialog gets closed.
            Try
                'トップ画面をAcitveにする
                FK01_FncToTopGamen(Me.Handle, "")
                m_frmSyori.Close()
                m_frmSyori = Nothing

            Catch ex As Exception

            End Try

            ' Re-enabling the form here also restores the default cursor through
            ' FbTransferForm_EnabledChanged.
            Me.Enabled = True

            ' Focus goes to the control that failed validation when there is one and it is
            ' enabled. Otherwise it goes to the next control after pnl1.
            Try
                '次の入力項目を設定
                If objFocusCtl IsNot Nothing AndAlso objFocusCtl.Enabled Then
                    objFocusCtl.Focus()
                Else
                    Me.SelectNextControl(Me.pnl1, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                objFocusCtl = Nothing

            Catch ex As Exception

            End Try

            ' One message box covers every failure path, including the cancel message set in
            ' MakeFbTxt or ReportOut.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "FBデータ作成", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '************************************************************
    '   エラーチェック
    '                           Name    :ErrCheck_Joken
    '                           IN      :PO_FocusCtl ：
    '                                    PO_ErrMsg ：
    '************************************************************
    Private Function ErrCheck_Joken(ByRef PO_FocusCtl As Control _
                                   , ByRef PO_ErrMsg As String) As Integer
        ' Starts at -255 and becomes C_ERROR_SUCCESS only when all three checks pass. The first
        ' failing check sets the control to focus and the message.
        Dim intErrCode As Integer = -255


        Try
            ' The outputs are reset first, so on success the caller gets no focus control and an
            ' empty message.
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            '--------------------------------------------------------------------------------
            'No1.支払日のエラーチェック
            If Not txtDenYmd.Value.HasValue Then
                ' The check is on whether the date box has a value, not on the form of its text.
                ' FbTxt_WriteHeaderRcd later takes characters 5 to 8 of that text.
                PO_FocusCtl = txtDenYmd
                PO_ErrMsg = "支払日を入力して下さい。"
                Exit Try
            End If

            'No2.プリンタ名のエラーチェック(未選択チェック)
            If cboPrinter.SelectedIndex < 0 Then
                '０件選択のケースを弾く
                PO_FocusCtl = cboPrinter
                ' SelectedIndex is -1 when the combo is empty or nothing is selected, for example
                ' when InitPrinter found no printers.
                PO_ErrMsg = "プリンタを選択して下さい。"
                Exit Try
            End If

            'No3.出力先フォルダのエラーチェック(未入力チェック)
            If OutputDirBox.Text.Trim = "" Then
                ' Only emptiness is checked here. A folder typed in that does not exist is not
                ' caught here and will only fail once MakeFbTxt builds the path or opens the file.
                PO_FocusCtl = OutputDirBox
                PO_ErrMsg = "出力先フォルダを入力して下さい。"
                Exit Try
            End If

            ' Reached only when all three checks passed.
            intErrCode = C_ERROR_SUCCESS

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod.ReflectedType.ToString() & vbCrLf _
                      & sf.GetMethod.Name
        End Try

        ErrCheck_Joken = intErrCode
    End Function

    '************************************************************
    '　FBテキストファイル出力
    '************************************************************
    Private Function MakeFbTxt(PI_lstFbMyBank As List(Of ZenginFileData.BankGroup) _
                               , PI_GokeiCntOfAll As Integer _
                               , ByRef PO_ErrMsg As String) As Integer
        ' For each bank group a new file is created. For each of its account groups a header, one
        ' data record per transfer and a trailer are written, and one end record closes the file.
        ' One account group with 2 transfers gives 5 records, which is 600 characters without CRLF
        ' or 610 with it.
        Dim intErrCode As Integer = -255
        Dim strFileFullName As String = ""
        ' Holds the file that is currently open. It is closed at the end of each bank group and
        ' reset to Nothing, which the Finally relies on.
        Dim objFile As System.IO.StreamWriter = Nothing

        Try
            PO_ErrMsg = ""
            '進捗ダイアログの表示
            m_frmSyori.SetBarValue(PI_GokeiCntOfAll, 0, 0)

            '銀行ごとに処理
            For i As Integer = 0 To PI_lstFbMyBank.Count - 1
                ' The file name is built from the bank code and the run timestamp. Two bank groups
                ' with the same trimmed BANK_CD would therefore get the same file name, and
                ' because the writer does not append, the second would overwrite the first.
                Dim objFbMyBank As ZenginFileData.BankGroup = PI_lstFbMyBank(i)

                ' The file name is "FB送信データ_", then the trimmed bank code, "_", the run time
                ' formatted as yyMMddHHmmss, and ".txt", placed in the folder shown in
                ' OutputDirBox.
                If Com05_PathBuild(OutputDirBox.Text, "FB送信データ_" & objFbMyBank.BANK_CD.Trim & _
                 "_" & Format(m_dSyoriTime, "yyMMddHHmmss") & ".txt", strFileFullName) <> 0 Then
                    PO_ErrMsg = "txtファイルのフルパス文字列の生成に失敗しました。"
                    Exit Try
                End If

                ' Append is False, so an existing file with the same name is overwritten. The text
                ' is written with Encoding.Default.
                objFile = My.Computer.FileSystem.OpenTextFileWriter(strFileFullName, False, System.Text.Encoding.Default)

                '支店口座ごとに処理
                For j As Integer = 0 To objFbMyBank.MyKoza.Count - 1
                    ' Each account group gets its own header and trailer, so a single file can
                    ' hold several header/data/trailer blocks before its single end record.
                    Dim objFbMyKoza As ZenginFileData.AccountGroup = objFbMyBank.MyKoza(j)

                    'ヘッダーレコードを1レコードだけ書く
                    If FbTxt_WriteHeaderRcd(objFile, objFbMyBank, objFbMyKoza, PO_ErrMsg) <> C_ERROR_SUCCESS Then
                        ' A failed record write leaves PO_ErrMsg set by the writer and exits the
                        ' Try. The Finally then closes the partly written file.
                        Exit Try
                    End If

                    ' One data record is written per transfer detail, and the progress bar moves
                    ' once for each.
                    For k As Integer = 0 To objFbMyKoza.ToKoza.Count - 1

                        Dim objFbToKoza As ZenginFileData.TransferDetail = objFbMyKoza.ToKoza(k)

                        '・データレコードを回数分だけ書く
                        If FbTxt_WriteDataRcd(objFile, objFbToKoza, PO_ErrMsg) <> C_ERROR_SUCCESS _
                            Then Exit Try
                        '1レコード処理が終わったことを伝える
                        m_frmSyori.CountUp(1)
                        ' DoEvents lets the progress dialog handle its cancel button between
                        ' records. The cancel flag is checked right after each data record is
                        ' written.
                        Application.DoEvents()
                        '中断ボタンで停止
                        If m_frmSyori.CancelClicked Then
                            ' On cancel, the current file is left on disk with no trailer or end
                            ' record, together with any files already completed.
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Try
                        End If
                    Next
                    'トレーラーレコードを1レコードだけ書く
                    If FbTxt_WriteTrailerRcd(objFile, objFbMyKoza, PO_ErrMsg) <> C_ERROR_SUCCESS Then
                        ' The trailer takes its count and amount from the account group's own
                        ' totals, not from the records counted in this loop.
                        Exit Try
                    End If
                Next

                'エンドレコードを1レコードだけ書く
                If FbTxt_WriteEndRcd(objFile, PO_ErrMsg) <> C_ERROR_SUCCESS _
                    Then Exit Try
                ' Character 0x1A, Ctrl-Z, the traditional end-of-file marker, is written once
                ' after the end record when chkEof is checked.
                If chkEof.Checked = True Then
                    'EOFを書く
                    objFile.Write(ChrW(&H1A))
                End If

                ' Closing here and setting the variable to Nothing keeps the Finally from closing
                ' the same writer twice for a file that completed normally.
                objFile.Close()
                objFile = Nothing
            Next

            ' Reached only after every bank group's file has been written and closed.
            intErrCode = C_ERROR_SUCCESS
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod.ReflectedType.ToString() & vbCrLf _
                      & sf.GetMethod.Name
        Finally
            ' On an early exit this closes the file left open. After a normal run objFile is
            ' Nothing, and the resulting exception is ignored.
            Try
                objFile.Close()
                objFile = Nothing
            Catch ex As Exception

            End Try
        End Try

        MakeFbTxt = intErrCode
    End Function

    '-----------------------------------------------------------------------------
    '　FBテキストファイル出力（ヘッダーレコード）
    '　ヘッダーレコードを書き込みます
    '-----------------------------------------------------------------------------
    Private Function FbTxt_WriteHeaderRcd(ByRef P_File As System.IO.StreamWriter _
                                          , ByRef PI_FbMyBank As ZenginFileData.BankGroup _
                                          , ByRef PI_FbMyKoza As ZenginFileData.AccountGroup _
                                          , ByRef PO_ErrMsg As String) As Integer
        ' Layout of the header record: "1", "21", "0", then the requester code (10), requester
        ' name (40), date (4), bank code (4), bank name (15), branch code (3), branch name (15),
        ' account type (1), account number (7) and 17 spaces. The text fields go through
        ' Com06_StrCut with the width of their slot.
        Dim intErrCode As Integer = -255
        Dim strWriteStr As String = ""

        Try
            ' The date field is Mid(txtDenYmd.Text, 5, 4), characters 5 to 8. For a text laid out
            ' as yyyyMMdd that is MMdd. The account type is appended as is, so it must be exactly
            ' one character for the account number to start at position 97.
            PO_ErrMsg = ""

            'No01.データ区分―１～１：１
            'ヘッダーレコードは「１」固定。
            strWriteStr = strWriteStr & "1"

            'No02.種別コード―２～３：２
            '全銀協統一フォーマットは「２１」
            strWriteStr = strWriteStr & "21"

            'No03.コード区分―４～４：１
            'コード区分は「０」
            strWriteStr = strWriteStr & "0"

            'No04.依頼人コード―５～１４：１０
            strWriteStr = strWriteStr & Com06_StrCut(PI_FbMyKoza.FB_IRAI_CD.Trim, 10, "L", True)

            'No05.依頼人名―１５～５４：４０
            strWriteStr = strWriteStr & Com06_StrCut(PI_FbMyKoza.KANAMEIGI.Trim, 40, "L", True)

            'No06.委託者振込日―５５～５８：４
            strWriteStr = strWriteStr & Mid(Me.txtDenYmd.Text, 5, 4)

            'No07.仕向先銀行番号―５９～６２：４
            strWriteStr = strWriteStr & Com06_StrCut(PI_FbMyBank.BANK_CD.Trim, 4, "L", True)

            'No08.仕向先銀行名―６３～７７：１５
            strWriteStr = strWriteStr & Com06_StrCut(PI_FbMyBank.BANK_KM.Trim, 15, "L", True)

            'No09.仕向先支店番号―７８～８０：３
            strWriteStr = strWriteStr & Com06_StrCut(PI_FbMyKoza.SITEN_CD.Trim, 3, "L", True)

            'No10.仕向先支店名―８１～９５：１５
            strWriteStr = strWriteStr & Com06_StrCut(PI_FbMyKoza.SITEN_KM.Trim, 15, "L", True)

            'No11.依頼預金種目―９６～９６：１
            strWriteStr = strWriteStr & PI_FbMyKoza.KOZA_SYU

            'No12.依頼人口座番号―９７～１０３：７
            strWriteStr = strWriteStr & Com06_StrCut(PI_FbMyKoza.KOZA_NO.Trim, 7, "L", True)

            'No13.ブランク―１０４～１２０：１７
            '常にブランクで出力。
            strWriteStr = strWriteStr & Space(17)

            ' With the checkbox on, each record becomes 122 characters including the CRLF. With it
            ' off, records follow each other directly as 120-character blocks.
            If LineBreakCheck.Checked Then
                strWriteStr = strWriteStr & vbCrLf
            End If

            ' Nothing is written unless every field was built, because the record is assembled in
            ' a string and then written once.
            P_File.Write(strWriteStr)

            intErrCode = C_ERROR_SUCCESS

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                     & sf.GetMethod.ReflectedType.ToString() & vbCrLf _
                     & sf.GetMethod.Name
        End Try

        FbTxt_WriteHeaderRcd = intErrCode
    End Function

    '-----------------------------------------------------------------------------
    '　FBテキストファイル出力（データレコード）
    '　データレコードを書き込みます
    '-----------------------------------------------------------------------------
    Private Function FbTxt_WriteDataRcd(ByRef P_File As System.IO.StreamWriter _
                              , ByRef PI_FbToKoza As ZenginFileData.TransferDetail _
                              , ByRef PO_ErrMsg As String) As Integer
        ' Layout of the data record: "2", then bank code (4), bank name (15), branch code (3),
        ' branch name (15), "0000", account type (1), account number (7), account holder (30),
        ' amount (10), "1", 20 spaces for the two customer codes, "7", 1 space and 7 spaces.
        Dim intErrCode As Integer = -255
        Dim strWriteStr As String = ""

        Try
            ' The amount is formatted with ten "0"s taken from Dt_FuriKin, so for example 12345
            ' becomes "0000012345". FB_KOZA_SYU is appended raw and must be one character to keep
            ' the account number at position 44.
            PO_ErrMsg = ""

            'No01.データ区分―１～１：１
            'データレコードは「２」固定。
            strWriteStr = strWriteStr & "2"

            'No02.振込先銀行番号―２～５：４
            strWriteStr = strWriteStr & Com06_StrCut(PI_FbToKoza.FB_BANK_CD.Trim, 4, "L", True)

            'No03.振込先銀行名―６～２０：１５
            strWriteStr = strWriteStr & Com06_StrCut(PI_FbToKoza.FB_BANK_KN.Trim, 15, "L", True)

            'No04.振込先支店番号―２１～２３：３
            strWriteStr = strWriteStr & Com06_StrCut(PI_FbToKoza.FB_SITEN_CD.Trim, 3, "L", True)

            'No05.振込先支店名―２４～３８：１５
            strWriteStr = strWriteStr & Com06_StrCut(PI_FbToKoza.FB_SITEN_KN.Trim, 15, "L", True)

            'No06.手形交換所番号―３９～４２：４
            '常にゼロを出力。
            strWriteStr = strWriteStr & "0000"

            'No07.預金種目―４３～４３：１
            strWriteStr = strWriteStr & PI_FbToKoza.FB_KOZA_SYU

            'No08.口座番号―４４～５０：７
            strWriteStr = strWriteStr & Com06_StrCut(PI_FbToKoza.FB_KOZA_NO.Trim, 7, "L", True)

            'No09.預金口座名義人―５１～８０：３０
            strWriteStr = strWriteStr & Com06_StrCut(PI_FbToKoza.FB_KOZA_KN.Trim, 30, "L", True)

            'No10.振込金額―８１～９０：１０
            '右詰左余白0で出力。
            strWriteStr = strWriteStr & Format(PI_FbToKoza.KIN _
                                               , StrDup(CInt(enmFbKeta.Dt_FuriKin), "0"))

            'No11.新規コード―９１～９１：１
            strWriteStr = strWriteStr & "1"

            'No12.顧客コード１―９２～１０１：１０
            'ブランク出力。
            strWriteStr = strWriteStr & Space(CInt(enmFbKeta.Dt_CustomerCd1))

            'No13.顧客コード２―１０２～１１１：１０
            'ブランク出力。
            strWriteStr = strWriteStr & Space(CInt(enmFbKeta.Dt_CustomerCd2))

            'No14.振込指定区分―１１２～１１２：１
            strWriteStr = strWriteStr & "7"

            'No15.識別表示―１１３～１１３：１
            'ブランク出力。
            strWriteStr = strWriteStr & Space(CInt(enmFbKeta.Dt_Sikibetu))

            'No16.ブランク―１１４～１２０：７
            'ブランク出力。
            strWriteStr = strWriteStr & Space(CInt(enmFbKeta.Dt_Blank))


            ' Line breaks follow the same checkbox as the other record types, so one file is
            ' either all CRLF-terminated or not CRLF-terminated at all.
            If LineBreakCheck.Checked Then
                strWriteStr = strWriteStr & vbCrLf
            End If

            ' The caller counts one progress step after each successful call.
            P_File.Write(strWriteStr)

            intErrCode = C_ERROR_SUCCESS

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame

            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod.ReflectedType.ToString() & vbCrLf _
                      & sf.GetMethod.Name
        End Try

        FbTxt_WriteDataRcd = intErrCode
    End Function

    ''' <summary>
    ''' FBテキストファイル出力（トレーラーレコード）
    ''' 　トレーラーレコードを書き込みます
    ''' </summary>
    ''' <param name="P_File"></param>
    ''' <param name="PI_FbMyKoza"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FbTxt_WriteTrailerRcd(ByRef P_File As System.IO.StreamWriter _
                                           , ByRef PI_FbMyKoza As ZenginFileData.AccountGroup _
                                           , ByRef PO_ErrMsg As String) As Integer
        ' Layout of the trailer record: "8", the total count padded to 6 digits, the total amount
        ' padded to 12 digits, and 101 spaces. For example, a count of 3 and an amount of 150000
        ' give "8000003000000150000" followed by the spaces.
        Dim intErrCode As Integer = -255
        Dim strWriteStr As String = ""

        Try
            ' GokeiCnt and GokeiKin come from the account group as delivered by ReadShaData. The
            ' report's total cells use the same two values.
            PO_ErrMsg = ""

            'No01.データ区分―１～１：１
            'トレーラーレコードは「８」固定。
            strWriteStr = strWriteStr & "8"

            'No02.合計件数―２～７：６
            '右詰左余白0で出力。
            strWriteStr = strWriteStr & Format(PI_FbMyKoza.GokeiCnt _
                                               , StrDup(CInt(enmFbKeta.Tr_GokeiCnt), "0"))

            'No03.合計金額―８～１９：１２
            '右詰左余白0で出力。
            strWriteStr = strWriteStr & Format(PI_FbMyKoza.GokeiKin _
                                               , StrDup(CInt(enmFbKeta.Tr_GokeiKin), "0"))

            'No04.ブランク―２０～１２０：１０１
            'ブランク出力。
            strWriteStr = strWriteStr & Space(CInt(enmFbKeta.Tr_Blank))

            ' Follows LineBreakCheck like the header and data records.
            If LineBreakCheck.Checked Then
                strWriteStr = strWriteStr & vbCrLf
            End If

            P_File.Write(strWriteStr)

            intErrCode = C_ERROR_SUCCESS
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame

            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod.ReflectedType.ToString() & vbCrLf _
                      & sf.GetMethod.Name
        End Try
        FbTxt_WriteTrailerRcd = intErrCode
    End Function

    '-----------------------------------------------------------------------------
    '　FBテキストファイル出力（エンドレコード）
    '　エンドレコードを書き込みます
    '-----------------------------------------------------------------------------
    Private Function FbTxt_WriteEndRcd(ByRef P_File As System.IO.StreamWriter _
                                       , ByRef PO_ErrMsg As String) As Integer
        ' The end record is "9" followed by 119 spaces. MakeFbTxt writes it once per file, after
        ' all account groups of the bank.
        Dim intErrCode As Integer = -255
        Dim strWriteStr As String = ""

        Try
            ' Resetting the message keeps a caller's earlier text from being taken as a failure of
            ' this write.
            PO_ErrMsg = ""

            'No01.データ区分―１～１：１
            'エンドレコードは「９」固定。
            strWriteStr = strWriteStr & "9"

            'No02.ブランク―２～１２０：１１９
            'ブランク出力。
            strWriteStr = strWriteStr & Space(CInt(enmFbKeta.Ed_Blank))

            ' When line breaks are on, the end record carries a CRLF too, before any EOF character
            ' MakeFbTxt may add.
            If LineBreakCheck.Checked Then
                strWriteStr = strWriteStr & vbCrLf
            End If

            P_File.Write(strWriteStr)

            intErrCode = C_ERROR_SUCCESS

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                     & sf.GetMethod.ReflectedType.ToString() & vbCrLf _
                     & sf.GetMethod.Name
        End Try

        FbTxt_WriteEndRcd = intErrCode
    End Function

    'リポートオブジェクトへの出力
    Private Function ReportOut(PI_lstFbMyBank As List(Of ZenginFileData.BankGroup) _
                               , PI_GokeiCntOfAll As Integer _
                               , ByRef PO_ErrMsg As String) As Integer
        ' The report pages through banks, then account groups, then transfers, in the same order
        ' as the text files. intOutputLastRow is the row offset on the current page, counting from
        ' 0.
        Dim intErrCode As Integer = -255
        Dim strPrinterName As String = ""
        Dim intOutputLastRow As Integer = 0

        Try
            '初期処理＆退避
            'メッセージ内容クリア
            PO_ErrMsg = ""

            ' The selected printer becomes the default printer for the length of the report. The
            ' Finally always sets gstrDefaultPrinterNm back as the default.
            strPrinterName = Me.cboPrinter.SelectedItem.Text

            'デフォルトプリンタの切り替え
            FK01_SetDefaultPrinter(strPrinterName)

            '帳票リセット
            Me.XlsxReport1.Dispose()
            ' A fresh CellReport is created for each run so that no pages are left over from an
            ' earlier run. Because XlsxReport1 is handled with Handles, its Error handler is
            ' attached to the new object.
            Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport

            'テンプレートファイル名称設定
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> C_ERROR_SUCCESS Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf _
                        & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            ' The template is checked again here, right before it is loaded, with the same message
            ' as in SubMainProc.
            Me.XlsxReport1.FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
            'レポ開始
            Me.XlsxReport1.Report.Start(AdvanceSoftware.VBReport.ReportMode.Speed, "FBデータ作成")
            Me.XlsxReport1.Report.File()

            '進捗ダイアログの表示
            m_frmSyori.SetBarValue(PI_GokeiCntOfAll, 0, 0)

            ' Each bank group starts the template sheet again with Page.Start. A missing or
            ' damaged sheet is turned into a message rather than the generic exception text.
            For intFbMyBankCnt As Integer = 0 To PI_lstFbMyBank.Count - 1
                Dim objFbMyBank As ZenginFileData.BankGroup
                objFbMyBank = PI_lstFbMyBank(intFbMyBankCnt)

                Try
                    XlsxReport1.Page.Start(C_XLS_SHEET_NM, "1")
                Catch ex As Exception
                    PO_ErrMsg = "FB送信振込予定一覧表のデザインファイル" & vbCrLf _
                                & "　" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & vbCrLf _
                                & "内に、シート名「" & C_XLS_SHEET_NM & "」が存在しないか破損しているため、" & vbCrLf _
                                & "処理を行えません。"
                End Try
                ' The message from the inner Catch is checked after the Try, because Exit Try
                ' inside that Catch would only leave the inner block.
                If PO_ErrMsg <> "" Then Exit Try

                For intFbMyKozaCnt As Integer = 0 To objFbMyBank.MyKoza.Count - 1
                    Dim objFbMyKoza As ZenginFileData.AccountGroup = objFbMyBank.MyKoza(intFbMyKozaCnt)

                    ' Paging example: 50 transfers in one account group fill rows 0 to 21 of page
                    ' 1 and rows 0 to 21 of page 2, then rows 0 to 5 of page 3. The totals go onto
                    ' that third page.
                    For intFbToKozaCnt As Integer = 0 To objFbMyKoza.ToKoza.Count - 1
                        Dim objFbToKoza As ZenginFileData.TransferDetail = objFbMyKoza.ToKoza(intFbToKozaCnt)

                        ' The page break is taken before a row is written, so a page is only
                        ' started when there is another detail row to put on it.
                        If intOutputLastRow >= RptDesign.Dtl_RowCnt Then
                            'テンプレート1Pageに収まる明細行数を超えた場合に、次へ送る
                            XlsxReport1.Page.Next(True)
                            intOutputLastRow = 0
                        End If

                        ' At row 0 of each page the 33 template rows are repeated and the heading
                        ' cells are filled: issue date, company short name, source
                        ' bank/branch/account/requester code, and payment date. Every page of an
                        ' account group therefore repeats its heading.
                        If intOutputLastRow = 0 Then
                            Dim typXlsReport As AdvanceSoftware.VBReport.CellReport
                            typXlsReport = Me.XlsxReport1

                            'page内のCELLを一括で繰り返す処理
                            typXlsReport.Page.Repeat(1, 33)

                            typXlsReport.Cell("**発行日").Value = Format(m_dSyoriTime, "yyyy/MM/dd")
                            typXlsReport.Cell("**会社略称").Value = gstrKaiRyk

                            ' Within each code/name pair a half-width space is used, and a
                            ' full-width space separates bank, branch and account.
                            typXlsReport.Cell("**振込元銀行口座").Value = objFbMyBank.BANK_CD.Trim & " " & objFbMyBank.BANK_KM.Trim & "　" & _
                                            objFbMyKoza.SITEN_CD.Trim & " " & objFbMyKoza.SITEN_KM.Trim & "　" & _
                                            objFbMyKoza.KOZA_NO.Trim & " " & objFbMyKoza.FB_IRAI_CD.Trim
                            typXlsReport.Cell("**支払日").Value = Me.txtDenYmd.DisplayText

                            typXlsReport = Nothing
                        End If

                        '1行分を記録
                        If ReportOut_SetOneLine(objFbToKoza, intOutputLastRow, PO_ErrMsg) <> C_ERROR_SUCCESS Then Exit Try

                        ' The row offset passed to ReportOut_SetOneLine is the value before this
                        ' increment, so the first detail lands at offset 0.
                        intOutputLastRow += 1

                        '1レコード処理が終わったことを伝える
                        m_frmSyori.CountUp(0)
                        ' DoEvents lets the progress dialog take a cancel click. A cancel stops
                        ' the report before it is previewed or printed.
                        Application.DoEvents()
                        '中断ボタンで停止
                        If m_frmSyori.CancelClicked Then
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Try
                        End If
                    Next

                    ' The totals come from the account group, not from the rows written, and are
                    ' set on that group's last page.
                    With XlsxReport1
                        'Cell単位
                        .Cell("**合計件数").Value = objFbMyKoza.GokeiCnt
                        .Cell("**合計金額").Value = objFbMyKoza.GokeiKin
                    End With
                    '支店口座について合計したら次のページへ飛ばす
                    XlsxReport1.Page.Next(True)
                    ' Each account group starts on a new page: the counter is reset so the next
                    ' group gets its own heading through the row-0 branch.
                    intOutputLastRow = 0
                Next
                'ページの終了
                XlsxReport1.Page.Next(True)
                ' Page.End closes the sheet for this bank. The next bank group opens the sheet
                ' again with Page.Start.
                XlsxReport1.Page.End()
            Next

            ' The report has to be ended before GetDocument below can hand the finished document
            ' to the preview form.
            XlsxReport1.Report.End()

            '印刷の場合
            Dim objFrmPreview As FRM_COM01_Preview
            ' The preview form gets the title, a path under gstrMyTmpDirNm and the chosen printer.
            ' chkPreview decides between showing it modally and calling PrintDirect.
            objFrmPreview = New FRM_COM01_Preview("FBデータ作成" _
                                                    , gstrMyTmpDirNm & "\" & "FBデータ作成" _
                                                    , strPrinterName)
            'アクティブドキュメントの設定
            objFrmPreview.SetDocument(XlsxReport1.GetDocument("FBデータ作成"))
            If chkPreview.Checked Then
                objFrmPreview.ShowDialog(Me)
            Else
                objFrmPreview.PrintDirect()
            End If
            objFrmPreview.Dispose()
            objFrmPreview = Nothing

            ' Success is set only after preview or printing has returned and the preview form has
            ' been disposed.
            intErrCode = C_ERROR_SUCCESS
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame

            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod.ReflectedType.ToString() & vbCrLf _
                      & sf.GetMethod.Name
        Finally
            ' After a normal run Page.End and Report.End have already been called. These repeats
            ' are each wrapped in their own Try, so a call that fails on an already-ended report
            ' is ignored.
            Try
                XlsxReport1.Page.End()
            Catch ex As Exception
            End Try
            ' Report.End runs in its own Try so that it is still attempted when Page.End above
            ' throws.
            Try
                'レポ出力終了
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try

            '終わったら元に戻す
            FK01_SetDefaultPrinter(gstrDefaultPrinterNm)

        End Try

        ReportOut = intErrCode
    End Function
    ''' <summary>
    ''' Fills one detail row of the template. PI_RowPosGap is the row offset from each named "**"
    ''' cell, from 0 to 21 as managed by ReportOut.
    ''' </summary>
    Private Function ReportOut_SetOneLine(ByRef PI_FbToKoza As ZenginFileData.TransferDetail _
                                              , PI_RowPosGap As Integer _
                                              , ByRef PO_ErrMsg As String) As Integer
        Dim intErrCode As Integer = -255

        Try
            PO_ErrMsg = ""

            With XlsxReport1
                ' Codes and names are joined with ":" from their trimmed values. The cells are not
                ' cut to the FB field widths the way the text file's fields are.
                .Cell("**振込先銀行", 0, PI_RowPosGap).Value = PI_FbToKoza.FB_BANK_CD.Trim _
                                & ":" & PI_FbToKoza.FB_BANK_KN.Trim
                .Cell("**振込先支店", 0, PI_RowPosGap).Value = PI_FbToKoza.FB_SITEN_CD.Trim _
                                & ":" & PI_FbToKoza.FB_SITEN_KN.Trim
                Dim strKozaSyuName As String = ""
                ' An account type of "1" is shown as 普通. Any other value, including an empty one,
                ' is shown as 当座.
                If PI_FbToKoza.FB_KOZA_SYU = "1" Then
                    strKozaSyuName = "普通"
                Else
                    strKozaSyuName = "当座"
                End If
                .Cell("**振込先口座種別", 0, PI_RowPosGap).Value = strKozaSyuName

                .Cell("**振込先口座番号", 0, PI_RowPosGap).Value = PI_FbToKoza.FB_KOZA_NO.Trim
                .Cell("**振込先口座名義カナ", 0, PI_RowPosGap).Value = PI_FbToKoza.FB_KOZA_KN.Trim
                .Cell("**振込金額", 0, PI_RowPosGap).Value = PI_FbToKoza.KIN
            End With

            intErrCode = C_ERROR_SUCCESS
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame

            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                       & sf.GetMethod.ReflectedType.ToString() & vbCrLf _
                       & sf.GetMethod.Name
        End Try

        ReportOut_SetOneLine = intErrCode
    End Function

    ''************************************************************
    ''   プリンタ状態確認
    ''                           Name    :CheckZenkaiPritner
    ''                           IN      :PO_PrinterNm 印刷するプリンタ名 
    ''                                  :PO_ErrMsg     エラー時に表示するメッセージ 
    ''************************************************************
    Private Function CheckZenkaiPritner(ByRef PO_PrinterNm As String, ByRef PO_ErrMsg As String) As Integer
        ' The printer name comes from the ini key ZenkaiPrinterName under Me.Name. When
        ' Com02_CheckWanPrinter returns an empty string, its output name is used instead.
        Dim intErrCode As Integer = -255
        Try
            PO_PrinterNm = ""

            'デフォルトプリンタの取得
            Dim strWanPrinterNm As String = ""
            Dim strZenkaiPrinter As String = ""
            Dim bolZenkaiPrinterChk As Boolean = False
            ' The return code of Com05_IniGet is not checked. If the read fails, the empty initial
            ' value is passed on to the printer check.
            Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", strZenkaiPrinter)
            Dim strResult As String = ""
            'Printer Check
            strResult = Com02_CheckWanPrinter(strZenkaiPrinter, strWanPrinterNm, bolZenkaiPrinterChk)
            If strResult = "" Then
                strResult = strWanPrinterNm
                ' Returns -255 with a message box only when no printer name was found and preview
                ' is off. With preview on, an empty name is returned as success.
                If chkPreview.Checked = False And strResult = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & _
                                    "プリンタを設定してください", "FBデータ作成", MessageBoxButtons.OK)
                    GoTo Exit_Function
                End If
            End If

            PO_PrinterNm = strResult

            intErrCode = C_ERROR_SUCCESS

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame

            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                       & sf.GetMethod.ReflectedType.ToString() & vbCrLf _
                       & sf.GetMethod.Name
        End Try
' The GoTo lands here with intErrCode still at -255 and PO_ErrMsg unchanged.
Exit_Function:
        CheckZenkaiPritner = intErrCode

    End Function

    ''' <summary>
    ''' vbreportのErrorイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Report errors are passed to Com02_JudgeVBReportError together with the current report
        ' object.
        Com02_JudgeVBReportError(Me.XlsxReport1, e)
    End Sub

    ''' <summary>
    ''' iniファイルへ書込処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function WriteIni() As Integer
        ' Every value is written as a string. The checkboxes are stored as "1" or "0", and the
        ' constructor treats only "0" as unchecked.
        Dim strMsg As String = ""
        Dim intRtn As Integer = -255
        Try

            ' Errors here are shown by this method itself, because it is called from FormClosing,
            ' which has no error handling of its own.
            If Me.LineBreakCheck.Checked Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "IncludeCrlf", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "IncludeCrlf", "0")
            End If

            If Me.chkEof.Checked Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "IncludeEof", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "IncludeEof", "0")
            End If

            If Me.chkPreview.Checked Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
            End If

            '前回使用したプリンタ
            If Me.cboPrinter.SelectedItem IsNot Nothing Then
                ' The printer name is saved only when one is selected, so an empty combo keeps the
                ' previously stored name.
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", Me.cboPrinter.SelectedItem.Text)
            End If

            'FBテキストファイルの出力先フォルダ
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "FbTxtDirNm", Me.OutputDirBox.Text)
            intRtn = C_ERROR_SUCCESS
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString() & vbCrLf _
                    & sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "FBデータ作成", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' Fills cboPrinter with the names returned by FK04_GetPrinter and picks the entry to select.
    ''' Errors go back to the constructor through PO_ErrMsg.
    ''' </summary>
    Private Function InitPrinter(ByRef PO_ErrMsg As String) As Integer
        Dim intErrCode As Integer = -255
        Dim strMsg As String = ""

        Try
            'INIファイルに保管していた前回使用のプリンタ名を読込
            Dim strZenkaiPrinterName As String = ""
            Dim strInitDefaultPrinterNm As String = ""

            ' The last printer is read from a section named by Me.Name with "002" replaced by
            ' "001". WriteIni saves under Me.Name as it stands.
            If Com05_IniGet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", strMsg) = C_INI_COM_SUCCESS And strMsg <> "" Then
                strZenkaiPrinterName = Trim(strMsg)
            End If

            Dim strPrinterNm As String = ""
            Dim bolPrinterChk As Boolean = False

            'Printer Check
            strMsg = Com02_CheckWanPrinter(strZenkaiPrinterName, strPrinterNm, bolPrinterChk)

            '登録されているプリンタ名の取得
            Dim strPrinters() As String = FK04_GetPrinter(strInitDefaultPrinterNm)
            '最終選択したプリンタをCombobox値に設定

            Dim i As Integer
            ' Each printer name is added as both the item's text and its value, which is why
            ' ReportOut and WriteIni can read SelectedItem.Text as the printer name.
            For i = 0 To strPrinters.Length - 1
                Me.cboPrinter.AddList(strPrinters(i), strPrinters(i))
            Next

            ' The name returned by Com02_CheckWanPrinter is preferred. When it is empty, the name
            ' filled in by FK04_GetPrinter is selected instead.
            If strMsg <> "" Then
                FK04_GetComboSelectIndex(CType(Me.cboPrinter, Object), strMsg, True, 0, 1)
            Else
                FK04_GetComboSelectIndex(CType(Me.cboPrinter, Object), strInitDefaultPrinterNm, True, 0, 1)
                ' Falls back to the first printer when that name matched no entry. If the list is
                ' empty, nothing is selected and ErrCheck_Joken will ask for a printer.
                If Me.cboPrinter.SelectedIndex = -1 And Me.cboPrinter.Items.Count > 0 Then
                    Me.cboPrinter.SelectedIndex = 0
                End If
            End If

            intErrCode = C_ERROR_SUCCESS

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame

            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                       & sf.GetMethod.ReflectedType.ToString() & vbCrLf _
                       & sf.GetMethod.Name
        End Try

        InitPrinter = intErrCode
    End Function

End Class
