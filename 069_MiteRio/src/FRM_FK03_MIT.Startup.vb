' Sets up a search-and-select form whose results grid binds each column to a member of the FK03Mit
' column enum. The constructor stores the caller's initial conditions and calls MyInitialize,
' which configures the grid, controls, combo box, default search period and condition-driven
' visibility. Any error text is shown in a message box and the form's DialogResult becomes Abort.
' On its first Load the form restores column widths, the option panel and its window placement
' from an ini section named after the form and its owner, then may run a first search. Later Loads
' rerun the saved SQL.
Option Strict On
Option Explicit On
Option Infer On

Partial Public Class FRM_FK03_MIT
    Inherits System.Windows.Forms.Form

#Region "Declarations -- Constants"

#End Region

#Region "Declarations -- Variables"

    ''' <summary>
    ''' Set in MyInitialize to day 1 of the month three months before the server's current month, as
    ''' yyyyMMdd text.
    ''' </summary>
    Private m_sSearchYmd_1_Def As String = ""           '検索対象期間デフォルト開始年月
    Private m_sSearchYmd_2_Def As String = ""           '検索対象期間デフォルト終了年月

    ''' <summary>検索条件のうちの、オプション中心部分：表示時の高さ(pixel)[初期設定時取得]</summary>
    Private m_nGrpJoken2Height_Disp As Integer = 171
    ''' <summary>検索条件のうちの、オプション中心部分：非表示時の高さ(pixel)[初期設定時取得]</summary>
    Private m_nGrpJoken2Height_Hide As Integer = 20

    ''' <summary>
    ''' Passed to DispJoken2 on the first Load to decide whether the option part of the search
    ''' conditions is shown.
    ''' </summary>
    Private m_IsDispJoken2 As Boolean = True    'オプション中心部の検索条件表示の有無

    ''' <summary>SQL文 [検索実行後ON、ほかはCleared]</summary>
    Private m_sSql As String = ""
    ''' <summary>前回選択モードだった場合の、選択されていた行Index[初期値:-1]</summary>
    Private m_nSelectRowIdx As Integer = -1

    ''' <summary>初回起動時[true]</summary>
    Private m_IsFirstCall As Boolean = True
    ''' <summary>前の検索のあとで、ソート条件だけが更新されたか[true]あるいはしていないか[false]</summary>
    Private m_RefreshOnly_On_Knsk As Boolean = False

    ''' <summary>
    ''' Built on first Load as "&lt;form name&gt; &lt;= &lt;owner name&gt;", so the same form opened
    ''' from different owners keeps separate widths and window placement in the ini file.
    ''' </summary>
    Private m_sIniSectionNm As String = ""              'iniファイルパラメータ名(=このフォームで認識する画面名称)
    Private m_sBgErrMsg As String = ""

#End Region

#Region "Declarations -- Controls"

#End Region

