' Purchase analysis screen where the user picks a ranking report or a monthly trend report,
' grouped by supplier or by item, runs the query and sees the result in a FarPoint spread, then
' can export it to an Excel workbook built from a template. Search conditions go from the controls
' into the shared MDL_LS41_Main.m_Joken structure, the data modules fill the form's m_ds dataset,
' and ShowData_Juni or ShowData_Suii copy m_ds into the spread. SubChangeMode gates the footer
' keys, so F10 export becomes usable only after a result is shown, and the export reads m_ds and
' m_Joken from that search. Window geometry and a few default conditions are kept in the program's
' ini file between runs.
Option Strict On
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Imports LornefenCOM
Imports LornefenCOM01
Imports LornefenFK
Imports LornefenFK02


''' <summary>
''' Form class; the progress dialog held in m_frmSyori is opened by the query and export methods and
''' closed either by them on success or by the Finally blocks of btnSearch_Click and SubF10Syori,
''' which check it for Nothing first.
''' </summary>
Public Class FRM_LS41_001

#Region "パラメータ定義"

    '　画面標記
    Private enum MyMode
        ''' <summary>
        ''' Screen states passed to SubChangeMode: InitErr when loading failed, Init for the
        ''' condition panel before any result, Hyoji once a result sheet is on screen.
        ''' </summary>
        InitErr = 0
        Init
        Hyoji
    End Enum


    ''' <summary>
    ''' Indexes of the two design-time sheets that act as templates; result sheets are added after
    ''' them from index 2 on, and both display methods delete every sheet above index 1 before a new
    ''' run.
    ''' </summary>
    Private Enum enmSht
        Juni = 0
        Suii
    End Enum

    Private Enum enmSyukei
        Sirsk = 0
        Hin
    End Enum

    Private Enum enmTyohyo
        Juni = 0
        Suii
    End Enum


    ''' <summary>
    ''' Column positions on the ranking sheet in the order ShowData_Juni fills them; KoumokuHojo is
    ''' column 9, the same index whose header is renamed when quantity is ranked.
    ''' </summary>
    Private Enum enmCol_Juni
        Juni = 0
        GrpCd
        GrpRm
        Kikaku
        KoumokuSel
        KouseiHi
        RuikeiHi
        Nobiritu
        Zennen
        KoumokuHojo
        ListEnd
    End Enum

    ''' <summary>
    ''' Worksheet column numbers for the ranking export; OfficeOpenXml cells are 1-based, so Juni =
    ''' 2 puts the rank in column B and the list runs to Zennen in column J.
    ''' </summary>
    Private Enum enmXlsCol_Juni
        Juni = 2
        GrpCd
        GrpRm
        Kikaku
        KoumokuSel
        KouseiHi
        RuikeiHi
        Nobiritu
        Zennen
        ListEnd
    End Enum


    ''' <summary>
    ''' Column positions on the trend sheets; Tuki_01 = 6 is the first month column, and each
    ''' further month, then the total and the monthly average, follow it.
    ''' </summary>
    Private Enum enmCol_Suii
        ZeroFl = 0
        BnrCd
        Cd
        Rm
        KoumokuCd
        KoumokuNm
        Tuki_01
        ListEnd
    End Enum

    ''' <summary>
    ''' Names under which SetSpdDefine registers the spread styles; the display methods assign cells
    ''' to these names, so a style must be registered before it is used.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency"
    Private Const C_STYLENAME_SUR As String = "stySur"

    Private Const C_JUNI_COLWIDTH_JUNI As Integer = 45
    Private Const C_JUNI_COLWIDTH_CD As Integer = 110
    Private Const C_JUNI_COLWIDTH_RM As Integer = 150
    Private Const C_JUNI_COLWIDTH_RITU As Integer = 60

    Private Const C_SUII_COLWIDTH_CD As Integer = 110
    Private Const C_SUII_COLWIDTH_RM As Integer = 150
    Private Const C_SUII_COLWIDTH_KOUMOKU As Integer = 70
    ''' <summary>
    ''' Width given to every month, total and average column that ShowData_Suii adds.
    ''' </summary>
    Private Const C_SUII_COLWIDTH_KIN As Integer = 117
    Private Const C_COLWIDTH_GATUDO As Integer = 117


    '　画面標記
    Private m_mode As MyMode

    'データセット
    Private m_ds As DataSet

    ''' <summary>
    ''' Template workbook file name, built in the constructor from gstrPgID and gstrPgNm and looked
    ''' up under gstrXlsDirNm by SubF10Syori and both export methods.
    ''' </summary>
    Public m_ExcelTemplateNm As String

