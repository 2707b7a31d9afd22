' ----------------------------------------------------------------------------------------------------
'　プログラム概要：（画面）仕訳作成
'
'  接頭語：F23
' ----------------------------------------------------------------------------------------------------
Option Explicit On
Option Strict On
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports AdvanceSoftware.VBReport

''' <summary>
''' Builds journal text for an external accounting system from sales, receipt, purchase and payment
''' slips, then prints a checking list of the journals it built. Load restores the last saved
''' conditions from C33_KOUSIN and the window geometry from the ini file, then enters BeforeSiwake
''' mode. F5 validates the conditions, asks for an output path and calls SiwakeProc, which fills
''' g_SiwakeByKessan. F11 renders that array into an Excel template and previews it. Most settings
''' live in shared g_ and similar variables that the radio buttons, check boxes and summary dialog
''' write and SiwakeProc reads, while m_Mode decides which function keys work and whether closing
''' warns about an unprinted list.
''' </summary>
Public Class FRM_F23_001
    Inherits FRM_COM01_001

#Region "定数定義 ---------------------------------------------------------"
    ' メッセージタイトル用の、画面の名称(フォームはReadOnlyなので定数を用意する)
    Private Const C_GAMEN_NAME As String = "奉行仕訳作成"
    ''' <summary>
    ''' Prefix of the default output file name; InputFileName appends "_", the server time as
    ''' yyMMdd_HHmm and ".txt".
    ''' </summary>
    Private Const C_SIWAKETXT_FILETITLE As String = "奉行仕訳データ_手動取込用"
    ''' <summary>
    ''' Caption handed to the progress window that ReportOut opens while it fills the list.
    ''' </summary>
    Private Const C_NOTICE_MAKE_XLS As String = "仕訳作成リスト出力"

    ' Excelテンプレートの仕訳作成リストシート名をコード中で文字列linで使用
    Private Const C_LIST_FORMAT_SHEETNAME As String = "奉行仕訳作成リスト"

    ' 処理概要の表示文
    Private Const C_GAIYOU_MITENKI_AKA As String = "【未転記分-赤黒仕訳】" & ControlChars.CrLf _
        & "　仕訳作成で実行した時に「転記済」として販売管理のデータに記憶されます。" & ControlChars.CrLf _
        & "　一度「転記済」となったデータを販売管理で修正/削除した場合、次回の" & ControlChars.CrLf _
        & "　未転記分での仕訳作成時に赤黒仕訳され、前回転記分を打ち消すことが" & ControlChars.CrLf _
        & "　できます。" & ControlChars.CrLf _
        & ControlChars.CrLf _
        & "※指定期間内の本データで黒仕訳すると同時に、その本データの最終履歴データ" & ControlChars.CrLf _
        & "　で赤仕訳しますが、赤仕訳分は指定期間外であっても必ず出力されます。"
    ''' <summary>
    ''' radOutKbn_Click puts one of three summary texts in lblGaiyou: the previous one for
    ''' untransferred data when red/black transfer is on, this one when it is off, and the next one
    ''' whenever already-transferred data is chosen.
    ''' </summary>
    Private Const C_GAIYOU_MITENKI_KURO As String = "【未転記分-黒仕訳】" & ControlChars.CrLf _
        & "　仕訳作成で実行した時に「転記済」として販売管理のデータに記憶されます。" & ControlChars.CrLf _
        & "　一度「転記済」となったデータは販売管理で修正しても再仕訳作成はされません。" & ControlChars.CrLf _
        & "　したがって、販売管理で伝票を修正/削除した場合は、同時に会計も修正/削除" & ControlChars.CrLf _
        & "　してください。"
    Private Const C_GAIYOU_TENKIZUMI_KURO As String = "【転記済分-黒仕訳】" & ControlChars.CrLf _
        & "　「転記済」の中から再度仕訳作成します。" & ControlChars.CrLf _
        & "　会計に取込済みの場合はだぶって計上されます。" & ControlChars.CrLf _
        & "　会計システムで伝票削除してから取込処理をしてください。"

#End Region
#Region "列挙定義 ---------------------------------------------------------"
    ''' <summary>
    ''' 状態
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum MyMode As Integer
        ''' <summary>
        ''' InitErr hides both condition groups and disables every function key except F12; Load
        ''' falls back to it whenever it does not finish.
        ''' </summary>
        InitErr = 0
        BeforeSiwake = 1
        AfterSiwake = 2
    End Enum

    ''' <summary>
    ''' Each page repeats template rows 1 to 64 and holds 54 detail rows, and every journal record
    ''' takes Dtl_Dansuu = 2 rows, so 27 records fit on a page before ReportOut turns it.
    ''' </summary>
    Private Enum RptDesign As Integer
        Page_StartRow = 1        ' 仕訳作成リストのページ開始行(ページ毎繰り返し)
        Page_EndRow = 64          ' 仕訳作成リストのページ終了行
        Dtl_RowCnt = 54           ' 仕訳作成リスト明細行数１ページ当り
        Dtl_Dansuu = 2           ' 明細段数
    End Enum

#End Region
#Region "構造体定義 -----------------------------------------------------"
    ''' <summary>
    ''' 進捗表示情報
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure typStepInfo
        ''' <summary>
        ''' StepNo is always passed as 0 here; PbrVal counts records already written and PbrMax is
        ''' the total record count, summed over all groups in SubMakeSiwakeXls.
        ''' </summary>
        Dim StepNo As Integer
        Dim PbrVal As Integer
        Dim PbrMax As Integer
    End Structure
#End Region
#Region "変数定義 -------------------------------------------------------"
    ' 状態
    Private m_Mode As MyMode

    ' 呼出元フォームのハンドル
    Private m_Yobidasimoto_Handle As Integer = 0
    ''' <summary>
    ''' Folder offered in the save dialog: read from the ini in Load (the temp folder when missing
    ''' or empty), replaced by InputFileName with the folder the user chose, and written back on
    ''' close.
    ''' </summary>
    Private m_sSiwakeTxt_Dir As String
    ''' <summary>
    ''' Template file name, built in Load from the program id and program name and looked up under
    ''' gstrXlsDirNm by ReportOut.
    ''' </summary>
    Private m_ExcelTemplateNm As String
    Private m_Step_MakeXls As typStepInfo
    ''' <summary>
    ''' Server time taken just before SiwakeProc runs; it is passed to SiwakeProc and written into
    ''' the "**処理日時" cell at the top of every list page.
    ''' </summary>
    Private m_sSyoriTime As String = "" '20191014
    ''' <summary>
    ''' Set only after ReportOut succeeds; FormClosing checks it together with AfterSiwake mode to
    ''' warn that the list was never output.
    ''' </summary>
    Private m_bMadeXls As Boolean = False  '20191014
#End Region

    ''' <summary>
    ''' CONSTRUCTOR
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Refuses to open when the user lacks execute permission: the message is shown and
        ' DialogResult is set to Abort rather than an exception being thrown.
        Dim strErrMsg As String

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        strErrMsg = ""
        Try
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""

            ' 起動するためのチェック
            ' 起動権限をチェックする
            If Not FK01.FK01_Kengen_CanExecute(-1) Then
                strErrMsg = "奉行仕訳作成の実行権限がありません。"
            End If

        Catch ex As Exception
            ' Frame 0 is this method, so the message names the class and method where the
            ' exception was caught; every handler in this form builds its error text the same way.
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                        st.GetMethod().ReflectedType.ToString & ControlChars.CrLf & st.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads settings in a fixed order: register the program as active before any database write,
    ''' set control properties and shortcuts, restore window geometry, read the last conditions,
    ''' sync dependent controls, then enter BeforeSiwake mode.
    ''' </summary>
    Private Sub FRM_F23_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strErrMsg As String
        Dim strWk As String
        Dim blnIni As Boolean

        ' 初期設定
        strErrMsg = ""
        strWk = ""
        blnIni = False
        Try 'TRY(1) 20191017
            ' DBへの更新/挿入(INSERT)系oracle文を実行する場合、必ず以下を最初に実行する。
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErrMsg) < 0 Then
                ' Leaving here still runs Finally, where blnIni is False, so the screen drops to
                ' InitErr mode and shows strErrMsg; the same holds for every early exit in this
                ' Try.
                Exit Sub
            End If

            ' -- コントロールのプロパティ設定
            SetNrmCtlProperty()

            ' -- ボタン、コントロールへのショートカット一括登録
            If SetShortcutsAll(strErrMsg) <> Com01Def.Com01Err.Ok Then
                Exit Sub
            End If

            ' Each program id gets its own template file; ReportOut fails with a message if this
            ' file is missing from gstrXlsDirNm.
            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            ' ini ファイルから、ウィンドウの位置、大きさを復元する。
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strWk) = Com01Def.Com01Err.Ok Then
                If IsNumeric(strWk) Then
                    ' The ini stores CInt(FormWindowState), so 0 is Normal, 1 Minimized and 2
                    ' Maximized.
                    Select Case CInt(strWk)
                        ' A saved minimized state restores nothing, so the form opens at its
                        ' designer position and size.
                        Case 1 : Exit Select  '20191237
                        Case 2 : 'MAXIMIZED(最大) は、最適サイズが求められないと恐ろしいことになります。
                            Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                        ' Normal state restores left, top, width and height one by one; each key
                        ' is applied only when it was read and is numeric, so a partly damaged ini
                        ' still restores the valid values.
                        Case Else
                            '最小の場合、起動時に既定サイズで起動されるため、位置情報のみ復元するようにします。
                            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWk) = Com01Def.Com01Err.Ok Then
                                If IsNumeric(strWk) Then Me.Left = CInt(strWk)
                            End If
                            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strWk) = Com01Def.Com01Err.Ok Then
                                If IsNumeric(strWk) Then Me.Top = CInt(strWk)
                            End If

                            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWk) = Com01Def.Com01Err.Ok Then
                                If IsNumeric(strWk) Then Me.Width = CInt(strWk)
                            End If
                            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWk) = Com01Def.Com01Err.Ok Then
                                If IsNumeric(strWk) Then Me.Height = CInt(strWk)
                            End If
                    End Select
                End If
            End If

            ' Only a display of how tax is computed, by line or by slip, taken from the shared
            ' setting.
            lblZeiSansyutu.Text = If(FK01.gunyZEI_SANSYUTU = FKDef.genmZeiSansyutu.Gyou, "行単位", "伝票単位")

            ' データの読込
            If Read_C33_KOUSIN(strErrMsg) < 0 Then
                ' Read_C33_KOUSIN returns 15 when no history row exists, which is not negative, so
                ' Load continues with the defaults that function filled in.
                Exit Sub
            End If
            ' Setting a radio button's Checked in code does not raise Click, so the rules of the
            ' radTenkiKbn Click handlers are repeated here: the summary button works only for
            ' slip-by-slip transfer.
            btnUriTekiyou.Enabled = (g_nUriTenkiKbn = genmTenkiKbn.Denpyo)
            btnNykTekiyou.Enabled = (g_nNykTenkiKbn = genmTenkiKbn.Denpyo)
            btnSirTekiyou.Enabled = (g_nSirTenkiKbn = genmTenkiKbn.Denpyo)
            btnShaTekiyou.Enabled = (g_nShaTenkiKbn = genmTenkiKbn.Denpyo)
            ' For "no output" the compound check box is cleared and hidden; clearing it raises
            ' CheckedChanged, which also clears g_bUriFukugou.
            With chkUriFukugou
                If g_nUriTenkiKbn = genmTenkiKbn.None Then
                    .Checked = False
                    .Visible = False
                Else
                    .Visible = True
                End If
            End With
            With chkNykFukugou
                If g_nNykTenkiKbn = genmTenkiKbn.None Then
                    .Checked = False
                    .Visible = False
                Else
                    .Visible = True
                End If
            End With
            With chkSirFukugou
                If g_nSirTenkiKbn = genmTenkiKbn.None Then
                    .Checked = False
                    .Visible = False
                Else
                    .Visible = True
                End If
            End With
            With chkShaFukugou
                If g_nShaTenkiKbn = genmTenkiKbn.None Then
                    .Checked = False
                    .Visible = False
                Else
                    .Visible = True
                End If
            End With
            ' ini ファイルからSiwakeTxt_Dir を復元する。
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SiwakeTxt_Dir", strWk) = Com01Def.Com01Err.Ok And strWk <> "" Then
                ' The saved folder is used only when the ini read succeeds and the value is
                ' non-empty; otherwise the temp folder is used.
                m_sSiwakeTxt_Dir = strWk
            Else
                m_sSiwakeTxt_Dir = FK01.gstrMyTmpDirNm
            End If

            If FK01.gstrAddParam.Length > 1 Then
                ' The second startup parameter is the caller's window handle; FormClosing brings
                ' that window back to the front, and 0 means there is none.
                m_Yobidasimoto_Handle = CInt(FK01.gstrAddParam(1))
            End If

            ' ウィンドウに表示している値を、変数に格納する
            SubChangeMode(MyMode.BeforeSiwake)

            ' Marks a complete load; Finally switches to InitErr only when this line was not
            ' reached.
            blnIni = True

