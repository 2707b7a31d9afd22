' Sets up a report screen: it restores window size, position and the preview choice from the
' program's INI file, defines the spreadsheet grid, gets permissions and executable paths for four
' voucher-entry programs, and fills default search conditions. The constructor runs first. The
' Load handler then registers the active program and, when eight start-up parameters were passed,
' replaces the conditions with them and searches at once. FormClosing writes the same INI keys
' back for the next constructor to read.
Partial Public Class FRM_LZ12_001
    Inherits MiteRio.FRM_COM01_001

#Region "定数宣言"

#End Region

#Region "メンバー定数宣言"


    ''' <summary>
    ''' 実行条件一覧用
    ''' </summary>
    ''' <remarks></remarks>
    Private m_prtJoken As New System.Text.StringBuilder
#End Region


#Region "プロパティー"
#End Region


#Region "公開メソッド"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' 設計関連操作
        Me.InitializeComponent()

        '終了時に出す情報
        Dim sMsg As String = ""
        ' sVal is the output buffer for every INI read below, so each read overwrites the previous
        ' value.
        Dim sVal As String = ""

        ' 初期処理（エラートラップ）
        Try
            Me.Text = lblFrmTitle.Text

            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            ' A stored key is used only when the read returns 0 and the value is non-empty;
            ' otherwise the designer values stay.
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", sVal) = 0 And sVal <> "" Then
                ' A stored Minimized state changes nothing, so the form never opens minimized;
                ' size and position are restored only in the Case Else branch, not for Maximized.
                Select Case sVal
                    Case FormWindowState.Minimized
                    Case FormWindowState.Maximized
                        WindowState = FormWindowState.Maximized
                    Case Else
                        If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", sVal) = 0 And sVal <> "" Then
                            ' A non-numeric stored value makes CInt throw, and the Catch below
                            ' reports it.
                            Me.Width = CInt(sVal)
                        End If
                        If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", sVal) = 0 And sVal <> "" Then
                            Me.Height = CInt(sVal)
                        End If

                        If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", sVal) = 0 And sVal <> "" Then
                            Me.Top = CInt(sVal)
                        End If
                        If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", sVal) = 0 And sVal <> "" Then
                            Me.Left = CInt(sVal)
                        End If
                End Select
            End If
            ' Preview is off only when the stored value is exactly "0"; a missing or any other
            ' value turns it on.
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", sVal) = 0 And sVal = "0" Then
                Me.chkPreview.Checked = False
            Else
                Me.chkPreview.Checked = True
            End If

            ' With program ID P and name N this gives "FkHb_ListFmtP_N.xlsx".
            m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"

            '終了時に出す情報
            MDL_LZ12_Main.m_Joken.Initialize()

            ReadIni()

            '見栄え
            Call pnl1.SendToBack()
            Call pnlFoot.SendToBack()
            Call pnlTitle.SendToBack()

            spdMain.Visible = False
            spdMain.Dock = DockStyle.Fill
            '見栄え

            '-----------------------------------------------------------------------
            'スプレッドに定義を行う処理
            '-----------------------------------------------------------------------
            If SetSpdDefine() <> 0 Then
                ' Exit Try jumps to Finally and skips the rest of setup; the message and Abort
                ' happen only if sMsg has text.
                Exit Try
            End If

            '-----------------------------------------------------------------------
            '売上伝票入力実行ファイルチェック
            '-----------------------------------------------------------------------
            '権限取得（実行許可区分）
            If FK01_GetKengen(C_URIINP_PGID, FK01.gstrInpMan, Me.m_nKyokaKbn_UriInp, sMsg) <> 0 Then
                Exit Try
            End If
            '実行ファイルパス取得
            Call Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_URIINP_EXENAME, Me.m_exePath_UriInp)

            '-----------------------------------------------------------------------
            '仕入伝票入力実行ファイルチェック
            '-----------------------------------------------------------------------
            '権限取得（実行許可区分）
            If FK01_GetKengen(C_SIRINP_PGID, FK01.gstrInpMan, Me.m_nKyokaKbn_SirInp, sMsg) <> 0 Then
                Exit Try
            End If
            '実行ファイルパス取得
            Call Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_SIRINP_EXENAME, Me.m_exePath_SirInp)


            '-----------------------------------------------------------------------
            '値引伝票入力実行ファイルチェック
            '-----------------------------------------------------------------------
            '権限取得（実行許可区分）
            If FK01_GetKengen(C_NSKINP_PGID, FK01.gstrInpMan, Me.m_nKyokaKbn_NskInp, sMsg) <> 0 Then
                Exit Try
            End If

            '実行ファイルパス取得
            Call Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_NSKINP_EXENAME, Me.m_exePath_NskInp)

            '-----------------------------------------------------------------------
            '製造伝票入力実行ファイルチェック
            '-----------------------------------------------------------------------
            '権限取得（実行許可区分）
            If FK01_GetKengen(C_PRDINP_PGID, FK01.gstrInpMan, Me.m_nKyokaKbn_PrdInp, sMsg) <> 0 Then
                Exit Try
            End If

            '実行ファイルパス取得
            Call Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_PRDINP_EXENAME, Me.m_exePath_PrdInp)
            Me.cboHinNarabi.SelectedIndex = 0
            ' The start date is the first day of the current month in yyyyMMdd, built with
            ' invariant culture so the digits do not depend on regional settings.
            txtKikanFr.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            ' The first six characters of the start date plus "99" go to Com06_99toDD, and its
            ' result becomes the end date.
            txtKikanTo.Text = Com06_99toDD(txtKikanFr.Text.Substring(0, 6) & "99")

            ' The default warehouse is the one FK02_Search_Souko finds for the current business
            ' unit; on a non-zero return the field is blank, and CdCheck runs in both cases.
            If FK02_Search_Souko("", False, FK02Siyokbn.SiyoOn, gstrInpJigyou, -1) = 0 Then
                txtSoukoCd.Text = Trim(gusrFK02_Souko.SOUKO_CD)
            Else
                txtSoukoCd.Text = ""
            End If
            txtSoukoCd.CdCheck()
            txtHinCdFr.Text = ""
            txtHinCdFr.CdCheck()
            txtHinCdTo.Text = ""
            txtHinCdTo.CdCheck()

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is the current method, so the message names this
            ' class and the constructor, not the frame that threw.
            Dim stFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            sMsg = ex.Message & vbCrLf & vbCrLf _
                   & stFrame.GetMethod.ReflectedType.ToString() _
                   & vbCrLf & stFrame.GetMethod.Name

        Finally

            ' ｴﾗｰ発生時はメッセージを表示し、異常終了
            If sMsg <> "" Then
                MessageBox.Show(sMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK _
                   , MessageBoxIcon.Exclamation)
                ' Abort marks the form's result as a failed start for whoever shows it.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub
