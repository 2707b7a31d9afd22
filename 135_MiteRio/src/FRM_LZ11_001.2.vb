' Partial form class for the product inventory list screen (商品在庫一覧表), built on FRM_COM01_001. The
' constructor restores window geometry and the preview flag from the program's ini file, sets up
' the spread styles, loads the permission level and the executable path, and resets and reads the
' search conditions. It then fills the date range with the current month and applies the report
' type. FormClosing writes the same ini keys back and then calls WriteIni. F1 and the detail
' dialog both lead into btnSearch_Click. Every handler collects error text in sMsg and shows it
' from Finally.
Partial Public Class FRM_LZ11_001
    Inherits MiteRio.FRM_COM01_001

#Region "プロパティ"

#End Region

#Region "   変数"


    Private m_prtJoken As New System.Text.StringBuilder

#End Region

#Region "   定数"

    Private C_LST_MACRO_NM_ZAIKO As String = ""

#End Region

#Region "Public関数・コンストラクタ"

    Public Sub New()
        InitializeComponent()

        ' Any non-empty sMsg, set here or by a called routine, is shown in Finally and marks the
        ' form Abort. This also happens after the Exit Sub statements below, because Finally still
        ' runs.
        Dim sMsg As String = ""
        Dim strValue As String = ""

        Try
            Me.Text = lblFrmTitle.Text
            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            '### スクリーン情報（位置、サイズ、画面状態）復元 #################
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strValue) = 0 And strValue <> "" Then
                ' The saved state is compared with CStr of the enum. A maximized window restores
                ' only its state. A minimized one restores nothing, so the form keeps its default
                ' size and position. Width, height, top and left are applied only for other
                ' states.
                If strValue = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strValue <> CStr(FormWindowState.Minimized) Then
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strValue) = 0 And strValue <> "" Then
                        ' A non-numeric stored value makes CInt throw, which reaches Catch and
                        ' aborts the form.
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

            '### プレビュー画面の表示フラグ
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", strValue) = 0 And strValue = "0" Then
                ' Only an explicit "0" turns preview off. A missing key or any other value leaves
                ' it on.
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            ' Docking is laid out from the back of the z-order forward. Sending pnlTitle back last
            ' makes it dock first, then pnlFoot, so pnl1 fills only the space that remains.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            spdMain.Visible = False
            spdMain.Dock = DockStyle.Fill

            ' SetSpdDefine shows its own message, so the form is only marked Abort.
            If SetSpdDefine() <> 0 Then
                Me.DialogResult = DialogResult.Abort
                Exit Sub
            End If

            ' Loads the permission level into m_nKyokaKbn_Zaidai. On failure, any text the call
            ' put into sMsg is shown and the form is aborted by Finally.
            If FK01.FK01_GetKengen(C_URIDAI_PGID, FK01.gstrInpMan, m_nKyokaKbn_Zaidai, sMsg) <> 0 Then
                Exit Sub
            End If
            Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_URIDAI_EXENAME, m_exePath_Zaidai)

            ' Conditions are reset before ReadIni runs and before cboTyohyo and chkLotFl_Fukumu
            ' are set from m_Joken.
            MDL_LZ11_Main.m_Joken.Initialize()

            Call ReadIni()

            ' Invariant format keeps Gregorian yyyyMM digits whatever the user's calendar. The
            ' start is always day 01 of the current month, and Com06_99toDD receives the same
            ' month with day 99.
            txtYmdFr.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            txtYmdTo.Text = Com06.Com06_99toDD(Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "99")

            With cboTyohyo
                ' Item order fixes the index: 0 is 商品別 and 1 is ロット別. A Tyohyo outside 0..1 throws
                ' and aborts the form.
                .AddList("商品別", 0)
                .AddList("ロット別", 0)
                .SelectedIndex = MDL_LZ11_Main.m_Joken.Tyohyo
            End With

            chkLotFl_Fukumu.Checked = MDL_LZ11_Main.m_Joken.LotFlFukumu

            txtSoukoCd.Text = ""
            lblSoukoNm.Text = ""
            txtHinCdFr.Text = ""
            lblHinRmFr.Text = ""
            txtHinCdTo.Text = ""
            lblHinRmTo.Text = ""
            txtLotNo_Aimai.Text = ""
            txtSellByYmd_Fr.Text = ""
            txtSellByYmd_To.Text = ""

            ' Called directly with Nothing arguments so the screen matches the selected report
            ' type before first display. The handler must therefore not rely on sender or e.
            Call cboTyohyo_SelectedIndexChanged(Nothing, Nothing)

        Catch ex As Exception
            ' A StackTrace created inside the Catch block makes frame 0 the current method. The
            ' message names this class and method, not where the exception was raised.
            Dim stFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            sMsg = ex.Message & vbCrLf & vbCrLf & _
                   stFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                   stFrame.GetMethod.Name
        Finally
            If sMsg <> "" Then
                MessageBox.Show(sMsg, "商品在庫一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub
#End Region

#Region "フォームイベント"

    ''' <summary>初期処理</summary>
    Private Sub FRM_LZ11_001_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load


        Dim sMsg As String = ""

        Try
            ' A negative result stops loading. Mode changes to InitErr only if sMsg was filled.
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, sMsg) < 0 Then
                Exit Sub
            End If
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            SubChangeMode(MyMode.Init)
        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            sMsg = ex.Message & vbCrLf & vbCrLf & _
                   stFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                   stFrame.GetMethod.Name
        Finally
            If sMsg <> "" Then
                MessageBox.Show(sMsg, "商品在庫一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    ''' <summary>終了要求あり処理（×ボタン押下時発生）</summary>
    Private Sub FRM_LZ11_001_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing saves state on every close, after the operation log entry.
        FK01.FK01_WriteOpeLog("終了", "")

        '### スクリーン情報（位置、サイズ、画面状態）保存 #################
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)

        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)

        '### プレビュー画面の表示フラグ保持
        If chkPreview.Checked = True Then
            ' Written as "1"/"0" to match the constructor, where only "0" unchecks preview.
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        '条件をiniに出力
        Call WriteIni()

    End Sub

    Private Sub FRM_LZ11_001_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F1 is ignored while the active custom control has its list dropped down, so the key
        ' stays with that list. It is also ignored while the form is disabled. Setting Handled
        ' stops further processing of the key.
        If (Not CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) AndAlso Me.Enabled) Then
            Select Case e.KeyCode
                Case System.Windows.Forms.Keys.F1
                    e.Handled = True
                    Call btnSearch_Click(Nothing, Nothing)
            End Select
        End If
    End Sub