#Region "Catch～Finally定型文"
        Catch ex As Exception
            'エラー処理を記述 
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                        st.GetMethod().ReflectedType.ToString & ControlChars.CrLf & st.GetMethod().Name

        Finally
            '必要に応じ、使用したリソースのDispose等こちらに記述 

            If Not blnIni Then
                ' Any failure or early exit leaves the user unable to run F5, F10 or F11.
                SubChangeMode(MyMode.InitErr)
            End If

            If strErrMsg <> "" Then
                ' Showing the form first makes the message box appear over this window even though
                ' Load has not finished.
                Me.Show()
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
#End Region
    End Sub

    ''' <summary>
    ''' Disabling the form is the busy signal for the whole screen: SubMakeSiwakeTxt,
    ''' SubMakeSiwakeXls and ErrCheck_Joken toggle Me.Enabled, and this handler switches the wait
    ''' cursor and the progress animation to match.
    ''' </summary>
    Private Sub FRM_F23_001_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        If Me.Enabled Then
            ' enabled = True の時
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            ' 処理中である事を表す為、カーソルを砂時計型にする
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub

    ''' <summary>
    ''' Warns about an unprinted list first, then logs the exit, saves the output folder and window
    ''' geometry to the ini, and raises the calling window; errors after the warning are swallowed
    ''' so closing never stops.
    ''' </summary>
    Private Sub FRM_F23_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim strWk As String

        '20191014↓
        If m_Mode = MyMode.AfterSiwake And m_bMadeXls = False Then
            ' Answering No cancels the close before anything is logged or saved.
            If MessageBox.Show("仕訳作成リストを出力していませんが、終了してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                e.Cancel = True
                Exit Sub
            End If
        End If
        '20191014↑

        ' 初期設定
        strWk = ""
        Try
            ' log
            FK01.FK01_WriteOpeLog("終了", "")

            ' ini ファイルへの書込み
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SiwakeTxt_Dir", m_sSiwakeTxt_Dir)

            ' Change ウィンドウの大きさ、位置...  
            ' iniファイル書き込み(位置、サイズは常に記録)
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
            ' Position and size are saved even when maximized or minimized, but Load uses them
            ' only when the saved state reads back as Normal.
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))

            ' 呼出元FORMをTOPへ
            If m_Yobidasimoto_Handle <> 0 Then
                ' Uses the handle taken from the startup parameters in Load.
                Call FK01.FK01_FncToTopGamenEx(CType(m_Yobidasimoto_Handle, IntPtr), strWk)
            End If

        Catch ex As Exception
            'エラー処理を記述 
        End Try
    End Sub