#End Region

#Region "権限処理"
    ''' <summary>
    ''' 起動時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_LZ12_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim sMsg As String = ""

        ' 起動時処理(エラートラップ)
        Try
            'アクティブPG更新
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, sMsg) < 0 Then
                ' Only a negative result stops start-up; zero or positive continues.
                Exit Try
            End If
            SetShortcuts(Me, Me.GcShortcut1, Nothing, True)

            '日付関連追記20120830
            If gstrAddParam.Length = 8 Then
                '期間、倉庫コード
                If gstrAddParam(6) = CStr(0) Or gstrAddParam(6) = CStr(1) Then
                    ' Only "0" or "1" is accepted as the sort-order index; any other value falls
                    ' back to 0.
                    Me.cboHinNarabi.SelectedIndex = CInt(gstrAddParam(6))
                Else
                    Me.cboHinNarabi.SelectedIndex = 0
                End If

                ' The literal token "Blank" stands for an empty warehouse code, and the same
                ' applies to the business-unit code below.
                If gstrAddParam(2) = "Blank" Then
                    Me.txtSoukoCd.Text = ""
                Else
                    Me.txtSoukoCd.Text = gstrAddParam(2)
                End If
                Me.txtSoukoCd.CdCheck()

                Me.txtHinCdFr.Text = gstrAddParam(3)
                Me.txtHinCdFr.CdCheck()
                Me.txtHinCdTo.Text = gstrAddParam(3)
                Me.txtHinCdTo.CdCheck()

                Me.txtKikanFr.Text = gstrAddParam(4)
                Me.txtKikanTo.Text = gstrAddParam(5)

                If gstrAddParam(7) = "Blank" Then
                    m_Joken.SokJigyouCd = ""
                Else
                    m_Joken.SokJigyouCd = gstrAddParam(7)
                End If
                ' The screen is put into Init mode before the search is started directly through
                ' the button handler with no sender or event arguments.
                Call SubChangeMode(MyMode.Init)

                Call btnSearch_Click(Nothing, Nothing)
            Else
                Call SubChangeMode(MyMode.Init)
            End If
        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            sMsg = ex.Message & vbCrLf & vbCrLf _
                & stFrame.GetMethod.ReflectedType.ToString() _
                & vbCrLf & stFrame.GetMethod.Name

        Finally
            ' ｴﾗｰ発生時はメッセージを表示し、権限変更実行
            If sMsg <> "" Then
                MessageBox.Show(sMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' On any start-up error the screen switches to InitErr mode after the message.
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub
#End Region

    Private Sub FRM_LZ12_001_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Call FK01_WriteOpeLog("終了", "")

        ' WindowState is saved as its numeric enum value, the form the constructor's Select Case
        ' compares against.
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
        ' Preview is saved as "1" or "0", matching the constructor, which treats anything but "0"
        ' as on.
        If chkPreview.Checked = True Then
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        ' WriteIni runs after the window keys are saved, as the closing counterpart of the ReadIni
        ' call in the constructor.
        WriteIni()
    End Sub

End Class