#End Region

    '****************************************************************************
    '*
    '*  機能:　　コンストラクタ
    '*
    '*  返り値:　なし
    '*
    '*  機能説明:　 
    '****************************************************************************
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        Dim strGamenSts As String = ""

        ' Any text left here when the Try ends is shown in Finally and marks the form Abort, so
        ' each failing step below either sets it or leaves the text a called helper wrote into it.
        Dim ErrMessage As String = ""

        Try
            'タイトル
            Me.Text = Me.lblFrmTitle.Text
            'パネル配置
            Me.pnl1.Visible = False
            Me.pnl1.Dock = DockStyle.Fill
            '------------------------------------------------------------------------------
            '　前回の画面状態を復元
            '------------------------------------------------------------------------------
            If Com05_IniGet(gstrMyPgIniFullPath, Name, "WindowState", strGamenSts) = 0 And strGamenSts <> "" Then
                ' The saved state is the integer value of FormWindowState written in FormClosing,
                ' compared here as text; a maximized form skips the size and position keys, and a
                ' minimized one keeps its designer size and position.
                If strGamenSts = CStr(FormWindowState.Maximized) Then
                    WindowState = FormWindowState.Maximized
                ElseIf strGamenSts = CStr(FormWindowState.Minimized) Then
                    '不要かもしれないけど、念のため
                Else
                    '画面幅
                    If Com05_IniGet(gstrMyPgIniFullPath, Name, "GamenWidth", strGamenSts) = 0 And strGamenSts <> "" Then
                        ' Each geometry key is applied only when it was read and is non-empty;
                        ' CInt throws on a non-numeric value, which the Catch reports and which
                        ' ends in Abort.
                        Width = CInt(strGamenSts)
                    End If
                    '画面高さ
                    If Com05_IniGet(gstrMyPgIniFullPath, Name, "GamenHeight", strGamenSts) = 0 And strGamenSts <> "" Then
                        Height = CInt(strGamenSts)
                    End If
                    '画面上端
                    If Com05_IniGet(gstrMyPgIniFullPath, Name, "GamenTop", strGamenSts) = 0 And strGamenSts <> "" Then
                        Top = CInt(strGamenSts)
                    End If
                    '画面左端
                    If Com05_IniGet(gstrMyPgIniFullPath, Name, "GamenLeft", strGamenSts) = 0 And strGamenSts <> "" Then
                        Left = CInt(strGamenSts)
                    End If
                End If
            End If

            'システム固有--------------------------------------------------
            m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"

            'パラメータ初期化
            MDL_LS41_Main.m_Joken.Initialize()

            ' m_Joken is reset first and ReadIni then overwrites TopKensu and the two exclusion
            ' flags from the ini file, so this order keeps the saved values instead of the
            ' defaults.
            ReadIni()

            'パネルを画面から見えないように配置（初期処理表示時のちらつき防止）
            Me.pnl1.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()
            ' The panel and the spread are hidden and docked to fill while the layout is built;
            ' SubChangeMode later shows pnl1 in Init mode and the spread in Hyoji mode.
            Me.spdMain.Visible = False
            Me.spdMain.Dock = DockStyle.Fill

            'スプレッドのフォーマット定義
            If SetSpdDefine() <> 0 Then
                ' SetSpdDefine has already shown its own message on failure, so the form is only
                ' marked Abort.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
                Exit Sub
            End If

            'DB情報取得＆各種初期値セット

            Dim strSimebi As String = ""

            Dim hanbInfo As New gtypHanbInfo

            Dim del As New DataSet()

            ' The full period table gives the selectable date range; on failure the message the
            ' helper put into ErrMessage is shown by Finally.
            If FK01.FK01_GetHanbInfoAll(del, ErrMessage) <> 0 Then
                If Not del Is Nothing Then
                    del.Dispose()
                End If
                Exit Sub
            End If

            Dim FromYmd As String
            Dim ToYmd As String

            With del.Tables(0)
                ' The range start comes from the last row's FROM_YMD and the end from the first
                ' row's TO_YMD; Format with ####/##/## turns a number such as 20230401 into
                ' 2023/04/01, and these two values become the limits of both date boxes.
                FromYmd = Format(CInt(.Rows(.Rows.Count - 1).Item("FROM_YMD")), "####/##/##")
                ToYmd = Format(CInt(.Rows(0).Item("TO_YMD")), "####/##/##")

            End With
            del.Dispose()

            Me.lblYmdHani.Text = "(指定可能範囲:" & ControlChars.NewLine & FromYmd & "～" & ToYmd & ")"


            ' The settlement date for today selects the current period, whose FROM_YMD becomes the
            ' default start; the default end is built by passing the current year and month with
            ' day 99 to Com06_99toDD.
            If FK01.FK01_CalcKessanYmd(Now.ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo), strSimebi) <> 0 Then
                ErrMessage = "決算年月日の取得に失敗しました"
                Exit Sub
            End If

            If FK01.FK01_GetHanbInfo(strSimebi, hanbInfo, ErrMessage) = 0 Then
                '-------------------------------------------
                txtKikanFr.Text = hanbInfo.FROM_YMD
                txtKikanFr.orgMaxValue = ToYmd
                txtKikanFr.orgMinValue = FromYmd

                txtKikanTo.Text = Com06_99toDD(Now.ToString("yyyyMM", Globalization.DateTimeFormatInfo.InvariantInfo) & "99")
                txtKikanTo.orgMaxValue = ToYmd
                txtKikanTo.orgMinValue = FromYmd

            Else
                ' If the period lookup fails the constructor stops here and Finally shows whatever
                ' the helper wrote into ErrMessage.
                Exit Sub
            End If

            '------------------------------------------------------------------------------
            '　コンボボックスの設定
            '------------------------------------------------------------------------------
            cboTyohyo.Items.Clear()
            cboTyohyo.Items.Add("順位表")
            cboTyohyo.Items.Add("推移表")

            cboSyukei.Items.Clear()
            cboSyukei.Items.Add("仕入先")
            cboSyukei.Items.Add("商品")

            ' cboTyohyo is set before cboSyukei because each assignment raises its
            ' SelectedIndexChanged handler, and the cboSyukei handler reads
            ' cboTyohyo.SelectedIndex to decide whether the quantity radio button may be used.
            cboTyohyo.SelectedIndex = 0
            cboSyukei.SelectedIndex = 0

            txtBassui.Text = ""
            txtBassui.CdCheck()

            '------------------------------------------------------------------------------
            '　ユーザーボックスの設定
            '------------------------------------------------------------------------------
            '事業所
            FK04_SetCombo_Jigyou(True, ErrMessage, cboJigyou)    'データ抽出があるためタグ扱いでコンボセット
            ' The office combo keeps each office code in its item's Tag; the entry matching the
            ' remembered DenJigyouCd is selected here, and GetJuniData and GetSuiiData later read
            ' the Tag of the selected item.
            FK04_GetComboSelectIndex(CObj(cboJigyou), MDL_LS41_Main.m_Joken.SubJokenJuni.DenJigyouCd, True, -1, 0)


        Catch ex As Exception
            'エラー内容生成
            Dim stErr As New System.Diagnostics.StackTrace()
            ' The error text holds the exception message plus the type and name of stack frame 0,
            ' which is the method that creates the StackTrace; the same pattern is repeated in
            ' every handler below.
            ErrMessage = ex.Message & vbCrLf & vbCrLf _
                       & stErr.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                       & stErr.GetFrame(0).GetMethod.Name
        Finally
            If ErrMessage <> "" Then
                MessageBox.Show(ErrMessage, "仕入分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    '****************************************************************************
    '*
    '*  機能:　　イベントプロシージャ(フォームLOAD時)
    '*
    '*  返り値:　なし
    '*
    '*  機能説明:　 
    '****************************************************************************
    Private Sub FRM_LS41_001_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim ErrMessage As String = ""

        Try
            'このプログラムをアクティブに設定
            If FK01.FK01_UpdateActivePG(gstrPgID, Me.Handle, ErrMessage) < 0 Then
                ' If this program cannot be registered as the active one the form leaves Load
                ' without entering Init mode; when the helper returned a message, Finally shows it
                ' and switches to InitErr.
                Exit Sub
            End If

            SetShortcuts(Me, GcShortcut1, Nothing, True)

            ' Init shows the condition panel and disables every footer key from F5 to F11 until a
            ' result is displayed.
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            'エラー内容生成
            Dim stErr As New System.Diagnostics.StackTrace()
            ErrMessage = ex.Message & vbCrLf & vbCrLf _
                       & stErr.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                       & stErr.GetFrame(0).GetMethod.Name
        Finally
            If ErrMessage <> "" Then
                MessageBox.Show(ErrMessage, "仕入分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Sub

    '****************************************************************************
    '*
    '*  機能:　　イベントプロシージャ(フォームクローズ時)
    '*
    '*  返り値:　なし
    '*
    '*  機能説明:　 画面状態を記録する
    '****************************************************************************
    Private Sub FRM_LS41_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'ログ書き込み
        FK01_WriteOpeLog("終了", "")
        '現在の状態を記録しておく
        Com05_IniSet(gstrMyPgIniFullPath, Name, "WindowState", CStr(CInt(WindowState)))
        '画面幅
        Com05_IniSet(gstrMyPgIniFullPath, Name, "GamenWidth", CStr(Width))
        '画面高さ
        Com05_IniSet(gstrMyPgIniFullPath, Name, "GamenHeight", CStr(Height))
        '画面上端
        Com05_IniSet(gstrMyPgIniFullPath, Name, "GamenTop", CStr(Top))
        '画面左端
        Com05_IniSet(gstrMyPgIniFullPath, Name, "GamenLeft", CStr(Left))

        ' The ranking top count and the two exclusion flags are saved after the geometry, in the
        ' form ReadIni reads back; when the form is maximized the stored size and position are the
        ' maximized ones, which the constructor ignores because it checks the state key first.
        WriteIni()

    End Sub

    '****************************************************************************
    '*
    '*  機能:　　キーイベントプロシージャ(KeyDown/帳票共通)
    '*
    '*  返り値:　なし
    '*
    '*  機能説明:　 
    '****************************************************************************
    Private Sub FRM_LS41_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        'ComboBoxのドロップダウンを表示している場合は処理対象外とする。
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then
            ' Keys pressed while a custom combo's drop-down is open belong to that list, so they
            ' are left alone.
            Exit Sub
        End If

        If Me.Enabled = False Then
            ' During a search or export the form is disabled, so keys are ignored then as well.
            Exit Sub
        End If

        Select Case e.KeyCode

            Case Keys.Enter
                ' Enter moves through the conditions: from the extraction code box to the checked
                ' amount or quantity button on the ranking report, or straight to the search
                ' button on the trend report, where those buttons are hidden; from either radio
                ' button it goes to the search button.
                Select Case Me.ActiveControl.Name
                    Case "txtBassui"
                        e.Handled = True
                        If Me.cboTyohyo.SelectedIndex = 0 Then
                            If Me.radKin.Checked = True Then
                                Me.ActiveControl = Me.radKin
                            Else
                                Me.ActiveControl = Me.radSur
                            End If

                        Else
                            Me.ActiveControl = Me.btnSearch
                        End If

                    Case "radKin", "radSur"
                        e.Handled = True
                        Me.ActiveControl = Me.btnSearch
                End Select

            Case Keys.F1 '集計
                e.Handled = True
                ' F1 runs the same search as the button; passing Nothing works because
                ' btnSearch_Click does not use sender or e.
                btnSearch_Click(Nothing, Nothing)

        End Select

    End Sub

    '****************************************************************************
    '*
    '*  機能:　　スプレッドフォーマット定義
    '*
    '*  返り値:　エラーコード　０：正常　０以外：異常
    '*
    '*  機能説明:　ユーザー定義スタイルの設定　画面遷移後に実行
    '****************************************************************************
    Private Function SetSpdDefine() As Integer

        Dim ErrMessage As String = ""

        ' Stays -255 unless every style registers, so the constructor's non-zero check catches a
        ' failure at any step.
        SetSpdDefine = -255

        Try
            'タブページをシート下に移動
            Me.spdMain.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Bottom
            'フォーカスインディケータの設定
            SetFocusIndicator(Me.spdMain)
            'InputManの入力マップを書き換え
            ChangeInputmap(Me.spdMain)

            ' Only sheets 0 and 1, the two template sheets, are configured here, so the spread
            ' must hold at least these two sheets when the form is built.
            For intShtCnt = 0 To 1

                spdMain.Sheets(intShtCnt).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
                spdMain.Sheets(intShtCnt).OperationMode = FarPoint.Win.Spread.OperationMode.Normal

                spdMain.Sheets(intShtCnt).RowHeader.Visible = False

            Next

            'スタイル名       文字長  intishitei  Right   ReadOnly
            'テキスト
            If SpdComm.AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT, ErrMessage, 255, True, _
                                          FarPoint.Win.Spread.CellHorizontalAlignment.Left, _
                                          FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                ' A helper failure leaves the result at -255; any text the helper wrote into
                ' ErrMessage is shown by Finally.
                Exit Function
            End If

            '右詰め
            If SpdComm.AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT_RIGHT, ErrMessage, 255, True, _
                                                    FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                                    FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Function
            End If


            'スタイル名      整数有効桁数　小数有効桁数　最大値　　　　　     最小値　　　　　　ReadOnly
            '通貨     
            If SpdComm.AddNamedStyle_Currency(Me.spdMain, C_STYLENAME_CURRENCY, 0, _
                                          -99999999999999, 99999999999999, True, ErrMessage, _
                                          True, True, True, _
                                          FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                          FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                          FarPoint.Win.Spread.CellType.LeadingZero.No) <> 0 Then
                Exit Function
            End If


            '数量
            If SpdComm.AddNamedStyle_Currency(Me.spdMain, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, _
                                          -99999999999999, 99999999999999, True, ErrMessage, _
                                          True, True, True, _
                                          FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                          FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                          FarPoint.Win.Spread.CellType.LeadingZero.No) <> 0 Then
                ' The quantity style matches the currency style except that it uses
                ' gKetaSUR_SYOSU_DISP decimal places instead of 0.
                Exit Function
            End If


            SetSpdDefine = 0

        Catch ex As Exception

            'エラー内容生成
            Dim stErr As New System.Diagnostics.StackTrace()
            ErrMessage = ex.Message & vbCrLf & vbCrLf _
                       & stErr.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                       & stErr.GetFrame(0).GetMethod.Name

        Finally
            If ErrMessage <> "" Then
                MessageBox.Show(ErrMessage, "仕入分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '****************************************************************************
    '*
    '*  機能:　　イベントプロシージャ(詳細設定ボタン押下時)
    '*
    '*  返り値:　なし
    '*
    '*  機能説明:　
    '****************************************************************************
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click

        Dim ErrMessage As String = ""

        Dim frm002 As FRM_LS41_002 = Nothing

        Dim intRtn As Integer

        Try

            ' The current report and grouping choices are written into the shared m_Joken before
            ' FRM_LS41_002 opens, so they are already set while that dialog runs.
            MDL_LS41_Main.m_Joken.Tyohyo = CType(Me.cboTyohyo.SelectedIndex, MDL_LS41_001.TyohyoSyu)
            MDL_LS41_Main.m_Joken.Syukei = CType(Me.cboSyukei.SelectedIndex, MDL_LS41_001.SyukeiTaisyo)


            '画面を開く
            frm002 = New FRM_LS41_002

            intRtn = frm002.ShowDialog(Me)

            ' Only an OK result reruns the search; any other result leaves the displayed data
            ' unchanged.
            If intRtn <> DialogResult.OK Then
                Exit Sub
            End If

            '再集計し直し
            btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception

            'エラー内容生成
            Dim stErr As New System.Diagnostics.StackTrace()
            ErrMessage = ex.Message & vbCrLf & vbCrLf _
                       & stErr.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                       & stErr.GetFrame(0).GetMethod.Name

            Me.Enabled = True
            Me.Cursor = Cursors.Default

        Finally
            If ErrMessage <> "" Then
                MessageBox.Show(ErrMessage, "仕入分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' The dialog is disposed in Finally so it is released whether the user confirmed,
            ' cancelled or an exception occurred.
            If frm002 IsNot Nothing Then
                frm002.Dispose()
                frm002 = Nothing
            End If

        End Try

    End Sub

    '****************************************************************************
    '*
    '*  機能:　　イベントプロシージャ(実行ボタン押下時)
    '*
    '*  返り値:　なし
    '*
    '*  機能説明:　
    '****************************************************************************
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

        Dim ErrMessage As String = ""

        Try
            ' The form stays disabled for the whole run so clicks and keys are ignored; every exit
            ' path passes through Finally, which enables it again.
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            'エラーチェック
            If FncErrCheck() < 0 Then
                ' FncErrCheck has already shown its message and focused the bad box; the spread
                ' has not been hidden yet, so Finally leaves an earlier result on screen.
                Exit Sub
            End If

            'ログ書き込み
            FK01_WriteOpeLog("検索", Me.cboTyohyo.Text & ", 期間: " & Me.txtKikanFr.Text & " ～ " & Me.txtKikanTo.Text & ", 集計対象: " & Me.cboSyukei.Text)

            ' Hiding the spread marks the run as not yet shown: if the query fails, finds no rows
            ' or stops before display, Finally sees it still hidden and returns to Init mode.
            Me.spdMain.Visible = False

            ' Index 0 of cboTyohyo is the ranking report and 1 the trend report, in the order the
            ' constructor adds the items.
            If Me.cboTyohyo.SelectedIndex = 0 Then
                If Syukei_Juni(ErrMessage) < 0 Then
                    Exit Sub
                End If
            Else
                If Syukei_Suii(ErrMessage) < 0 Then
                    Exit Sub
                End If
            End If

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            ' ShowData_Juni and ShowData_Suii already switch to Hyoji; calling it again after the
            ' form is enabled moves focus to the spread once input is allowed.
            SubChangeMode(MyMode.Hyoji)


        Catch ex As Exception

            'エラー内容生成
            Dim stErr As New System.Diagnostics.StackTrace()
            ErrMessage = ex.Message & vbCrLf & vbCrLf _
                       & stErr.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                       & stErr.GetFrame(0).GetMethod.Name

        Finally

            Try
                ' The progress dialog is still open when a query method left early, for example on
                ' zero rows or a cancel; it is closed here and any error from closing is ignored.
                If m_frmSyori IsNot Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If ErrMessage <> "" Then
                MessageBox.Show(ErrMessage, "仕入分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' ShowData has already made the spread visible when a cancel is detected, so a
            ' cancelled run keeps its new result on screen and only shows the cancel message.
            If Me.spdMain.Visible = False Then
                SubChangeMode(MyMode.Init)
            End If

        End Try

    End Sub

    '****************************************************************************
    '*
    '*  機能:　　データ取得＆表示処理　順位表
    '*
    '*  返り値:　エラーコード
    '*
    '*  機能説明:　
    '****************************************************************************
    Private Function Syukei_Juni(ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 only after data was fetched, shown and not cancelled; other paths return -255
        ' with PO_ErrMsg set for btnSearch_Click to show, or empty when the failing step showed
        ' its own message.
        Syukei_Juni = -255

        Try
            'エラーメッセージの初期化
            PO_ErrMsg = ""

            'フォームの生成
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ集計中", "データ表示中"})
            ' The progress dialog gets three step labels for fetching, aggregating and displaying;
            ' it is left open on early exits and btnSearch_Click closes it.
            m_frmSyori.SetBarValue(1, 0, 0)

            '----------------------------------------------------------------
            'データ取得
            '----------------------------------------------------------------
            If GetJuniData() < 0 Then
                Exit Function
            End If

            ' An empty first table means no ranking rows, reported as a plain message rather than
            ' as a fetch error.
            If m_ds.Tables(0).Rows.Count = 0 Then
                PO_ErrMsg = "集計結果は０件でした。"
                Exit Function
            End If

            m_frmSyori.SetBarValue(1, 0, 0)

            '----------------------------------------------------------------
            '　データ展開
            '----------------------------------------------------------------
            If ShowData_Juni() < 0 Then
                Exit Function
            End If

            Me.spdMain.Visible = True

            'プログレス表示
            m_frmSyori.CountUp(2)
            ' DoEvents lets the progress dialog process a click on its cancel button before
            ' CancelClicked is read.
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            ' Making cell (0,1) active and showing it at top-left scrolls the sheet to its first
            ' row and column; (0,0) then becomes the active cell, and Nearest scrolls only if it
            ' is not already in view.
            Me.spdMain.ActiveSheet.SetActiveCell(0, 1)
            Me.spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            Me.spdMain.ActiveSheet.SetActiveCell(0, 0)
            Me.spdMain.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)

            m_frmSyori.Close()
            m_frmSyori = Nothing

            Syukei_Juni = 0


        Catch ex As Exception

            'エラー内容生成
            Dim stErr As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                       & stErr.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                       & stErr.GetFrame(0).GetMethod.Name
        End Try

    End Function

    '****************************************************************************
    '*
    '*  機能:　　データ取得＆展開処理　推移表
    '*
    '*  返り値:　エラーコード
    '*
    '*  機能説明:　
    '****************************************************************************
    Private Function Syukei_Suii(ByRef PO_ErrMsg As String) As Integer

        Syukei_Suii = -255

        Try
            'エラーメッセージの初期化
            PO_ErrMsg = ""

            'フォームの生成
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ集計中", "データ表示中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            '----------------------------------------------------------------
            'データ取得
            '----------------------------------------------------------------
            If GetSuiiData() < 0 Then
                Exit Function
            End If

            ' The trend result can hold several tables, one per sheet; it counts as empty only
            ' when it holds a single table with no rows.
            If m_ds.Tables.Count = 1 And m_ds.Tables(0).Rows.Count = 0 Then
                PO_ErrMsg = "集計結果は０件でした。"
                Exit Function
            End If

            m_frmSyori.SetBarValue(1, 0, 0)

            '----------------------------------------------------------------
            '　データ展開
            '----------------------------------------------------------------

            If ShowData_Suii() < 0 Then
                Exit Function
            End If

            Me.spdMain.Visible = True

            'プログレス表示
            m_frmSyori.CountUp(2)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            Me.spdMain.ActiveSheet.SetActiveCell(0, 1)
            Me.spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            Me.spdMain.ActiveSheet.SetActiveCell(0, 0)
            Me.spdMain.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)

            m_frmSyori.Close()
            m_frmSyori = Nothing

            Syukei_Suii = 0


        Catch ex As Exception

            'エラー内容生成
            Dim stErr As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                       & stErr.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                       & stErr.GetFrame(0).GetMethod.Name
        End Try

    End Function

    '****************************************************************************
    '*
    '*  機能:　　実行ボタン押下時のエラーチェック
    '*
    '*  返り値:　エラーコード
    '*
    '*  機能説明:　
    '****************************************************************************
    Private Function FncErrCheck() As Integer

        Dim ErrMessage As String = ""

        ' Returns 0 when all checks pass; otherwise -255 after focusing the offending date box and
        ' showing the message here, so callers only need to exit.
        FncErrCheck = -255

        Try

            If Trim(Me.txtKikanFr.Text) = "" Then
                Me.ActiveControl = Me.txtKikanFr
                ErrMessage = "期間を指定してください"

            ElseIf Trim(Me.txtKikanTo.Text) = "" Then
                Me.ActiveControl = Me.txtKikanTo
                ErrMessage = "期間を指定してください"

            ElseIf Me.txtKikanFr.Text > Me.txtKikanTo.Text Then
                ' Start and end are compared as text, so the order check depends on both boxes
                ' giving date strings of the same fixed width and format.
                Me.ActiveControl = Me.txtKikanTo
                ErrMessage = "期間の範囲指定が不正です"

            ElseIf Me.cboTyohyo.SelectedIndex = 1 AndAlso Me.txtKikanTo.Number >= Me.txtKikanFr.Number + 20000000000 Then
                Me.ActiveControl = Me.txtKikanTo
                ErrMessage = "期間の範囲は２年以内を指定してください"

            Else
                FncErrCheck = 0
                Exit Function

            End If

            ' btnSearch_Click disabled the form and set the wait cursor before calling here, so
            ' both are restored before the modal message appears.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            MessageBox.Show(ErrMessage, "仕入分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            ' Clearing the text stops Finally from showing the same message a second time.
            ErrMessage = ""

        Catch ex As Exception

            'エラー内容生成
            Dim stErr As New System.Diagnostics.StackTrace()
            ErrMessage = ex.Message & vbCrLf & vbCrLf _
                       & stErr.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                       & stErr.GetFrame(0).GetMethod.Name

        Finally
            If ErrMessage <> "" Then
                MessageBox.Show(ErrMessage, "仕入分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '****************************************************************************
    '*
    '*  機能:　　データ取得メイン処理
    '*
    '*  返り値:　エラーコード
    '*
    '****************************************************************************
    Private Function GetJuniData() As Integer

        Dim ErrMessage As String = ""

        GetJuniData = -255

        Try
            '前条件生成
            MDL_LS41_Main.m_Joken.Tyohyo = MDL_LS41_001.TyohyoSyu.Juni
            ' The conditions are copied from the controls at each fetch, so m_Joken describes the
            ' last fetched data when the export later reads it for file names and headings.
            MDL_LS41_Main.m_Joken.KikanFr = Trim(Me.txtKikanFr.Text)
            MDL_LS41_Main.m_Joken.KikanTo = Trim(Me.txtKikanTo.Text)
            MDL_LS41_Main.m_Joken.Syukei = CType(Me.cboSyukei.SelectedIndex, MDL_LS41_001.SyukeiTaisyo)

            '項目順位用条件
            '事業所
            'updateするのでコンボセット後タグを取得
            MDL_LS41_Main.m_Joken.SubJokenJuni.DenJigyouCd = CStr(cboJigyou.SelectedItem.Tag)

            ' The extraction code goes into SirskBnrCd1 or HinBnrCd1 according to the grouping;
            ' the other field keeps whatever it held before.
            Select Case MDL_LS41_Main.m_Joken.Syukei
                Case MDL_LS41_001.SyukeiTaisyo.Sirsk
                    MDL_LS41_Main.m_Joken.SirskBnrCd1 = Me.txtBassui.Text
                Case MDL_LS41_001.SyukeiTaisyo.Hin
                    MDL_LS41_Main.m_Joken.HinBnrCd1 = Me.txtBassui.Text
            End Select

            ' Quantity ranking is chosen only when radSur is checked; in every other case amount
            ' is used.
            If Me.radSur.Checked = True Then
                MDL_LS41_Main.m_Joken.SubJokenJuni.Koumoku = MDL_LS41_001.JuniKoumoku.Sur
            Else
                MDL_LS41_Main.m_Joken.SubJokenJuni.Koumoku = MDL_LS41_001.JuniKoumoku.Kin
            End If

            'この期間を前年同月度の期間に置き換える
            Dim dtFr As DateTime = Com06_ToDate(MDL_LS41_Main.m_Joken.KikanFr, Com06.DATESTR_TYPE.YMD)
            ' The prior-year period is the same dates one year earlier; AddYears keeps month and
            ' day and turns 29 February into 28 February, so 20240229 becomes 20230228.
            dtFr = dtFr.AddYears(-1)
            MDL_LS41_Main.m_Joken.SubJokenJuni.KikanFr_Zen = dtFr.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            Dim dtTo As DateTime = Com06_ToDate(MDL_LS41_Main.m_Joken.KikanTo, Com06.DATESTR_TYPE.YMD)
            dtTo = dtTo.AddYears(-1)
            MDL_LS41_Main.m_Joken.SubJokenJuni.KikanTo_Zen = dtTo.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            ''------------------------------------------------------------------
            '--------------　データセット取得
            ''------------------------------------------------------------------
            If m_ds IsNot Nothing Then
                ' The previous result is disposed and m_ds is rebuilt as a new empty dataset for
                ' each fetch; if GetData_Juni fails, m_ds still refers to this new dataset.
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet

            ' Only the dataset and an error string are passed; on failure the message written into
            ' ErrMessage is shown by Finally.
            If MDL_LS41_002.GetData_Juni(m_ds, ErrMessage) < 0 Then
                Exit Function
            End If

            GetJuniData = 0

        Catch ex As Exception
            'エラー内容生成
            Dim stErr As New System.Diagnostics.StackTrace()
            ErrMessage = ex.Message & vbCrLf & vbCrLf _
                       & stErr.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                       & stErr.GetFrame(0).GetMethod.Name
        Finally
            If ErrMessage <> "" Then
                MessageBox.Show(ErrMessage, "仕入分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '****************************************************************************
    '*
    '*  機能:　　データ取得メイン処理
    '*
    '*  返り値:　エラーコード
    '*
    '****************************************************************************
    Private Function GetSuiiData() As Integer

        Dim ErrMessage As String = ""

        Dim dsHanbInfo As DataSet = Nothing
        Dim dr As DataRow

        GetSuiiData = -255

        Try

            '前条件生成
            MDL_LS41_Main.m_Joken.Tyohyo = MDL_LS41_001.TyohyoSyu.Suii
            ' The trend report works in months: day 01 is appended to the trimmed text, so a text
            ' of 202304 becomes 20230401, and the month loop below compares its 8-digit dates with
            ' KikanTo built the same way.
            MDL_LS41_Main.m_Joken.KikanFr = Trim(Me.txtKikanFr.Text) & "01"
            MDL_LS41_Main.m_Joken.KikanTo = Trim(Me.txtKikanTo.Text) & "01"
            MDL_LS41_Main.m_Joken.Syukei = CType(Me.cboSyukei.SelectedIndex, MDL_LS41_001.SyukeiTaisyo)
            ' The sort order is read from the Tag of the selected cboSort item, and the office
            ' code from the Tag of the selected cboJigyou item.
            MDL_LS41_Main.m_Joken.SubJokenSuii.SortType = CType(CInt(Me.cboSort.SelectedItem.Tag), MDL_LS41_001.SuiiSortType)
            MDL_LS41_Main.m_Joken.SubJokenSuii.DenJigyouCd = CStr(cboJigyou.SelectedItem.Tag)
            '項目推移用条件
            '月次セッティング

            Select Case MDL_LS41_Main.m_Joken.Syukei
                Case MDL_LS41_001.SyukeiTaisyo.Sirsk
                    MDL_LS41_Main.m_Joken.SirskBnrCd1 = Me.txtBassui.Text
                Case MDL_LS41_001.SyukeiTaisyo.Hin
                    MDL_LS41_Main.m_Joken.HinBnrCd1 = Me.txtBassui.Text
            End Select

            Dim strTmp As String = ""

            Dim dtStart As DateTime

            ' The month lists are cleared because m_Joken is shared and still holds the lists of
            ' the previous run.
            MDL_LS41_Main.m_Joken.SubJokenSuii.monSimYmd.Clear()

            MDL_LS41_Main.m_Joken.SubJokenSuii.setlYmd.Clear()

            dtStart = Com06_ToDate(MDL_LS41_Main.m_Joken.KikanFr, Com06.DATESTR_TYPE.YMD)

            ' From the start month on, one entry per month is added to monSimYmd (monthly closing
            ' date) and setlYmd (settlement date) until the month reaches KikanTo. For 202304 to
            ' 202306 it adds April, May and June and sets siteiTukisu to 2; a range longer than 24
            ' months stops after 24 entries without setting siteiTukisu.
            For i As Integer = 1 To 24

                '月度取得

                If FK01.FK01_CalcMonSimYmd(dtStart.ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo), strTmp) < 0 Then
                    ErrMessage = "月次締切日の算出に失敗しました"
                    Exit Function
                End If
                MDL_LS41_Main.m_Joken.SubJokenSuii.monSimYmd.Add(strTmp)

                If FK01.FK01_CalcKessanYmd(dtStart.ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo), strTmp) < 0 Then
                    ErrMessage = "決算年月日の算出に失敗しました"
                    Exit Function
                End If
                MDL_LS41_Main.m_Joken.SubJokenSuii.setlYmd.Add(strTmp)

                If dtStart.ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo) >= MDL_LS41_Main.m_Joken.KikanTo Then
                    MDL_LS41_Main.m_Joken.SubJokenSuii.siteiTukisu = i - 1
                    Exit For
                End If

                dtStart = dtStart.AddMonths(1)

            Next i

            '前年の月度取得
            MDL_LS41_Main.m_Joken.SubJokenSuii.zenSimYmd.Clear()

            ' Each previous-year closing date is the same 8-character date with the year reduced
            ' by one, so 20230531 becomes 20220531; month and day are copied unchanged.
            For intloop = 0 To MDL_LS41_Main.m_Joken.SubJokenSuii.monSimYmd.Count - 1
                Dim tmpMon As String = MDL_LS41_Main.m_Joken.SubJokenSuii.monSimYmd(intloop)
                tmpMon = CStr(CInt(tmpMon.Substring(0, 4)) - 1) & tmpMon.Substring(4, 4)
                MDL_LS41_Main.m_Joken.SubJokenSuii.zenSimYmd.Add(tmpMon)
            Next

            dsHanbInfo = New DataSet
            If FK01.FK01_GetHanbInfoAll(dsHanbInfo, ErrMessage) < 0 Then
                Exit Function
            End If
            With dsHanbInfo.Tables(0)
                ' SETL_YMD is made the primary key so Rows.Find can fetch the period row for each
                ' settlement date below.
                .PrimaryKey = {.Columns("SETL_YMD")}
            End With

            '当月度が経過月数の何番目かを当月度の決算締切日をもとに抽出
            MDL_LS41_Main.m_Joken.SubJokenSuii.keikaTukisu.Clear()

            ' For each month the period row for its settlement date is found and its MON_SIMYMD_1
            ' to MON_SIMYMD_12 columns are searched for the month's closing date; the matching k,
            ' the month's position in that period, is added to keikaTukisu. A missing period row
            ' stops with an error, while a date found in none of the twelve columns adds no entry.
            For i As Integer = 0 To MDL_LS41_Main.m_Joken.SubJokenSuii.monSimYmd.Count - 1
                dr = dsHanbInfo.Tables(0).Rows.Find(MDL_LS41_Main.m_Joken.SubJokenSuii.setlYmd(i))

                If dr Is Nothing Then
                    ErrMessage = "経過月数の設定に失敗しました"
                    Exit Function
                End If

                For k = 1 To 12
                    If MDL_LS41_Main.m_Joken.SubJokenSuii.monSimYmd(i) = CStr(dr("MON_SIMYMD_" & k)) Then
                        MDL_LS41_Main.m_Joken.SubJokenSuii.keikaTukisu.Add(CStr(k))
                        Exit For
                    End If
                Next

            Next

            ''------------------------------------------------------------------
            '--------------　データセット取得
            ''------------------------------------------------------------------
            If m_ds IsNot Nothing Then
                ' The previous result is disposed and replaced by an empty dataset that
                ' GetData_Suii fills; ShowData_Suii later makes one sheet per table in it.
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet

            If MDL_LS41_003.GetData_Suii(m_ds, ErrMessage) < 0 Then
                Exit Function
            End If

            GetSuiiData = 0

        Catch ex As Exception
            'エラー内容生成
            Dim stErr As New System.Diagnostics.StackTrace()
            ErrMessage = ex.Message & vbCrLf & vbCrLf _
                       & stErr.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                       & stErr.GetFrame(0).GetMethod.Name
        Finally
            ' The period table is needed only for the keikaTukisu lookup and is disposed on every
            ' path.
            If dsHanbInfo IsNot Nothing Then
                dsHanbInfo.Dispose()
                dsHanbInfo = Nothing
            End If

            If ErrMessage <> "" Then
                MessageBox.Show(ErrMessage, "仕入分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '****************************************************************************
    '*
    '*  機能:　　データ展開メイン処理　順位表
    '*
    '*  返り値:　エラーコード　０：正常　０以外：異常
    '*
    '*  機能説明:  スプレッドにデータを表示
    '****************************************************************************
    Private Function ShowData_Juni() As Integer

        Dim ErrMessage As String = ""

        ShowData_Juni = -255

        Try
            '----------------------------------------------------------------
            '　不要なシートを削除
            '----------------------------------------------------------------
            Me.spdMain.TabStripPolicy = TabStripPolicy.Always

            ' The ranking uses template sheet 0 directly; sheet 1 is hidden, and sheets from an
            ' earlier trend run, which start at index 2, are removed from the end backwards so
            ' each RemoveAt leaves the lower indexes valid.
            Me.spdMain.Sheets(enmSht.Juni).Visible = True
            Me.spdMain.ActiveSheetIndex = enmSht.Juni

            Me.spdMain.Sheets(enmSht.Suii).Visible = False

            For intLoop = Me.spdMain.Sheets.Count - 1 To 2 Step -1
                Me.spdMain.Sheets.RemoveAt(intLoop)
            Next

            With Me.spdMain.ActiveSheet

                ' RowCount = 0 clears the previous ranking; one row per data row is then appended
                ' below.
                .RowCount = 0

                ' Column 3 (Kikaku) is shown only for item grouping, with its header taken from
                ' gstrKIKAKU_TITLE.
                .Columns(3).Visible = False

                Select Case MDL_LS41_Main.m_Joken.Syukei
                    Case MDL_LS41_001.SyukeiTaisyo.Sirsk
                        .ColumnHeader.Cells(0, 1).Text = "仕入先コード"
                        .ColumnHeader.Cells(0, 2).Text = "仕入先略名"
                    Case MDL_LS41_001.SyukeiTaisyo.Hin
                        .ColumnHeader.Cells(0, 1).Text = "商品コード"
                        .ColumnHeader.Cells(0, 2).Text = "商品略名"
                        .ColumnHeader.Cells(0, 3).Text = gstrKIKAKU_TITLE
                        .Columns(3).Visible = True
                End Select

                ' Column 4 carries the ranked value, so its header follows the amount or quantity
                ' choice; for quantity, header cell 9 is also renamed to amount, and the
                ' KoumokuHojo column is hidden in both cases.
                Select Case MDL_LS41_Main.m_Joken.SubJokenJuni.Koumoku
                    Case MDL_LS41_001.JuniKoumoku.Kin
                        .ColumnHeader.Cells(0, 4).Text = "仕入金額"
                        Me.spdMain.ActiveSheet.Columns(CInt(enmCol_Juni.KoumokuHojo)).Visible = False
                    Case MDL_LS41_001.JuniKoumoku.Sur
                        .ColumnHeader.Cells(0, 4).Text = "仕入数量"
                        .ColumnHeader.Cells(0, 9).Text = "仕入金額"
                        Me.spdMain.ActiveSheet.Columns(CInt(enmCol_Juni.KoumokuHojo)).Visible = False

                End Select

            End With

            '------------------------------------------------------------------
            '　データのセット(順位)
            '------------------------------------------------------------------
            Dim dt As DataTable = m_ds.Tables(0)
            Dim intRowCnt_Juni As Integer = 0

            ' Each row's cells receive their style before their value: the rank as currency, GrpCd
            ' to Kikaku as text, KouseiHi to Nobiritu as right-aligned text, KoumokuSel as
            ' quantity or currency, and Zennen and KoumokuHojo as currency.
            For i As Integer = 0 To dt.Rows.Count - 1

                With spdMain.ActiveSheet

                    '行を追加
                    .AddRows(.RowCount, 1)
                    intRowCnt_Juni = .RowCount - 1

                    .Cells(intRowCnt_Juni, CInt(enmCol_Juni.Juni)).StyleName = C_STYLENAME_CURRENCY
                    .Cells(intRowCnt_Juni, CInt(enmCol_Juni.GrpCd), intRowCnt_Juni, CInt(enmCol_Juni.Kikaku)).StyleName = C_STYLENAME_TEXT
                    .Cells(intRowCnt_Juni, CInt(enmCol_Juni.KouseiHi), intRowCnt_Juni, CInt(enmCol_Juni.Nobiritu)).StyleName = C_STYLENAME_TEXT_RIGHT

                    If MDL_LS41_Main.m_Joken.SubJokenJuni.Koumoku = MDL_LS41_001.JuniKoumoku.Sur Then
                        .Cells(intRowCnt_Juni, CInt(enmCol_Juni.KoumokuSel)).StyleName = C_STYLENAME_SUR
                    Else
                        .Cells(intRowCnt_Juni, CInt(enmCol_Juni.KoumokuSel)).StyleName = C_STYLENAME_CURRENCY
                    End If
                    .Cells(intRowCnt_Juni, CInt(enmCol_Juni.Zennen), intRowCnt_Juni, CInt(enmCol_Juni.KoumokuHojo)).StyleName = C_STYLENAME_CURRENCY

                    .Cells(intRowCnt_Juni, CInt(enmCol_Juni.Juni)).Value = dt.Rows(i).Item("JUNI")
                    .Cells(intRowCnt_Juni, CInt(enmCol_Juni.GrpCd)).Text = dt.Rows(i).Item("GRP_CD").ToString
                    .Cells(intRowCnt_Juni, CInt(enmCol_Juni.GrpRm)).Text = dt.Rows(i).Item("GRP_RM").ToString
                    .Cells(intRowCnt_Juni, CInt(enmCol_Juni.Kikaku)).Text = dt.Rows(i).Item("KIKAKU").ToString
                    .Cells(intRowCnt_Juni, CInt(enmCol_Juni.KoumokuSel)).Value = dt.Rows(i).Item("KOUMOKU_SEL")
                    ' KOUSEIHI, RUIKEIHI and NOBIRITU are placed as text exactly as the query
                    ' returned them, while the numeric columns are set through Value.
                    .Cells(intRowCnt_Juni, CInt(enmCol_Juni.KouseiHi)).Text = dt.Rows(i).Item("KOUSEIHI").ToString
                    .Cells(intRowCnt_Juni, CInt(enmCol_Juni.RuikeiHi)).Text = dt.Rows(i).Item("RUIKEIHI").ToString
                    .Cells(intRowCnt_Juni, CInt(enmCol_Juni.Nobiritu)).Text = dt.Rows(i).Item("NOBIRITU").ToString
                    .Cells(intRowCnt_Juni, CInt(enmCol_Juni.Zennen)).Value = dt.Rows(i).Item("KOUMOKU_ZEN")
                    .Cells(intRowCnt_Juni, CInt(enmCol_Juni.KoumokuHojo)).Value = dt.Rows(i).Item("KOUMOKU_HOJO")

                End With

            Next

            ' The last row from the query is treated as the total row: it stays frozen at the
            ' bottom and gets the total colours.
            Me.spdMain.ActiveSheet.FrozenTrailingRowCount = 1 '合計行を除く

            Me.spdMain.ActiveSheet.Cells(Me.spdMain.ActiveSheet.RowCount - 1, 0, Me.spdMain.ActiveSheet.RowCount - 1, Me.spdMain.ActiveSheet.ColumnCount - 1).BackColor = gcolorGokeiBack
            Me.spdMain.ActiveSheet.Cells(Me.spdMain.ActiveSheet.RowCount - 1, 0, Me.spdMain.ActiveSheet.RowCount - 1, Me.spdMain.ActiveSheet.ColumnCount - 1).ForeColor = gcolorGokeiFore

            '------------------------------------------------------------------
            '　表示設定
            '------------------------------------------------------------------
            SubChangeMode(MyMode.Hyoji)

            ShowData_Juni = 0

        Catch ex As Exception
            'エラー内容生成
            Dim stErr As New System.Diagnostics.StackTrace()
            ErrMessage = ex.Message & vbCrLf & vbCrLf _
                & stErr.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                & stErr.GetFrame(0).GetMethod.Name
        Finally
            If ErrMessage <> "" Then
                MessageBox.Show(ErrMessage, "仕入分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '****************************************************************************
    '*
    '*  機能:　　データ展開メイン処理　推移表
    '*
    '*  返り値  エラーコード　０：正常　０以外：異常
    '*          
    '*  機能説明:  スプレッドにデータを表示
    '****************************************************************************
    Private Function ShowData_Suii() As Integer

        Dim intColCnt_Suii As Integer

        Dim ErrMessage As String = ""

        ShowData_Suii = -255

        Try
            '----------------------------------------------------------------
            '　不要なシートを削除
            '----------------------------------------------------------------
            If m_ds.Tables.Count = 1 Then
                Me.spdMain.TabStripPolicy = TabStripPolicy.Always
            Else
                Me.spdMain.TabStripPolicy = TabStripPolicy.AsNeeded
            End If

            ' Template sheet 1 becomes active first so sheet 0 can be hidden; sheets from index 2
            ' up are removed from the end so each RemoveAt leaves the lower indexes untouched.
            Me.spdMain.ActiveSheetIndex = enmSht.Suii

            Me.spdMain.Sheets(enmSht.Juni).Visible = False

            For intLoop = Me.spdMain.Sheets.Count - 1 To 2 Step -1
                Me.spdMain.Sheets.RemoveAt(intLoop)
            Next

            ' One sheet is created per result table by serializing template sheet 1 to XML and
            ' loading it back as a new SheetView, which gives a separate sheet with the template's
            ' layout.
            For intLoop_suii = 0 To m_ds.Tables.Count - 1

                Dim shtCpy_Suii As SheetView = Nothing

                shtCpy_Suii = CType(FarPoint.Win.Serializer.LoadObjectXml(GetType(SheetView), FarPoint.Win.Serializer.GetObjectXml(CType(Me.spdMain.Sheets(CInt(enmSht.Suii)), FarPoint.Win.ISerializeSupport), "CopySheet"), "CopySheet"), SheetView)

                If shtCpy_Suii Is Nothing Then
                    ErrMessage = "シートのコピーに失敗しました"
                    Exit Function
                End If

                ' The sheet takes the table's name, passed through SpdComm.CheckSameSheetNm
                ' against the sheets already in the spread.
                shtCpy_Suii.SheetName = SpdComm.CheckSameSheetNm(Me.spdMain, m_ds.Tables(intLoop_suii).TableName, False, 0)

                shtCpy_Suii.Visible = True

                Me.spdMain.Sheets.Add(shtCpy_Suii)

                ' The new copy is the last sheet, so it becomes ActiveSheet and the With block
                ' below fills it.
                Me.spdMain.ActiveSheet = Me.spdMain.Sheets(Me.spdMain.Sheets.Count - 1)

                With spdMain.ActiveSheet
                    .RowCount = 0
                    .RowHeader.Visible = False
                    ' Columns ZeroFl, BnrCd and KoumokuCd (0, 1 and 4) are hidden; Cd, Rm,
                    ' KoumokuNm and the month columns stay visible.
                    .Columns(0).Visible = False
                    .Columns(1).Visible = False
                    .Columns(4).Visible = False

                    Select Case MDL_LS41_Main.m_Joken.Syukei
                        Case MDL_LS41_001.SyukeiTaisyo.Sirsk
                            '仕入先
                            .ColumnHeader.Cells(0, 2).Text = "仕入先コード"
                            .ColumnHeader.Cells(0, 3).Text = "仕入先略名"
                        Case MDL_LS41_001.SyukeiTaisyo.Hin
                            '商品
                            .ColumnHeader.Cells(0, 2).Text = "商品コード"
                            .ColumnHeader.Cells(0, 3).Text = "商品略名"
                    End Select

                    ' Count - 1 + 2, that is Count + 1, columns are inserted at index 6 in front
                    ' of the template's column there; with three months four are inserted, the
                    ' months land in 6, 7 and 8, the total in 9 and the average in 10.
                    .Columns.Add(6, MDL_LS41_Main.m_Joken.SubJokenSuii.monSimYmd.Count - 1 + 2)
                    For lngColCount As Integer = 0 To MDL_LS41_Main.m_Joken.SubJokenSuii.monSimYmd.Count - 1
                        '月列の数だけ列を増やす
                        intColCnt_Suii = CInt(enmCol_Suii.Tuki_01) + lngColCount
                        .Columns(intColCnt_Suii).Width = C_SUII_COLWIDTH_KIN
                        ' Headers are built from the 8-digit closing date: characters 1 to 4, then
                        ' 年, characters 5 and 6, then 月度, so 20230531 is shown as 2023年05月度.
                        .ColumnHeader.Cells(0, intColCnt_Suii).Text = Strings.Left(MDL_LS41_Main.m_Joken.SubJokenSuii.monSimYmd(lngColCount), 4) & "年" & _
                                                                      Mid(MDL_LS41_Main.m_Joken.SubJokenSuii.monSimYmd(lngColCount), 5, 2) & "月度"
                    Next

                    ' After the loop intColCnt_Suii still holds the last month column, so the
                    ' total and average go into the next two columns.
                    intColCnt_Suii = intColCnt_Suii + 1
                    .Columns(intColCnt_Suii).Width = C_SUII_COLWIDTH_KIN
                    .ColumnHeader.Cells(0, intColCnt_Suii).Text = "合計"

                    intColCnt_Suii = intColCnt_Suii + 1
                    .Columns(intColCnt_Suii).Width = C_SUII_COLWIDTH_KIN
                    .ColumnHeader.Cells(0, intColCnt_Suii).Text = "月平均"

                    '------------------------------------------------------------------
                    '　データのセット(推移)
                    '------------------------------------------------------------------
                    Dim dt_Suii As DataTable = m_ds.Tables(intLoop_suii)

                    Dim intRowCnt_Suii As Integer = 0
                    ' Every row gets text style on Cd to KoumokuNm and right-aligned text from the
                    ' first month to the last column, then its values as text; month n is read
                    ' from the table column TUKI_n.
                    For i As Integer = 0 To dt_Suii.Rows.Count - 1

                        '行を追加
                        .AddRows(.RowCount, 1)
                        intRowCnt_Suii = .RowCount - 1

                        .Cells(intRowCnt_Suii, CInt(enmCol_Suii.Cd), intRowCnt_Suii, CInt(enmCol_Suii.KoumokuNm)).StyleName = C_STYLENAME_TEXT
                        .Cells(intRowCnt_Suii, CInt(enmCol_Suii.Tuki_01), intRowCnt_Suii, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT_RIGHT

                        .Cells(intRowCnt_Suii, CInt(enmCol_Suii.Cd)).Text = dt_Suii.Rows(i).Item("CD").ToString
                        .Cells(intRowCnt_Suii, CInt(enmCol_Suii.Rm)).Text = dt_Suii.Rows(i).Item("RM").ToString
                        .Cells(intRowCnt_Suii, CInt(enmCol_Suii.KoumokuNm)).Text = dt_Suii.Rows(i).Item("KOUMOKU_NM").ToString

                        For lngColCount As Integer = 0 To MDL_LS41_Main.m_Joken.SubJokenSuii.monSimYmd.Count - 1
                            intColCnt_Suii = CInt(enmCol_Suii.Tuki_01) + lngColCount
                            .Cells(intRowCnt_Suii, intColCnt_Suii).Text = dt_Suii.Rows(i).Item("TUKI_" & lngColCount + 1).ToString
                        Next

                        intColCnt_Suii = intColCnt_Suii + 1
                        .Cells(intRowCnt_Suii, intColCnt_Suii).Text = dt_Suii.Rows(i).Item("GOUKEI").ToString

                        intColCnt_Suii = intColCnt_Suii + 1
                        .Cells(intRowCnt_Suii, intColCnt_Suii).Text = dt_Suii.Rows(i).Item("HEIKIN").ToString

                    Next

                    If .RowCount <> 0 Then

                        Dim intRowLoop_Suii As Integer

                        'コードが同じ場合背景の色を変える
                        For intRowLoop_Suii = 0 To .RowCount - 1 Step 3
                            If intRowLoop_Suii = 0 Then
                                .Cells(intRowLoop_Suii, 0, intRowLoop_Suii + 3 - 1, .ColumnCount - 1).BackColor = Color.White
                            Else
                                If .Cells(intRowLoop_Suii - 1, 1).BackColor = gcolorLightBlue Then
                                    .Cells(intRowLoop_Suii, 0, intRowLoop_Suii + 3 - 1, .ColumnCount - 1).BackColor = Color.White
                                Else
                                    .Cells(intRowLoop_Suii, 0, intRowLoop_Suii + 3 - 1, .ColumnCount - 1).BackColor = gcolorLightBlue
                                End If
                            End If
                        Next

                        Dim intSpan As Integer = 3

                        ' The code and name cells at the top of each three-row group are merged
                        ' down over the group, so each code and name appears once per group.
                        For intLoop = 0 To .RowCount - 1 Step intSpan
                            .Cells(intLoop, 2).RowSpan = intSpan
                            .Cells(intLoop, 3).RowSpan = intSpan
                        Next

                        ' The last three rows, the final group, are frozen at the bottom and given
                        ' the total colours, which replace the band colour set above.
                        Me.spdMain.ActiveSheet.FrozenTrailingRowCount = 3

                        Me.spdMain.ActiveSheet.Cells(Me.spdMain.ActiveSheet.RowCount - 3, 0, Me.spdMain.ActiveSheet.RowCount - 1, Me.spdMain.ActiveSheet.ColumnCount - 1).BackColor = gcolorGokeiBack
                        Me.spdMain.ActiveSheet.Cells(Me.spdMain.ActiveSheet.RowCount - 3, 0, Me.spdMain.ActiveSheet.RowCount - 1, Me.spdMain.ActiveSheet.ColumnCount - 1).ForeColor = gcolorGokeiFore

                    End If
                End With

            Next

            ' Index 2 is the first sheet added in the loop, so the first result table is shown
            ' once all sheets are built.
            Me.spdMain.ActiveSheetIndex = 2

            '------------------------------------------------------------------
            '　表示設定
            '------------------------------------------------------------------
            SubChangeMode(MyMode.Hyoji)

            ShowData_Suii = 0

        Catch ex As Exception
            'エラー内容生成
            Dim stErr As New System.Diagnostics.StackTrace()
            ErrMessage = ex.Message & vbCrLf & vbCrLf _
                & stErr.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                & stErr.GetFrame(0).GetMethod.Name
        Finally
            If ErrMessage <> "" Then
                MessageBox.Show(ErrMessage, "仕入分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function


    '****************************************************************************
    '*
    '*  機能:　　モード別画面設定
    '*
    '*  返り値:　なし
    '*
    '****************************************************************************
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim ErrMessage As String = ""

        Try
            ' Each mode sets every footer key from F5 to F11, so the outcome does not depend on
            ' the previous mode; only Hyoji makes F10, the Excel export, usable.
            Select Case PI_Mode
                    '------------------------------------------------------------------
                    '初期化エラー時
                    '------------------------------------------------------------------
                Case MyMode.InitErr
                    ' InitErr and Init differ only in pnl1's visibility: after a load failure the
                    ' condition panel stays hidden.
                    pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    '------------------------------------------------------------------
                    '初期化
                    '------------------------------------------------------------------
                Case MyMode.Init
                    pnl1.Visible = True
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Hyoji
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    ' Hyoji also shows the spread and moves focus to it; the spread is never
                    ' hidden in this method, btnSearch_Click does that before each run.
                    Me.spdMain.Visible = True
                    Me.ActiveControl = Me.spdMain

                Case Else
                    ' An unknown mode produces a message, but m_mode is still set to it on the
                    ' line after the Select.
                    ErrMessage = "入力パラメータが不正です。" & vbCrLf & _
                                 "PI_Mode = " & PI_Mode & _
                                 "  SubChangeModeプロシージャ"
            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            'エラー内容生成
            Dim stErr As New System.Diagnostics.StackTrace()
            ErrMessage = ex.Message & vbCrLf & vbCrLf _
                       & stErr.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                       & stErr.GetFrame(0).GetMethod.Name
        Finally
            If ErrMessage <> "" Then
                MessageBox.Show(ErrMessage, "仕入分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '****************************************************************************
    '*
    '*  機能:　　日付コントロールでのリターンキー押下時　次コントロールへフォーカス
    '*
    '*  返り値:　なし
    '*
    '*  機能説明:　 
    '****************************************************************************
    Private Sub txtDate_KeyDown(sender As Object, e As KeyEventArgs) Handles txtKikanFr.KeyDown, txtKikanTo.KeyDown

        'ComboBoxのドロップダウンを表示している場合は処理対象外とする。
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then
            Exit Sub
        End If

        ' Only Enter is handled; other keys reach the date box normally.
        If e.KeyCode <> Keys.Enter Then
            Exit Sub
        End If

        ' All three branches mark Enter as handled and move to the next control in tab order,
        ' wrapping at the end; the first two start from the active date box, the last from the
        ' control that raised the event.
        Select Case True
            Case Me.ActiveControl.Name = "txtKikanTo"
                e.Handled = True
                Me.SelectNextControl(Me.ActiveControl, True, True, True, True)

            Case Me.ActiveControl.Name = "txtKikanFr"
                e.Handled = True
                Me.SelectNextControl(Me.ActiveControl, True, True, True, True)

            Case Else
                e.Handled = True
                Me.SelectNextControl(CType(sender, Control), True, True, True, True)

        End Select

    End Sub

#Region "Foot Button"

    '****************************************************************************
    '*
    '*  機能:　　F5ボタン押下時の処理
    '*
    '*  返り値:　なし
    '*
    '*  機能説明:　帳票ＰＧでは未使用とする。
    '****************************************************************************
    Protected Overrides Sub SubF5Syori()

    End Sub
    '****************************************************************************
    '*
    '*  機能:　　F6ボタン押下時の処理
    '*
    '*  返り値:　なし
    '*
    '*  機能説明:　帳票ＰＧでは未使用とする。
    '****************************************************************************
    Protected Overrides Sub SubF6Syori()

    End Sub
    '****************************************************************************
    '*
    '*  機能:　　F8ボタン押下時の処理
    '*
    '*  返り値:　なし
    '*
    '*  機能説明:　帳票ＰＧでは未使用とする。
    '****************************************************************************
    Protected Overrides Sub SubF8Syori()

    End Sub
    '****************************************************************************
    '*
    '*  機能:　　F9ボタン押下時の処理
    '*
    '*  返り値:　なし
    '*
    '*  機能説明:　帳票ＰＧでは未使用とする。
    '****************************************************************************
    Protected Overrides Sub SubF9Syori()

    End Sub

    '****************************************************************************
    '*
    '*  機能:　　F10ボタン押下時の処理
    '*
    '*  返り値:　なし
    '*
    '*  機能説明:
    '****************************************************************************
    Protected Overrides Sub SubF10Syori()

        Dim ErrMessage As String = ""

        Try
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            'システム固有-------------------------------------

            'デザインファイル名
            Dim strTmpFile As String = gstrXlsDirNm & "\" & m_ExcelTemplateNm

            'デザインファイルの存在チェック
            If Com05_CheckFileExist(strTmpFile, False) <> 0 Then
                ' Without the template nothing can be exported, so the check runs before any
                ' dialog and reports the full path it looked for.
                ErrMessage = "デザインファイルがありません" & vbCrLf & _
                                 "(" & strTmpFile & ")"
                Exit Sub
            End If

            'ファイル選択ダイアログ記載
            Dim sfd As New SaveFileDialog

            ' The suggested file name is chosen from m_Joken's report and grouping values, which
            ' GetJuniData and GetSuiiData set from the controls at each search.
            If MDL_LS41_Main.m_Joken.Tyohyo = MDL_LS41_001.TyohyoSyu.Juni Then
                Select Case MDL_LS41_Main.m_Joken.Syukei
                    Case MDL_LS41_001.SyukeiTaisyo.Sirsk
                        sfd.FileName = "仕入先別仕入順位表"
                    Case MDL_LS41_001.SyukeiTaisyo.Hin
                        sfd.FileName = "商品別仕入順位表"
                End Select

            Else '推移
                Select Case MDL_LS41_Main.m_Joken.Syukei
                    Case MDL_LS41_001.SyukeiTaisyo.Sirsk
                        sfd.FileName = "仕入先別仕入推移表"
                    Case MDL_LS41_001.SyukeiTaisyo.Hin
                        sfd.FileName = "商品別仕入推移表"
                End Select

            End If

            'ログ書き込み
            FK01_WriteOpeLog("エクセル", sfd.FileName & ", 期間: " & Me.txtKikanFr.Text & " ～ " & Me.txtKikanTo.Text)
            '------------------------------

            Dim strXlsFile As String = ""
            Dim strXlsPath As String = ""
            Dim strXlsFileNm As String = ""

            'デフォルトフォルダ
            If Com05_IniGet(gstrMyPgIniFullPath, Name, "XlsPath", strXlsFile) = 0 And strXlsFile <> "" Then
                ' XlsPath holds the full path of the last saved file; only its folder is used as
                ' the starting directory, with gstrMyTmpDirNm used when the key is missing, empty
                ' or cannot be split.
                If Com05_PathSeparate(strXlsFile, strXlsPath, strXlsFileNm) < 0 Then
                    strXlsPath = gstrMyTmpDirNm
                End If
            Else
                strXlsPath = gstrMyTmpDirNm
            End If

            sfd.InitialDirectory = strXlsPath
            'ファイル形式の指定
            sfd.Filter = "エクセルファイル(*.xlsx)|*.xlsx|すべてのファイル(*.*)|*.*"
            '初期表示するフィルタインデックスの指定
            sfd.FilterIndex = 1
            'タイトルを設定する
            sfd.Title = "保存先のファイルを指定してください"

            'ダイアログを表示する
            If sfd.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            strXlsFile = sfd.FileName
            ' The chosen path is remembered as soon as the dialog is confirmed, so it becomes the
            ' next starting folder even if the export then fails.
            Com05_IniSet(gstrMyPgIniFullPath, Name, "XlsPath", strXlsFile)

            Try
                ' File.Delete raises no error for a file that does not exist, so this fails only
                ' for an existing file that cannot be removed, for example one still open in
                ' another program.
                System.IO.File.Delete(strXlsFile)
            Catch ex As Exception

                ErrMessage = "既存ファイルの削除に失敗しました" & vbCrLf & _
                             ex.Message
                Exit Sub
            End Try

            ' Both export methods write any error into ErrMessage through their ByRef parameter,
            ' and Finally shows it.
            If MDL_LS41_Main.m_Joken.Tyohyo = MDL_LS41_001.TyohyoSyu.Juni Then
                'データセット内のデータをエクセルファイルに出力
                If MakeExcelDirect_Juni(m_ds, strXlsFile, ErrMessage) < 0 Then
                    Exit Sub
                End If

            Else '推移
                'データセット内のデータをエクセルファイルに出力
                MakeExcelDirect_Suii(m_ds, strXlsFile, ErrMessage)

            End If

        Catch ex As Exception

            'エラー内容生成
            Dim stErr As New System.Diagnostics.StackTrace()
            ErrMessage = ex.Message & vbCrLf & vbCrLf _
                       & stErr.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                       & stErr.GetFrame(0).GetMethod.Name

        Finally

            '画面閉じる
            Try
                ' The export methods normally close the progress dialog themselves; this covers a
                ' dialog left open by an exception.
                If m_frmSyori IsNot Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If ErrMessage <> "" Then
                MessageBox.Show(ErrMessage, "仕入分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '****************************************************************************
    '*
    '*  機能:　　F11ボタン押下時の処理
    '*
    '*  返り値:　なし
    '*
    '*  機能説明:　帳票ＰＧでは未使用とする。
    '****************************************************************************
    Protected Overrides Sub SubF11Syori()

    End Sub

    '****************************************************************************
    '*
    '*  機能:　　エクセル出力処理　順位表
    '*
    '*  返り値  エラーコード　０：正常　０以外：異常
    '*          
    '*  機能説明:  
    '****************************************************************************
    Private Function MakeExcelDirect_Juni(ByRef PI_ds As DataSet, ByRef PI_FileNm As String, ByRef PO_ErrMsg As String) As Integer

        Dim intRowCnt_Juni As Integer
        Dim pck As OfficeOpenXml.ExcelPackage = Nothing

        ' Returns 0 after the file is saved and opened; a cancel or exception leaves -255 with
        ' PO_ErrMsg set, and a cancel during the row loop returns before SaveAs, so no file is
        ' written then.
        MakeExcelDirect_Juni = -255

        Try
            'エラーメッセージの初期化
            PO_ErrMsg = ""

            '----------------------------------------------------------------
            '　エクセル出力
            '----------------------------------------------------------------
            '同名のエクセルがあれば削除
            Dim fi As New System.IO.FileInfo(PI_FileNm)
            If fi.Exists = True Then
                fi.Delete()
            End If

            'フォームの生成
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ出力中"})
            m_frmSyori.SetBarValue(PI_ds.Tables(0).Rows.Count - 1, 0, 0)

            Dim filFmt As New System.IO.FileInfo(gstrXlsDirNm & "\" & m_ExcelTemplateNm)
            ' The package is opened on the template file and written with SaveAs to the chosen
            ' path, so the template file itself is not changed.
            pck = New OfficeOpenXml.ExcelPackage(filFmt)

            Dim intShtIdx As Integer = 1
            ' Every sheet except LS41_JUNI_FMT is deleted; worksheet indexes are 1-based and shift
            ' down after a delete, so the index advances only past a kept sheet.
            While intShtIdx <= pck.Workbook.Worksheets.Count
                If pck.Workbook.Worksheets(intShtIdx).Name <> "LS41_JUNI_FMT" Then
                    pck.Workbook.Worksheets.Delete(intShtIdx)
                Else
                    intShtIdx = intShtIdx + 1
                End If
            End While

            Dim ws As OfficeOpenXml.ExcelWorksheet
            ws = pck.Workbook.Worksheets("LS41_JUNI_FMT")

            'エクセルシート名生成
            Dim strTitle As String
            Select Case MDL_LS41_Main.m_Joken.Syukei
                Case MDL_LS41_001.SyukeiTaisyo.Hin
                    strTitle = "商 品 別"
                Case Else
                    strTitle = "仕 入 先 別"
            End Select

            strTitle = strTitle & " 仕 入 順 位 表"

            ws.Cells("B2").Value = strTitle

            ' The sheet is renamed to the title with its spaces removed, so 商 品 別 仕 入 順 位 表
            ' becomes 商品別仕入順位表.
            ws.Name = strTitle.Replace(" ", "")

            ' Ranking periods are full dates formatted by Com06_DayFmt, while the trend export
            ' shows only year and month.
            ws.Cells("B3").Value = "期間: " & Com06_DayFmt(MDL_LS41_Main.m_Joken.KikanFr) & "～" & Com06_DayFmt(MDL_LS41_Main.m_Joken.KikanTo)

            ws.Cells("B5").Value = gstrKaiCd
            ws.Cells("C5").Value = gstrKaiRyk

            ws.Cells("E7").Value = gstrKIKAKU_TITLE

            Dim strKoumoku As String
            Select Case MDL_LS41_Main.m_Joken.SubJokenJuni.Koumoku
                Case MDL_LS41_001.JuniKoumoku.Sur
                    strKoumoku = "仕入数量"
                Case Else
                    strKoumoku = "仕入金額"
            End Select

            ws.Cells("F7").Value = strKoumoku

            ' The number format for the ranked value follows the unit: amounts get #,##0, and
            ' quantities add gKetaSUR_SYOSU_DISP decimal zeros, so a setting of 2 gives #,##0.00.
            Dim strCellFormat As String

            '金額・数量にフォーマットをセット
            If MDL_LS41_Main.m_Joken.SubJokenJuni.Koumoku = MDL_LS41_001.JuniKoumoku.Sur Then
                '数量
                If gKetaSUR_SYOSU_DISP = 0 Then
                    strCellFormat = "#,##0"
                Else
                    strCellFormat = "#,##0." & New String("0"c, gKetaSUR_SYOSU_DISP)
                End If
            Else
                '金額
                strCellFormat = "#,##0"
            End If
            ' Columns 6 and 10 are KoumokuSel and Zennen in enmXlsCol_Juni, the current and
            ' prior-year values, and share the same format.
            ws.Column(6).Style.Numberformat.Format = strCellFormat
            ws.Column(10).Style.Numberformat.Format = strCellFormat

            '=== データセット ========================================================================
            intRowCnt_Juni = 8 '８行目から表開始

            For i As Integer = 0 To PI_ds.Tables(0).Rows.Count - 1

                '指定行を取得
                Dim dr As DataRow = PI_ds.Tables(0).Rows(i)

                ' エクセルデータセット　順位のループ（行ループ）
                If dr("JUNI") IsNot DBNull.Value Then
                    ' A null rank leaves the cell empty; GrpCd, GrpRm and Kikaku are trimmed, the
                    ' rank and the three rate columns are written as strings, and KOUMOKU_SEL and
                    ' KOUMOKU_ZEN are written as the values the query returned.
                    ws.Cells(intRowCnt_Juni, enmXlsCol_Juni.Juni).Value = CStr(dr("JUNI"))
                End If
                ws.Cells(intRowCnt_Juni, enmXlsCol_Juni.GrpCd).Value = CStr(dr("GRP_CD")).Trim
                ws.Cells(intRowCnt_Juni, enmXlsCol_Juni.GrpRm).Value = CStr(dr("GRP_RM")).Trim
                ws.Cells(intRowCnt_Juni, enmXlsCol_Juni.Kikaku).Value = CStr(dr("KIKAKU")).Trim
                ws.Cells(intRowCnt_Juni, enmXlsCol_Juni.KoumokuSel).Value = dr("KOUMOKU_SEL")
                ws.Cells(intRowCnt_Juni, enmXlsCol_Juni.KouseiHi).Value = CStr(dr("KOUSEIHI"))
                ws.Cells(intRowCnt_Juni, enmXlsCol_Juni.RuikeiHi).Value = CStr(dr("RUIKEIHI"))
                ws.Cells(intRowCnt_Juni, enmXlsCol_Juni.Nobiritu).Value = CStr(dr("NOBIRITU"))
                ws.Cells(intRowCnt_Juni, enmXlsCol_Juni.Zennen).Value = dr("KOUMOKU_ZEN")

                intRowCnt_Juni = intRowCnt_Juni + 1

                ' The progress bar advances once per row, and DoEvents lets a cancel click be seen
                ' before CancelClicked is read.
                m_frmSyori.CountUp(1)
                Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If

            Next

            '枠線の色 指定
            Dim intRangeLine As Integer = 8 + PI_ds.Tables(0).Rows.Count - 1

            ' Borders cover the data block from row 8 down to 8 + row count - 1, across columns B
            ' to J; for ten rows that is rows 8 to 17.
            With ws.Cells(8, enmXlsCol_Juni.Juni, intRangeLine, enmXlsCol_Juni.Zennen)
                .Style.Border.Bottom.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin
                .Style.Border.Left.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin
                .Style.Border.Right.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin
            End With

            If MDL_LS41_Main.m_Joken.Syukei <> MDL_LS41_001.SyukeiTaisyo.Hin Then
                ' Column E (Kikaku) is removed for supplier grouping after the borders are drawn,
                ' so the later columns move one place left.
                ws.DeleteColumn(5)
            End If

            ws.View.ActiveCell = "A1"

            Dim fiXls As New System.IO.FileInfo(PI_FileNm)
            pck.SaveAs(fiXls)

            'エクセルファイル表示
            COM08_OpenFile(PI_FileNm)

            MakeExcelDirect_Juni = 0

        Catch ex As Exception

            'エラー内容生成
            Dim stErr As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                       & stErr.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                       & stErr.GetFrame(0).GetMethod.Name

        Finally

            ' The package is disposed and the progress dialog closed on every path, including a
            ' cancel.
            If pck IsNot Nothing Then
                pck.Dispose()
                pck = Nothing
            End If

            '画面閉じる
            Try
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

        End Try

    End Function

    '****************************************************************************
    '*
    '*  機能:　　エクセル出力処理　推移表
    '*
    '*  返り値  エラーコード　０：正常　０以外：異常
    '*          
    '*  機能説明:  
    '****************************************************************************
    Private Function MakeExcelDirect_Suii(ByRef PI_ds As DataSet, ByRef PI_FileNm As String, ByRef PO_ErrMsg As String) As Integer

        MakeExcelDirect_Suii = -255

        Dim kotti As String

        ' Start value of famiCD for each sheet, so the first row writes its code and name unless
        ' its CD equals this constant.
        Const ZERO As String = "あいうえお"

        Dim intColSt As Integer
        Dim intRowEnd As Integer

        Dim intRowNow As Integer

        Dim intColEnd As Integer

        Dim pck As OfficeOpenXml.ExcelPackage = Nothing

        Try

            'エラーメッセージの初期化
            PO_ErrMsg = ""

            '----------------------------------------------------------------
            'エクセル出力
            '----------------------------------------------------------------
            '同名のエクセルがあれば削除
            Dim fi As New System.IO.FileInfo(PI_FileNm)
            If fi.Exists = True Then
                fi.Delete()
            End If

            'フォームの生成
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ出力中"})
            m_frmSyori.SetBarValue(PI_ds.Tables.Count - 1, 0, 0)

            Dim filFmt As New System.IO.FileInfo(gstrXlsDirNm & "\" & m_ExcelTemplateNm)
            pck = New OfficeOpenXml.ExcelPackage(filFmt)

            Dim intShtIdx As Integer = 1
            ' Only LS41_SUII_FMT is kept, using the same delete-or-advance loop as the ranking
            ' export; it then serves as the source copied once per result table.
            While intShtIdx <= pck.Workbook.Worksheets.Count
                If pck.Workbook.Worksheets(intShtIdx).Name <> "LS41_SUII_FMT" Then
                    pck.Workbook.Worksheets.Delete(intShtIdx)
                Else
                    intShtIdx = intShtIdx + 1
                End If
            End While

            ' One worksheet is produced per table in PI_ds, matching the sheets ShowData_Suii
            ' displayed.
            For niIndex As Integer = 0 To PI_ds.Tables.Count - 1

                Dim dt As DataTable = PI_ds.Tables(niIndex)

                Dim famiCD As String = ZERO

                ' The template is copied under the name sheet1 and renamed below, which frees that
                ' name for the next table's copy.
                pck.Workbook.Worksheets.Copy("LS41_SUII_FMT", "sheet1")

                Dim ws As OfficeOpenXml.ExcelWorksheet

                ws = pck.Workbook.Worksheets("sheet1")

                ws.View.ActiveCell = "A1"


                'エクセルシート名生成
                Dim strTitle As String
                Select Case MDL_LS41_Main.m_Joken.Syukei
                    Case MDL_LS41_001.SyukeiTaisyo.Hin
                        strTitle = "商 品 別"
                    Case Else
                        strTitle = "仕 入 先 別"
                End Select

                strTitle = strTitle & " 仕 入 推 移 表"

                ws.Cells("C2").Value = strTitle

                Dim strShtNm As String

                ' The sheet name comes from the first row's BNR_CD and BNR_NM, so reading Rows(0)
                ' needs at least one row in each table; when both are blank the trimmed text is
                ' empty and the title without spaces is used instead.
                strShtNm = CStr(dt.Rows(0).Item("BNR_CD")).Trim & " " & CStr(dt.Rows(0).Item("BNR_NM")).Trim

                If strShtNm.Trim = "" Then
                    ws.Name = strTitle.Replace(" ", "").Trim
                Else
                    ws.Name = strShtNm
                End If


                ' The period shows year and month only, taken from characters 1 to 4 and 5 to 6 of
                ' the yyyyMM01 values GetSuiiData stored, so 20230401 gives 2023年04月.
                ws.Cells("C3").Value = "期間: " & MDL_LS41_Main.m_Joken.KikanFr.Substring(0, 4) & "年" & MDL_LS41_Main.m_Joken.KikanFr.Substring(4, 2) & "月" & _
                                        "～" & _
                                       MDL_LS41_Main.m_Joken.KikanTo.Substring(0, 4) & "年" & MDL_LS41_Main.m_Joken.KikanTo.Substring(4, 2) & "月"

                ws.Cells("C5").Value = gstrKaiCd
                ws.Cells("D5").Value = gstrKaiRyk

                Select Case MDL_LS41_Main.m_Joken.Syukei
                    Case MDL_LS41_001.SyukeiTaisyo.Sirsk
                        ws.Cells("C7").Value = "仕入先コード"
                        ws.Cells("D7").Value = "仕入先略名"

                    Case MDL_LS41_001.SyukeiTaisyo.Hin
                        ws.Cells("C7").Value = "商品コード"
                        ws.Cells("D7").Value = "商品略名"
                End Select

                'この時点で月の列分タイトルを増やす
                intColSt = 6
                For i = 0 To MDL_LS41_Main.m_Joken.SubJokenSuii.monSimYmd.Count - 1
                    kotti = Strings.Left(MDL_LS41_Main.m_Joken.SubJokenSuii.monSimYmd(i), 4) & "年" & Mid(MDL_LS41_Main.m_Joken.SubJokenSuii.monSimYmd(i), 5, 2) & "月度"
                    ws.Cells(7, intColSt).Value = kotti
                    intColSt = intColSt + 1
                Next

                '合計　月平均
                ws.Cells(7, intColSt).Value = "合計"
                intColSt = intColSt + 1
                ws.Cells(7, intColSt).Value = "月平均"

                intRowNow = 8
                ' エクセルデータセットのループ（行ループ）
                For i As Integer = 0 To dt.Rows.Count - 1

                    '指定行を取得
                    Dim dr As DataRow = dt.Rows(i)

                    ' C6 and D6 are overwritten for every row, so they end up holding BNR_CD and
                    ' BNR_NM of the table's last row.
                    ws.Cells("C6").Value = dr("BNR_CD")
                    ws.Cells("D6").Value = dr("BNR_NM")

                    intColSt = 3

                    ' Code and name are written only on the first row of a run with the same CD;
                    ' the following rows of that code get empty strings, giving one code per group
                    ' as the spread's merged cells do.
                    If famiCD <> CStr(dt.Rows(i).Item("CD")) Then
                        ws.Cells(intRowNow, intColSt).Value = dr("CD")
                        intColSt = intColSt + 1
                        ws.Cells(intRowNow, intColSt).Value = dr("RM")
                        famiCD = CStr(dr("CD"))
                    Else
                        ws.Cells(intRowNow, intColSt).Value = ""
                        intColSt = intColSt + 1
                        ws.Cells(intRowNow, intColSt).Value = ""
                    End If

                    intColSt = intColSt + 1
                    ws.Cells(intRowNow, intColSt).Value = dr("KOUMOKU_NM")


                    ' Months are read from TUKI_1 on, one per entry in monSimYmd, into the columns
                    ' after KOUMOKU_NM; after GOUKEI and HEIKIN, intColEnd records the average
                    ' column as the last one used.
                    For intLoop = 0 To MDL_LS41_Main.m_Joken.SubJokenSuii.monSimYmd.Count - 1
                        intColSt = intColSt + 1
                        ws.Cells(intRowNow, intColSt).Value = dr("TUKI_" & intLoop + 1)
                    Next

                    intColSt = intColSt + 1
                    ws.Cells(intRowNow, intColSt).Value = dr("GOUKEI")

                    intColSt = intColSt + 1
                    ws.Cells(intRowNow, intColSt).Value = dr("HEIKIN")
                    intColEnd = intColSt

                    intRowNow = intRowNow + 1

                Next

                '余分な列を削除
                For intLoop = 1 To 22
                    ' The 22 columns after the last used one are deleted one at a time; each
                    ' DeleteColumn shifts the next column into intColEnd + 1, so the same index is
                    ' passed every time.
                    ws.DeleteColumn(intColEnd + 1)
                Next

                '枠線の色 指定
                intRowEnd = intRowNow - 1

                ' intRowEnd is the last data row; every column from C to intColEnd gets a thin
                ' left border over the data rows, and the last column also gets a thin right
                ' border.
                For intloop = 3 To intColEnd
                    ws.Cells(8, intloop, intRowEnd, intloop).Style.Border.Left.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin
                Next

                ws.Cells(8, intColEnd, intRowEnd, intColEnd).Style.Border.Right.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin

                ' Borders are drawn per three-row group: dotted lines under each row from column E
                ' on, then a thin line under the group's third row from column C on, which
                ' replaces the dotted one there. For rows 8 to 13 the groups start at 8 and 11,
                ' with thin lines under rows 10 and 13.
                For intloop = 8 To intRowEnd - 1 Step 3
                    intRowNow = intloop + 2
                    ws.Cells(intloop, 5, intRowNow, intColEnd).Style.Border.Bottom.Style = OfficeOpenXml.Style.ExcelBorderStyle.Dotted
                    ws.Cells(intRowNow, 3, intRowNow, intColEnd).Style.Border.Bottom.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin
                Next

                ws.View.ActiveCell = "A1"

                ' Progress advances once per sheet; a cancel returns before SaveAs, so no file is
                ' written.
                m_frmSyori.CountUp(1)
                Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If

            Next

            ' The template sheet is removed once all copies exist, so the saved workbook holds
            ' only result sheets.
            pck.Workbook.Worksheets.Delete("LS41_SUII_FMT")

            Dim fiXls As New System.IO.FileInfo(PI_FileNm)
            pck.SaveAs(fiXls)

            'エクセルファイル表示
            COM08_OpenFile(PI_FileNm)

            MakeExcelDirect_Suii = 0

        Catch ex As Exception
            'エラー内容生成
            Dim stErr As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & stErr.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                        & stErr.GetFrame(0).GetMethod.Name

        Finally
            ' The package is disposed and the progress dialog closed on every path, including a
            ' cancel.
            If pck IsNot Nothing Then
                pck.Dispose()
                pck = Nothing
            End If

            'プログレスバーを閉じる
            Try
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

        End Try

    End Function

    ''' <summary>
    ''' 初期値セット
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReadIni() As Integer

        Dim ErrMessage As String = ""
        Dim w_result As String = ""

        ReadIni = -255

        Try

            ' TopKensu is taken whenever the key is read; CInt throws on an empty or non-numeric
            ' value, and the Catch then reports it and leaves both flags at their initialized
            ' values.
            If Com05_IniGet(gstrMyPgIniFullPath, Name, "Juni_TopKensu", w_result) = 0 Then
                MDL_LS41_Main.m_Joken.SubJokenJuni.TopKensu = CInt(w_result)
            End If

            ' Each exclusion flag defaults to True and becomes False only when its key reads
            ' exactly 0, the value WriteIni stores for False.
            If Com05_IniGet(gstrMyPgIniFullPath, Name, "Juni_Jogai_0", w_result) = 0 And w_result = "0" Then
                '順位、0以外を除く初期値
                MDL_LS41_Main.m_Joken.SubJokenJuni.Jogai_0 = False
            Else
                MDL_LS41_Main.m_Joken.SubJokenJuni.Jogai_0 = True
            End If

            If Com05_IniGet(gstrMyPgIniFullPath, Name, "Suii_Jogai_All0", w_result) = 0 And w_result = "0" Then
                MDL_LS41_Main.m_Joken.SubJokenSuii.Jogai_All0 = False
            Else
                MDL_LS41_Main.m_Joken.SubJokenSuii.Jogai_All0 = True
            End If

            ReadIni = 0

        Catch ex As Exception
            'エラー内容生成
            Dim stErr As New System.Diagnostics.StackTrace()
            ErrMessage = ex.Message & vbCrLf & vbCrLf _
                       & stErr.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                       & stErr.GetFrame(0).GetMethod.Name
        Finally
            If ErrMessage <> "" Then
                MessageBox.Show(ErrMessage, "仕入分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' 初期値保存
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function WriteIni() As Integer

        Dim ErrMessage As String = ""

        WriteIni = -255

        Try

            ' Values are written in the form ReadIni expects: TopKensu as a number and each flag
            ' as 1 or 0.
            Com05_IniSet(gstrMyPgIniFullPath, Name, "Juni_TopKensu", CStr(MDL_LS41_Main.m_Joken.SubJokenJuni.TopKensu))


            If MDL_LS41_Main.m_Joken.SubJokenJuni.Jogai_0 = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Name, "Juni_Jogai_0", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Name, "Juni_Jogai_0", "0")
            End If


            If MDL_LS41_Main.m_Joken.SubJokenSuii.Jogai_All0 = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Name, "Suii_Jogai_All0", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Name, "Suii_Jogai_All0", "0")
            End If

            WriteIni = 0

        Catch ex As Exception
            'エラー内容生成
            Dim stErr As New System.Diagnostics.StackTrace()
            ErrMessage = ex.Message & vbCrLf & vbCrLf _
                       & stErr.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                       & stErr.GetFrame(0).GetMethod.Name
        Finally
            If ErrMessage <> "" Then
                MessageBox.Show(ErrMessage, "仕入分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

#End Region

    '****************************************************************************
    '*
    '*  機能:　　イベントプロシージャ(帳票選択時)
    '*
    '*  返り値:　なし
    '*
    '*  機能説明:　 
    '****************************************************************************
    Private Sub cboTyohyo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTyohyo.SelectedIndexChanged

        ' Index 0, the ranking report, uses day-level date fields with a day calendar, shows the
        ' amount and quantity buttons and resets the choice to amount; the trend report uses year
        ' and month fields and shows the sort order instead.
        If Me.cboTyohyo.SelectedIndex = 0 Then
            With Me.txtKikanFr
                .DropDownCalendar.CalendarType = GrapeCity.Win.Editors.CalendarType.MonthDay
                .Fields.Clear()
                .Fields.AddRange("yyyMMdd")
                .DisplayFields.Clear()
                .DisplayFields.AddRange("yyyy/MM/dd")
            End With

            With Me.txtKikanTo
                .DropDownCalendar.CalendarType = GrapeCity.Win.Editors.CalendarType.MonthDay
                .Fields.Clear()
                .Fields.AddRange("yyyMMdd")
                .DisplayFields.Clear()
                .DisplayFields.AddRange("yyyy/MM/dd")
            End With

            Me.lblSort.Visible = False
            Me.cboSort.Visible = False
            Me.radKin.Visible = True
            Me.radSur.Visible = True
            Me.radKin.Checked = True

            '順位表のみ
        Else
            With Me.txtKikanFr
                .DropDownCalendar.CalendarType = GrapeCity.Win.Editors.CalendarType.YearMonth
                .Fields.Clear()
                .Fields.AddRange("yyyMM")
                .DisplayFields.Clear()
                .DisplayFields.AddRange("yyyy年MM月度")
            End With

            With Me.txtKikanTo
                .DropDownCalendar.CalendarType = GrapeCity.Win.Editors.CalendarType.YearMonth
                .Fields.Clear()
                .Fields.AddRange("yyyMM")
                .DisplayFields.Clear()
                .DisplayFields.AddRange("yyyy年MM月度")
            End With

            Me.lblSort.Visible = True
            Me.cboSort.Visible = True
            Me.radKin.Visible = False
            Me.radSur.Visible = False

        End If

    End Sub

    ''' <summary>
    ''' Changing the grouping clears the extraction code and its labels, sets the code box's
    ''' orgTargetMaster to SirskBnr1 or HinBnr1, and rebuilds the trend sort list, which offers
    ''' three orders for suppliers and two for items, with the first one selected.
    ''' </summary>
    Private Sub cboSyukei_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSyukei.SelectedIndexChanged

        txtBassui.ReadOnly = False
        Me.txtBassui.Text = ""
        Me.lblBassuiRm.Text = ""
        Me.lblBassuiHjo.Text = ""

        '------------------------------------------------------------------
        '　コンボボックスの設定(順位と推移で並び順が異なる)
        '------------------------------------------------------------------

        Select Case cboSyukei.SelectedIndex
            Case 0 '仕入先
                txtBassui.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SirskBnr1
                Me.lblBassuiHjo.Text = "(仕入先分類1)"
                With Me.cboSort
                    .ReadOnly = False

                    .Items.Clear()
                    .AddList("仕入先コード順", MDL_LS41_001.SuiiSortType.CdJun)
                    .AddList("仕入先分類・仕入先コード順", MDL_LS41_001.SuiiSortType.SirBnr)
                    .AddList("仕入先担当者・仕入先コード順", MDL_LS41_001.SuiiSortType.SirTan)
                    .SelectedIndex = 0
                End With

            Case 1 '商品
                txtBassui.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
                Me.lblBassuiHjo.Text = "(商品分類１)"
                With Me.cboSort
                    .ReadOnly = False
                    .Items.Clear()
                    .AddList("商品コード順", MDL_LS41_001.SuiiSortType.CdJun)
                    .AddList("商品分類１・商品コード順", MDL_LS41_001.SuiiSortType.HinBnr)
                    .SelectedIndex = 0
                End With

        End Select

        ' On the ranking report quantity can be chosen only for item grouping; for supplier
        ' grouping a checked quantity button is switched back to amount before the button is
        ' disabled and greyed with lockedBackColor.
        If Me.cboTyohyo.SelectedIndex = 0 Then
            If Me.cboSyukei.SelectedIndex = 1 Then
                Me.radSur.Enabled = True
                Me.radSur.BackColor = Me.BackColor
            Else
                If Me.radSur.Checked Then
                    Me.radKin.Checked = True
                End If
                Me.radSur.Enabled = False
                Me.radSur.BackColor = lockedBackColor
            End If
        End If


    End Sub
End Class