#Region "コントロール：Enter/Leave/GotFocus処理"
    ''' <summary>
    ''' Shared focus handler: shows the help text for the focused control and, for date boxes,
    ''' preselects part of the value.
    ''' </summary>
    Private Sub NrmCtl_GotFocus(sender As Object, e As EventArgs) Handles btnF5.GotFocus, btnF6.GotFocus, btnF7.GotFocus _
            , btnF8.GotFocus, btnF9.GotFocus, btnF10.GotFocus, btnF11.GotFocus, btnF12.GotFocus _
            , radOutKbn_Sumi.GotFocus, radOutKbn_Mi.GotFocus _
            , txtDenYmd_Fr.GotFocus, txtDenYmd_To.GotFocus _
            , radUriTenkiKbn_Denpyo.GotFocus _
            , radUriTenkiKbn_None.GotFocus, radUriTenkiKbn_Gokei.GotFocus _
            , radUriTenkiKbn_ToriskGrp.GotFocus, radUriTenkiKbn_DayGrp.GotFocus _
            , chkUriFukugou.GotFocus, btnUriTekiyou.GotFocus _
            , radNykTenkiKbn_Denpyo.GotFocus _
            , radNykTenkiKbn_None.GotFocus, radNykTenkiKbn_Gokei.GotFocus _
            , radNykTenkiKbn_ToriskGrp.GotFocus, radNykTenkiKbn_DayGrp.GotFocus _
            , chkNykFukugou.GotFocus, btnNykTekiyou.GotFocus _
            , radShaTenkiKbn_Denpyo.GotFocus _
            , radShaTenkiKbn_None.GotFocus, radShaTenkiKbn_Gokei.GotFocus _
            , radShaTenkiKbn_ToriskGrp.GotFocus, radShaTenkiKbn_DayGrp.GotFocus _
            , chkShaFukugou.GotFocus, btnShaTekiyou.GotFocus _
            , radSirTenkiKbn_Denpyo.GotFocus _
            , radSirTenkiKbn_None.GotFocus, radSirTenkiKbn_Gokei.GotFocus _
            , radSirTenkiKbn_ToriskGrp.GotFocus, radSirTenkiKbn_DayGrp.GotFocus _
            , chkSirFukugou.GotFocus, btnSirTekiyou.GotFocus
        ' 項目説明表示
        ShowSetumei(CType(sender, Control).Name)

        ' 日付コントロールの場合(日付コントロールは、初期値を日として入力する)
        If TypeName(sender) = "Ctl_GcColorDate" Then
            ' When the date box holds a value, the two characters at offset 4 are selected so
            ' typing replaces them; an empty box gets no selection.
            With CType(sender, Ctl_GcColorDate)
                If IsNothing(.Value) = False Then
                    .SelectionStart = 4
                    .SelectionLength = 2
                End If
            End With
        End If

    End Sub

    ''' <summary>
    ''' Stores the chosen output class in g_nOutKbn, which Read_C33_KOUSIN also sets and SiwakeProc
    ''' reads, and swaps the summary text.
    ''' </summary>
    Private Sub radOutKbn_Click(sender As Object, e As EventArgs) Handles radOutKbn_Sumi.Click, radOutKbn_Mi.Click
        Select Case CType(sender, Control).Name
            Case "radOutKbn_Sumi"
                g_nOutKbn = genmOutKbn.Sumi
            Case Else
                g_nOutKbn = genmOutKbn.Mi
        End Select
        If g_nOutKbn = genmOutKbn.Sumi Then
            lblGaiyou.Text = C_GAIYOU_TENKIZUMI_KURO

        Else
            ' For untransferred data the text depends on whether red/black transfer is enabled in
            ' the shared settings.
            If FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                lblGaiyou.Text = C_GAIYOU_MITENKI_AKA
            Else
                lblGaiyou.Text = C_GAIYOU_MITENKI_KURO
            End If
        End If
    End Sub
    ''' <summary>
    ''' With the slip-date basis the period needs both ends; with the closing-date basis only the
    ''' start box is shown, and SubMakeSiwakeTxt copies it into the end box before checking.
    ''' </summary>
    Private Sub radSyutuKjn_Click(sender As Object, e As EventArgs) Handles radSyutuKjn_Den.Click, radSyutuKjn_Sime.Click
        Select Case CType(sender, Control).Name
            Case "radSyutuKjn_Den"
                g_nSyutuKjn = genmSyutuKjn.Den
            Case Else
                g_nSyutuKjn = genmSyutuKjn.Sime
        End Select
        If g_nSyutuKjn = genmSyutuKjn.Den Then
            Label10.Visible = True     ' ～
            txtDenYmd_To.Visible = True
        Else
            Label10.Visible = False
            txtDenYmd_To.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Copies each compound check box into its shared flag; the flags are also set by
    ''' Read_C33_KOUSIN and by the transfer-type handlers when they clear a box.
    ''' </summary>
    Private Sub chkUriFukugou_CheckedChanged(sender As Object, e As EventArgs) Handles chkUriFukugou.CheckedChanged, chkNykFukugou.CheckedChanged, chkSirFukugou.CheckedChanged, chkShaFukugou.CheckedChanged
        Select Case CType(sender, Control).Name
            Case "chkUriFukugou"
                g_bUriFukugou = chkUriFukugou.Checked
            Case "chkNykFukugou"
                ReceiptCompound = chkNykFukugou.Checked
            Case "chkSirFukugou"
                PurchaseCompound = chkSirFukugou.Checked
            Case "chkShaFukugou"
                PaymentCompound = chkShaFukugou.Checked
        End Select
    End Sub
    ''' <summary>
    ''' Maps the clicked sales radio button to g_nUriTenkiKbn; any name not listed falls to None.
    ''' </summary>
    Private Sub radUriTenkiKbn_Click(sender As Object, e As EventArgs) Handles radUriTenkiKbn_Denpyo.Click, radUriTenkiKbn_DayGrp.Click, radUriTenkiKbn_ToriskGrp.Click, radUriTenkiKbn_Gokei.Click, radUriTenkiKbn_None.Click
        Select Case CType(sender, Control).Name
            Case "radUriTenkiKbn_Denpyo"
                g_nUriTenkiKbn = genmTenkiKbn.Denpyo
            Case "radUriTenkiKbn_DayGrp"
                g_nUriTenkiKbn = genmTenkiKbn.DayGrp
            Case "radUriTenkiKbn_ToriskGrp"
                g_nUriTenkiKbn = genmTenkiKbn.ToriskGrp
            Case "radUriTenkiKbn_Gokei"
                g_nUriTenkiKbn = genmTenkiKbn.Gokei
            Case Else
                g_nUriTenkiKbn = genmTenkiKbn.None
        End Select
        ' The summary settings button works only for slip-by-slip transfer.
        btnUriTekiyou.Enabled = (g_nUriTenkiKbn = genmTenkiKbn.Denpyo)
        With chkUriFukugou
            If g_nUriTenkiKbn = genmTenkiKbn.None Then
                ' Clearing the box raises CheckedChanged, so the shared compound flag is cleared
                ' too before the box is hidden.
                .Checked = False
                .Visible = False
            Else
                .Visible = True
            End If
        End With
    End Sub
    ''' <summary>
    ''' Same mapping and dependent controls as the sales handler, for receipts.
    ''' </summary>
    Private Sub radNykTenkiKbn_Click(sender As Object, e As EventArgs) Handles radNykTenkiKbn_Denpyo.Click, radNykTenkiKbn_DayGrp.Click, radNykTenkiKbn_ToriskGrp.Click, radNykTenkiKbn_Gokei.Click, radNykTenkiKbn_None.Click
        Select Case CType(sender, Control).Name
            Case "radNykTenkiKbn_Denpyo"
                g_nNykTenkiKbn = genmTenkiKbn.Denpyo
            Case "radNykTenkiKbn_DayGrp"
                g_nNykTenkiKbn = genmTenkiKbn.DayGrp
            Case "radNykTenkiKbn_ToriskGrp"
                g_nNykTenkiKbn = genmTenkiKbn.ToriskGrp
            Case "radNykTenkiKbn_Gokei"
                g_nNykTenkiKbn = genmTenkiKbn.Gokei
            Case Else
                g_nNykTenkiKbn = genmTenkiKbn.None
        End Select
        btnNykTekiyou.Enabled = (g_nNykTenkiKbn = genmTenkiKbn.Denpyo)
        With chkNykFukugou
            If g_nNykTenkiKbn = genmTenkiKbn.None Then
                .Checked = False
                .Visible = False
            Else
                .Visible = True
            End If
        End With
    End Sub
    ''' <summary>
    ''' Same mapping and dependent controls as the sales handler, for purchases.
    ''' </summary>
    Private Sub radSirTenkiKbn_Click(sender As Object, e As EventArgs) Handles radSirTenkiKbn_Denpyo.Click, radSirTenkiKbn_DayGrp.Click, radSirTenkiKbn_ToriskGrp.Click, radSirTenkiKbn_Gokei.Click, radSirTenkiKbn_None.Click
        Select Case CType(sender, Control).Name
            Case "radSirTenkiKbn_Denpyo"
                g_nSirTenkiKbn = genmTenkiKbn.Denpyo
            Case "radSirTenkiKbn_DayGrp"
                g_nSirTenkiKbn = genmTenkiKbn.DayGrp
            Case "radSirTenkiKbn_ToriskGrp"
                g_nSirTenkiKbn = genmTenkiKbn.ToriskGrp
            Case "radSirTenkiKbn_Gokei"
                g_nSirTenkiKbn = genmTenkiKbn.Gokei
            Case Else
                g_nSirTenkiKbn = genmTenkiKbn.None
        End Select
        btnSirTekiyou.Enabled = (g_nSirTenkiKbn = genmTenkiKbn.Denpyo)
        With chkSirFukugou
            If g_nSirTenkiKbn = genmTenkiKbn.None Then
                .Checked = False
                .Visible = False
            Else
                .Visible = True
            End If
        End With
    End Sub
    ''' <summary>
    ''' Same mapping and dependent controls as the sales handler, for payments.
    ''' </summary>
    Private Sub radShaTenkiKbn_Click(sender As Object, e As EventArgs) Handles radShaTenkiKbn_Denpyo.Click, radShaTenkiKbn_DayGrp.Click, radShaTenkiKbn_ToriskGrp.Click, radShaTenkiKbn_Gokei.Click, radShaTenkiKbn_None.Click
        Select Case CType(sender, Control).Name
            Case "radShaTenkiKbn_Denpyo"
                g_nShaTenkiKbn = genmTenkiKbn.Denpyo
            Case "radShaTenkiKbn_DayGrp"
                g_nShaTenkiKbn = genmTenkiKbn.DayGrp
            Case "radShaTenkiKbn_ToriskGrp"
                g_nShaTenkiKbn = genmTenkiKbn.ToriskGrp
            Case "radShaTenkiKbn_Gokei"
                g_nShaTenkiKbn = genmTenkiKbn.Gokei
            Case Else
                g_nShaTenkiKbn = genmTenkiKbn.None
        End Select
        btnShaTekiyou.Enabled = (g_nShaTenkiKbn = genmTenkiKbn.Denpyo)
        With chkShaFukugou
            If g_nShaTenkiKbn = genmTenkiKbn.None Then
                .Checked = False
                .Visible = False
            Else
                .Visible = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Opens the summary settings dialog for one slip category; SlipBannerName and
    ''' CurrentDescription carry the category and current choice into the dialog and the result back
    ''' out.
    ''' </summary>
    Private Sub btnTekiyou_Click(sender As Object, e As EventArgs) Handles btnUriTekiyou.Click, btnNykTekiyou.Click, btnSirTekiyou.Click, btnShaTekiyou.Click
        Dim strErrMsg As String
        Dim oFrmSetTekiyou As TekiyouSettingsForm = Nothing

        strErrMsg = ""
        Try
            Select Case CType(sender, Control).Name
                Case "btnUriTekiyou"
                    ' Each case loads the caption and that category's current summary kind into
                    ' the shared variables before the dialog is built.
                    SlipBannerName = "売上"
                    CurrentDescription = g_nUriTekiyou
                Case "btnNykTekiyou"
                    SlipBannerName = "入金"
                    CurrentDescription = DepositDescriptionMode
                Case "btnSirTekiyou"
                    SlipBannerName = "仕入"
                    CurrentDescription = DescriptionKindSetting
                Case "btnShaTekiyou"
                    SlipBannerName = "支払"
                    CurrentDescription = PaymentSummaryKind
                Case Else
                    ' Any other sender returns before a dialog is created, so Finally has nothing
                    ' to dispose.
                    Exit Sub
            End Select

            oFrmSetTekiyou = New TekiyouSettingsForm
            oFrmSetTekiyou.ShowDialog(Me)
            ' Only OK copies CurrentDescription back into the category setting; cancelling keeps
            ' the previous value.
            If oFrmSetTekiyou.DialogResult = Windows.Forms.DialogResult.OK Then
                Select Case CType(sender, Control).Name
                    Case "btnUriTekiyou"
                        g_nUriTekiyou = CurrentDescription
                    Case "btnNykTekiyou"
                        DepositDescriptionMode = CurrentDescription
                    Case "btnSirTekiyou"
                        DescriptionKindSetting = CurrentDescription
                    Case "btnShaTekiyou"
                        PaymentSummaryKind = CurrentDescription
                End Select
            End If

            ' After disposing, the variable is set to Nothing so Finally does not dispose it a
            ' second time.
            oFrmSetTekiyou.Dispose()
            oFrmSetTekiyou = Nothing

            ' Focus moves to the next tab stop after the clicked button.
            SelectNextControl(CType(sender, Control), True, True, True, True)

        Catch ex As Exception
            'エラー処理を記述 
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                        st.GetMethod().ReflectedType.ToString & ControlChars.CrLf & st.GetMethod().Name

        Finally
            If oFrmSetTekiyou IsNot Nothing Then
                Try
                    oFrmSetTekiyou.Dispose()
                    oFrmSetTekiyou = Nothing
                Catch ex As Exception
                End Try
            End If

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Routes report component errors to Com02_JudgeVBReportError; since Handles is bound to the
    ''' field, the handler follows the new instance that ReportOut assigns.
    ''' </summary>
    Private Sub XlsReport1_Error(sender As Object, e As ReportErrorEventArgs) Handles XlsxReport1.Error
        Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub
#End Region

#Region "ファンクションキー押下処理"
    ' ******************************************************************************
    '   概要  : F5押下時処理
    '   算出精度:         型       精度            丸め
    '   引数  : なし
    '   戻り値: なし
    ' ******************************************************************************
    Protected Overrides Sub SubF5Syori()
        ' F5 runs journal creation; SubChangeMode makes it usable only in BeforeSiwake mode.
        SubMakeSiwakeTxt()
    End Sub

    ' ******************************************************************************
    '   概要  : F6押下時処理
    '   算出精度:         型       精度            丸め
    '   引数  : なし
    '   戻り値: なし
    ' ******************************************************************************
    Protected Overrides Sub SubF6Syori()

    End Sub

    ' ******************************************************************************
    '   概要  : F7押下時処理
    '   算出精度:         型       精度            丸め
    '   引数  : なし
    '   戻り値: なし
    ' ******************************************************************************
    Protected Overrides Sub SubF7Syori()

    End Sub

    ' ******************************************************************************
    '   概要  : F8押下時処理
    '   算出精度:         型       精度            丸め
    '   引数  : なし
    '   戻り値: なし
    ' ******************************************************************************
    Protected Overrides Sub SubF8Syori()

    End Sub

    ' ******************************************************************************
    '   概要  : F9押下時処理
    '   算出精度:         型       精度            丸め
    '   引数  : なし
    '   戻り値: なし
    ' ******************************************************************************
    Protected Overrides Sub SubF9Syori()
    End Sub

    ' ******************************************************************************
    '   概要  : F10押下時処理
    '   算出精度:         型       精度            丸め
    '   引数  : なし
    '   戻り値: なし
    ' ******************************************************************************
    Protected Overrides Sub SubF10Syori()
        ' F10 shows the creation history dialog; it is usable both before and after journal
        ' creation.
        Dim strErrMsg As String
        Dim oFrmRireki As JournalHistoryForm = Nothing

        strErrMsg = ""
        Try
            ' log
            FK01.FK01_WriteOpeLog("履歴", "仕訳作成履歴の表示")

            oFrmRireki = New JournalHistoryForm
            oFrmRireki.ShowDialog(Me)
            ' The dialog is disposed and cleared on success so Finally does not dispose it again;
            ' if ShowDialog throws, Finally disposes it.
            oFrmRireki.Dispose()
            oFrmRireki = Nothing

        Catch ex As Exception
            'エラー処理を記述 
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                        st.GetMethod().ReflectedType.ToString & ControlChars.CrLf & st.GetMethod().Name

        Finally
            If oFrmRireki IsNot Nothing Then
                Try
                    oFrmRireki.Dispose()
                    oFrmRireki = Nothing
                Catch ex As Exception
                End Try
            End If

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ' ******************************************************************************
    '   概要  : F11押下時処理
    '   算出精度:         型       精度            丸め
    '   引数  : なし
    '   戻り値: なし
    ' ******************************************************************************
    Protected Overrides Sub SubF11Syori()
        ' F11 outputs the checking list; SubChangeMode enables it only in AfterSiwake mode, after
        ' g_SiwakeByKessan has been filled.
        SubMakeSiwakeXls()
    End Sub
#End Region
#Region "画面功制御"

    ''' <summary>
    ''' 子コントロールのEnable←通常の Control.Enable を子孫階層まで再帰的に全部見て操作する。
    ''' </summary>
    ''' <param name="PI_Container"></param>
    ''' <param name="PI_ChildEnabled"></param>
    ''' <remarks></remarks>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, ByVal PI_ChildEnabled As Boolean)
        ' Walks the container's controls and sets Enabled on known input controls and buttons,
        ' descending into Panel and GroupBox children.
        Dim oChildCtrl As Control

        For Each oChildCtrl In PI_Container.Controls
            ' Types are matched by their exact type name, so derived classes and other containers
            ' are skipped without being changed.
            Select Case TypeName(oChildCtrl)
                Case "Ctl_GcColorText",
                    "Ctl_GcColorNum",
                    "Ctl_GcColorDate",
                    "Ctl_GcColorCombo",
                    "Ctl_GcCdBox",
                    "Ctl_ColorCheck",
                    "Ctl_ColorRadio",
                    "Button"
                    oChildCtrl.Enabled = PI_ChildEnabled
                Case "Panel",
                    "GroupBox"
                    ' Only nested panels and group boxes with children are walked; the container
                    ' itself keeps its own Enabled value.
                    If oChildCtrl.HasChildren Then
                        ' 再帰的呼出し
                        SetChildCtrlEnabled(oChildCtrl, PI_ChildEnabled)
                    End If

                Case Else
                    ' 未知のオブジェクトの時は何もしない
            End Select
        Next
    End Sub
    ''' <summary>
    ''' 項目説明の文字設定する
    ''' </summary>
    ''' <param name="PI_CtrlName"></param>
    ''' <remarks></remarks>
    Private Sub ShowSetumei(ByVal PI_CtrlName As String)

        ' Cleared first so any control not listed below, including F6 to F9, leaves the help line
        ' empty.
        lblSetumei.Text = ""

        Select Case PI_CtrlName
            Case radOutKbn_Mi.Name, radOutKbn_Sumi.Name
                lblSetumei.Text = "【出力区分】仕訳出力の対象を選択します"
            Case radSyutuKjn_Sime.Name
                lblSetumei.Text = "【出力基準】出力期間の対象となる日付を請求/支払締日とします"
            Case radSyutuKjn_Den.Name
                lblSetumei.Text = "【出力基準】出力期間の対象となる日付を伝票日付とします"
            Case txtDenYmd_Fr.Name, txtDenYmd_To.Name
                lblSetumei.Text = "【出力期間】仕訳出力の対象とする日付の範囲を指定します"
            Case radUriTenkiKbn_Denpyo.Name, radUriTenkiKbn_DayGrp.Name, radUriTenkiKbn_ToriskGrp.Name, radUriTenkiKbn_Gokei.Name _
                , radNykTenkiKbn_Denpyo.Name, radNykTenkiKbn_DayGrp.Name, radNykTenkiKbn_ToriskGrp.Name, radNykTenkiKbn_Gokei.Name _
                , radSirTenkiKbn_Denpyo.Name, radSirTenkiKbn_DayGrp.Name, radSirTenkiKbn_ToriskGrp.Name, radSirTenkiKbn_Gokei.Name _
                , radShaTenkiKbn_Denpyo.Name, radShaTenkiKbn_DayGrp.Name, radShaTenkiKbn_ToriskGrp.Name, radShaTenkiKbn_Gokei.Name
                lblSetumei.Text = "【転記種類】伝票分類ごとに勘定奉行への転記方法を指定します"
            Case chkUriFukugou.Name, chkNykFukugou.Name, chkSirFukugou.Name, chkShaFukugou.Name
                lblSetumei.Text = "【複合仕訳】チェックONにすると、その伝票分類の仕訳は借方/貸方科目単位で集約して出力されます"
            Case btnUriTekiyou.Name, btnNykTekiyou.Name, btnSirTekiyou.Name, btnShaTekiyou.Name
                lblSetumei.Text = "【摘要設定】仕訳データの摘要への出力内容を選択するための子画面が表示されます"
            Case btnF5.Name
                lblSetumei.Text = "【実行】仕訳用テキストデータの作成を行います"
            Case btnF6.Name
            Case btnF7.Name
            Case btnF8.Name
            Case btnF9.Name
            Case btnF10.Name
                lblSetumei.Text = "【履歴】仕訳作成履歴画面が表示されます"
            Case btnF11.Name
                lblSetumei.Text = "【印刷】作成した仕訳用テキストデータの内容を確認できるリストを作成します"
            Case btnF12.Name
                lblSetumei.Text = "【終了】この画面を終了します"
        End Select

    End Sub


    ' ******************************************************************************
    '   概要  : コントロールにプロパティを設定する
    '   算出精度:         型       精度            丸め
    '   引数  : なし
    '   戻り値: なし
    ' ******************************************************************************
    Private Sub SetNrmCtlProperty()

        ' Limits both date boxes to the same range, so the text comparison in ErrCheck_Joken
        ' always compares values from the same span.
        With txtDenYmd_Fr
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        With txtDenYmd_To
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

    End Sub

    ' ******************************************************************************
    '   概要  : ボタン、コントロールへのショートカット一括登録 9
    '   算出精度:         型       精度            丸め
    '   引数  : なし
    '   戻り値: なし
    ' ******************************************************************************
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        ' Returns -255 unless CtlDef.SetShortcuts completes; Load aborts on any other value.
        Dim intReturn As Integer
        Dim alActivSetCtls As New List(Of String)

        ' 初期設定
        intReturn = -255

        Try
            ' -- 初期設定
            PO_ErrMsg = ""

            ' -- 処理を追加する場合
            alActivSetCtls.Clear()

            ' The list of extra controls is empty, so only the defaults that CtlDef.SetShortcuts
            ' applies to this form are registered.
            CtlDef.SetShortcuts(Me, Me.GcShortcut1, alActivSetCtls.ToArray, True)

            intReturn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            'エラー処理を記述 
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                        st.GetMethod().ReflectedType.ToString & ControlChars.CrLf & st.GetMethod().Name
        End Try

        Return intReturn
    End Function

    ' ******************************************************************************
    '   概要  : 画面モード設定
    '   算出精度:         型       精度            丸め
    '   引数  : PI_Mode                    : (I)　モード
    '   戻り値: なし
    ' ******************************************************************************
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' Switches the screen between its three states and records the mode in m_Mode, which
        ' FormClosing reads.
        Dim strErrMsg As String

        ' 初期設定
        strErrMsg = ""
        Try
            Select Case PI_Mode
                Case MyMode.InitErr
                    With grpJoken
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpTenkiKbn
                        .Enabled = False
                        .Visible = False
                    End With

                    ' InitErr hides both groups and disables F5 to F11.
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                Case MyMode.BeforeSiwake
                    With grpJoken
                        .Enabled = True
                        .Visible = True
                    End With
                    ' BeforeSiwake enables every input inside the panels so conditions can be
                    ' changed and F5 run, with F10 available.
                    SetChildCtrlEnabled(CType(pnlJoken, Control), True)
                    With grpTenkiKbn
                        .Enabled = True
                        .Visible = True
                    End With
                    SetChildCtrlEnabled(CType(pnlTenkiKbn, Control), True)
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                Case MyMode.AfterSiwake
                    With grpJoken
                        .Enabled = True
                        .Visible = True
                    End With
                    ' AfterSiwake keeps the groups visible but disables every input inside them,
                    ' so the shown conditions stay those that produced g_SiwakeByKessan, and turns
                    ' off F5.
                    SetChildCtrlEnabled(CType(pnlJoken, Control), False)
                    With grpTenkiKbn
                        .Enabled = True
                        .Visible = True
                    End With
                    SetChildCtrlEnabled(CType(pnlTenkiKbn, Control), False)
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    ' F11 is enabled only here, once there is journal data to print.
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                Case Else
                    strErrMsg = "入力パラメータが不正です。" & ControlChars.CrLf &
                                "PI_Mode = " & PI_Mode & "  " &
                                "SubChangeModeプロシージャ"
            End Select

            ' m_Mode is stored after the Select, even when the Else branch reported an unknown
            ' mode.
            m_Mode = PI_Mode

        Catch ex As Exception
            'エラー処理を記述 
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                        st.GetMethod().ReflectedType.ToString & ControlChars.CrLf & st.GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' データの読込
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Read_C33_KOUSIN(ByRef PO_ErrMsg As String) As Integer
        ' Reads the newest saved condition row for the company and loads it into the controls and
        ' shared settings; returns Ok, 15 when no row exists (defaults applied), or -255 with
        ' PO_ErrMsg on failure.
        Dim intReturn As Integer
        Dim strSQL As String
        Dim enCom01Err As Com01Def.Com01Err
        Dim dsData As DataSet = Nothing
        Dim rowData As DataRow

        ' 初期設定
        intReturn = -255
        Try
            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "SELECT TOP 1 "
            strSQL = strSQL & " SKR.* "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " C33_KOUSIN AS SKR "
            strSQL = strSQL & "WHERE "
            ' Single quotes in the company code are doubled so the value stays inside the SQL
            ' literal.
            strSQL = strSQL & " SKR.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            strSQL = strSQL & "ORDER BY "
            ' TOP 1 with a descending UPDATE_YMD picks the most recently updated row only.
            strSQL = strSQL & " SKR.UPDATE_YMD DESC "
            dsData = New DataSet
            enCom01Err = FK01.gcnnMain.ExecuteAdapter(strSQL, dsData, "")

            Select Case enCom01Err
                Case Com01Def.Com01Err.Ok
                    ' The Ok case takes the first row of the first table; the no-row case is
                    ' handled separately under Inv.
                    rowData = dsData.Tables(0).Rows(0)

                    g_nOutKbn = CType(rowData("OUTKBN"), genmOutKbn)
                    ' When red/black transfer is enabled the saved class is overridden, so the
                    ' screen always opens on untransferred data.
                    If FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                        g_nOutKbn = genmOutKbn.Mi
                    End If
                    If g_nOutKbn = genmOutKbn.Sumi Then
                        radOutKbn_Sumi.Checked = True
                    Else
                        radOutKbn_Mi.Checked = True '現状、常に未転記から・・・
                    End If
                    txtDenYmd_Fr.Text = Com06.Com06_99toDD(CStr(rowData("KIKAN_FROM")).Trim)
                    ' Only the start date goes through Com06_99toDD; the end date is used as
                    ' stored, trimmed.
                    txtDenYmd_To.Text = CStr(rowData("KIKAN_TO")).Trim

                    ' Each transfer type is cast from its column and the matching radio button is
                    ' checked; any unlisted value checks "no output", but the shared variable
                    ' keeps the cast value.
                    g_nUriTenkiKbn = CType(rowData("TENKIKBN_URI"), genmTenkiKbn)
                    Select Case g_nUriTenkiKbn
                        Case genmTenkiKbn.Denpyo : radUriTenkiKbn_Denpyo.Checked = True
                        Case genmTenkiKbn.DayGrp : radUriTenkiKbn_DayGrp.Checked = True
                        Case genmTenkiKbn.ToriskGrp : radUriTenkiKbn_ToriskGrp.Checked = True
                        Case genmTenkiKbn.Gokei : radUriTenkiKbn_Gokei.Checked = True
                        Case Else : radUriTenkiKbn_None.Checked = True
                    End Select
                    g_nNykTenkiKbn = CType(rowData("TENKIKBN_NYK"), genmTenkiKbn)
                    Select Case g_nNykTenkiKbn
                        Case genmTenkiKbn.Denpyo : radNykTenkiKbn_Denpyo.Checked = True
                        Case genmTenkiKbn.DayGrp : radNykTenkiKbn_DayGrp.Checked = True
                        Case genmTenkiKbn.ToriskGrp : radNykTenkiKbn_ToriskGrp.Checked = True
                        Case genmTenkiKbn.Gokei : radNykTenkiKbn_Gokei.Checked = True
                        Case Else : radNykTenkiKbn_None.Checked = True
                    End Select
                    ' 20190509複合Y/N
                    g_nSirTenkiKbn = CType(rowData("TENKIKBN_SIR"), genmTenkiKbn)
                    Select Case g_nSirTenkiKbn
                        Case genmTenkiKbn.Denpyo : radSirTenkiKbn_Denpyo.Checked = True
                        Case genmTenkiKbn.DayGrp : radSirTenkiKbn_DayGrp.Checked = True
                        Case genmTenkiKbn.ToriskGrp : radSirTenkiKbn_ToriskGrp.Checked = True
                        Case genmTenkiKbn.Gokei : radSirTenkiKbn_Gokei.Checked = True
                        Case Else : radSirTenkiKbn_None.Checked = True
                    End Select
                    g_nShaTenkiKbn = CType(rowData("TENKIKBN_SHA"), genmTenkiKbn)
                    Select Case g_nShaTenkiKbn
                        Case genmTenkiKbn.Denpyo : radShaTenkiKbn_Denpyo.Checked = True
                        Case genmTenkiKbn.DayGrp : radShaTenkiKbn_DayGrp.Checked = True
                        Case genmTenkiKbn.ToriskGrp : radShaTenkiKbn_ToriskGrp.Checked = True
                        Case genmTenkiKbn.Gokei : radShaTenkiKbn_Gokei.Checked = True
                        Case Else : radShaTenkiKbn_None.Checked = True
                    End Select

                    ' The compound flags are converted with CBool from their columns and copied to
                    ' the check boxes; setting Checked raises CheckedChanged, which writes the
                    ' same value back.
                    g_bUriFukugou = CBool(rowData("FUKUGOU_URI"))
                    chkUriFukugou.Checked = g_bUriFukugou
                    ReceiptCompound = CBool(rowData("FUKUGOU_NYK"))
                    chkNykFukugou.Checked = ReceiptCompound
                    PurchaseCompound = CBool(rowData("FUKUGOU_SIR"))
                    chkSirFukugou.Checked = PurchaseCompound
                    PaymentCompound = CBool(rowData("FUKUGOU_SHA"))
                    chkShaFukugou.Checked = PaymentCompound

                    ' The summary kinds have no controls of their own; btnTekiyou_Click reads and
                    ' changes them later.
                    g_nUriTekiyou = CType(rowData("TEKIYOU_URI"), genmTekiyou)
                    DepositDescriptionMode = CType(rowData("TEKIYOU_NYK"), genmTekiyou)
                    DescriptionKindSetting = CType(rowData("TEKIYOU_SIR"), genmTekiyou)
                    PaymentSummaryKind = CType(rowData("TEKIYOU_SHA"), genmTekiyou)

                    intReturn = Com01Def.Com01Err.Ok

                ' No saved row: untransferred data, empty period, slip-by-slip transfer for all
                ' four categories, no compound journals and the customer code as summary.
                Case Com01Def.Com01Err.Inv
                    ' 9999 : レコードが存在しません
                    g_nOutKbn = genmOutKbn.Mi
                    radOutKbn_Mi.Checked = True
                    txtDenYmd_Fr.Text = ""
                    txtDenYmd_To.Text = ""

                    g_nUriTenkiKbn = genmTenkiKbn.Denpyo
                    radUriTenkiKbn_Denpyo.Checked = True
                    g_nNykTenkiKbn = genmTenkiKbn.Denpyo
                    radNykTenkiKbn_Denpyo.Checked = True
                    g_nSirTenkiKbn = genmTenkiKbn.Denpyo
                    radSirTenkiKbn_Denpyo.Checked = True
                    g_nShaTenkiKbn = genmTenkiKbn.Denpyo
                    radShaTenkiKbn_Denpyo.Checked = True

                    g_bUriFukugou = False
                    chkUriFukugou.Checked = g_bUriFukugou
                    ReceiptCompound = False
                    chkNykFukugou.Checked = ReceiptCompound
                    PurchaseCompound = False
                    chkSirFukugou.Checked = PurchaseCompound
                    PaymentCompound = False
                    chkShaFukugou.Checked = PaymentCompound

                    g_nUriTekiyou = genmTekiyou.ToriskCd
                    DepositDescriptionMode = genmTekiyou.ToriskCd
                    DescriptionKindSetting = genmTekiyou.ToriskCd
                    PaymentSummaryKind = genmTekiyou.ToriskCd

                    ' A positive code other than Ok marks the default path; Load treats it as
                    ' success because it aborts only on negative values.
                    intReturn = 15

                Case Else
                    ' Any other result leaves intReturn at -255 and returns this message for Load
                    ' to show.
                    PO_ErrMsg = "仕訳作成更新履歴の読み込みに失敗しました。"
            End Select
        Catch ex As Exception
            'エラー処理を記述 
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                        st.GetMethod().ReflectedType.ToString & ControlChars.CrLf & st.GetMethod().Name
        Finally
            Try
                If dsData IsNot Nothing Then
                    dsData.Dispose()
                    dsData = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return intReturn

    End Function

