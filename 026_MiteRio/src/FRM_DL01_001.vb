Imports AdvanceSoftware.VBReport
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Public Class FRM_DL01_001
    Inherits FRM_COM01_001

#Region "定数"
    ''' <summary>
    ''' Named Spread styles. SetSpdDefine creates them and ShowData assigns them to cells, so each
    ''' name only has to match between those two places.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrencyTextCnter"
    ''' <summary>
    ''' Used as the caption of every message box in this form and as the document and sheet name of
    ''' the 正 estimate. MakeNewPage compares m_nowDocNm only with the 控 name, so any other document
    ''' name uses this sheet.
    ''' </summary>
    Private Const C_XLS_SHEET_NM_COMMON As String = "見積書"

    ''' <summary>
    ''' Passed to Page.Repeat in MakeNewPage, so each new page copies this many template rows.
    ''' </summary>
    Private Const C_DSN_PAGEROW As Integer = 66                         ' レポートの1枚に表示できる行数
    Private Const C_DSN_MEISAI_CNT As Integer = 11                      ' 明細最大行数

#Region "得意先ファイル転送用のフォルダ"
    ''' <summary>
    ''' Sub-folder of gstrMyTmpDirNm where SubF7Syori stages the PDFs. Its files are removed before
    ''' each upload, and Upload_WR_Denpyo deletes the whole folder after a run that reaches its end.
    ''' </summary>
    Private Const C_WR_FOLDERNAME_TEMP As String = "WRUploadTemp"
#End Region

#End Region

    ''' <summary>
    ''' Screen states applied by SubChangeMode and recorded in m_mode.
    ''' </summary>
    Private Enum MyMode As Integer
        InitErr = 0
        Init = 1
        Hyoji = 2
    End Enum

    ''' <summary>
    ''' Grid column indexes used by ShowData and by the active-cell calls after a search. They must
    ''' follow the column order of spdBody_Sheet1.
    ''' </summary>
    Private Enum enmCol As Integer
        DenYmd = 0
        MitNo = 1
        TokskNm1 = 2
        Kenmei = 3
        TanNm = 4
        InpmanRm = 5
        ListEnd
    End Enum

#Region "変数宣言"
    Dim m_mode As MyMode
    ''' <summary>
    ''' True only when Load was started with the "見積即伝" parameter. In that case the form stays
    ''' hidden, and the progress-window cleanup in search, print and upload skips
    ''' FK01_FncToTopGamen.
    ''' </summary>
    Dim m_sokuden As Boolean = False

    Dim m_zenkaiDir As String                       '前回フォルダ位置

    ''' <summary>
    ''' Holds the result of GetData_Denpyo. ReadData disposes it and replaces it on every search,
    ''' and F7 and F10 pass the same set to GetData_Meisai.
    ''' </summary>
    Private m_ds As DataSet
    ''' <summary>
    ''' Name of the report document being built: the 正 or 控 name in SubF10Syori, the common name in
    ''' SubF7Syori. MakeNewPage picks the template sheet from it, and the preview dialog fetches the
    ''' finished document by it.
    ''' </summary>
    Private m_nowDocNm As String                    'ｼｰﾄ名
    ''' <summary>
    ''' Template file name under gstrXlsDirNm. Both F7 and F10 check that the file exists before
    ''' starting a report.
    ''' </summary>
    Public m_ExcelTemplateNm As String

#Region "型定義"
    ''' <summary>
    ''' One totals bucket per tax rate and tax code. AddToTotalByZeirit fills these while
    ''' PrintDenpyo walks the detail rows of one slip.
    ''' </summary>
    Private Structure typTotalByZeirit               '消費税毎に集計した情報
        Dim ZEIRIT As Decimal
        Dim KAZEI_CD As String
        Dim KAZEI_RM As String
        Dim KIN As Decimal
        Dim ZEIOFF As Decimal
        Dim ZEI As Decimal
        Dim IKKATUZEI As Decimal

        ''' <summary>
        ''' A structure created with New leaves its string fields as Nothing. This sets them to
        ''' empty strings and zeroes the amounts before a new bucket is filled.
        ''' </summary>
        Public Sub Initialize()
            ZEIRIT = 0
            KAZEI_CD = ""
            KAZEI_RM = ""
            KIN = 0
            ZEIOFF = 0
            ZEI = 0
            IKKATUZEI = 0
        End Sub
    End Structure
#End Region

    ''' <summary>
    ''' Cleared at the start of every PrintDenpyo call, so it holds only one slip's buckets. Entries
    ''' keep first-seen order, which is also the order the tax summary lines print in.
    ''' </summary>
    Private m_TotalByZeirit As New List(Of typTotalByZeirit)        '消費税毎の集計データ

    ''' <summary>
    ''' Index 0 is the 正 checkbox and index 1 the 控 checkbox. The same index selects the ini key,
    ''' the printer and the document name in ReadIni, WriteIni, CheckZenkaiPritner and SubF10Syori.
    ''' </summary>
    Private m_chkInsatuOn(1) As Ctl_ColorCheck