#End Region

#Region "ローカル関数"

    ''' <summary>スプレッドの基本設定</summary>
    Private Function SetSpdDefine() As Integer
        Dim sMsg As String = ""
        ' Stays -255 unless every style is registered. Each failing registration leaves through
        ' Exit Try with its message in sMsg, which Finally shows.
        Dim nResult As Integer = -255

        Try
            With spdMain
                .TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Bottom
                Call SpdComm.SetFocusIndicator(spdMain)
                Call SpdComm.ChangeInputmap(spdMain)


                With .Sheets(0)
                    ' R1C1 references address cells by row and column number.
                    .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
                    .OperationMode = FarPoint.Win.Spread.OperationMode.Normal
                    .RowHeader.Visible = False
                End With

                If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, sMsg, _
                                        255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                    Exit Try
                End If

                If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_RIGHT, sMsg, _
                                        255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                    Exit Try
                End If

                ' The quantity and unit-price styles take their decimal places from FK01 settings.
                ' Values are limited to plus or minus 9,999,999, or 999,999,999 for unit price.
                If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, _
                                    -9999999.0, 9999999.0, True, sMsg, True, True, True, _
                                    FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.No) <> 0 Then
                    Exit Try
                End If

                If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_JUR, FK01.gKetaJUR_SYOSU_DISP, _
                                    -9999999.0, 9999999.0, True, sMsg, True, True, True, _
                                    FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.No) <> 0 Then
                    Exit Try
                End If

                If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, _
                                    -999999999.0, 999999999.0, True, sMsg, True, True, True, _
                                    FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.No) <> 0 Then
                    Exit Try
                End If

                ' The integer style uses 0 decimals and allows up to 14 integer digits either side
                ' of zero.
                If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_INTEGER, 0, _
                                    -99999999999999.0, 99999999999999.0, True, sMsg, True, True, True, _
                                    FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.No) <> 0 Then
                    Exit Try
                End If

                With .Sheets(0)
                    ' The sheet starts hidden with no rows, so no blank grid appears before data
                    ' is loaded.
                    .Visible = False
                    .RowCount = 0
                End With
            End With

            nResult = 0

        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            sMsg = ex.Message & vbCrLf & vbCrLf & _
                   stFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                   stFrame.GetMethod.Name
        Finally
            If sMsg <> "" Then
                MessageBox.Show(sMsg, "商品在庫一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nResult

    End Function

#End Region

#Region "ボタンイベント"

    ''' <summary>明細ボタン　クリックイベント</summary>
    Private Sub btnSyosai_Click(sender As System.Object, e As System.EventArgs) Handles btnSyosai.Click

        Dim sMsg As String = ""
        Dim frmObj As FRM_LZ11_002 = Nothing

        Try

            frmObj = New FRM_LZ11_002

            ' Cancelling or closing the detail dialog without OK leaves the current results
            ' untouched. Only OK re-runs the search.
            If frmObj.ShowDialog(Me) <> DialogResult.OK Then Exit Sub

            Call btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            sMsg = ex.Message & vbCrLf & vbCrLf & _
                     stFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                     stFrame.GetMethod.Name
            ' Re-enables the form and resets the cursor so an exception cannot leave the screen
            ' locked.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        Finally
            If sMsg <> "" Then
                MessageBox.Show(sMsg, "商品在庫一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' The dialog is disposed in Finally on every path, including the early Exit Sub and
            ' exceptions.
            If Not frmObj Is Nothing Then
                frmObj.Dispose()
                frmObj = Nothing
            End If
        End Try
    End Sub

#End Region

End Class
