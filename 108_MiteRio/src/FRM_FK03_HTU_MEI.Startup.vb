' Sets up a search form whose main sheet is bound to a dataset. The constructor stores the
' caller's initial conditions, builds the grid styles and a sheet skin, then runs MyInitialize to
' configure the grid, combo boxes, the default search month and the controls driven by those
' conditions. Any failure is collected into one message, shown to the user, and the form's
' DialogResult is set to Abort. The Load handler restores the panel, column widths and window
' placement from an ini section only on the first show, then searches. Toggling Enabled switches a
' wait cursor and a progress animation.
Option Explicit On

Imports FarPoint.Win
Imports FarPoint.Win.Spread

Imports System.ComponentModel

Partial Public Class FRM_FK03_HTU_MEI
    Inherits System.Windows.Forms.Form

#Region "インターフェース"
    Public Sub New(ByVal PI_InitialCond As FK03HtuMei.gtypFK03HtuMeiInitialCond)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim g_strMsg As String = ""
        Try
            ' Stored first because MyInitialize reads m_InitialCond to set the supplier code, its
            ' lock, the arrival-date state and the currency label.
            m_InitialCond = PI_InitialCond

            '子表のスキン作成
            If SpdMakeNamedStyle(g_strMsg) <> 0 Then
                ' Exit Try skips the remaining setup and goes to Finally, which shows whatever
                ' message SpdMakeNamedStyle left in g_strMsg.
                Exit Try
            End If

            '子表で使用するシートのカスタムスキンを作成
            Dim strSkinPath As String = ""
            Com05.Com05_PathBuild(FK01.gstrSkinDirNm, "FKLineSkin.skn", strSkinPath)
            Try
                m_MySkinBd = FarPoint.Win.Spread.SheetSkin.Load(strSkinPath)
            Catch ex As Exception
                MessageBox.Show( _
                      "シートのカスタムスキンの読み込みに失敗しました。" + vbNewLine + vbNewLine + _
                      "<エラーの詳細>" + vbNewLine + _
                      ex.Message, _
                        C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' A skin load failure only warns and does not abort the form; the default skin
                ' keeps m_MySkinBd usable.
                m_MySkinBd = FarPoint.Win.Spread.DefaultSkins.Default
            End Try

            If MyInitialize(g_strMsg) <> 0 Then
                Exit Try
            End If
        Catch ex As Exception
            ' Frame 0 of a trace taken here is the constructor itself, so the message ends with
            ' this form's type name and the constructor's method name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            g_strMsg = ex.Message() & vbCrLf & vbCrLf & _
                sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                sf.GetMethod().Name
        Finally
            If g_strMsg <> "" Then
                MessageBox.Show(g_strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Set whenever any step left a message, so the code that opens the form can see
                ' from DialogResult that setup failed.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub
#End Region

#Region "定数・列挙値等 定義"
    '*----------------------------------------------------------------
    '* 画面仕様によって決まる定数
    '*----------------------------------------------------------------
    '子表項目色
    Private ReadOnly C_CHILDSHEET_COLHEADER_BACKCOLOR As System.Drawing.Color = Color.Khaki

    '子表スキン値

    '子表フォーカスセルスタイル名
    '子表データをクリアする時点での幅の配列．
    Private m_nBdColumnWidth(12) As Single

    '検索日付
    Private m_sSearchYmd_1_Def As String = ""
    ''' <summary>
    ''' Cleared again in MyInitialize, so the second search date starts with no default.
    ''' </summary>
    Private m_sSearchYmd_2_Def As String = ""

    '条件2パネルの高さ
    Private m_nGrpJoken2Height_Disp As Integer = 190
    Private m_nGrpJoken2Height_Hide As Integer = 20
    ''' <summary>
    ''' Passed to DispJoken2 on the first Load, so the second condition panel starts collapsed
    ''' unless this flag is changed beforehand.
    ''' </summary>
    Private m_IsDispJoken2 As Boolean = False

#End Region

#Region "変数宣言"
    '*----------------------------------------------------------------
    '* 画面毎に作成する変数
    '*----------------------------------------------------------------
    'データセット

    Private m_sBaseSql As String = ""
    Private m_sHdSql As String = ""
    Private m_sBdSql As String = ""

    '選択行
    Private m_nHdSelectRow As Integer = -1
    ''' <summary>
    ''' A value of -1 means that no row is selected in that sheet.
    ''' </summary>
    Private m_nBdSelectRow As Integer = -1

    '初期呼出されたか？
    Private m_IsFirstCall As Boolean = True

    '前空域の検索中か？
    Private m_RefreshOnly_On_Knsk As Boolean = False

    '初期表示条件

    'ユーザーのiniファイルを識別するセクション名
    Private m_sIniSectionNm As String = ""

    Private m_sBgErrMsg As String = ""

#End Region

#Region "フォーム共通処理"
    Private Function MyInitialize(ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 on every early exit; only a full run reaches the assignment of 0, so callers
        ' test for non-zero.
        MyInitialize = -255

        Try
            PO_ErrMsg = ""

            'タブのスタイル
            spd1.TabStripPolicy = TabStripPolicy.Always
            spd1.Dock = System.Windows.Forms.DockStyle.Fill
            spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
            SpdComm.SetFocusIndicator(spd1)
            SpdComm.ChangeInputmap_Parent(spd1, FarPoint.Win.Spread.OperationMode.Normal)

            With spd1_Main
                .Columns(-1).Resizable = True
                .RowHeader.Columns(-1).Resizable = False
                .Rows.Default.Height = 20
                .Rows(-1).Resizable = False
                .ColumnHeader.Rows(-1).Resizable = False
                .OperationMode = FarPoint.Win.Spread.OperationMode.Normal
                .AutoGenerateColumns = False
                'データの型からセル型を自動で設定する機能をオフにする
                .DataAutoCellTypes = False
                '列幅の自動調整は禁止
                .DataAutoSizeColumns = False
                ' Columns 0 to 11 take their DataField from the name of the matching fldIdHd
                ' value, so binding only fills a column when that enum name equals a dataset
                ' column name.
                .ColumnCount = 12
                For i As Integer = 0 To 11
                    .Columns(i).DataField = CType(i, FRM_FK03_HTU_MEI.fldIdHd).ToString
                    .Columns(i).Locked = True
                Next i
                ' Columns 10 and 11 are still bound but hidden, so their values remain in the rows
                ' without being shown.
                For nCol As Integer = 10 To 11
                    .Columns(nCol).Visible = False  '非表示
                Next nCol
                ' Clearing the data source and the row count leaves an empty, already-configured
                ' sheet until the first search.
                .DataSource = Nothing  'クリア
                .RowCount = 0          'クリア
            End With

            'コンボボックス、入力項目など初期化。
            SetNrmCtlProperty()

            If SetShortcutsAll(PO_ErrMsg) <> 0 Then Exit Try

            '事業所コンボ初期化
            If FK04.FK04_SetCombo_Jigyou(True, PO_ErrMsg, cboJigyou) < 0 Then
                ' Leaves with -255 and the message that the combo helper wrote into PO_ErrMsg.
                Exit Function
            End If

            '商品分類
            If FK04.FK04_SetCombo_HinSyu(True, "0", PO_ErrMsg, cboHinSyu) < 0 Then
                Exit Function
            End If

            ' Takes the server's clock, not the PC's, and moves it to the first day of the month.
            ' The next line goes back one month, so any day in month M gives the first of month
            ' M-1 as yyyyMMdd, and a January date rolls back to December of the year before.
            m_sSearchYmd_1_Def = Format(CDate(FK01.gcnnMain.GetSvrTime(False)), "yyyy/MM") & "/01"
            '１ヶ月前にする
            m_sSearchYmd_1_Def = Format(DateAdd("m", -1, CDate(m_sSearchYmd_1_Def)), "yyyyMMdd")

            m_sSearchYmd_2_Def = ""


            InitJoken()

            With m_InitialCond
                '初期表示項目
                txtSirskCd.Text = .Default_SirskCd
                txtSirskCd.CdCheck()
                '制御項目
                If .IsLock_SirskCd Then txtSirskCd.ReadOnly = True

                '入荷日使用可否
                If (.Default_NyuukaFl And FK03HtuMei.genmFK03HtuMei_NyuukaFlBit.Lock) = FK03HtuMei.genmFK03HtuMei_NyuukaFlBit.Lock Then
                    ChangeEnabled_NyuukaFl(False)
                End If
                '通貨単位コード表示
                Me.lblTukaCd.Text = .Lock_TukaCd
                If gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Nasi Then
                    '外国契約を使用しない運用の場合、通貨単位コードは表示しない
                    Me.lblTukaCd.Visible = False
                    Me.lblTukaCdTitle.Visible = False
                End If
                ' Even when the mode shows it, an empty or blank currency code also hides the
                ' title beside it.
                If Me.lblTukaCd.Text.Trim = "" Then
                    '通貨単位コードタイトルも非表示
                    Me.lblTukaCdTitle.Visible = False
                End If

                '伝票表示ボタン
                btnDenpyo.Visible = .CanUseDenpyoHyouji

            End With

            ' Starts disabled; nothing in this setup enables it.
            btnSelect.Enabled = False

            MyInitialize = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & _
                sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                sf.GetMethod().Name
        End Try

    End Function
#End Region

#Region "開始・終了処理"

    Private Sub FRM_FK03_HTU_MEI_Load( _
             ByVal sender As System.Object, _
             ByVal e As System.EventArgs _
            ) Handles MyBase.Load

        Dim g_sMsg As String = ""
        Dim strVal As String = ""

        If m_IsFirstCall Then
            m_sIniSectionNm = Me.Name & " <= " & Me.Owner.Name

            ' Restored before the panel is shrunk and the window is placed, and before the first
            ' search fills the sheet.
            RestoreColWidth()

            If ShrinkJoken2Panel(g_sMsg) <> 0 Then
                '想定外。
                MessageBox.Show(g_sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            DispJoken2(m_IsDispJoken2)

            '位置とサイズ
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "WindowState", strVal) = 0 AndAlso IsNumeric(strVal) Then
                Dim nVal As Integer = CInt(strVal)
                Select Case nVal
                    Case FormWindowState.Minimized
                        '最小化状態で終了した場合は既定の位置で起動
                        COM09_LocateForm(Me, Com09_PosH.Right, Com09_PosV.Top)
                    Case FormWindowState.Maximized
                        '最大化状態で起動
                        Me.WindowState = FormWindowState.Maximized
                    ' Each of the four values is applied on its own only when it reads as a
                    ' number, so a partial ini section restores only what it holds.
                    Case Else
                        '前回の位置とサイズで起動
                        If Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenLeft", strVal) = 0 AndAlso IsNumeric(strVal) Then
                            Me.Left = CInt(strVal)
                        End If

                        If Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenTop", strVal) = 0 AndAlso IsNumeric(strVal) Then
                            Me.Top = CInt(strVal)
                        End If

                        If Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenWidth", strVal) = 0 AndAlso IsNumeric(strVal) Then
                            Me.Width = CInt(strVal)
                        End If

                        If Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenHeight", strVal) = 0 AndAlso IsNumeric(strVal) Then
                            Me.Height = CInt(strVal)
                        End If

                End Select
            Else
                COM09_LocateForm(Me, Com09_PosH.Right, Com09_PosV.Top)
            End If


            SearchData(False)
        Else
            ' On later shows, SearchData gets True only when a base SQL was already built and a
            ' dataset exists; otherwise it runs the same call as the first show.
            If m_sBaseSql <> "" AndAlso Not m_ds Is Nothing Then
                SearchData(True)
            Else
                SearchData(False)
            End If
        End If
        m_IsFirstCall = False

    End Sub
#End Region

    Private Sub FRM_FK03_HTU_MEI_EnabledChanged( _
         ByVal sender As System.Object, _
         ByVal e As System.EventArgs _
         ) Handles Me.EnabledChanged

        ' Because the busy indicators follow Enabled, code only needs to disable the form during
        ' long work and enable it again afterwards.
        If Me.Enabled Then
            Me.Cursor = Cursors.Default  '砂時計カーソルを元に戻す

            '右上の処理中マークを停止する
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor  '砂時計カーソル

            '右上の処理中マークを表示して開始する。
            Ani_ProgressRev1.StartDsp()
        End If

    End Sub

End Class