#Region "WebReport連携"
    ''' <summary>
    ''' Values left behind for Upload_WR_Denpyo. PrintDenpyo sets the slip total and company name.
    ''' MakeNewPage sets the customer code and names on the first page it draws while the code field
    ''' is still empty.
    ''' </summary>
    Private m_WRUploadKin As Decimal = 0
    Private m_WRUploadKaiNm As String = ""
    Private m_WRUploadTorihikiskCd As String = ""
    Private m_WRUploadTorihikiskNm1 As String = ""
    Private m_WRUploadTorihikiskNm2 As String = ""
#End Region

    ''' <summary>
    ''' Set to 1 when the user declines printing in the one-shot launch path, and Load then skips
    ''' SubF10Syori. SubF7Syori resets it to 0 on entry.
    ''' </summary>
    Private m_PriSkipFl As Integer

#End Region

#Region "初期処理"
    ''' <summary>
    ''' Restores the window geometry and the preview flag from the ini file, fills the copy-checkbox
    ''' array, loads settings, then prepares the grid and search fields. An exception is shown and
    ''' sets DialogResult to Abort. An early Exit Sub leaves the rest of the setup undone.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim sErr As String = ""
        Dim WkVal As String = ""

        Try
            '-------------------------------------------------
            ' 変数初期値設定
            '-------------------------------------------------

            Me.Text = lblFrmTitle.Text
            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            '-------------------------------------------------
            ' Aplication IniからWindowState情報を取得
            '-------------------------------------------------
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", WkVal) = 0 And WkVal <> "" Then
                ' A saved Maximized state is restored as is. A saved Minimized state skips the
                ' size and position keys entirely, so bounds recorded while minimized are never
                ' reapplied.
                If WkVal = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf WkVal <> CStr(FormWindowState.Minimized) Then
                    '前回位置復元
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", WkVal) = 0 And WkVal <> "" Then
                        Me.Width = CInt(WkVal)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", WkVal) = 0 And WkVal <> "" Then
                        Me.Height = CInt(WkVal)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", WkVal) = 0 And WkVal <> "" Then
                        Me.Top = CInt(WkVal)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", WkVal) = 0 And WkVal <> "" Then
                        Me.Left = CInt(WkVal)
                    End If
                End If
            End If

            ' Preview defaults to on: only an explicit "0" turns it off, so a missing key or a
            ' failed read keeps it on.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", WkVal) = 0 And WkVal = "0" Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"

            ' Must be filled before ReadIni, which sets Checked through these array entries.
            m_chkInsatuOn(0) = chkInsatuOn_Sei
            m_chkInsatuOn(1) = chkInsatuOn_Hikae

            '-------------------------------------------------
            ' 条件項目初期処理
            '-------------------------------------------------
            m_Joken.Initialize()

            '-------------------------------------------------
            ' IniファイルからIni情報を取得
            '-------------------------------------------------
            ReadIni()

            '-------------------------------------------------
            'WebReport帳票出力プログラムの場合は直ちに処理を中止する
            '-------------------------------------------------
            If GetC12Program("DL01", sErr) <> 0 Then Exit Sub

            'より軽い表示のため一覧にdock=fillとしていた弊害への対応
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            'Spread 初期処理
            spdBody.Visible = False
            spdBody.Dock = DockStyle.Fill

            ' SetSpdDefine shows its own message on failure. Exiting here skips the search-field
            ' defaults and the WebReport button setup.
            If SetSpdDefine() <> 0 Then Exit Sub
            ' Starting on the unissued filter means the first search also selects every row it
            ' finds (see btnSearch_Click).
            rdoHakkoYet.Checked = True
            txtChgYmdFr.Text = ""
            txtChgYmdTo.Text = ""
            txtMitNoFr.Text = ""
            txtMitNoTo.Text = ""
            txtTokskCd.Text = ""
            lblTokskNm.Text = ""

            txtTokskCd.m_GaikokuCheckOn = 1

            txtTokskCd.m_GaikokuLockOn = 2

            ' Fills the business-unit combo and selects the entry for m_Joken.JigyouCd. ReadData
            ' later reads the selected item's Tag as the search condition.
            FK04_SetCombo_Jigyou(True, sErr, cboJigyou)
            FK04_GetComboSelectIndex(cboJigyou, m_Joken.JigyouCd, True, -1, 0)

            'WebReport連携
            If gunyWEB_REPORT_OPTION = genmWebReportOption.Ari Then
                chkWRRenkei.Visible = True
                chkWRRenkei.Enabled = True
                chkWRRenkei.Checked = False
                btnF7.Text = "ｱｯﾌﾟﾛｰﾄﾞ"
                btnF7.Enabled = True
            Else
                chkWRRenkei.Visible = False
                chkWRRenkei.Enabled = False
                chkWRRenkei.Checked = False
                btnF7.Text = ""
                btnF7.Enabled = False
            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message ends with the
            ' class and method name. Every Catch in this form uses the same pattern.
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            sErr = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If Not sErr = "" Then
                MessageBox.Show(sErr, C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort tells a caller that shows this form modally that construction failed.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Registers the active program and sets shortcuts. It then either enters Init mode for normal
    ''' use, or runs the one-shot job: find one data number in every issue state, optionally upload
    ''' it, optionally print it, then close.
    ''' </summary>
    Private Sub FRM_DL01_001_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Dim sErr As String = ""

        Try
            'アクティブPG更新(起動するPG-ID,Form,エラーメッセージ)
            If FK01_UpdateActivePG(gstrPgID, Handle, sErr) < 0 Then
                Exit Sub
            End If

            'ショートカットキー設定
            SetShortcuts(Me, GcShortcut1, Nothing, True)

            '見積の即伝画面から起動した場合
            If gstrAddParam.Length > 3 AndAlso gstrAddParam(2) = "見積即伝" Then

                '見積データNo未設定の場合
                If gstrAddParam(3).Trim = "" Then
                    sErr = "即伝発行する見積データNoが指定されていません"
                    Exit Sub
                End If
                ' Reached only when gstrAddParam has more than three entries, the third is "見積即伝"
                ' and the fourth is non-blank. InitErr disables every function key while the
                ' hidden form does the work itself.
                Call SubChangeMode(MyMode.InitErr)

                'ディスプレイ非表示を設定
                m_sokuden = True                        '即伝処理スタート
                Visible = False

                ' The fourth launch parameter becomes the data-number condition. "All" is selected
                ' so the slip is found whether or not it was already issued.
                m_Joken.MDataNo = gstrAddParam(3)
                rdoHakkoAll.Checked = True

                ' The user's own preview choice is kept here and put back before Close.
                ' FormClosing therefore saves that choice to the ini, not the SokudenPreviewOn
                ' override used for this run.
                Dim bPreviewON As Boolean = chkPreview.Checked
                If m_Joken.SokudenPreviewOn Then
                    chkPreview.Checked = True
                Else
                    chkPreview.Checked = False
                End If

                '検索実行
                Call btnSearch_Click(Nothing, Nothing)

                ' Upload is offered only when the WebReport DB connects and GetWRUser accepts the
                ' first found slip's WR_USER_NAME. After a failed connection the message says
                ' upload is skipped, and printing still runs because m_PriSkipFl stays 0.
                If gunyWEB_REPORT_OPTION = genmWebReportOption.Ari Then
                    If ConnectToWebReportDB(sErr) <> 0 Then
                        MessageBox.Show("WebReportデータベースに接続できません。" & vbCrLf &
                                        "アップロード処理はスキップします。", C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ElseIf m_dtDenpyo.Rows.Count > 0 AndAlso GetWRUser(CType(m_dtDenpyo.Rows(0)("WR_USER_NAME"), String).Trim, sErr) = 0 Then
                        If m_Joken.WrOn_Mitumori_Sd Then    '※現状WR連携は見積書のみなので見積書決め打ちで良しとする
                            If MessageBox.Show("電子帳簿「見積書（正）」をアップロードしますか？", C_XLS_SHEET_NM_COMMON,
                                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then

                                ' SubF7Syori can itself set m_PriSkipFl to 1 when the user answers
                                ' No to printing after a successful upload.
                                Call SubF7Syori()
                            Else
                                '発行時非表示から起動した時のアップロードに「いいえ」ボタンのチェック追加
                                If MessageBox.Show("続けて印刷処理を行いますか？？", C_XLS_SHEET_NM_COMMON,
                                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                                    m_PriSkipFl = 0
                                Else
                                    m_PriSkipFl = 1
                                End If
                            End If
                        Else
                            ' The per-document WebReport setting is off, so printing goes ahead
                            ' without a prompt.
                            m_PriSkipFl = 0
                        End If
                    End If
                End If
                ' A value of 1 here only comes from the user answering No to continued printing,
                ' either in the prompt above or inside SubF7Syori.
                If m_PriSkipFl = 0 Then Call SubF10Syori()

                chkPreview.Checked = bPreviewON

                'アプリケーション自動終了
                Me.Close()
            Else
                Call SubChangeMode(MyMode.Init)
            End If

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            sErr = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If Not sErr = "" Then
                MessageBox.Show(sErr, C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Any error drops the form to InitErr, so no function key works on a partly loaded
                ' screen.
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Saves the window geometry and the preview flag, then calls WriteIni for the copy checkboxes
    ''' and SokudenPreviewOn. This also runs on the automatic close at the end of the one-shot job.
    ''' </summary>
    Private Sub FRM_DL01_001_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Call FK01_WriteOpeLog("終了", "")

        'Me位置・サイズ保存
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(WindowState))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)

        If chkPreview.Checked Then
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        Call WriteIni()

    End Sub

    Private Sub FRM_DL01_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Ignored while a custom dropdown is open, so F1 stays with the dropdown. Also ignored
        ' while the form is disabled during search or output, which stops a second search from
        ' starting mid-run.
        If CtlDef.GetCustomControlIsDroppedDown(ActiveControl) OrElse Enabled = False Then
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Keys.F1
                e.Handled = True
                btnSearch_Click(Nothing, Nothing)
        End Select
    End Sub
#End Region

#Region "スプレッドまわり 初期処理"
    ''' <summary>
    ''' Returns 0 on success, or -255 when a named style fails or an exception occurs. The
    ''' constructor stops its setup on any non-zero result. Freezing column 0 keeps the date visible
    ''' while scrolling sideways.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim sErr As String = ""
        SetSpdDefine = -255

        Try
            '共通設定
            spdBody.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Bottom
            SpdComm.SetFocusIndicator(spdBody)
            SpdComm.ChangeInputmap(spdBody)
            spdBody_Sheet1.Columns.Default.Resizable = True
            spdBody_Sheet1.Rows.Default.Resizable = False
            spdBody_Sheet1.OperationMode = OperationMode.ExtendedSelect
            spdBody_Sheet1.FrozenColumnCount = 1
            spdBody_Sheet1.RowHeader.Visible = False
            'デフォルトセルスタイル-----------------------------------------------------------------------------
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT, sErr, 255, True,
                    CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then Exit Function
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_RIGHT, sErr, 255, True,
                    CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then Exit Function
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_CENTER, sErr, 255, True,
                    CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Function
            ' Currency style with zero decimal places and a range of ±99,999,999,999,999.
            If SpdComm.AddNamedStyle_Currency(spdBody, C_STYLENAME_CURRENCY, 0, -99999999999999.0, 99999999999999.0, True, sErr, True, True, True,
                    CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.UseRegional) <> 0 Then Exit Function

            '正常終了
            SetSpdDefine = 0
        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            sErr = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If Not sErr = "" Then
                MessageBox.Show(sErr, C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function
#End Region

#Region "クリック処理"

    ''' <summary>
    ''' 詳細設定ボタンクリック処理
    ''' </summary>
    Private Sub btnSyosai_Click(sender As System.Object, e As System.EventArgs) Handles btnSyosai.Click
        ' The search runs again only when the detail-settings dialog closes with OK. The dialog is
        ' disposed in Finally whether or not it was accepted.
        Dim sErr As String = ""
        Dim frm As FRM_DL01_002 = Nothing
        Try
            frm = New FRM_DL01_002
            If frm.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Exit Sub

            btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            sErr = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            Enabled = True
            Cursor = Cursors.Default
        Finally
            If Not sErr = "" Then
                MessageBox.Show(sErr, C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If Not frm Is Nothing Then
                frm.Dispose()
                frm = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 検索ボタンクリック処理
    ''' </summary>
    Private Sub btnSearch_Click(sender As System.Object, e As System.EventArgs) Handles btnSearch.Click
        ' The order is: validate, read, optional member filter, show, select rows, switch mode.
        ' The form is disabled with a wait cursor, and Finally re-enables it on every exit path,
        ' including the early Exit Subs.
        Dim sErr As String = ""
        Dim lngResult As Integer
        Dim WkHakouType As String

        Try
            Enabled = False
            Cursor = Cursors.WaitCursor
            Panel2.Visible = False

            ' This label is only written to the operation log. ReadData maps the same radio
            ' buttons to m_Joken.HakkoKbn.
            Select Case True
                Case rdoHakkoAlready.Checked
                    WkHakouType = "発行済"
                Case rdoHakkoAll.Checked
                    WkHakouType = "全て"
                Case Else
                    WkHakouType = "未発行"
            End Select
            Call FK01_WriteOpeLog("検索", "発行区分: " & WkHakouType & ", 更新日: " & txtChgYmdFr.Text & " ～ " & _
                                   txtChgYmdTo.Text & ", 得意先コード: " & txtTokskCd.Text)

            '入力チェック
            lngResult = FncErrCheck()

            If lngResult < 0 Then
                Exit Sub
            End If

            'Spread 非表示
            spdBody.Visible = False

            ' Reuses a progress window that is already open. It is closed after display below and
            ' again in Finally, so an early exit does not leave it on screen.
            If m_frmSyori Is Nothing Then
                '処理中ウィンドウ表示
                '更新中のため画面操作もメッセージも止める
                m_frmSyori = New FRM_COM09_001(Me, True, "データ取得中", "データ表示中")
                m_frmSyori.SetBarValue(1, 0, 0)
            End If

            'データの取得
            lngResult = ReadData()

            If lngResult < 0 Then
                Exit Sub
            End If

            '№177得意先EDI・電子帳簿データアップロード状況一覧の取得伝票は検索条件に該当した伝票のうちWR連携加盟得意先を検索条件とする
            If gunyWEB_REPORT_OPTION = genmWebReportOption.Ari AndAlso chkWRRenkei.Checked = True Then
                ' Member filter: copies every found slip, empties m_dtDenpyo, and re-imports only
                ' rows whose WR_USER_NAME GetWRUser accepts. A result of 15 drops the row
                ' silently. Any negative result ends the search with m_dtDenpyo only partly
                ' refilled.
                Dim tmpDt As DataTable = m_dtDenpyo.Copy

                m_dtDenpyo.Clear()

                lngResult = ConnectToWebReportDB(sErr)
                If lngResult <> 0 Then Exit Sub

                For ii As Integer = 0 To tmpDt.Rows.Count - 1
                    lngResult = GetWRUser(CStr(tmpDt.Rows(ii)("WR_USER_NAME")), sErr)
                    If lngResult = 15 Then
                        '処理なし
                    ElseIf lngResult < 0 Then
                        Exit Sub
                    Else
                        m_dtDenpyo.ImportRow(tmpDt.Rows(ii))
                    End If
                Next
            End If

            ' With no rows, focus returns to whichever issue-state radio is checked, and Finally
            ' shows the "0 results" text as a message.
            If m_dtDenpyo.Rows.Count < 1 Then
                sErr = "集計結果は０件でした。"
                Select Case True
                    Case rdoHakkoAlready.Checked
                        ActiveControl = rdoHakkoAlready
                    Case rdoHakkoAll.Checked
                        ActiveControl = rdoHakkoAll
                    Case Else
                        ActiveControl = rdoHakkoYet
                End Select
                Exit Sub
            ElseIf m_dtDenpyo.Rows.Count = 0 Then
            Else
                ' The format "#,##0 件" turns 1234 rows into "1,234 件".
                lblDataCnt.Text = m_dtDenpyo.Rows.Count.ToString("#,##0 件")

                If m_frmSyori IsNot Nothing Then
                    'データセット完了メッセージ表示
                    m_frmSyori.SetBarValue(m_dtDenpyo.Rows.Count, 0, 0)
                End If

                'スプレッドに表示
                lngResult = ShowData()

                If lngResult < 0 Then
                    Exit Sub
                End If

                'フォーカスをセット
                spdBody.Visible = True
                ' First scrolls so that row 0 sits at the top-left of the view. It then makes the
                ' date column active with Nearest positioning, so the view already placed does not
                ' move.
                spdBody.ActiveSheet.SetActiveCell(0, enmCol.MitNo)
                spdBody.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                spdBody.ActiveSheet.SetActiveCell(0, enmCol.DenYmd)
                spdBody.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            End If

            If m_frmSyori IsNot Nothing Then
                '処理中メッセージを消去
                If Not m_sokuden Then
                    FK01_FncToTopGamen(Handle, sErr)
                End If
                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If

            ' The unissued filter selects every row, ready for printing. The other filters select
            ' only the first row, five columns from column 0. F7 and F10 read only the rows of the
            ' selection.
            If rdoHakkoYet.Checked Then btnAllChoose_Click(Nothing, Nothing) Else spdBody.ActiveSheet.AddSelection(0, 0, 1, 5)
            Enabled = True
            Cursor = Cursors.Default

            ' Runs after the progress window is gone and switches to Hyoji again, which puts focus
            ' on the grid.
            SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            sErr = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' Errors from closing the progress window are ignored so the form is still re-enabled
            ' and the message still shown.
            Try
                If m_frmSyori IsNot Nothing Then
                    '処理中メッセージを消去
                    If Not m_sokuden Then
                        FK01_FncToTopGamen(Handle, "")
                    End If
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Enabled = True
            Cursor = Cursors.Default
            If Not sErr = "" Then
                MessageBox.Show(sErr, C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "自クラスプロシージャ"
    ''' <summary>
    ''' エラーチェック
    ''' </summary>
    ''' <remarks></remarks>
    Private Function FncErrCheck() As Integer
        ' Returns 0 when both ranges are valid, or -255 after showing a message. The To-number
        ' handler runs first so the number is padded before comparing. Update dates are compared
        ' as text, which orders correctly for same-length yyyyMMdd strings.
        Dim sErr As String = ""
        FncErrCheck = -255

        Try
            Call txtMitNoTo_Validated(Nothing, Nothing)
            'マスターチェック対象のコントロールをチェック
            txtTokskCd.CdCheck()

            If Trim(txtChgYmdFr.Text) <> "" And Trim(txtChgYmdTo.Text) <> "" _
                AndAlso txtChgYmdFr.Text > txtChgYmdTo.Text Then
                ActiveControl = txtChgYmdTo
                MessageBox.Show("更新日の範囲指定が不正です", C_XLS_SHEET_NM_COMMON,
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If

            ' Blank or all-space fields skip this check through Trim. For example, From "200" and
            ' To "150" give 200 > 150, and the range is rejected with focus on To.
            If Trim(txtMitNoFr.Text) <> "" And Trim(txtMitNoTo.Text) <> "" _
                AndAlso CInt(txtMitNoFr.Text) > CInt(txtMitNoTo.Text) Then
                ActiveControl = txtMitNoTo
                MessageBox.Show("見積Noの範囲指定が不正です", C_XLS_SHEET_NM_COMMON,
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If

            FncErrCheck = 0
        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            sErr = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If Not sErr = "" Then
                MessageBox.Show(sErr, C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' データの取得
    ''' </summary>
    Private Function ReadData() As Integer
        ' Copies the screen conditions into m_Joken, rebuilds m_ds and calls GetData_Denpyo.
        ' Returns 0, or -255 on failure or when Cancel was pressed on the progress window.
        Dim sErr As String = ""
        ReadData = -255

        Try
            '検索条件の取得
            Select Case True
                Case rdoHakkoAll.Checked
                    m_Joken.HakkoKbn = enmHakkoKbn.All
                Case rdoHakkoYet.Checked
                    m_Joken.HakkoKbn = enmHakkoKbn.Yet
                Case rdoHakkoAlready.Checked
                    m_Joken.HakkoKbn = enmHakkoKbn.Already
            End Select
            m_Joken.ChgYmdFr = txtChgYmdFr.Text.Trim
            m_Joken.ChgYmdTo = txtChgYmdTo.Text.Trim
            ' The number fields are passed untrimmed, so they carry the nine-character
            ' right-aligned padding that the Validated handlers apply.
            m_Joken.MitNoFr = txtMitNoFr.Text
            m_Joken.MitNoTo = txtMitNoTo.Text
            m_Joken.TokskCd = txtTokskCd.Text.Trim
            ' Throws if the combo has no selected item. The Catch then shows the error and
            ' ReadData returns -255.
            m_Joken.JigyouCd = CStr(cboJigyou.SelectedItem.Tag).Trim
            m_Joken.WRRenkeiOnly = chkWRRenkei.Checked

            If m_frmSyori IsNot Nothing Then
                'データセット完了メッセージ表示
                m_frmSyori.SetBarValue(1, 0, 0)
            End If

            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet

            'データの取得
            If GetData_Denpyo(m_ds, sErr) < 0 Then Exit Function

            If m_frmSyori IsNot Nothing Then
                'データセット完了メッセージ表示
                m_frmSyori.CountUp(0)
                ' DoEvents lets the progress window handle a pending Cancel click before
                ' CancelClicked is read.
                System.Windows.Forms.Application.DoEvents()

                '処理中止ボタンが押された場合は処理を中止する
                If m_frmSyori.CancelClicked Then
                    sErr = "処理を中止しました。"
                    Exit Function
                End If
            End If

            ReadData = 0
        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            sErr = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If Not sErr = "" Then
                MessageBox.Show(sErr, C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' データの表示
    ''' </summary>
    Private Function ShowData() As Integer
        ' Copies m_dtDenpyo into the grid one row at a time and checks Cancel after each row.
        ' Expects at least one row: with none, the style ranges would end at row -1, a case
        ' btnSearch_Click avoids by returning earlier.
        Dim sErr As String = ""
        ShowData = -255

        Try
            With spdBody_Sheet1
                .RowCount = m_dtDenpyo.Rows.Count
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                ' The estimate-number column is right-aligned over the base text style applied to
                ' every cell.
                .Cells(0, enmCol.MitNo, .RowCount - 1, enmCol.MitNo).StyleName = C_STYLENAME_TEXT_RIGHT

                Dim i As Integer
                Dim dr As DataRow
                For i = 0 To m_dtDenpyo.Rows.Count - 1
                    dr = m_dtDenpyo.Rows(i)
                    ' Only DEN_YMD is reformatted for display, through Com06_DayFmt. The other
                    ' columns show the stored text.
                    .Cells(i, enmCol.DenYmd).Text = Com06_DayFmt(dr("DEN_YMD").ToString())
                    .Cells(i, enmCol.MitNo).Text = dr("MIT_NO").ToString
                    .Cells(i, enmCol.TokskNm1).Text = dr("TOKSK_NM1").ToString()
                    .Cells(i, enmCol.Kenmei).Text = dr("KENMEI").ToString()
                    .Cells(i, enmCol.TanNm).Text = dr("TAN_RM").ToString()
                    .Cells(i, enmCol.InpmanRm).Text = dr("INPMAN_RM").ToString()

                    If m_frmSyori IsNot Nothing Then
                        'データセット完了メッセージ表示
                        m_frmSyori.CountUp(1)
                        System.Windows.Forms.Application.DoEvents()

                        '処理中止ボタンが押された場合は処理を中止する
                        If m_frmSyori.CancelClicked Then
                            sErr = "処理を中止しました。"
                            Exit Function
                        End If
                    End If
                Next
            End With

            Call SubChangeMode(MyMode.Hyoji)

            ShowData = 0
        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            sErr = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If Not sErr = "" Then
                MessageBox.Show(sErr, C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' ダイアログモード切り替え
    ''' </summary>
    ''' <param name="PI_Mode">InitErr:初期処理エラー
    '''                      Init:初期表示
    '''                      Hyoji:検索結果表示</param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' Every mode sets F5 to F11 explicitly, so switching modes never leaves a key enabled from
        ' the previous mode. Only Hyoji enables F10 (print) and, with WebReport, F7 (upload). An
        ' unknown mode shows a message but is still stored in m_mode.
        Const THIS_PROCEDURE_NAME As String = "SubChangeMode"
        Dim sErr As String = ""

        Try
            Select Case PI_Mode
                Case MyMode.InitErr
                    pnl1.Visible = False
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    pnl1.Visible = True
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)  '№359見積書・注文請書・発注書検索画面への戻る機能を追加

                    Panel2.Visible = False

                    ' Focus starts on the unissued radio, the default filter.
                    ActiveControl = rdoHakkoYet

                Case MyMode.Hyoji
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    If gunyWEB_REPORT_OPTION = genmWebReportOption.Ari Then
                        Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.CanUse)
                    Else
                        Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    End If
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)  '№359見積書・注文請書・発注書検索画面への戻る機能を追加

                    Panel2.Visible = True
                    spdBody.Visible = True
                    ActiveControl = spdBody

                Case Else
                    sErr = "入力パラメータが不正です。" &
                        vbCrLf & "PI_Mode = " & PI_Mode &
                        "  " & THIS_PROCEDURE_NAME & "プロシージャ"
            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            sErr = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If Not sErr = "" Then
                MessageBox.Show(sErr, C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "メニュー毎に固有の処理"
    Protected Overrides Sub SubF5Syori()

    End Sub

    Protected Overrides Sub SubF6Syori()

    End Sub

    Protected Overrides Sub SubF7Syori()
        ' Uploads the selected slips to WebReport as PDFs. It checks the selection and the
        ' per-document setting, checks the template, prepares the temp folder, builds m_dtPrintOn,
        ' loads details and then calls Upload_WR_Denpyo. In one-shot mode it also asks whether
        ' printing should follow, and records the answer in m_PriSkipFl.
        Dim sErr As String = ""

        Dim tmp() As String = {C_XLS_SHEET_NM_COMMON}
        Dim UploadStat As Integer = 0

        Try
            m_PriSkipFl = 0

            Dim sngselections() As FarPoint.Win.Spread.Model.CellRange
            sngselections = spdBody_Sheet1.GetSelections()

            If sngselections.Length = 0 Then
                sErr = "アップロード対象データが選択されていません　一覧からアップロードしたいデータを選択してください"
                Exit Sub
            End If

            ' In one-shot mode with the WebReport estimate setting off, no upload happens. Yes
            ' keeps m_PriSkipFl at 0 so Load prints, and No sets it to 1. Both branches leave
            ' without uploading.
            If m_sokuden AndAlso (Not m_Joken.WrOn_Mitumori_Sd) Then
                If MessageBox.Show("見積書メニューにある詳細設定の「WebReport即伝」チェックがすべてオフとなっているためアップロードはスキップします" & vbCrLf &
                                   "続けて印刷処理を行いますか？", C_XLS_SHEET_NM_COMMON, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                    m_PriSkipFl = 0
                Else
                    m_PriSkipFl = 1
                    Exit Sub
                End If
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                sErr = "デザインファイルがありません" & vbCrLf & _
                        "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Sub
            End If

            '一時フォルダ作成
            Dim WkWRTempDirectory As String = gstrMyTmpDirNm & "\" & C_WR_FOLDERNAME_TEMP
            ' An existing folder keeps its sub-folders, but its top-level files are deleted so
            ' that PDFs from an earlier run cannot be picked up again.
            If System.IO.Directory.Exists(WkWRTempDirectory) Then
                For Each sFileName As String In System.IO.Directory.GetFiles(WkWRTempDirectory)
                    System.IO.File.Delete(sFileName)
                Next sFileName
            Else
                System.IO.Directory.CreateDirectory(WkWRTempDirectory)
            End If

            'ヘッダ、明細対象データ抽出
            'スプレッドの選択範囲から該当するデータを検索して印刷対象テーブルを作成する
            m_dtPrintOn = m_dtDenpyo.Clone
            ' Each selection range contributes RowCount rows starting at its Row, so selected
            ' cells map to whole rows of m_dtDenpyo. Grid row i is data row i because ShowData
            ' copies the rows in order.
            For i = 0 To sngselections.Length - 1
                For ii = 0 To sngselections(i).RowCount - 1
                    m_dtPrintOn.ImportRow(m_dtDenpyo.Rows(sngselections(i).Row + ii))
                Next ii
            Next i

            '明細読み込み
            If GetData_Meisai(m_ds, sErr) < 0 Then Exit Sub

            'Webreport出力するディレクトリに帳票を作成する
            FK01_WriteOpeLog("ｱｯﾌﾟﾛｰﾄﾞ", "1行目の見積No: " & CStr(m_dtMeisai.Rows(0)("MIT_NO")).Trim & ", 指定伝票件数: " & m_dtPrintOn.Rows.Count)

            ' Must be set before Upload_WR_Denpyo, because it names every report document and
            ' makes MakeNewPage use the 正 template sheet.
            m_nowDocNm = tmp(0)
            If Upload_WR_Denpyo(WkWRTempDirectory, UploadStat, sErr) <> 0 Then Exit Sub
            ' UploadStat becomes 1 once at least one slip commits. The early stops inside
            ' Upload_WR_Denpyo leave it 0 and show their own messages. In one-shot mode, No here
            ' sets m_PriSkipFl so Load skips printing.
            If UploadStat = 1 Then
                If m_sokuden Then
                    If MessageBox.Show("電子帳簿「見積書（正）」をアップロードしました。" & vbCrLf &
                                    "続けて印刷処理を行いますか？", C_XLS_SHEET_NM_COMMON,
                                           MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                    Else
                        m_PriSkipFl = 1
                    End If
                Else
                    MessageBox.Show("電子帳簿「見積書（正）」をアップロードしました", C_XLS_SHEET_NM_COMMON,
                                       MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            sErr = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            Try
                If m_frmSyori IsNot Nothing Then
                    '処理中メッセージを消去
                    If Not m_sokuden Then
                        FK01_FncToTopGamen(Handle, "")
                    End If
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If Not sErr = "" Then
                MessageBox.Show(sErr, C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Protected Overrides Sub SubF8Syori()

    End Sub

    Protected Overrides Sub SubF9Syori()

    End Sub

    Protected Overrides Sub SubF10Syori()
        ' tmp receives one printer name per copy from CheckZenkaiPritner, and docNm gives the
        ' matching document name. For each checked copy the report is built and then previewed or
        ' printed directly. Only the 正 copy marks slips as issued. Finally restores the default
        ' printer.
        Dim sErr As String = ""

        Dim tmp() As String = {"", ""}
        Dim docNm(1) As String
        docNm(0) = C_XLS_SHEET_NM_COMMON
        docNm(1) = "見積書 控"

        Try
            Dim sngselections() As FarPoint.Win.Spread.Model.CellRange
            sngselections = spdBody_Sheet1.GetSelections()

            If sngselections.Length = 0 Then
                sErr = "出力対象データが選択されていません　一覧から出力したいデータを選択してください"
                Exit Sub
            End If

            ' At least one of 正 or 控 must be checked, otherwise the loop below would produce
            ' nothing.
            If m_chkInsatuOn(0).Checked = False AndAlso m_chkInsatuOn(1).Checked = False Then
                sErr = "出力で「正」か「控」のどちらかをチェックONにしてください"
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                sErr = "デザインファイルがありません" & vbCrLf & _
                        "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Sub
            End If

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '                   事前印刷チェック
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

            If CheckZenkaiPritner(tmp, sErr) < 0 Then Exit Sub

            'ヘッダ、明細対象データ抽出
            'スプレッドの選択範囲から該当するデータを検索して印刷対象テーブルを作成する
            m_dtPrintOn = m_dtDenpyo.Clone
            ' Same selection-to-row mapping as in SubF7Syori: each range adds RowCount consecutive
            ' rows of m_dtDenpyo starting at its Row.
            For i = 0 To sngselections.Length - 1
                For ii = 0 To sngselections(i).RowCount - 1
                    Dim idx As Integer = sngselections(i).Row + ii
                    m_dtPrintOn.ImportRow(m_dtDenpyo.Rows(idx))
                Next ii
            Next i

            '明細読み込み
            If GetData_Meisai(m_ds, sErr) < 0 Then Exit Sub

            FK01_WriteOpeLog("発行", "1行目の見積No: " & CStr(m_dtMeisai.Rows(0)("MIT_NO")).Trim & ", 指定伝票件数: " & m_dtPrintOn.Rows.Count)
            For i = 0 To 1
                ' An unchecked copy is skipped. A checked one runs even with an empty printer name,
                ' which CheckZenkaiPritner leaves only when preview is on.
                If m_chkInsatuOn(i).Checked Then
                    m_nowDocNm = docNm(i)

                    ' The system default printer is switched to this copy's printer for the print
                    ' run. Finally puts gstrDefaultPrinterNm back even after an error.
                    FK01_SetDefaultPrinter(tmp(i))
                    If PrintData(sErr) < 0 Then
                        Exit Sub
                    End If
                    ' The document PrintData built is fetched from XlsxReport1 by the same
                    ' m_nowDocNm that PrintData passed to Report.Start.
                    Dim wkPrtPrevDailog As New FRM_COM01_Preview(m_nowDocNm, gstrMyTmpDirNm & "\" & m_nowDocNm, tmp(i))
                    wkPrtPrevDailog.SetDocument(XlsxReport1.GetDocument(m_nowDocNm))
                    If chkPreview.Checked Then
                        wkPrtPrevDailog.ShowDialog(Me)
                    Else
                        wkPrtPrevDailog.PrintDirect()
                    End If
                    wkPrtPrevDailog.Dispose()
                    wkPrtPrevDailog = Nothing

                    '見積書発行区分を発行済に変更する(正のみ)
                    If i = 0 Then
                        ' Runs after the 正 copy has been shown or printed. When both copies are
                        ' checked, the 控 copy is produced afterwards from the same m_dtPrintOn.
                        If Update_DEN_FL(sErr) < 0 Then Exit Sub
                    End If
                End If
            Next

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            sErr = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            FK01_SetDefaultPrinter(gstrDefaultPrinterNm)
            Try
                If m_frmSyori IsNot Nothing Then
                    '処理中メッセージを消去
                    If Not m_sokuden Then
                        FK01_FncToTopGamen(Handle, "")
                    End If
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If Not sErr = "" Then
                MessageBox.Show(sErr, C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Protected Overrides Sub SubF11Syori()

    End Sub

    Private Function CheckZenkaiPritner(ByRef PO_PrinterNm() As String, ByRef PO_ErrMsg As String) As Integer
        ' For each checked copy, reads the last printer name from that copy's ini key and passes
        ' it to Com02_CheckWanPrinter. An empty result falls back to the name that call returned
        ' through strPrinterNm. When no printer is found and preview is off, returns -255 without
        ' setting PO_ErrMsg, so the caller stops with no second message.
        CheckZenkaiPritner = -255

        Try
            '印刷するプリンターのチェック
            For i = 0 To 1
                ' Unchecked copies keep an empty printer name.
                PO_PrinterNm(i) = ""
                Dim strPrinterNm As String = ""                     'プリンター名
                Dim strDefPrinterNm As String = ""                  '前回設定プリンター名

                If m_chkInsatuOn(i).Checked Then
                    Dim btmDefPrinterNmChg As Boolean = False
                    Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, m_iniKeyPrinterNm(i), strDefPrinterNm)

                    Dim wPrinterNm As String = ""
                    wPrinterNm = Com02_CheckWanPrinter(strDefPrinterNm, strPrinterNm, btmDefPrinterNmChg)
                    If wPrinterNm = "" Then
                        wPrinterNm = strPrinterNm
                        If chkPreview.Checked = False Then
                            If wPrinterNm = "" Then
                                MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & "プリンタを設定してください", C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK)
                                Exit Function
                            End If
                        End If
                    End If
                    PO_PrinterNm(i) = wPrinterNm
                End If
            Next
            CheckZenkaiPritner = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
    End Function

    Protected Function PrintData(ByRef PO_ErrMsg As String) As Integer
        ' Starts one print report named m_nowDocNm from the template, adds every slip of
        ' m_dtPrintOn through PrintDenpyo, and ends the report. Returns 0, or -255 on a
        ' PrintDenpyo failure, a cancel or an exception. PO_ErrMsg holds the cancel or exception
        ' text.
        PrintData = -255

        Try
            PO_ErrMsg = ""

            '処理中ウィンドウ表示
            '更新中のため画面操作もメッセージも止める
            m_frmSyori = New FRM_COM09_001(Me, True, "データ出力中　　" & m_nowDocNm)
            m_frmSyori.SetBarValue(m_dtPrintOn.Rows.Count, 0, 0)

            'レポートのページは最初 無し
            'レポートは印刷
            With XlsxReport1
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
                .Report.Start(ReportMode.Print, m_nowDocNm)
                .Report.File()

                '対象伝票数分ループ
                Dim WkDr() As DataRow = m_dtPrintOn.Select("", "DEN_YMD DESC, MDATA_NO DESC ")
                For i = 0 To WkDr.Length - 1
                    ' PrintDenpyo shows its own error message, so PO_ErrMsg stays empty on this
                    ' exit.
                    If PrintDenpyo(CInt(WkDr(i)("MDATA_NO"))) < 0 Then
                        Exit Function
                    End If

                    If m_frmSyori IsNot Nothing Then
                        'データセット完了メッセージ表示
                        m_frmSyori.CountUp(0)
                        System.Windows.Forms.Application.DoEvents()

                        '処理中止ボタンが押された場合は処理を中止する
                        If m_frmSyori.CancelClicked Then
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Function
                        End If
                    End If
                Next i
                .Report.End()
            End With

            If m_frmSyori IsNot Nothing Then
                '処理中メッセージを消去
                If Not m_sokuden Then
                    FK01_FncToTopGamen(Handle, PO_ErrMsg)
                End If
                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If

            PrintData = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' Page.End and Report.End each sit in an empty Catch. Whatever state an early exit
            ' leaves the report in, closing it cannot throw out of PrintData.
            Try
                XlsxReport1.Page.End()
            Catch ex As Exception
            End Try
            Try
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
        End Try
    End Function

    Private Function PrintDenpyo(ByVal PI_MitNo As Integer) As Integer
        ' Writes one slip, meaning every detail row with this MDATA_NO, into the open report. It
        ' computes the totals first, then draws the first page header with MakeNewPage, the cover
        ' total, the detail rows with paging, an optional per-tax summary and the closing totals.
        ' It also leaves m_WRUploadKin and m_WRUploadKaiNm for the upload.
        Dim sErr As String = ""
        PrintDenpyo = -255

        Try
            '消費税ごと集計クリア
            m_TotalByZeirit.Clear()

            'クラス、変数
            Dim lngLine As Integer
            Dim lngPage As Integer
            Dim ComItem As Integer

            Dim lngKinKei As Decimal                            '金額計
            Dim lngIkkatukei As Decimal

            With XlsxReport1
                ' Detail rows for one data number, ordered by LINE_NO. WkDrs(0) is read below
                ' without a check, so a data number with no details throws, and the Catch reports
                ' it.
                Dim WkDrs() As DataRow = m_dtMeisai.Select("MDATA_NO =" & PI_MitNo, "LINE_NO ASC")

                '金額の集計
                lngKinKei = 0
                lngIkkatukei = 0

                lngLine = 1

                m_WRUploadKin = 0
                m_WRUploadKaiNm = ""

                Dim drCurrent As DataRow = Nothing

                ' Rows with DENKU_CD CA1 to CA4 are left out of both sums. All other rows add
                ' ZEIOFF to the tax-excluded sum and IKKATUZEI to the tax sum, with no LINE_NO
                ' check. Example: ZEIOFF 1,000 and 2,000 with IKKATUZEI 100 and 200 give 3,000 and
                ' 300.
                For ii = 0 To WkDrs.Length - 1
                    drCurrent = WkDrs(ii)
                    Select Case CType(drCurrent("DENKU_CD"), String).Trim
                        Case "CA1", "CA2", "CA3", "CA4"
                        Case Else
                            lngKinKei = lngKinKei + CDec(drCurrent("ZEIOFF"))
                            lngIkkatukei = lngIkkatukei + CDec(drCurrent("IKKATUZEI"))
                    End Select
                Next

                lngPage = 1

                'タイトル部作成
                MakeNewPage(lngPage, WkDrs(0))

                '表紙合計
                If CInt(WkDrs(0)("TAX_PROC_FL")) = 2 Then
                    .Cell("**表紙合計タイトル").Value = "御見積金額"
                    .Cell("**表紙合計金額").Attr.Format = "\\#,##0-"
                    .Cell("**表紙合計金額").Value = lngKinKei + lngIkkatukei

                ElseIf CInt(WkDrs(0)("TAX_PROC_FL")) = 1 _
                                 OrElse CInt(WkDrs(0)("TAX_PROC_FL")) = 3 Then
                    .Cell("**表紙合計タイトル").Value = "御見積金額"
                    .Cell("**表紙合計金額").Attr.Format = "\\#,##0-"
                    .Cell("**表紙合計金額").Value = lngKinKei + lngIkkatukei

                Else
                    .Cell("**表紙合計タイトル").Value = "御見積金額(税抜)"
                    .Cell("**表紙合計金額").Attr.Format = "\\#,##0-"
                    .Cell("**表紙合計金額").Value = lngKinKei

                End If

                ' The upload total is always the tax-included sum, whatever TAX_PROC_FL is.
                m_WRUploadKin = lngKinKei + lngIkkatukei
                m_WRUploadKaiNm = CStr(WkDrs(0)("KAISYA_NM")).Trim

                For iii = 0 To WkDrs.Length - 1
                    drCurrent = WkDrs(iii)

                    ' Rows with LINE_NO at or above gunyTAX_LAST_LINE_NO are neither printed nor
                    ' counted toward paging.
                    If CInt(drCurrent("LINE_NO")) < FK01.gunyTAX_LAST_LINE_NO Then     'ダミー行は消費税を表示しない
                        'ページ終端チェック
                        If iii <> 0 Then
                            If lngLine = C_DSN_MEISAI_CNT * lngPage + 1 _
                                OrElse CType(WkDrs(iii - 1)("DENKU_CD"), String) = "CA2" _
                                OrElse CType(WkDrs(iii - 1)("DENKU_CD"), String) = "CA4" Then
                                ''new page 改ページ before 明細行数１１行を超えた時 もしくは改ページがくる時改ページ
                                lngPage = lngPage + 1
                                lngLine = C_DSN_MEISAI_CNT * (lngPage - 1) + 1
                                MakeNewPage(lngPage, drCurrent)
                                ComItem = 0
                            Else
                                ' Each detail row occupies three template rows, so the offset runs
                                ' 0, 3, 6 and so on up to 30 on a full page.
                                ComItem = ComItem + 3
                            End If
                        End If

                        '印字モードで分ける
                        If m_Joken.InjiHinCd = True Then
                            ' Non-blank OUTHIN_* fields replace the product's own code and names.
                            ' 品名２ falls back to KIKAKU when OUTHIN_NM2 is blank.
                            If CType(drCurrent("OUTHIN_CD"), String).Trim = "" Then
                                .Cell("**商品コード", 0, ComItem).Value = CType(drCurrent("HIN_CD"), String)
                            Else
                                .Cell("**商品コード", 0, ComItem).Value = CType(drCurrent("OUTHIN_CD"), String)
                            End If
                        End If
                        If CType(drCurrent("OUTHIN_NM1"), String).Trim = "" Then
                            .Cell("**品名１", 0, ComItem).Value = CType(drCurrent("HIN_NM1"), String)
                        Else
                            .Cell("**品名１", 0, ComItem).Value = CType(drCurrent("OUTHIN_NM1"), String)
                        End If

                        If m_Joken.InjiHinNm2 = True Then
                            If CType(drCurrent("OUTHIN_NM2"), String).Trim = "" Then
                                .Cell("**品名２", 0, ComItem).Value = CType(drCurrent("KIKAKU"), String)
                            Else
                                .Cell("**品名２", 0, ComItem).Value = CType(drCurrent("OUTHIN_NM2"), String)
                            End If
                        End If

                        ' C90 rows print only their names and remarks: no quantities, price or
                        ' amount, and no tax bucket.
                        If CType(drCurrent("DENKU_CD"), String) = "C90" Then
                            '支払条件は表示しない
                        Else
                            If CDec(drCurrent("IRI_SUR")) <> 0 Then
                                .Cell("**入数", 0, ComItem).Attr.Format = "#,##0"
                                .Cell("**入数",
                                      0, ComItem).Value = "入数(" & CInt(drCurrent("IRI_SUR")) & ")"
                            End If
                            ' The case count prints only when both the case count and the per-case
                            ' quantity are non-zero.
                            If CInt(drCurrent("CASE_SUR")) <> 0 AndAlso CDec(drCurrent("IRI_SUR")) <> 0 Then
                                .Cell("**ケース",
                                      0, ComItem).Value = CInt(drCurrent("CASE_SUR")) & CType(drCurrent("CASE_TANI_NM"), String).Trim
                            End If
                            If CDec(drCurrent("JUR")) <> 0 Then
                                .Cell("**重量", 0, ComItem).Value = _
                                    DecimalFormatString(CDec(drCurrent("JUR")), gKetaJUR_SYOSU_DISP, m_Joken.JurInjiDecZero)
                                .Cell("**重単位", 0, ComItem).Value = _
                                    CType(drCurrent("JUR_TANI_NM"), String)
                            End If
                            If CDec(drCurrent("SUR")) <> 0 Then
                                .Cell("**数量", 0, ComItem).Value = _
                                    DecimalFormatString(CDec(drCurrent("SUR")), gKetaSUR_SYOSU_DISP, m_Joken.SurInjiDecZero)
                                .Cell("**単位", 0, ComItem).Value = _
                                    CType(drCurrent("TANI_NM"), String)
                            End If
                            '単価
                            If CDec(drCurrent("TANKA")) <> 0 Then
                                .Cell("**単価", 0, ComItem).Value = DecimalFormatString(CDec(drCurrent("TANKA")), gKetaTANKA_SYOSU_DISP, m_Joken.TankaInjiDecZero)
                                ' TANKA_FL "C" labels the price per case and "K" per weight. Any
                                ' other value leaves the unit label empty.
                                Select Case CType(drCurrent("TANKA_FL"), String)
                                    Case "C"
                                        .Cell("**単価区分名", 0, ComItem).Value = "/ｹｰｽ"
                                    Case "K"
                                        .Cell("**単価区分名", 0, ComItem).Value = "/重量"
                                End Select
                            End If
                            If CDec(drCurrent("KIN")) <> 0 Then
                                .Cell("**金額", 0, ComItem).Attr.Format = "#,##0"
                                .Cell("**金額", 0, ComItem).Value = drCurrent("KIN")

                                '行に課税品か非課税品かをセルに入れておく
                                If m_Joken.injiKubunKisai = True Then
                                    If CType(drCurrent("KAZEI_RM"), String).Trim = "" Then
                                        .Cell("**明細_課税+税率", 0, ComItem).Value = ""
                                    Else
                                        ' The rate is truncated to Integer for the label, so name
                                        ' "X" with rate 10 prints "(X 10%)". A zero rate prints
                                        ' only "(X)".
                                        If CInt(drCurrent("ZEIRIT")) <> 0 Then
                                            .Cell("**明細_課税+税率", 0, ComItem).Value = "(" & CStr(drCurrent("KAZEI_RM")) & " " & CInt(drCurrent("ZEIRIT")) & "%)"
                                        Else
                                            .Cell("**明細_課税+税率", 0, ComItem).Value = "(" & CStr(drCurrent("KAZEI_RM")) & ")"
                                        End If
                                    End If
                                End If
                            End If

                            '消費税毎に集計を追加
                            If Trim(drCurrent("KAZEI_CD")) <> "" Then
                                ' Rows with a blank KAZEI_CD are still printed but are not
                                ' bucketed. The rate is truncated to Integer before it becomes a
                                ' bucket key.
                                Call AddToTotalByZeirit(drCurrent("KAZEI_CD"),
                                                        drCurrent("KAZEI_RM"),
                                                        CInt(drCurrent("ZEIRIT")),
                                                        drCurrent("KIN"),
                                                        drCurrent("ZEIOFF"),
                                                        drCurrent("ZEI"),
                                                        drCurrent("IKKATUZEI"))
                            End If

                        End If

                        ' Remarks print on every shown row, C90 rows included.
                        .Cell("**備考１", 0, ComItem).Value = _
                        drCurrent("BIKOU")
                        .Cell("**備考２", 0, ComItem).Value = _
                        drCurrent("BIKOU2")

                        lngLine = lngLine + 1
                    End If
                Next

                '税区分毎に改行
                If CInt(WkDrs(0)("MIT_PRN_FL")) = 1 AndAlso CInt(WkDrs(0)("TAX_PROC_FL")) <> 9 AndAlso
                    m_Joken.injiKubunKisai AndAlso
                    m_TotalByZeirit.Count > 0 Then
                    '改行処理
                    If lngLine = C_DSN_MEISAI_CNT * lngPage + 1 Then
                        ''new page 改ページ before 明細行数１１行を超えた時 もしくは改ページがくる時改ページ
                        lngPage = lngPage + 1
                        ' The summary block runs only with MIT_PRN_FL 1, TAX_PROC_FL other than 9,
                        ' the tax-label option on, and at least one bucket. A page opened here
                        ' takes its header from the slip's last detail row.
                        MakeNewPage(lngPage, WkDrs(WkDrs.Length - 1))
                        ComItem = 0
                    Else
                        ' When not at a page end, one slot is skipped so a blank row separates the
                        ' details from the summary.
                        ComItem = ComItem + 3
                        lngLine = lngLine + 1
                    End If

                    '消費税毎の集計
                    For ii = 0 To m_TotalByZeirit.Count - 1
                        'ページ終端チェック
                        If lngLine = C_DSN_MEISAI_CNT * lngPage + 1 Then
                            ''new page 改ページ before 明細行数１１行を超えた時 もしくは改ページがくる時改ページ
                            lngPage = lngPage + 1
                            MakeNewPage(lngPage, WkDrs(WkDrs.Length - 1))
                            ComItem = 0
                        Else
                            ComItem = ComItem + 3
                        End If

                        ' With TAX_PROC_FL 2, each bucket's KIN is shown as tax-included and its
                        ' IKKATUZEI in parentheses on the slot's second row. With 1 or 3, ZEIOFF
                        ' and ZEI are shown; with 0, only ZEIOFF. Example: a 10% bucket with KIN
                        ' 1,100 and IKKATUZEI 100 prints "1,100" and "(100)".
                        If CInt(WkDrs(0)("TAX_PROC_FL")) = 2 Then
                            .Cell("**品名１", 0, ComItem).Value = "＊＊　税込金額(" & m_TotalByZeirit(ii).KAZEI_RM & " " & m_TotalByZeirit(ii).ZEIRIT & "%)　＊＊"
                            .Cell("**金額", 0, ComItem).Value = m_TotalByZeirit(ii).KIN.ToString("#,##0")
                            .Cell("**品名２", 0, ComItem).Value = "＊＊　内消費税　＊＊"
                            .Cell("**金額", 0, (ComItem + 1)).Value = "(" & m_TotalByZeirit(ii).IKKATUZEI.ToString("#,##0") & ")"
                            lngLine = lngLine + 1
                        ElseIf CInt(WkDrs(0)("TAX_PROC_FL")) = 1 _
                            Or CInt(WkDrs(0)("TAX_PROC_FL")) = 3 Then
                            .Cell("**品名１", 0, ComItem).Value = "＊＊　税抜金額(" & m_TotalByZeirit(ii).KAZEI_RM & " " & m_TotalByZeirit(ii).ZEIRIT & "%)　＊＊"
                            .Cell("**金額", 0, ComItem).Value = m_TotalByZeirit(ii).ZEIOFF.ToString("#,##0")
                            .Cell("**品名２", 0, ComItem).Value = "＊＊　消費税　＊＊"
                            .Cell("**金額", 0, (ComItem + 1)).Value = m_TotalByZeirit(ii).ZEI.ToString("#,##0")
                            lngLine = lngLine + 1
                        ElseIf CInt(WkDrs(0)("TAX_PROC_FL")) = 0 Then
                            .Cell("**品名１", 0, ComItem).Value = "＊＊　税抜金額(" & m_TotalByZeirit(ii).KAZEI_RM & " " & m_TotalByZeirit(ii).ZEIRIT & "%)　＊＊"
                            .Cell("**金額", 0, ComItem).Value = m_TotalByZeirit(ii).ZEIOFF.ToString("#,##0")
                            lngLine = lngLine + 1
                        End If
                    Next
                End If

                '集計行作成
                If CInt(WkDrs(0)("TAX_PROC_FL")) = 2 Then
                    .Cell("**合計タイトル１", 0, 0).Value = "税込金額"
                    .Cell("**合計金額１", 0, 0).Attr.Format = "#,##0"
                    .Cell("**合計金額１", 0, 0).Value = lngKinKei + lngIkkatukei
                    .Cell("**合計タイトル２", 0, 0).Value = "内消費税"
                    .Cell("**合計金額２", 0, 0).Attr.Format = "#,##0"
                    .Cell("**合計金額２", 0, 0).Value = "(" & lngIkkatukei.ToString("#,##0") & ")"
                    .Cell("**合計タイトル３", 0, 0).Value = "合計金額"
                    .Cell("**合計金額３", 0, 0).Attr.Format = "#,##0"
                    .Cell("**合計金額３", 0, 0).Value = lngKinKei + lngIkkatukei

                ElseIf CInt(WkDrs(0)("TAX_PROC_FL")) = 1 _
                        OrElse CInt(WkDrs(0)("TAX_PROC_FL")) = 3 Then
                    .Cell("**合計タイトル１", 0, 0).Value = "税抜金額"
                    .Cell("**合計金額１", 0, 0).Attr.Format = "#,##0"
                    .Cell("**合計金額１", 0, 0).Value = lngKinKei
                    .Cell("**合計タイトル２", 0, 0).Value = "消費税"
                    .Cell("**合計金額２", 0, 0).Attr.Format = "#,##0"
                    .Cell("**合計金額２", 0, 0).Value = lngIkkatukei
                    .Cell("**合計タイトル３", 0, 0).Value = "合計金額"
                    .Cell("**合計金額３", 0, 0).Attr.Format = "#,##0"
                    .Cell("**合計金額３", 0, 0).Value = lngKinKei + lngIkkatukei

                Else
                    .Cell("**合計タイトル１", 0, 0).Value = "合計金額"
                    .Cell("**合計金額１", 0, 0).Attr.Format = "#,##0"
                    .Cell("**合計金額１", 0, 0).Value = lngKinKei

                End If
                ' Ends the slip's last page. Earlier pages are ended by MakeNewPage when it opens
                ' the next one.
                .Page.End()

            End With

            PrintDenpyo = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            sErr = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If sErr <> "" Then
                MessageBox.Show(sErr, C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Ends the previous page unless this is page 1, starts a new page on the sheet chosen by
    ''' m_nowDocNm, and fills the header cells from PI_dr. It also records the customer code and
    ''' names for the upload the first time after they were cleared.
    ''' </summary>
    Private Function MakeNewPage(ByVal PI_PageNo As Integer, ByVal PI_dr As DataRow) As Boolean
        MakeNewPage = False

        Dim xlplt As AdvanceSoftware.VBReport.CellReport = XlsxReport1

        If PI_PageNo <> 1 Then
            xlplt.Page.End()
        End If

        'レポートのページは最初 無し
        Dim NewPageName As String = ""
        Dim strPrnTel As String
        Dim MitPrnFl As genmMitPrnFl

        MitPrnFl = PI_dr("MIT_PRN_FL")
        If m_nowDocNm = "見積書 控" Then
            NewPageName = "見積書_控"     'シートを複数使用する場合はここでシートを指定する
        Else
            NewPageName = C_XLS_SHEET_NM_COMMON     'シートを複数使用する場合はここでシートを指定する
        End If
        ' Page.Start takes the template sheet name. Repeat then copies template rows 1 to 66 into
        ' the page.
        xlplt.Page.Start(NewPageName, "1")
        xlplt.Page.Repeat(1, C_DSN_PAGEROW)

        'ページ
        xlplt.Cell("**Page", 0, 0).Value = "ﾍﾟｰｼﾞ : " & CStr(PI_PageNo)
        xlplt.Cell("**見積No", 0, 0).Value = CStr(PI_dr("MIT_NO"))
        xlplt.Cell("**見積日", 0, 0).Value = ToYMDFormat(CStr(PI_dr("DEN_YMD")), FORMAT_DATE_TYPE.JP_YMD)


        ' With a blank TOKSK_NM2, the first name plus the honorific goes into the 得意先名２ cell, and
        ' 得意先名１ is left unset.
        If CType(PI_dr("TOKSK_NM2"), String).Trim = "" Then
            xlplt.Cell("**得意先名２").Value = CType(PI_dr("TOKSK_NM1"), String).Trim & " " & CType(PI_dr("KEISYO_NM"), String).Trim
        Else
            xlplt.Cell("**得意先名１").Value = CType(PI_dr("TOKSK_NM1"), String).Trim
            xlplt.Cell("**得意先名２").Value = CType(PI_dr("TOKSK_NM2"), String).Trim & " " & CType(PI_dr("KEISYO_NM"), String).Trim
        End If

        ' Filled only while empty. Upload_WR_Denpyo clears these for each slip, so the slip's
        ' first page sets them. In the print path they are not cleared, so they keep the first
        ' value set.
        If m_WRUploadTorihikiskCd = "" Then
            m_WRUploadTorihikiskCd = CType(PI_dr("TOKSK_CD"), String).Trim

            m_WRUploadTorihikiskNm1 = CType(PI_dr("TOKSK_NM1"), String).Trim
            m_WRUploadTorihikiskNm2 = CType(PI_dr("TOKSK_NM2"), String).Trim
        End If

        If CType(PI_dr("GOTANTOU"), String).Trim = "" Then
        Else
            xlplt.Cell("**ご担当者名", 0, 0).Value = CStr(PI_dr("GOTANTOU")) & " 様"
        End If
        xlplt.Cell("**件名", 0, 0).Value = CType(PI_dr("KENMEI"), String).Trim
        xlplt.Cell("**納入期限", 0, 0).Value = CType(PI_dr("NOUNYUKIGEN_NM"), String).Trim
        xlplt.Cell("**納入場所", 0, 0).Value = CType(PI_dr("NOUNYUBASYO_NM"), String).Trim
        xlplt.Cell("**取引方法", 0, 0).Value = CType(PI_dr("TORIHIKI_NM"), String).Trim
        xlplt.Cell("**有効期限", 0, 0).Value = CType(PI_dr("YUKOKIGEN_NM"), String).Trim
        xlplt.Cell("**自社名", 0, 0).Value = CType(PI_dr("KAISYA_NM"), String).Trim
        xlplt.Cell("**事業所名", 0, 0).Value = CType(PI_dr("JIGYOU_NM"), String).Trim
        '文書印字欄１
        xlplt.Cell("**文書印字１", 0, 0).Value = CType(PI_dr("PRINT_MOJI1"), String).Trim
        '文書印字欄２
        xlplt.Cell("**文書印字２", 0, 0).Value = CType(PI_dr("PRINT_MOJI2"), String).Trim
        '文書印字欄３
        xlplt.Cell("**文書印字３", 0, 0).Value = CType(PI_dr("PRINT_MOJI3"), String).Trim
        '適格請求書登録番号を印字する
        If m_Joken.injiTaxInvoiceNo = True Then
            xlplt.Cell("**自社_登録番号").Value = "登録番号：" & CStr(PI_dr("TAXINVOICE_NO"))
        End If

        xlplt.Cell("**担当者", 0, 0).Value = CType(PI_dr("TAN_NM"), String).Trim
        xlplt.Cell("**摘要", 0, 0).Value = CType(PI_dr("TEKI_NM1"), String).Trim & CType(PI_dr("TEKI_NM2"), String).Trim
        If CType(PI_dr("NOUNYU_POST_NO"), String).Trim <> "" Then
            xlplt.Cell("**納入先郵便番号", 0, 0).Value = "〒" & CStr(PI_dr("NOUNYU_POST_NO"))
        End If
        xlplt.Cell("**納入先住所１", 0, 0).Value = CStr(PI_dr("NOUNYU_ADR1"))
        xlplt.Cell("**納入先住所２", 0, 0).Value = CStr(PI_dr("NOUNYU_ADR2"))
        xlplt.Cell("**納入先名１＋２", 0, 0).Value = CType(PI_dr("NOUNYU_NM1"), String).Trim & " " _
                                                    & CType(PI_dr("NOUNYU_NM2"), String).Trim
        'TEL FAX 編集
        strPrnTel = ""
        ' The TEL part ends with five spaces to separate it from a following FAX part. Either part
        ' is left out when its number is blank.
        If CType(PI_dr("NOUNYU_TELNO"), String).Trim <> "" Then
            strPrnTel = "TEL：" & CType(PI_dr("NOUNYU_TELNO"), String).Trim & "     "
        End If
        If CType(PI_dr("NOUNYU_FAXNO"), String).Trim <> "" Then
            strPrnTel = strPrnTel & "FAX：" & CStr(PI_dr("NOUNYU_FAXNO"))
        End If
        xlplt.Cell("**納入先TELFAX", 0, 0).Value = strPrnTel

    End Function

    Private Function DecimalFormatString(ByVal PI_dec As Decimal, ByVal PI_syosuKeta As Integer, ByVal PI_zeroStyle As enmInjiDecimalZero) As String
        ' Formats with fixed decimals, then treats an all-zero fraction according to PI_zeroStyle:
        ' Zero keeps it, Space replaces it and the dot with spaces, and any other value drops it.
        ' With 2 decimals, 12.5 becomes "12.50" in every style. For 12, the text "12.00" is kept
        ' with Zero, "12" plus three spaces results with Space, and "12" with other styles. Each
        ' result passes through ToCurrency.
        Dim strResult As String = ""
        Dim strTmp As String = PI_dec.ToString("F" & PI_syosuKeta)

        If PI_syosuKeta = 0 Then
            strResult = ToCurrency(strTmp)
        Else
            ' The last PI_syosuKeta characters are the fraction digits. "00" converts to 0, which
            ' triggers the Space or drop handling.
            Dim wkShousuuKetaOnly As String = strTmp.Substring(strTmp.Length - PI_syosuKeta, PI_syosuKeta)
            Select Case PI_zeroStyle
                Case enmInjiDecimalZero.Zero
                    strResult = ToCurrency(strTmp)
                Case enmInjiDecimalZero.Space
                    If CDec(wkShousuuKetaOnly) = 0 Then
                        strResult = ToCurrency(ToCurrency(strTmp.Substring(0, strTmp.Length - (PI_syosuKeta + 1)))) & New String(" "c, PI_syosuKeta + 1)
                    Else
                        strResult = ToCurrency(strTmp)
                    End If
                Case Else
                    If CDec(wkShousuuKetaOnly) = 0 Then
                        strResult = ToCurrency(ToCurrency(strTmp.Substring(0, strTmp.Length - (PI_syosuKeta + 1))))
                    Else
                        strResult = ToCurrency(strTmp)
                    End If
            End Select
        End If

        Return strResult
    End Function

    ''' <summary>
    ''' 消費税毎に集計
    ''' </summary>
    ''' <param name="PI_KazeiUriCd">課税区分 売上</param>
    ''' <param name="PI_KazeiUriRm">課税区分名称 売上</param>
    ''' <param name="PI_Zeirit">消費税率</param>
    ''' <param name="PI_Kin">金額</param>
    ''' <param name="PI_Zeioff">消費税抜金額</param>
    ''' <param name="PI_LineZei">消費税額 明細単位</param>
    ''' <param name="PI_IkkatuZei">消費税額(一括)</param>
    ''' <remarks></remarks>
    Private Sub AddToTotalByZeirit(ByVal PI_KazeiUriCd As String, ByVal PI_KazeiUriRm As String, ByVal PI_Zeirit As Integer,
                                   ByVal PI_Kin As Decimal, ByVal PI_Zeioff As Decimal, ByVal PI_LineZei As Decimal, ByVal PI_IkkatuZei As Decimal)
        ' Finds the bucket with the same rate and code by a linear search, otherwise appends a new
        ' one. The list indexer returns a copy of the structure, so the element is copied out,
        ' updated and written back. Example: (10, "A", 1,000), (8, "B", 500) and (10, "A", 200)
        ' give two buckets, the first with KIN 1,200.
        Dim sErr As String = ""
        Dim lngTmp As Integer = -1

        Try
            '消費税毎集計にデータが既にある場合その位置をセット
            If m_TotalByZeirit.Count > 0 Then
                For ii = 0 To m_TotalByZeirit.Count - 1
                    If m_TotalByZeirit(ii).ZEIRIT = PI_Zeirit AndAlso
                        m_TotalByZeirit(ii).KAZEI_CD = PI_KazeiUriCd Then
                        lngTmp = ii
                        Exit For
                    End If
                Next
            End If

            Dim typWork As New typTotalByZeirit
            '対象消費税のデータがない場合追加する
            If lngTmp = -1 Then
                typWork.Initialize()
                typWork.ZEIRIT = PI_Zeirit
                typWork.KAZEI_CD = PI_KazeiUriCd
                typWork.KAZEI_RM = PI_KazeiUriRm
                typWork.KIN = PI_Kin
                typWork.ZEIOFF = PI_Zeioff
                typWork.ZEI = PI_LineZei
                typWork.IKKATUZEI = PI_IkkatuZei

                m_TotalByZeirit.Add(typWork)

            Else
                typWork = m_TotalByZeirit(lngTmp)
                typWork.KIN += PI_Kin
                typWork.ZEIOFF += PI_Zeioff
                typWork.ZEI += PI_LineZei
                typWork.IKKATUZEI += PI_IkkatuZei

                m_TotalByZeirit(lngTmp) = typWork
            End If
        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            sErr = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If sErr <> "" Then
                MessageBox.Show(sErr, C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' レポートエラーイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Hands each report error, together with the report object, to the shared error handler.
        Call Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

    ''' <summary>
    ''' Ini情報を取得する
    ''' </summary>
    Private Function ReadIni() As Integer
        ' Both copy checkboxes default to checked, and SokudenPreviewOn to true, unless the ini
        ' holds "0". Must run after m_chkInsatuOn has been filled.
        Dim sErr As String = ""
        Dim WkVal As String = ""
        ReadIni = -255

        Try
            '-------------------------------------------------
            ' Aplication Iniから情報を取得
            '-------------------------------------------------
            For i = 0 To 1
                Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, m_iniKeyInsatuOn(i), WkVal)
                If WkVal.Trim = "0" Then
                    m_chkInsatuOn(i).Checked = False
                Else
                    m_chkInsatuOn(i).Checked = True
                End If
            Next

            ' Reset so a read that leaves WkVal unchanged does not inherit the last checkbox
            ' value.
            WkVal = ""
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SokudenPreviewOn", WkVal)
            If WkVal = "0" Then
                m_Joken.SokudenPreviewOn = False
            Else
                m_Joken.SokudenPreviewOn = True
            End If

            ReadIni = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            sErr = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If Not sErr = "" Then
                MessageBox.Show(sErr, C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Ini情報を書込む
    ''' </summary>
    Private Function WriteIni() As Integer
        ' Writes the copy checkboxes and SokudenPreviewOn as "1" or "0", under the same keys
        ' ReadIni reads.
        Dim sErr As String = ""
        WriteIni = -255

        Try

            '-------------------------------------------------
            ' Aplication Ini情報を書込む
            '-------------------------------------------------
            For i = 0 To 1
                If m_chkInsatuOn(i).Checked Then
                    Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, m_iniKeyInsatuOn(i), "1")
                Else
                    Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, m_iniKeyInsatuOn(i), "0")
                End If
            Next

            If m_Joken.SokudenPreviewOn Then
                Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SokudenPreviewOn", "1")
            Else
                Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SokudenPreviewOn", "0")
            End If

            WriteIni = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            sErr = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If Not sErr = "" Then
                MessageBox.Show(sErr, C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    Private Sub btnAllChoose_Click(sender As Object, e As EventArgs) Handles btnAllChoose.Click
        ' Selects every row, five columns from column 0. The row count comes from the sheet, so it
        ' matches the last search.
        spdBody.ActiveSheet.AddSelection(0, 0, spdBody_Sheet1.Rows.Count, 5)
    End Sub

    Private Sub btnAllCancel_Click(sender As Object, e As EventArgs) Handles btnAllCancel.Click
        ' With the selection cleared, F7 and F10 both stop with a "nothing selected" message.
        spdBody.ActiveSheet.Models.Selection.ClearSelection()

    End Sub

    Private Sub rdoHakkoAlready_CheckedChanged(sender As Object, e As EventArgs) Handles rdoHakkoAlready.CheckedChanged
        If rdoHakkoAlready.Checked AndAlso txtChgYmdFr.Text.Trim = "" Then
            ' Only fills a blank From date. Invariant format info keeps the text as Gregorian
            ' yyyyMMdd digits whatever the user's culture settings.
            txtChgYmdFr.Text = Now.AddMonths(-1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        End If
    End Sub

    Private Sub txtDenYmdFr_Validated(sender As Object, e As EventArgs) Handles txtChgYmdFr.Validated
        With txtChgYmdFr
            With txtChgYmdTo
                ' Inside the inner With, the dot refers to txtChgYmdTo. A non-blank To that sorts
                ' before From is raised to From.
                If .Text.Trim <> "" AndAlso .Text < Trim(txtChgYmdFr.Text) Then
                    .Text = txtChgYmdFr.Text
                End If
            End With
        End With
    End Sub

    ''' <summary>
    ''' mitNoFr用Validated
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtMitNoFr_Validated(sender As Object, e As EventArgs) Handles txtMitNoFr.Validated
        txtMitNoFr.Text = Trim(txtMitNoFr.Text)
        ' Right-aligns the text to width 9, so "123" becomes six spaces plus "123" and text
        ' comparison matches numeric order for up to nine digits. A blank field becomes nine
        ' spaces, which FncErrCheck's Trim still treats as blank.
        txtMitNoFr.Text = String.Format("{0, " & 9 & "}", txtMitNoFr.Text)
        ' A blank To sorts before any padded From, so it is replaced by From, and so is a smaller
        ' To.
        If txtMitNoTo.Text < txtMitNoFr.Text Then
            txtMitNoTo.Text = txtMitNoFr.Text
        End If
    End Sub

    ''' <summary>
    ''' mitNoTo用Validated
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtMitNoTo_Validated(sender As Object, e As EventArgs) Handles txtMitNoTo.Validated
        txtMitNoTo.Text = Trim(txtMitNoTo.Text)
        ' Same padding as the From field, without the range adjustment. FncErrCheck calls this
        ' handler directly so To is padded before the comparison.
        txtMitNoTo.Text = String.Format("{0, " & 9 & "}", txtMitNoTo.Text)
    End Sub

#Region "WebReport帳票のアップロード"
    ''' <summary>
    ''' WebReport帳票のアップロード
    ''' </summary>
    ''' <param name="PI_WRTempDirectory"></param>
    ''' <param name="PO_UploadFl"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Upload_WR_Denpyo(ByVal PI_WRTempDirectory As String, ByRef PO_UploadFl As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 both on success and on the early stops (connection, contract info, storage
        ' info, no member customer). Those stops show their own message and leave PO_UploadFl at
        ' 0. -255 means an exception or a cancel. Each slip gets its own WebReport transaction,
        ' report and PDF, and a failure rolls back only that slip.
        Dim lngResult As Integer
        Upload_WR_Denpyo = -255
        Dim strFKTorihiskiCd As String = ""
        Dim WkUniqStr As String = ""
        Dim strUPDFilePath As String = ""
        Dim uploadErrFl As Integer = 0
        ' Set to 1 on the early stops, so Finally does not try to end a report that was never
        ' started.
        Dim UploadPreviewErr As Integer = 0

        Try
            'かならず初期化
            PO_ErrMsg = ""

            'WebReport接続
            lngResult = ConnectToWebReportDB(PO_ErrMsg)
            If lngResult <> 0 Then
                MessageBox.Show("WebReportデータベースに接続できません。" & vbCrLf &
                                "アップロード処理を終了します。", C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                PO_UploadFl = 0
                UploadPreviewErr = 1
                Return 0
            End If

            '契約番号取得
            lngResult = GetWRKeiyakuInfo(PO_ErrMsg)
            If lngResult <> 0 Then
                MessageBox.Show("WebReport契約者情報を取得できません。" & vbCrLf &
                                "アップロード処理を終了します。", C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                PO_UploadFl = 0
                UploadPreviewErr = 1
                Return 0
            End If
            '対象フォルダ名称取得
            lngResult = GetWRAzureInfo(PO_ErrMsg)
            If lngResult <> 0 Then
                MessageBox.Show("WebReportストレージ情報を取得できません。" & vbCrLf &
                                "アップロード処理を終了します。", C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                PO_UploadFl = 0
                UploadPreviewErr = 1
                Return 0
            End If

            ' Sorted by customer code, then newest date and data number, so slips are uploaded
            ' grouped by customer.
            Dim WkDr() As DataRow = m_dtPrintOn.Select("", "TOKSK_CD ASC, DEN_YMD DESC, MDATA_NO DESC ")

            '即伝処理の際は得意先未設定(0件upload処理)を許容
            If m_sokuden = False Then
                ' Outside one-shot mode, at least one selected slip must belong to a customer
                ' GetWRUser accepts. Results 15 and negative both count as "not a member" here.
                Dim jj As Integer = 0
                For i = 0 To WkDr.Length - 1
                    lngResult = GetWRUser(CType(WkDr(i)("WR_USER_NAME"), String), PO_ErrMsg)
                    If lngResult = 15 Then
                        '処理しない
                    ElseIf lngResult < 0 Then
                        '処理しない
                    Else
                        jj = 1
                        Exit For
                    End If
                Next
                If jj = 0 Then
                    MessageBox.Show("電子帳簿アップロードの対象となる得意先が選択されていません。" & vbCrLf &
                                    "アップロード処理を終了します。", C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    PO_UploadFl = 0
                    UploadPreviewErr = 1
                    Return 0
                End If
            End If

            '処理中ウィンドウ表示
            '更新中のため画面操作もメッセージも止める
            m_frmSyori = New FRM_COM09_001(Me, True, "アップロード中　　" & m_nowDocNm)
            m_frmSyori.SetBarValue(m_dtPrintOn.Rows.Count, 0, 0)

            'レポートのページは最初 無し
            'レポートは印刷
            With XlsxReport1
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm

                'upload処理の時も ReportMode は Print
                WkUniqStr = Str(DateTime.Now.Ticks)

                ' These fonts are embedded in each saved PDF. WkUniqStr, set just above from the
                ' clock ticks, is added to every document name so repeated runs get new names. Str
                ' puts a leading space before the positive number.
                .Pdf.EmbedFonts = New String() {
                           "メイリオ", "ＭＳ Ｐ明朝", "ＭＳ 明朝", "ＭＳ Ｐゴシック", "ＭＳ ゴシック"}

                .OverFit = True     '伝票プレビューに於いて 一ページ帳票はy軸が帳票にぴったり合わせ発行

                Dim bBegin As Boolean = False
                '対象伝票数分ループ
                For i = 0 To WkDr.Length - 1

                    ' A transaction and the customer checks start only on the first row of a run
                    ' of equal MDATA_NO values. Later rows in the same run share them.
                    If i = 0 OrElse (i <> 0 AndAlso CType(WkDr(i - 1)("MDATA_NO"), String).Trim <> CType(WkDr(i)("MDATA_NO"), String).Trim) Then
                        If gcnnWReport.BeginTrans <> 0 Then
                            MessageBox.Show("トランザクションの開始に失敗しました。登録スキップして処理を継続します。", C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            uploadErrFl = 1
                            GoTo NEXT_DATA
                        End If
                        bBegin = True

                        m_WRUploadTorihikiskCd = ""
                        m_WRUploadTorihikiskNm1 = ""
                        m_WRUploadTorihikiskNm2 = ""


                        '取込先得意先がFKマスタの得意先に存在するか
                        strFKTorihiskiCd = ""

                        ' The slip's customer code is mapped to a WebReport code, and that code is
                        ' checked with GetWRUser. Any non-zero result marks the slip as failed and
                        ' jumps to NEXT_DATA for rollback.
                        lngResult = GetWRNmFromFKToksk(WkDr(i)("TOKSK_CD"), strFKTorihiskiCd, PO_ErrMsg)
                        If lngResult <> 0 Then
                            If PO_ErrMsg <> "" Then
                                MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                            uploadErrFl = 1
                            GoTo NEXT_DATA
                        End If
                        lngResult = GetWRUser(strFKTorihiskiCd, PO_ErrMsg)
                        If lngResult <> 0 Then
                            If PO_ErrMsg <> "" Then
                                MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                            uploadErrFl = 1
                            GoTo NEXT_DATA
                        End If

                        '帳票生成件数チェック
                        lngResult = ChoboRecordCheck("tk", strFKTorihiskiCd, m_PgTableInfo.PG_ID, WkDr(i)("MDATA_NO"), m_PgTableInfo.PG_NM, gstrInpMan, PO_ErrMsg, 0)
                        ' A non-zero ChoboRecordCheck result fails the slip without a message from
                        ' this method.
                        If lngResult <> 0 Then
                            uploadErrFl = 1
                            GoTo NEXT_DATA
                        End If
                    End If

                    ' Each slip is its own report, so SavePdf below writes only that slip.
                    ' PrintDenpyo fills m_WRUploadKin and m_WRUploadKaiNm, and through MakeNewPage
                    ' the customer fields, which the file name needs.
                    .Report.Start(ReportMode.Print, m_nowDocNm & CStr(WkDr(i)("MDATA_NO")) & WkUniqStr)
                    .Report.File()

                    lngResult = PrintDenpyo(CInt(WkDr(i)("MDATA_NO")))
                    If lngResult < 0 Then
                        uploadErrFl = 1                     '印刷エラー
                        GoTo NEXT_DATA
                    End If

                    .Report.End()

                    '最終行の見積の場合 または 最終行以外の場合に於いて KEYが異なる場合
                    If i = WkDr.Length - 1 OrElse (i <> WkDr.Length - 1 AndAlso CType(WkDr(i)("MDATA_NO"), String).Trim <> CType(WkDr(i + 1)("MDATA_NO"), String).Trim) Then

                        ' On the last row of a data-number run, the PDF is saved and uploaded.
                        ' Example: customer 123 with total 5,500 gives "123__<PG
                        ' name>__<DEN_YMD>__5500__<company>.pdf" in the temp folder.
                        strUPDFilePath = ""

                        'ﾌｧｲﾙﾊﾟｽ=ｱｯﾌﾟ対象ディレクトリ\得意先コード__PG名__伝票日付__合計金額__自社名.pdf
                        strUPDFilePath = PI_WRTempDirectory & "\" & m_WRUploadTorihikiskCd.Trim() & "__" & _
                                          m_PgTableInfo.PG_NM & "__" & CType(WkDr(i)("DEN_YMD"), String).Trim() & "__" & _
                                          CStr(m_WRUploadKin) & "__" & m_WRUploadKaiNm & ".pdf"

                        '添付ﾌｧｲﾙの作成
                        .Report.SavePdf(strUPDFilePath)


                        'WebReportアップロード処理へのセット
                        Dim typWRUploadWork As New gtypWRUploadData

                        typWRUploadWork.initialize()

                        typWRUploadWork.TKbn = "tk"
                        typWRUploadWork.DataNo = CType(WkDr(i)("MDATA_NO"), String)
                        typWRUploadWork.DenNo = CType(WkDr(i)("MIT_NO"), String).Trim
                        typWRUploadWork.DenYmd = CType(WkDr(i)("DEN_YMD"), String)
                        typWRUploadWork.TorihikiskCd = m_WRUploadTorihikiskCd.Trim()
                        typWRUploadWork.TorihikiskNm1 = m_WRUploadTorihikiskNm1.Trim
                        typWRUploadWork.TorihikiskNm2 = m_WRUploadTorihikiskNm2.Trim
                        typWRUploadWork.FilePath = strUPDFilePath
                        typWRUploadWork.PgId = m_PgTableInfo.PG_ID
                        typWRUploadWork.PgNm = m_PgTableInfo.PG_NM
                        typWRUploadWork.GokeiKin = m_WRUploadKin
                        typWRUploadWork.Inpman = gstrInpMan

                        ' The upload data carries "tk", the slip keys, the customer fields, the
                        ' file path and the tax-included total. On success the transaction commits
                        ' and PO_UploadFl becomes 1.
                        lngResult = WRUploadProcess(typWRUploadWork, 0, strFKTorihiskiCd, PO_ErrMsg, 0)
                        If lngResult <> 0 Then
                            uploadErrFl = 1
                            GoTo NEXT_DATA
                        End If

                        gcnnWReport.Commit()
                        bBegin = False

                        PO_UploadFl = 1

                        ' The customer fields are cleared after the commit. The issue-flag update
                        ' that follows runs outside the committed WebReport transaction.
                        m_WRUploadTorihikiskCd = ""
                        m_WRUploadTorihikiskNm1 = ""
                        m_WRUploadTorihikiskNm2 = ""

                        'データの発行区分の更新
                        lngResult = Update_DENHA_FL_WRUpload(WkDr(i), PO_ErrMsg)

                    End If
' Jump target for every per-slip failure. With a transaction open and the failure flag set, the
' slip is rolled back, and the flag and customer fields are cleared before the next row.
NEXT_DATA:

                    '連続伝票の途中で失敗した場合 もしくは 得意先コードがないエラーの際はRollBackが必要
                    If bBegin And uploadErrFl = 1 Then
                        gcnnWReport.RollBack()
                        bBegin = False

                        uploadErrFl = 0
                        m_WRUploadTorihikiskCd = ""
                        m_WRUploadTorihikiskNm1 = ""
                        m_WRUploadTorihikiskNm2 = ""
                    End If

                    ' Progress advances once per row, failed rows included. Cancel ends the method
                    ' with -255 and the cancel text.
                    m_frmSyori.CountUp(0)
                    System.Windows.Forms.Application.DoEvents()

                    '処理中止ボタンが押された場合は処理を中止する
                    If m_frmSyori.CancelClicked Then
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If

                Next i

                '帳票生成だけの時
                If UploadPreviewErr = 0 Then
                    '最終ページの終了処理
                    Try
                        XlsxReport1.Page.End()
                    Catch ex As Exception
                    End Try
                    Try
                        XlsxReport1.Report.End()
                    Catch ex As Exception
                    End Try
                End If
            End With


            If m_frmSyori IsNot Nothing Then
                '処理中メッセージを消去
                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If

            ' A recursive delete removes the staged PDFs once the loop has finished. A cancelled
            ' run or one that threw leaves them until SubF7Syori empties the folder next time.
            If System.IO.Directory.Exists(PI_WRTempDirectory) Then
                System.IO.Directory.Delete(PI_WRTempDirectory, True)
            End If

            Upload_WR_Denpyo = 0
            Exit Function

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If UploadPreviewErr = 0 Then
                Try
                    XlsxReport1.Page.End()
                Catch ex As Exception
                End Try
                Try
                    XlsxReport1.Report.End()
                Catch ex As Exception
                End Try
            End If
            ' The WebReport connection is closed and disposed on every exit, so each upload
            ' reconnects through ConnectToWebReportDB.
            Try
                gcnnWReport.Close()
            Catch ex As Exception
            End Try
            Try
                gcnnWReport.Dispose()
            Catch ex As Exception
            End Try
        End Try
    End Function
#End Region

#End Region

End Class