#Region "Constructor"

    Public Sub New(ByVal PI_InitialCond As FK03Mit.gtypFK03MitInitialCond)

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strErrMsg As String = ""
        Try

            ' Must be stored before MyInitialize runs, because that method reads CanMultiSelect,
            ' Default_LogData, Default_MitState and CanUseDenpyoHyouji from it.
            m_InitialCond = PI_InitialCond

            ' The error text comes back through strErrMsg by reference, so the Finally block can
            ' report a failure from here as well as from the Catch below.
            Me.MyInitialize(strErrMsg)

        Catch ex As Exception
            Dim st As New StackTrace(0)
            ' StackTrace(0) frame 0 is the method running this code, so the message ends with the
            ' class and method names.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString _
                & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort is set even though the constructor still returns normally.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Returns 0 only when every step finishes; it stays at -255 when shortcut setup fails (Exit
    ''' Try), when combo setup fails (jump to EXITPOINT) or when an exception is caught, and
    ''' PO_ErrMsg holds the reason.
    ''' </summary>
    Private Function MyInitialize(ByRef PO_ErrMsg As String) As Integer

        Dim nRet As Integer = -255

        Try
            PO_ErrMsg = ""

            '*** スプレッド行列ヘッダーまわりの整備 ***

            spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

            spd1.Dock = DockStyle.Fill

            '罫線を引く[フォーカス時も変化しない]
            Call SpdComm.SetFocusIndicator(spd1)

            '日時等の入力規制に使用するInputMapの切り替え
            Call SpdComm.ChangeInputmap(spd1)

            '================================================='
            '★ 値REPEAT行が必要な場合のスプレッドの設定
            With spd1_Main

                .Columns(-1).Resizable = True
                .RowHeader.Columns(-1).Resizable = False

                '明細行の高さ
                .Rows.Default.Height = 20
                .Rows(-1).Resizable = False
                .ColumnHeader.Rows(-1).Resizable = False

            End With   '<-- Me.spd1_Main

            spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Columns

            With Me.spd1_Main
                ' Multi-select lets several rows be picked, and the All/None buttons below are
                ' shown only in this mode; otherwise exactly one row can be selected.
                If m_InitialCond.CanMultiSelect = True Then
                    .OperationMode = FarPoint.Win.Spread.OperationMode.MultiSelect  '複数行選択(行選択なのでRowMultiSelectでなくRowSelectになる)
                Else
                    .OperationMode = FarPoint.Win.Spread.OperationMode.RowMode    '1行のみ
                End If
                ' Automatic column generation and typing are off, so the grid keeps exactly the
                ' columns defined by the enum, whatever the data source returns.
                .AutoGenerateColumns = False
                .DataAutoCellTypes = False
                .DataAutoSizeColumns = False
                ' The column count is the value of the ListEnd marker, so the marker
                ' must stay the last member and is not itself a column.
                .ColumnCount = CInt(FK03Mit.colIdx_FK03Mit.ListEnd)

                Dim i As Integer = 0
                For i = 0 To CInt(FK03Mit.colIdx_FK03Mit.ListEnd) - 1
                    ' Each column binds to the field named like its enum member, for example
                    ' column index of LOG_FL binds to field "LOG_FL", so query column names must
                    ' match the enum names.
                    .Columns(i).DataField = CType(i, FK03Mit.colIdx_FK03Mit).ToString
                Next i

                ' The grid starts empty and gets rows only when a search sets a data source.
                .DataSource = Nothing
                .RowCount = 0

            End With

            '*** コントロールプロパティ設定 ***
            Call SetNrmCtlProperty()

            If SetShortcutsAll(PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            'コンボボックスの設定
            If FK04.FK04_SetCombo_Jigyou(True, PO_ErrMsg, Me.cboJigyou) < 0 Then
                GoTo EXITPOINT
            End If


            With Me
                ' Takes the first 7 characters of the server time (year/month), appends "/01",
                ' steps back three months and formats it; a server time in month 05 gives day 01
                ' of month 02.
                .m_sSearchYmd_1_Def = Com06.Com06_ToDate(FK01.gcnnMain.GetSvrTime(False).Substring(0, 7) & "/01", Com06.DATESTR_TYPE.SLASH_YMD) _
                                        .AddMonths(-3) _
                                        .ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                ' No default end month, so the end of the period is left open.
                .m_sSearchYmd_2_Def = ""      '2011/06/15 当月初日 から 変更
                Call InitJoken()

                'ログデータを含むか含まないか
                If .m_InitialCond.Default_LogData = FK03Mit.genmFK03MitInitialCond_LogData.Declude Then
                    .lblLogData_Title.Visible = False
                    With .pnlLogData
                        .Enabled = False
                        .Visible = False
                    End With
                    ' The LOG_FL column is shown only when log data can be included.
                    .spd1_Main.Columns(CInt(FK03Mit.colIdx_FK03Mit.LOG_FL)).Visible = False
                Else
                    .lblLogData_Title.Visible = True
                    With .pnlLogData
                        .Enabled = True
                        .Visible = True
                    End With
                    .spd1_Main.Columns(CInt(FK03Mit.colIdx_FK03Mit.LOG_FL)).Visible = True
                End If

                '状態が割当の場合は割当を選択
                If (.m_InitialCond.Default_MitState And FK03Mit.genmFK03MitStateBit.Sit) = FK03Mit.genmFK03MitStateBit.Sit Then
                    ' Runs whenever the Sit bit is present in Default_MitState, whatever other
                    ' bits are also set.
                    .ChangeEnabled_MitState(False)
                End If

                '複数行選択の場合のみ「全選択」「全解除」を表示する
                If .m_InitialCond.CanMultiSelect = True Then
                    .btnAll.Visible = True
                    .btnNone.Visible = True
                Else
                    .btnAll.Visible = False
                    .btnNone.Visible = False
                End If

                '伝票表示ボタンの表示非表示
                If .m_InitialCond.CanUseDenpyoHyouji = True Then
                    .btnDenpyo.Visible = True
                Else
                    .btnDenpyo.Visible = False
                End If

                .btnSelect.Enabled = False
                .lblSrsrchTop.Text = ""
            End With

            nRet = 0

        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString _
                & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try

EXITPOINT:
        Return nRet

    End Function

#End Region

#Region "Protected Methods"

#End Region

#Region "Private Methods"

    Private Sub FRM_FK03_MIT_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim strErrMsg As String = ""

        Dim sWindowState As String = ""

        If m_IsFirstCall = True Then             '初回だけ実行

            ' Requires the form to be shown with an Owner, since the owner's name is part of the
            ' ini section name.
            Me.m_sIniSectionNm = Me.Name & " <= " & Me.Owner.Name         'iniファイルの書き込みキー名を決定 [現在のフォーム名] <= [前フォーム名]

            '列幅を記録していたiniファイルから復元
            Call RestoreColWidth()

            ' A failure here is only reported; loading continues with the panel heights it already
            ' has.
            If ShrinkJoken2Panel(strErrMsg) <> 0 Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            '検索オプション一式を非表示とする
            Call DispJoken2(Me.m_IsDispJoken2)

            '--------------------------------------------------------------------------------------
            ' 位置、サイズ復元処理(位置→サイズ) - このウィンドウを製作するときに利用
            '--------------------------------------------------------------------------------------
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.m_sIniSectionNm, "WindowState", sWindowState) = 0 AndAlso IsNumeric(sWindowState) = True Then
                ' A stored 1 places the form at the right/top, the Maximized value maximizes it,
                ' and any other number restores left, top, width and height one by one, skipping
                ' each key that is missing or not numeric.
                Select Case CInt(sWindowState)
                    Case 1 '通常
                        Call Com09.COM09_LocateForm(Me, Com09.Com09_PosH.Right, Com09.Com09_PosV.Top)
                    Case FormWindowState.Maximized '最大化
                        Me.WindowState = FormWindowState.Maximized
                    Case Else
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.m_sIniSectionNm, "GamenLeft", sWindowState) = 0 AndAlso IsNumeric(sWindowState) = True Then
                            Me.Left = CInt(sWindowState)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.m_sIniSectionNm, "GamenTop", sWindowState) = 0 AndAlso IsNumeric(sWindowState) = True Then
                            Me.Top = CInt(sWindowState)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.m_sIniSectionNm, "GamenWidth", sWindowState) = 0 AndAlso IsNumeric(sWindowState) = True Then
                            Me.Width = CInt(sWindowState)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.m_sIniSectionNm, "GamenHeight", sWindowState) = 0 AndAlso IsNumeric(sWindowState) = True Then
                            Me.Height = CInt(sWindowState)
                        End If
                End Select
            Else
                ' With no stored window state, or a non-numeric one, the form takes the default
                ' right/top placement.
                Call Com09.COM09_LocateForm(Me, Com09.Com09_PosH.Right, Com09.Com09_PosV.Top)
            End If

            '初回なら検索実行
            If FK01.gunyDENPYO_KENSAKU_INIT_ON = FKDef.genmKyokaKbn.Ari Then
                ' The first search runs on opening only when the initial-search setting is Ari.
                Call SearchData(False)  'データ検索 [初回]
            End If

        Else

            ' A saved SQL string together with a dataset means a search already ran, so
            ' SearchData(True) reruns that SQL to pick up data changes instead of building a new
            ' query.
            If m_sSql <> "" AndAlso m_ds IsNot Nothing Then      '前回まで検索をしているはずだ

                ' 再検索が必要になる前提の処理後、勝手に検索を実行する
                Call SearchData(True)       'データ検索 [再検索(SQL文に対しデータ更新のみ反映させる)]

            ElseIf FK01.gunyDENPYO_KENSAKU_INIT_ON = FKDef.genmKyokaKbn.Ari Then

                Call SearchData(False)  'データ検索 [初回]

            End If

        End If
        ' Cleared after either branch, so ini restoration and placement happen only on the first
        ' Load.
        m_IsFirstCall = False

    End Sub

    Private Sub FRM_FK03_MIT_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged

        ' Disabling the form shows the wait cursor and starts the progress animation, and enabling
        ' it again reverses both, so the indicator follows whatever code toggles Enabled.
        If Me.Enabled = True Then
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If

    End Sub

#End Region

End Class