#End Region

    ''' <summary>
    ''' Runs F5: validates the conditions, asks for the output file, logs the conditions, calls
    ''' SiwakeProc with the server time, reports how many files were made and switches to
    ''' AfterSiwake; errors and focus are handled in Finally.
    ''' </summary>
    Private Sub SubMakeSiwakeTxt()
        Dim strErrMsg As String
        Dim ctl As Control = Nothing

        strErrMsg = ""
        Try
            ' 処理中の盤面を作る
            Me.Enabled = False

            ' 伝票日付 移送条件が「締切日」の場合は締切日(開始)を表示する
            If g_nSyutuKjn = genmSyutuKjn.Sime Then
                ' With the closing-date basis the hidden end box takes the start value, so
                ' ErrCheck_Joken sees a filled, valid range.
                txtDenYmd_To.Text = txtDenYmd_Fr.Text
            End If

            ' A failed check exits here; Finally then focuses the control ErrCheck_Joken returned
            ' in ctl and shows its message if any.
            If ErrCheck_Joken(ctl, strErrMsg) <> Com01Def.Com01Err.Ok Then
                Exit Sub
            End If

            ' Fills the shared g_sSiwakeTxt_FullPath; a cancelled dialog returns 50 and exits with
            ' no message.
            If InputFileName(g_sSiwakeTxt_FullPath) <> Com01Def.Com01Err.Ok Then
                Exit Sub
            End If

            ' The period handed to SiwakeProc: the end date stays empty unless the slip-date basis
            ' is chosen.
            VoucherDateFrom = txtDenYmd_Fr.Text
            If g_nSyutuKjn = genmSyutuKjn.Den Then
                VoucherDateTo = txtDenYmd_To.Text
            Else
                VoucherDateTo = ""
            End If

            ' Builds a readable summary of the conditions for the operation log; purchase and
            ' payment use the supplier wording for the per-partner setting.
            Dim sLogStr As String = ""
            sLogStr = sLogStr & "出力区分: "
            Select Case g_nOutKbn
                Case genmOutKbn.Mi : sLogStr = sLogStr & "未転記分"
                Case genmOutKbn.Sumi : sLogStr = sLogStr & "転記済分"
            End Select
            sLogStr = sLogStr & ", 出力期間: "
            sLogStr = sLogStr & VoucherDateFrom & " ～ " & VoucherDateTo
            sLogStr = sLogStr & ", 売上: "
            Select Case g_nUriTenkiKbn
                Case genmTenkiKbn.Denpyo : sLogStr = sLogStr & "伝票転記"
                Case genmTenkiKbn.DayGrp : sLogStr = sLogStr & "日別転記"
                Case genmTenkiKbn.ToriskGrp : sLogStr = sLogStr & "得意先別転記"
                Case genmTenkiKbn.Gokei : sLogStr = sLogStr & "合計転記"
                Case genmTenkiKbn.None : sLogStr = sLogStr & "出力なし"
            End Select
            sLogStr = sLogStr & ", 入金: "
            Select Case g_nNykTenkiKbn
                Case genmTenkiKbn.Denpyo : sLogStr = sLogStr & "伝票転記"
                Case genmTenkiKbn.DayGrp : sLogStr = sLogStr & "日別転記"
                Case genmTenkiKbn.ToriskGrp : sLogStr = sLogStr & "得意先別転記"
                Case genmTenkiKbn.Gokei : sLogStr = sLogStr & "合計転記"
                Case genmTenkiKbn.None : sLogStr = sLogStr & "出力なし"
            End Select
            sLogStr = sLogStr & ", 仕入: "
            Select Case g_nSirTenkiKbn
                Case genmTenkiKbn.Denpyo : sLogStr = sLogStr & "伝票転記"
                Case genmTenkiKbn.DayGrp : sLogStr = sLogStr & "日別転記"
                Case genmTenkiKbn.ToriskGrp : sLogStr = sLogStr & "仕入先別転記"
                Case genmTenkiKbn.Gokei : sLogStr = sLogStr & "合計転記"
                Case genmTenkiKbn.None : sLogStr = sLogStr & "出力なし"
            End Select
            sLogStr = sLogStr & ", 支払: "
            Select Case g_nShaTenkiKbn
                Case genmTenkiKbn.Denpyo : sLogStr = sLogStr & "伝票転記"
                Case genmTenkiKbn.DayGrp : sLogStr = sLogStr & "日別転記"
                Case genmTenkiKbn.ToriskGrp : sLogStr = sLogStr & "仕入先別転記"
                Case genmTenkiKbn.Gokei : sLogStr = sLogStr & "合計転記"
                Case genmTenkiKbn.None : sLogStr = sLogStr & "出力なし"
            End Select
            Console.WriteLine(sLogStr)
            FK01.FK01_WriteOpeLog("実行", sLogStr)

            '----------------------------------------
            ' Make Siwake Proc
            '----------------------------------------
            m_sSyoriTime = FK01.gcnnMain.GetSvrTime(False)
            ' SiwakeProc builds the journal text and fills g_SiwakeByKessan; on failure it exits
            ' here and Finally shows strErrMsg.
            If SiwakeProc(Me, m_sSyoriTime, strErrMsg) <> Com01Def.Com01Err.Ok Then
                Exit Sub
            End If
            ' 本画面を前面に表示します
            Call FK01.FK01_FncToTopGamen(Me.Handle, "")


            ' Index 0 of g_SiwakeByKessan is unused, so Length - 1 is the number of files written;
            ' for example Length 3 means two groups with different fiscal periods and reports two
            ' files.
            If g_SiwakeByKessan.Length > 2 Then
                MessageBox.Show("仕訳作成処理を完了しました。" _
                                & ControlChars.NewLine & "（決算期が異なる仕訳が混在したため、ファイルを分けて" _
                                & ControlChars.NewLine & "　作成しました。" _
                                & ControlChars.NewLine & "　作成したファイルの総数は " & CStr(g_SiwakeByKessan.Length - 1) & " です。）" _
                                & ControlChars.NewLine _
                                & ControlChars.NewLine & "仕訳作成リストの出力を行う場合は[印刷]ボタンを押下して下さい。", _
                                 C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("仕訳作成処理を完了しました。" _
                                & ControlChars.NewLine _
                                & ControlChars.NewLine & "仕訳作成リストの出力を行う場合は[印刷]ボタンを押下して下さい。", _
                                 C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ' AfterSiwake locks the conditions, disables F5 and enables F11, so journals can be
            ' created only once per opening of the screen.
            SubChangeMode(MyMode.AfterSiwake)

            ' Success sends focus to the print button, F11.
            ctl = btnF11

        Catch ex As Exception
            'エラー処理を記述 
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                        st.GetMethod().ReflectedType.ToString & ControlChars.CrLf & st.GetMethod().Name

        Finally
            ' Re-enabled in every path, which also restores the cursor through EnabledChanged.
            Me.Enabled = True
            Try
                ' Focus goes to the control named by the failed check or to F11 after success;
                ' otherwise to the next control after the condition panel, and any focus error is
                ' ignored.
                If ctl IsNot Nothing AndAlso ctl.Enabled Then
                    ctl.Focus()
                Else
                    SelectNextControl(pnlJoken, True, True, True, True)
                    ActiveControl.Focus()
                End If
                ctl = Nothing
            Catch ex As Exception
            End Try
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' 条件のエラーチェック
    ''' </summary>
    ''' <param name="PO_FocusCtl"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ErrCheck_Joken(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer
        ' Checks the period and transfer types; returns Ok, or -255 with the control to focus and
        ' a message, where an empty message means the user declined to continue past a limit
        ' warning.
        Dim intReturn As Integer
        Dim dialR As DialogResult

        intReturn = -255
        Try
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            ' Both ends must hold a date value; the first empty box is the one focused.
            If txtDenYmd_Fr.Value Is Nothing Then
                PO_FocusCtl = txtDenYmd_Fr
                PO_ErrMsg = "出力期間を入力して下さい。"
                Exit Try
            ElseIf txtDenYmd_To.Value Is Nothing Then
                PO_FocusCtl = txtDenYmd_To
                PO_ErrMsg = "出力期間を入力して下さい。"
                Exit Try
            End If
            ' Compares the text of the two boxes, so the order holds only because both show dates
            ' in the same fixed-width year-first form.
            If txtDenYmd_Fr.Text > txtDenYmd_To.Text Then
                PO_FocusCtl = txtDenYmd_To
                PO_ErrMsg = "出力期間の範囲指定が不正です。"
                Exit Try
            End If

            ' An earliest input date that is set and later than the start date only warns: Yes
            ' continues, No stops with focus on the start box and no further message.
            If Trim(FK01.gunyINP_MIN_YMD) <> "" AndAlso FK01.gunyINP_MIN_YMD > txtDenYmd_Fr.Text Then
                ' The form is re-enabled so the warning box and focus work, then disabled again
                ' because SubMakeSiwakeTxt is still busy.
                Me.Enabled = True
                txtDenYmd_Fr.Focus()
                dialR = MessageBox.Show("出力期間には、入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。" & ControlChars.CrLf _
                                        & "続行しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                Me.Enabled = False
                If dialR = Windows.Forms.DialogResult.Yes Then
                    PO_FocusCtl = Nothing
                    PO_ErrMsg = ""
                Else
                    PO_FocusCtl = txtDenYmd_Fr
                    PO_ErrMsg = ""
                    Exit Try
                End If
            End If
            ' The same rule for the latest input date against the end date.
            If Trim(FK01.gunyINP_MAX_YMD) <> "" AndAlso txtDenYmd_To.Text > FK01.gunyINP_MAX_YMD Then
                Me.Enabled = True
                txtDenYmd_To.Focus()
                dialR = MessageBox.Show("出力期間には、入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。" & ControlChars.CrLf _
                                        & "続行しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                Me.Enabled = False
                If dialR = Windows.Forms.DialogResult.Yes Then
                    PO_FocusCtl = Nothing
                    PO_ErrMsg = ""
                Else
                    PO_FocusCtl = txtDenYmd_To
                    PO_ErrMsg = ""
                    Exit Try
                End If
            End If
            ' At least one category must produce output; otherwise focus goes to the sales "no
            ' output" button.
            If g_nUriTenkiKbn = genmTenkiKbn.None _
                    AndAlso g_nNykTenkiKbn = genmTenkiKbn.None _
                    AndAlso g_nSirTenkiKbn = genmTenkiKbn.None _
                    AndAlso g_nShaTenkiKbn = genmTenkiKbn.None Then
                PO_FocusCtl = radUriTenkiKbn_None
                PO_ErrMsg = "転記種類が全て「出力なし」になっています。"
                Exit Try
            Else
                intReturn = Com01Def.Com01Err.Ok

            End If


        Catch ex As Exception
            'エラー処理を記述 
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                        st.GetMethod().ReflectedType.ToString & ControlChars.CrLf & st.GetMethod().Name
        End Try

        Return intReturn
    End Function
#Region "出力ファイルパスの入力要求"
    ' ******************************************************************************
    '   概要  : 出力ファイルパスの入力
    '   算出精度:         型       精度            丸め
    '   引数  : PO_FullPath                   : (O)　フルパス
    '   戻り値: 【復帰値】
    '           復帰値 = 0 ... 正常
    '           復帰値 ≠   ... 異常
    '   補足  : 
    ' ******************************************************************************
    Private Function InputFileName(ByRef PO_FullPath As String) As Integer
        ' Asks for the journal text path, deletes an existing file at that path and remembers its
        ' folder; returns Ok, 50 when cancelled, -100 when deletion fails, or -255 on another
        ' error.
        Dim intStRet As Integer
        Dim strDirPath As String
        Dim strFileName As String
        Dim strErrMsg As String

        ' 初期設定
        intStRet = -255
        strErrMsg = ""
        Try
            ' 出力先のフルパスを求める
            PO_FullPath = ""

            strDirPath = m_sSiwakeTxt_Dir
            ' Ensures a trailing backslash so the folder and default file name join into one path.
            If Strings.Right(strDirPath, 1) <> "\" Then
                strDirPath = strDirPath & "\"
            End If
            ' The default name uses server time formatted with invariant culture, so the name does
            ' not depend on the client clock or locale.
            strFileName = C_SIWAKETXT_FILETITLE & "_" & Com06.Com06_ToDate(FK01.gcnnMain.GetSvrTime(False), Com06.DATESTR_TYPE.ALL).ToString("yyMMdd_HHmm", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            strFileName = strFileName & ".txt"
            With SaveFileDialog1
                .Title = "出力先txtファイルの指定"
                .Filter = "テキストファイル (*.txt)|*.txt"
                .DefaultExt = "txt"
                .CheckPathExists = True
                .OverwritePrompt = True
                .InitialDirectory = strDirPath
                .FileName = strDirPath & strFileName
                ' Cancelling returns 50 with no message; the dialog itself has already asked
                ' before overwriting an existing file.
                If SaveFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                    intStRet = 50
                    Exit Try
                End If
            End With

            PO_FullPath = SaveFileDialog1.FileName
            ' フルパスから 、ディレクトリ名とファイル名に分解する
            Call Com05.Com05_PathSeparate(PO_FullPath, strDirPath, strFileName)

            ' 既存Textファイルの削除
            If Dir(PO_FullPath) = strFileName Then
                ' The file is deleted beforehand so SiwakeProc starts on a fresh file; Dir
                ' returning the bare file name shows it exists.
                Try
                    Kill(PO_FullPath)
                Catch ex As Exception
                    intStRet = -100
                    strErrMsg = "既存Textファイルの削除に失敗しました。"
                    ' Returning from inside Try still runs Finally, which shows the deletion
                    ' message.
                    Return intStRet
                End Try
            End If

            ' ディレクトリ名を保存
            m_sSiwakeTxt_Dir = strDirPath

            ' 戻り値の設定
            intStRet = Com01Def.Com01Err.Ok

        Catch ex As Exception
            'エラー処理を記述 
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                        st.GetMethod().ReflectedType.ToString & ControlChars.CrLf & st.GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intStRet
    End Function

#End Region

#Region "仕訳作成リストの出力"

    ''' <summary>
    ''' EXCEL出力
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SubMakeSiwakeXls()
        ' Runs F11: logs the action, sets up the progress counters, calls ReportOut and, only on
        ' success, records that the list was output for FormClosing.
        Dim strErrMsg As String

        strErrMsg = ""
        Try
            ' log
            FK01.FK01_WriteOpeLog("印刷", "仕訳作成リストの出力")

            ' 処理中の盤面を作る
            Me.Enabled = False

            ' 進捗バー表示の初期化
            With m_Step_MakeXls
                .StepNo = 0
                .PbrVal = 0
                .PbrMax = 0
                ' PbrMax sums the records of every group without index 0, as ReportOut loops; for
                ' example groups whose Siwake arrays have Length 11 and 6 give 10 + 5 = 15 steps.
                For intWk As Integer = 1 To g_SiwakeByKessan.Length - 1
                    .PbrMax += g_SiwakeByKessan(intWk).Siwake.Length - 1
                Next
            End With

            ' A failed or cancelled report leaves m_bMadeXls unchanged, so closing still warns.
            If ReportOut(strErrMsg) <> Com01Def.Com01Err.Ok Then
                Exit Sub
            End If
            m_bMadeXls = True

        Catch ex As Exception
            'エラー処理を記述 
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                        st.GetMethod().ReflectedType.ToString & ControlChars.CrLf & st.GetMethod().Name

        Finally
            ' Re-enabling restores the normal cursor; the TopMost pulse that follows brings this
            ' form back in front after the preview and progress windows close.
            Me.Enabled = True

            ' ポップアップ画面が最前面にならない不具合修正
            ' 子画面を閉じた後に本画面にFocusを設定後、元国閉じる処理を行うため、以下対応後でも問題ない
            Me.TopMost = True
            Me.TopMost = False

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ' ******************************************************************************
    '   概要  : 帳票出力
    '   算出精度:         型       精度            丸め
    '   引数  : PO_ErrMsg                      : (O)　エラーメッセージ
    '   戻り値: 【復帰値】
    ' ******************************************************************************
    Private Function ReportOut(ByRef PO_ErrMsg As String) As Integer
        ' Fills the Excel template from g_SiwakeByKessan, one page group per fiscal-period group,
        ' showing progress with a cancel button, then previews the result; returns Ok, -100 when
        ' cancelled, or -255 with PO_ErrMsg.
        Dim intReturn As Integer
        Dim intWk As Integer = 0
        Dim frmPB As FRM_COM09_001 = Nothing

        ' 初期設定
        intReturn = -255
        Try
            ' -- 初期設定
            PO_ErrMsg = ""

            ' A new report instance each run so no pages from an earlier run remain.
            XlsxReport1.Dispose()
            XlsxReport1 = New CellReport
            ' The progress window opens before the template check, so it is visible for the whole
            ' run and closed in Finally on every path.
            frmPB = New FRM_COM09_001(Me, True, {C_NOTICE_MAKE_XLS})
            With m_Step_MakeXls
                frmPB.ShowProgress(.StepNo, .PbrVal, .PbrMax)
            End With

            ' The template must exist under gstrXlsDirNm; otherwise the message names the full
            ' path that was looked for.
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "デザインファイルがありません" & ControlChars.CrLf _
                    & "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            XlsxReport1.FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm
            ' Starts the report in mode 0 under the screen name and opens the template set in
            ' FileName.
            XlsxReport1.Report.Start(CType(0, ReportMode), C_GAMEN_NAME)
            XlsxReport1.Report.File()

            ' Each fiscal-period group is laid out on its own page group, starting from index 1.
            For intParentWk As Integer = 1 To g_SiwakeByKessan.Length - 1

                ' 行数カウンター格納外情報出力
                intWk = 0

                ' Excelテンプレートの指定したシートを参照してスタートする
                Try
                    ' A missing or damaged sheet returns at once with its own message; Finally
                    ' still ends the report and closes the progress window.
                    XlsxReport1.Page.Start(C_LIST_FORMAT_SHEETNAME, "1")
                Catch ex As Exception
                    PO_ErrMsg = "奉行仕訳作成リストのデザインファイル" & ControlChars.CrLf _
                        & "　" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ControlChars.CrLf _
                        & "内に、シート名「" & C_LIST_FORMAT_SHEETNAME & "」が存在しないか破損しているため、" & ControlChars.CrLf _
                        & "処理を行えません。"
                    Return intReturn
                End Try

                ' intWk is the row offset on the current page: 0 for the first record, then 2, 4
                ' and so on.
                For intRecWk As Integer = 1 To g_SiwakeByKessan(intParentWk).Siwake.Length - 1

                    ' ページ分行数終了でページ入替
                    If intWk >= RptDesign.Dtl_RowCnt Then
                        XlsxReport1.Page.Next(True)
                        intWk = 0
                    End If

                    ' 最初の1回だけタイトル部分を繰り返し表示させる設定
                    If intWk = 0 Then
                        ' Runs at the start of every page, since intWk is 0 after each turn, so
                        ' every page repeats the template rows and carries the processing time.
                        With XlsxReport1
                            .Page.Repeat(RptDesign.Page_StartRow, RptDesign.Page_EndRow)
                            .Cell("**処理日時").Value = m_sSyoriTime
                        End With
                    End If

                    ' Excelに仕訳データを書込む
                    If ReportOut_SetOneLine(g_SiwakeByKessan(intParentWk).Siwake(intRecWk), intWk, PO_ErrMsg) <> Com01Def.Com01Err.Ok Then
                        ' A record that fails to write stops the whole report with the message
                        ' from ReportOut_SetOneLine and returns -255.
                        Exit Try
                    End If

                    ' Excel行のローカルカウントを2段分増加
                    intWk = intWk + RptDesign.Dtl_Dansuu
                    ' プログレス表示
                    With m_Step_MakeXls
                        ' After each record the progress is updated and DoEvents lets the cancel
                        ' button be clicked; a cancel stops at once with -100.
                        .PbrVal += 1
                        frmPB.ShowProgress(.StepNo, .PbrVal, .PbrMax)
                        System.Windows.Forms.Application.DoEvents()
                        If frmPB.CancelClicked Then
                            intReturn = -100
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Try
                        End If
                    End With
                Next
                '仕訳データの終了
                XlsxReport1.Page.Next(True)
                ' Ends this group's pages before the next group starts a fresh one on the same
                ' sheet.
                XlsxReport1.Page.End()
            Next
            XlsxReport1.Report.End()

            ' プレビュー処理
            Dim oFrmTHPrev As FRM_COM01_Preview = New FRM_COM01_Preview(C_GAMEN_NAME, FK01.gstrMyTmpDirNm & "\" & "奉行仕訳作成", "")
            ' The finished document is handed to the preview dialog, which uses a path under the
            ' temp folder and the screen name.
            oFrmTHPrev.SetDocument(XlsxReport1.GetDocument(C_GAMEN_NAME))
            oFrmTHPrev.ShowDialog(Me)
            oFrmTHPrev.Dispose()

            ' 進捗表示ウインドウを閉じる
            frmPB.Close()
            frmPB = Nothing

            intReturn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                        st.GetMethod().ReflectedType.ToString & ControlChars.CrLf & st.GetMethod().Name

        Finally
            Try
                ' Ending the page and report again on every path; errors, including those from
                ' ends already done, are ignored.
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try

            Try
                If frmPB IsNot Nothing Then
                    frmPB.Close()
                    frmPB = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return intReturn
    End Function

    ' ******************************************************************************
    '   概要  : 帳票セット
    '   算出精度:         型       精度            丸め
    '   引数  : PI_SiwakeRec                   : (I)  セットする仕訳データ
    '         : PI_RowPosGap                   : (I)　行オフセット
    '         : PO_ErrMsg                      : (O)　エラーメッセージ
    '   戻り値: 【復帰値】
    '           復帰値 = 0 ... 正常
    '           復帰値 ≠   ... 異常
    '   補足  : 
    ' ******************************************************************************
    Private Function ReportOut_SetOneLine(ByRef PI_SiwakeRec As gtypSiwakeRec, ByVal PI_RowPosGap As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Writes one journal record into the template cells named "**…", moved by PI_RowPosGap
        ' rows from their design position; returns Ok, or -255 with PO_ErrMsg if a cell cannot be
        ' set.
        Dim intReturn As Integer
        Dim strWk As String

        ' 初期設定
        intReturn = -255
        Try
            PO_ErrMsg = ""

            With XlsxReport1
                ' Each template cell is addressed by its marker name with column offset 0 and the
                ' current row offset.
                .Cell("**伝票日付", 0, PI_RowPosGap).Value = Com06.ToYMDFormat(PI_SiwakeRec.DENPYO_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                .Cell("**伝票番号", 0, PI_RowPosGap).Value = PI_SiwakeRec.DENPYO_NO
                If Trim(PI_SiwakeRec.KARI_BMN) = "" Then
                    strWk = ""
                Else
                    ' Non-blank codes are trimmed and right-aligned with spaces to the configured
                    ' digit count; for example "12" with a width of 4 becomes "  12", and a blank
                    ' code stays empty.
                    strWk = PI_SiwakeRec.KARI_BMN.Trim.PadLeft(FK01.gunyBUGYO_I_KETA_BMN_CD)
                End If
                .Cell("**借方部門", 0, PI_RowPosGap).Value = strWk
                If Trim(PI_SiwakeRec.KASI_BMN) = "" Then
                    strWk = ""
                Else
                    strWk = PI_SiwakeRec.KASI_BMN.Trim.PadLeft(FK01.gunyBUGYO_I_KETA_BMN_CD)
                End If
                .Cell("**貸方部門", 0, PI_RowPosGap).Value = strWk
                If Trim(PI_SiwakeRec.KARI_KMK) = "" Then
                    strWk = ""
                Else
                    strWk = PI_SiwakeRec.KARI_KMK.Trim.PadLeft(FK01.gunyBUGYO_I_KETA_KMK_CD)
                End If
                .Cell("**借方科目", 0, PI_RowPosGap).Value = strWk
                If Trim(PI_SiwakeRec.KASI_KMK) = "" Then
                    strWk = ""
                Else
                    strWk = PI_SiwakeRec.KASI_KMK.Trim.PadLeft(FK01.gunyBUGYO_I_KETA_KMK_CD)
                End If
                .Cell("**貸方科目", 0, PI_RowPosGap).Value = strWk
                If Trim(PI_SiwakeRec.KARI_HJO) = "" Then
                    strWk = ""
                Else
                    strWk = PI_SiwakeRec.KARI_HJO.Trim.PadLeft(FK01.gunyBUGYO_I_KETA_HJO_CD)
                End If
                .Cell("**借方補助", 0, PI_RowPosGap).Value = strWk
                If Trim(PI_SiwakeRec.KASI_HJO) = "" Then
                    strWk = ""
                Else
                    strWk = PI_SiwakeRec.KASI_HJO.Trim.PadLeft(FK01.gunyBUGYO_I_KETA_HJO_CD)
                End If
                .Cell("**貸方補助", 0, PI_RowPosGap).Value = strWk
                ' Amounts, tax amounts and tax codes are written as stored, without formatting.
                .Cell("**借方金額", 0, PI_RowPosGap).Value = PI_SiwakeRec.KARI_GAK
                .Cell("**貸方金額", 0, PI_RowPosGap).Value = PI_SiwakeRec.KASI_GAK
                .Cell("**借方消費税", 0, PI_RowPosGap).Value = PI_SiwakeRec.KARI_ZEI
                .Cell("**貸方消費税", 0, PI_RowPosGap).Value = PI_SiwakeRec.KASI_ZEI
                .Cell("**借方税区分", 0, PI_RowPosGap).Value = PI_SiwakeRec.KARI_ZEIKBN
                .Cell("**貸方税区分", 0, PI_RowPosGap).Value = PI_SiwakeRec.KASI_ZEIKBN
                .Cell("**借方税計算区分", 0, PI_RowPosGap).Value = PI_SiwakeRec.KARI_ZEIKEISAN
                .Cell("**貸方税計算区分", 0, PI_RowPosGap).Value = PI_SiwakeRec.KASI_ZEIKEISAN
                'Modif 2020.01.31↓
                If Trim(PI_SiwakeRec.KARI_TORISK) = "" Then
                    strWk = ""
                Else
                    ' Partner codes follow the same trim and right-align rule, using their own
                    ' configured width.
                    strWk = PI_SiwakeRec.KARI_TORISK.Trim.PadLeft(FK01.gunyBUGYO_I_KETA_TORSK_CD)
                End If
                .Cell("**借方取引先", 0, PI_RowPosGap).Value = strWk
                If Trim(PI_SiwakeRec.KASI_TORISK) = "" Then
                    strWk = ""
                Else
                    strWk = PI_SiwakeRec.KASI_TORISK.Trim.PadLeft(FK01.gunyBUGYO_I_KETA_TORSK_CD)
                End If
                .Cell("**貸方取引先", 0, PI_RowPosGap).Value = strWk
                'Modif 2020.01.31↑
                Select Case PI_SiwakeRec.FUSEN_COLOR
                    ' Colour codes 0 to 5 are shown with a label; any other value shows as the
                    ' number followed by ":？".
                    Case 0 : strWk = "0:赤"
                    Case 1 : strWk = "1:青"
                    Case 2 : strWk = "2:黄"
                    Case 3 : strWk = "3:橙"
                    Case 4 : strWk = "4:緑"
                    Case 5 : strWk = "5:紫"
                    Case Else : strWk = "" & PI_SiwakeRec.FUSEN_COLOR & ":？"
                End Select
                .Cell("**付箋色", 0, PI_RowPosGap).Value = strWk
                .Cell("**摘要", 0, PI_RowPosGap).Value = PI_SiwakeRec.TEKIYOU
                ' The sticky-note text is cut to 40 by Com06_StrCut; when the cut changed it,
                ' "･･･" is appended to show it was shortened.
                strWk = Com06.Com06_StrCut(PI_SiwakeRec.FUSEN_MOJI, 40, "L", False)
                If strWk <> PI_SiwakeRec.FUSEN_MOJI Then strWk = strWk & "･･･"
                .Cell("**付箋文字", 0, PI_RowPosGap).Value = strWk
            End With

            intReturn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            'エラー処理を記述 
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                        st.GetMethod().ReflectedType.ToString & ControlChars.CrLf & st.GetMethod().Name
        End Try

        Return intReturn
    End Function

#End Region

End Class
