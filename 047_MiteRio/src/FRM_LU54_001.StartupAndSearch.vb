' Runs a search screen whose constructor restores the last window geometry from an INI file,
' defines the grid's styles and hidden columns, loads five permission levels and fills default
' search inputs, while Load registers the screen as active and switches to the initial mode. The
' search button, or F1, validates inputs with FncErrCheck and logs the operation. It then clears
' the grid, opens a three-step progress form and fetches data into m_ds through GetDenData.
' ShowData_Meisai fills the grid before the form switches to display mode. Closing writes the
' window state, size and position back to the INI section named after the form, where the next
' constructor reads them.
Partial Public Class FRM_LU54_001

    Inherits FRM_COM01_001

    ''' <summary>
    ''' Permission level that FK01_GetKengen fills for C_JYU_PGID during construction, alongside the
    ''' Uri, Htu, Sir and Prd levels.
    ''' </summary>
    Private m_nKyokaKbn_Jyu As Integer
    Private m_prtJoken As New System.Text.StringBuilder

    ''' <summary>
    ''' デフォルトコンストラクタ
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Sub New()

        MyBase.New()

        InitializeComponent()

        ' 初期処理
        Dim strRtn As String = ""
        ' One buffer is reused for all five INI reads, so each read overwrites the value of the
        ' previous one.
        Dim strWindowState As String = ""

        ' An early Exit Sub still runs the Finally, which reports whatever strRtn holds at that
        ' point and marks the form as aborted.
        Try

            Me.Text = Me.lblFrmTitle.Text   ' タイトル設定
            pnl1.Visible = False   ' この画面では使用しないので不可視にしておく
            pnl1.Dock = DockStyle.Fill

            Me.InitChildCtrlAllowDrop(New Control() {Panel1}) '子コントロールのD&D対応

            ' 前回終了時のフォームサイズを復元
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strWindowState) = 0 _
                And strWindowState <> "" Then
                ' The state is saved as CInt of the enum, so the text compared here is its number:
                ' Maximized is 2, Minimized is 1 and Normal is 0. A saved minimized state restores
                ' nothing, and the form opens at its default size and position.
                If strWindowState = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strWindowState = CStr(FormWindowState.Minimized) Then
                    ' なにもしない
                Else
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWindowState) = 0 _
                        And strWindowState <> "" Then
                        ' Each dimension is restored only if its own key was read; non-numeric
                        ' text makes CInt throw, which the Catch turns into a message and an
                        ' aborted form.
                        Me.Width = CInt(strWindowState)
                    End If

                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWindowState) = 0 _
                        And strWindowState <> "" Then
                        Me.Height = CInt(strWindowState)
                    End If

                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strWindowState) = 0 _
                        And strWindowState <> "" Then
                        Me.Top = CInt(strWindowState)
                    End If

                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWindowState) = 0 _
                        And strWindowState <> "" Then
                        Me.Left = CInt(strWindowState)
                    End If
                End If
            End If

            '検索状況保持用のクラス生成
            MDL_LU54_Main.m_Joken.Initialize()

            '各パネルのレイアウト
            pnl1.SendToBack()      '条件
            ' Each SendToBack places its panel behind the earlier ones, so pnlTitle ends up
            ' rearmost; WinForms docks the rearmost controls first.
            pnlFoot.SendToBack()   '条件（ボタン領域）
            pnlTitle.SendToBack()  'タイトル

            ' The grid stays hidden until a search has filled it.
            spdMain.Visible = False   ' 一覧
            spdMain.Dock = DockStyle.Fill

            ' スプレッド初期処理
            If SetSpdDefine() <> 0 Then
                ' SetSpdDefine shows its own error message, and strRtn is still empty here, so the
                ' Finally neither shows a second message nor sets Abort.
                Exit Sub
            End If

            ' 権限取得
            If FK01_GetKengen(C_JYU_PGID, gstrInpMan, m_nKyokaKbn_Jyu, strRtn) <> 0 Then
                Exit Sub
            End If

            If FK01_GetKengen(C_URI_PGID, gstrInpMan, m_nKyokaKbn_Uri, strRtn) <> 0 Then
                Exit Sub
            End If

            If FK01_GetKengen(C_HTU_PGID, gstrInpMan, m_nKyokaKbn_Htu, strRtn) <> 0 Then
                Exit Sub
            End If

            If FK01_GetKengen(C_SIR_PGID, gstrInpMan, m_nKyokaKbn_Sir, strRtn) <> 0 Then
                Exit Sub
            End If

            If FK01_GetKengen(C_PRD_PGID, gstrInpMan, m_nKyokaKbn_Prd, strRtn) <> 0 Then
                Exit Sub
            End If

            ' 入力項目 初期値
            radJyu.Checked = True

            ' ReadIni runs after radJyu is checked, so anything it sets takes precedence over that
            ' default. The text boxes below are reset afterwards, so they always start from these
            ' values.
            ReadIni()

            Me.txtDenNoFr.Text = ""
            Me.txtDenNoTo.Text = ""
            ' InvariantInfo keeps Gregorian digits whatever the user's culture, so the From date
            ' is always the current yyyyMM followed by 01.
            Me.txtDenYmdFr.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            ' The month of the From date, with 99 as its day, is passed to Com06_99toDD, and the
            ' result becomes the To date.
            Me.txtDenYmdTo.Text = Com06_99toDD(Me.txtDenYmdFr.Text.Substring(0, 6) & "99")

            Me.txtTokskCd.Text = ""
            Me.txtTokskCd.CdCheck()

            Me.txtSirskCd.Text = ""
            Me.txtSirskCd.CdCheck()

            Me.txtHinCd.Text = ""
            Me.txtHinCd.CdCheck()

            ' 事業所
            FK04_SetCombo_Jigyou(True, strRtn, Me.cboJigyou)
            ' This runs after the combo is filled, because the index for m_Joken.DenJigyouCd, set
            ' up by Initialize above, is looked up among the items just loaded.
            FK04_GetComboSelectIndex(Me.cboJigyou, MDL_LU54_Main.m_Joken.DenJigyouCd, True, 0, 0)

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the method running this Catch, so the message names
            ' this form's type and the constructor.
            strRtn = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strRtn <> "" Then
                MessageBox.Show(strRtn, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort lets code that checks DialogResult tell that construction failed.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 画面Load処理
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub FRM_LU54_001_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        Dim strRtn As String = ""

        Try
            ' アクティブ化した画面IDを記憶
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strRtn) < 0 Then Exit Sub

            ' ショートカットキー設定
            SetShortcuts(Me, GcShortcut1, Nothing, True)

            '画面初期化
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            strRtn = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strRtn <> "" Then
                MessageBox.Show(strRtn, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 画面終了時処理
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub FRM_LU54_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' ログ出力
        FK01_WriteOpeLog("終了", "")

        ' 画面を閉じる時にサイズを記録
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState))
        ' Width, Height, Top and Left are saved even when the form is maximized or minimized, but
        ' the constructor reads them back only for the normal state.
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)

        ' WriteIni runs only after the geometry has been written.
        WriteIni()

    End Sub

    ''' <summary>
    ''' 検索条件のEnter遷移
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub FRM_LU54_001_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown

        ' The search disables the form, so F1 pressed during a search does nothing, and keys are
        ' left alone while a custom drop-down is open.
        If GetCustomControlIsDroppedDown(Me.ActiveControl) = False AndAlso Me.Enabled = True Then

            Select Case e.KeyCode

                Case Keys.Enter  ' Enter
                    Dim wNm As String = Me.ActiveControl.Name
                    ' Enter is redirected only from cboJigyou, moving forward through tab stops
                    ' and nested controls and wrapping at the end.
                    If wNm = "cboJigyou" Then
                        e.Handled = True
                        Me.SelectNextControl(Me.cboJigyou, True, True, True, True)
                    End If

                Case Keys.F1    ' 集計処理
                    e.Handled = True
                    ' btnSearch_Click uses neither sender nor e, so passing Nothing is enough.
                    btnSearch_Click(Nothing, Nothing)

            End Select

        End If

    End Sub

    ''' <summary>
    ''' スプレッド初期処理
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Function SetSpdDefine() As Integer

        Dim strRtn As String = ""
        ' -255 stays the result on any failing style registration or exception; only reaching the
        ' end sets 0.
        SetSpdDefine = -255

        Try

            With spdMain

                '-- スプレッドの設定
                .TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
                .TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top

                ' フォーカス行の表示
                SetFocusIndicator(spdMain)

                ' モバイル入力支援
                ChangeInputmap(spdMain)

                ' スプレッドシート全体設定
                For i As Integer = 0 To 0
                    ' 行列番号をR1C1形式
                    .Sheets(i).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
                    ' セルポインターを表示しておく
                    .Sheets(i).OperationMode = FarPoint.Win.Spread.OperationMode.Normal
                    ' 行番号は非表示
                    .Sheets(i).RowHeader.Visible = False
                Next

                ' セルスタイルを登録
                If AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, strRtn, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Function
                If AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_RIGHT, strRtn, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Function
                ' Quantities allow seven integer digits, prices nine and amounts fourteen with no
                ' decimals, e.g. -99999999999999 to 99999999999999; quantity and price decimals
                ' come from the gKeta display settings.
                If AddNamedStyle_Currency(spdMain, C_STYLENAME_SUR,
                                          gKetaSUR_SYOSU_DISP, -9999999, 9999999,
                                          True, strRtn, True, True, True,
                                          FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                          FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Function
                If AddNamedStyle_Currency(spdMain, C_STYLENAME_TANKA,
                                          gKetaTANKA_SYOSU_DISP, -999999999, 999999999,
                                          True, strRtn, True, True, True,
                                          FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                          FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Function
                If AddNamedStyle_Currency(spdMain, C_STYLENAME_KIN,
                                          0, -99999999999999, 99999999999999,
                                          True, strRtn, True, True, True,
                                          FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                          FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Function

                With .Sheets(0)

                    ' Columns 11 to 59, 49 in all, get light-blue headers.
                    For i As Integer = 11 To 59
                        .ColumnHeader.Columns(i).BackColor = gcolorLightBlue
                    Next

                    .Columns(0).Visible = False
                    .Columns(1).Visible = False
                    .Columns(11).Visible = False
                    .Columns(21).Visible = False
                    .Columns(31).Visible = False
                    .Columns(40).Visible = False
                    .Columns(50).Visible = False

                End With
            End With

            SetSpdDefine = 0
            Exit Function

        Catch ex As Exception
            strRtn = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strRtn <> "" Then
                MessageBox.Show(strRtn, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' 検索ボタンクリック
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim strRtn As String = ""

        Try

            ' The form is disabled with a wait cursor for the whole search; the Finally always
            ' restores both, and FncErrCheck restores them itself before showing a validation
            ' message.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' 入力判定
            If FncErrCheck() < 0 Then Exit Sub

            ' 操作ログ出力
            If radJyu.Checked = True Then
                ' Only the radio button that is checked decides the log text; its number and date
                ' labels match the selected slip type.
                FK01_WriteOpeLog("集計", radJyu.Text & ", 受注No: " & txtDenNoFr.Text & " ～ " & txtDenNoTo.Text & ", 受注日: " & txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text)
            ElseIf radUri.Checked = True Then
                FK01_WriteOpeLog("集計", radUri.Text & ", 売上No: " & txtDenNoFr.Text & " ～ " & txtDenNoTo.Text & ", 売上日: " & txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text)
            ElseIf radHtu.Checked = True Then
                FK01_WriteOpeLog("集計", radHtu.Text & ", 発注No: " & txtDenNoFr.Text & " ～ " & txtDenNoTo.Text & ", 発注日: " & txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text)
            ElseIf radSir.Checked = True Then
                FK01_WriteOpeLog("集計", radSir.Text & ", 仕入No: " & txtDenNoFr.Text & " ～ " & txtDenNoTo.Text & ", 仕入日: " & txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text)
            End If

            spdMain.Visible = False
            ' Rows from the previous search are dropped before fetching, so a failed search leaves
            ' the grid empty and hidden.
            spdMain.ActiveSheet.RowCount = 0

            ' The progress form is given three step labels, one for each stage of fetching and
            ' showing the data.
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"基準伝票データ取得中", "リレーデータ取得中", "データ表示中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            If GetDenData() < 0 Then Exit Sub

            ' With no base rows the search stops here; the Finally closes the progress form and
            ' shows the zero-result message.
            If m_ds.Tables("TAISYO").Rows.Count = 0 Then
                strRtn = "集計結果は０件でした。"
                Exit Sub
            End If

            ' --------------------------------------
            ' 基準データもリレーもなければ中止
            ' --------------------------------------
            If m_ds.Tables("TAISYO").Rows.Count = 0 And m_ds.Tables("RELAY").Rows.Count = 0 Then
                strRtn = "集計結果は０件でした。"
                Exit Sub
            End If

            ' プログレスパーの数値設定
            m_frmSyori.SetBarValue(1, 0, 0)

            ' スプレッドへの表示処理
            If ShowData_Meisai() < 0 Then Exit Sub

            ' The grid is made visible only after ShowData_Meisai succeeds.
            spdMain.Visible = True

            ' ２．データ取得完了なら、プログレスバーの位置 > MAXにして去る
            m_frmSyori.CountUp(3)

            ' グリッド描画強制
            System.Windows.Forms.Application.DoEvents()
            ' DoEvents paints the grid and also processes a pending cancel click, so CancelClicked
            ' is checked only afterwards.
            If m_frmSyori.CancelClicked = True Then
                strRtn = "処理を中止しました。"
                Exit Sub
            End If

            ' ﾌｫｰｶｽ制御
            spdMain.ActiveSheet.SetActiveCell(0, 1)
            ' Making cell (0,1) active with Top/Left first scrolls the view to the first row and
            ' left edge. Cell (0,0) is then made active with Nearest, which leaves that scroll
            ' position in place.
            spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
            spdMain.ActiveSheet.SetActiveCell(0, 0)
            spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            ' プログレスバーを閉じる前に元の画面へフォーカスを戻しておく
            FK01_FncToTopGamen(Me.Handle, strRtn)

            ' プログレスバー 終了
            m_frmSyori.Close()
            ' Clearing the field makes the IsNot Nothing check in the Finally skip a second Close.
            m_frmSyori = Nothing
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            '表示モードへ
            SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            strRtn = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            Try
                ' On any early exit the progress form is closed here; the empty inner Catch keeps
                ' a failed close from hiding the message shown below.
                If m_frmSyori IsNot Nothing Then
                    ' プログレスバーを閉じる前に元の画面へフォーカスを戻しておく
                    FK01_FncToTopGamen(Me.Handle, "")

                    ' プログレスバー 終了
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            ' The form is re-enabled on every path, including after a failed validation or a
            ' cancel.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strRtn <> "" Then
                MessageBox.Show(strRtn, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' [F1]検索処理 入力チェック
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Function FncErrCheck() As Integer

        Dim strRtn As String = ""
        ' -255 is returned for a failed check or an exception; 0 only when every check passes.
        FncErrCheck = -255

        Try

            'リレー表示
            If chkJyu.Checked = False And
               chkUri.Checked = False And
               chkHtu.Checked = False And
               chkSir.Checked = False And
               chkPrd.Checked = False Then
                ' At least one of the five relay checkboxes must be ticked.
                Me.ActiveControl = chkJyu
                strRtn = "リレー表示はどれか１つ以上チェックを付けてください"
                Exit Function
            End If

            '伝票Noの整合性チェック
            If Trim(txtDenNoFr.Text) <> "" And Trim(txtDenNoTo.Text) <> "" Then
                ' Select Case True runs the branch of the first radio button that is checked.
                Select Case True

                    Case radJyu.Checked
                        ' "{0, 9}" right-aligns the text in nine characters with leading spaces,
                        ' so digit strings compare by length first: "99" becomes "       99" and
                        ' sorts before "      100". Text longer than nine characters gets no
                        ' padding.
                        If String.Format("{0, 9}", txtDenNoFr.Text) > String.Format("{0, 9}", txtDenNoTo.Text) Then
                            Me.ActiveControl = txtDenNoTo
                            strRtn = "伝票Noの範囲指定が不正です"
                            GoTo ERR_MSG
                        End If

                    Case radHtu.Checked
                        If String.Format("{0, 9}", txtDenNoFr.Text) > String.Format("{0, 9}", txtDenNoTo.Text) Then
                            Me.ActiveControl = txtDenNoTo
                            strRtn = "伝票Noの範囲指定が不正です"
                            GoTo ERR_MSG
                        End If

                    Case radUri.Checked, radSir.Checked
                        ' Sales and purchase numbers are compared as trimmed text, character by
                        ' character, with no padding.
                        If txtDenNoFr.Text.Trim > txtDenNoTo.Text.Trim Then
                            Me.ActiveControl = txtDenNoTo
                            strRtn = "伝票Noの範囲指定が不正です"
                            GoTo ERR_MSG
                        End If

                End Select
            End If

            '伝票日付の整合性チェック
            If Trim(txtDenYmdFr.Text) <> "" And Trim(txtDenYmdTo.Text) <> "" Then
                ' Dates are yyyyMMdd strings of equal length, so text comparison follows date
                ' order: 20240105 sorts before 20240110.
                If txtDenYmdFr.Text > txtDenYmdTo.Text Then
                    Me.ActiveControl = txtDenYmdTo
                    strRtn = "伝票日付の範囲指定が不正です"
                    GoTo ERR_MSG
                End If
            End If

            FncErrCheck = 0
            Exit Function

' Validation errors are shown here and strRtn is cleared, so the Finally does not show the same
' message again; the function still returns -255.
ERR_MSG:
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(strRtn, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            strRtn = ""

        Catch ex As Exception
            strRtn = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strRtn <> "" Then
                MessageBox.Show(strRtn, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

End Class
