' Builds a search form that shows result rows in a locked, 12-column spread and restores its own
' window placement. The constructor stores the caller's initial conditions, prepares named styles
' and a sheet skin, then calls MyInitialize. MyInitialize sets up the spread, shortcuts, the
' cboJigyou combo and the default search dates, then applies the caller's defaults and locks. On
' the first Load the form reads its placement from an ini section, then runs SearchData(False).
' Later loads rerun SearchData, passing True only when an earlier query and dataset exist. While
' the form is disabled it shows a wait cursor and a progress animation.
Option Explicit On
Option Strict On

Imports System.Drawing
Imports System.Drawing.Color
Imports System.Diagnostics
Imports FarPoint.Win.Spread
Imports MiteRio.FK03JyuMei.gtypFK03JyuMeiInitialCond
Imports MiteRio.FK03JyuMei.genmFK03JyuMei_SyukkaFlBit
Imports MiteRio.FK03JyuMei.genmFK03JyuMei_KanseiOnlyBit
Imports FarPoint.Win.Spread.CellType

Partial Public Class FRM_FK03_JYU_MEI
    Inherits System.Windows.Forms.Form

    '-------------------------------------------------------------------
    '   Ｃｏｎｓｔ
    '-------------------------------------------------------------------

    Private C_CHILDSHEET_COLHEADER_BACKCOLOR As Color = Color.Khaki      'HD<>BD ゆずった方の共通色

    '-------------------------------------------------------------------
    '   Ｖａｒ
    '-------------------------------------------------------------------
    ''' <summary>
    ''' The upper bound 14 gives 15 elements, indexes 0 to 14.
    ''' </summary>
    Private m_nBdColumnWidth(14) As Single

    ''' <summary>
    ''' These are the default search dates, set in MyInitialize: the first becomes the first day of
    ''' the previous month as yyyyMMdd, and the second stays empty.
    ''' </summary>
    Private m_sSearchYmd_1_Def As String = ""
    Private m_sSearchYmd_2_Def As String = ""

    ''' <summary>
    ''' These are the two heights for the second condition panel, shown and collapsed;
    ''' m_IsDispJoken2 is passed to DispJoken2 on the first load.
    ''' </summary>
    Private m_nGrpJoken2Height_Disp As Integer = 190
    Private m_nGrpJoken2Height_Hide As Integer = 20
    Private m_IsDispJoken2 As Boolean = False

    Private m_sBaseSql As String = ""      'いったんSELECTすると変わる（最後のSELECTしたSQL文が入ってる）
    Private m_sHdSql As String = ""        'いったんSELECTすると変わる（最後のSELECTしたSQL文が入ってる）
    Private m_sBdSql As String = ""        'いったんSELECTすると変わる（最後のSELECTしたSQL文が入ってる）

    Private m_nHdSelectRow As Integer = -1
    Private m_nBdSelectRow As Integer = -1

    ''' <summary>
    ''' This stays True until the end of the first Load, and it chooses between a full placement
    ''' restore and a plain re-search.
    ''' </summary>
    Private m_IsFirstCall As Boolean = True
    Private m_RefreshOnly_On_Knsk As Boolean = False

    ''' <summary>
    ''' Load sets this to "&lt;form name&gt; &lt;= &lt;owner name&gt;", so the same form opened from
    ''' different owners keeps separate ini settings.
    ''' </summary>
    Private m_sIniSectionNm As String = ""

    Private m_sBgErrMsg As String = ""


    '-------------------------------------------------------------------
    '   呼び出すときのカタチを規定するもの
    '      ①Main.InvokeとChild.New
    '      ②Main.ShowDialogとChild用Delegateと呼び出し関数
    '      ③Main.Runとchild.Show
    '  の３つ
    '-------------------------------------------------------------------
    Public Sub New(ByVal PI_InitialCond As gtypFK03JyuMeiInitialCond)
        MyBase.New()

        'この呼び出しはデザイナーで必要です。
        InitializeComponent()

        Dim sErrMsg As String = ""

        ' Errors from this block end up in sErrMsg, and the Finally block shows them and sets
        ' DialogResult to Abort. The early Return after SpdMakeNamedStyle still passes through
        ' Finally, so its message is shown too.
        Try
            'InitializeComponent() 呼び出しの後で初期化を追加します。
            m_InitialCond = PI_InitialCond

            If SpdMakeNamedStyle(sErrMsg) <> 0 Then Return
            Dim Dir As String = ""

            COM05_PathBuild(gstrSkinDirNm, "FKLineSkin.skn", Dir)
            ' A failed skin load is not fatal: the user sees the reason and the sheet falls back
            ' to the default skin.
            Try
                m_MySkinBd = FarPoint.Win.Spread.SheetSkin.Load(Dir)
            Catch ex As Exception
                Call MessageBox.Show("シートのカスタムスキンの読み込みに失敗しました。" & ControlChars.CrLf & ControlChars.CrLf & "<エラーの詳細>" & ControlChars.CrLf & ex.Message, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                m_MySkinBd = FarPoint.Win.Spread.DefaultSkins.Default
            End Try

            Call MyInitialize(sErrMsg)
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names this class
            ' and method after the exception text.
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            sErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    Private Function MyInitialize(ByRef PO_ErrMsg As String) As Integer
        Dim Rtn As Integer

        ' Rtn stays -255 unless every step finishes. An Exit Try after a failed helper leaves
        ' PO_ErrMsg as that helper filled it.
        Rtn = -255
        Try
            PO_ErrMsg = ""

            With spd1
                .TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
                .Dock = DockStyle.Fill
                .SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
                Call SpdComm.SetFocusIndicator(spd1)
                Call SpdComm.ChangeInputmap_Parent(spd1, FarPoint.Win.Spread.OperationMode.Normal)
            End With

            With spd1_Main
                With .Columns(-1)
                    .Resizable = True
                End With
                With .RowHeader.Columns(-1)
                    .Resizable = False
                End With
                With .Rows.Default
                    .Height = 20
                End With
                With .Rows(-1)
                    .Resizable = False
                End With
                With .ColumnHeader.Rows(-1)
                    .Resizable = False
                End With

                .OperationMode = FarPoint.Win.Spread.OperationMode.Normal
                .AutoGenerateColumns = False                        'ｼｰﾄを自動で生成しない
                .DataAutoCellTypes = False                          'ユーザがセルを設定するタイプ
                .DataAutoSizeColumns = False                        '列幅自動調整
                ' Each of the 12 columns is bound through DataField to the fldIdHd member with the
                ' same index and is locked. The loop from 11 To 11 runs once and hides only the
                ' last column.
                .ColumnCount = 12

                For ii As Integer = 0 To 11
                    With .Columns(ii)
                        .DataField = CType(ii, fldIdHd).ToString()
                        .Locked = True
                    End With
                Next
                For ii As Integer = 11 To 11
                    .Columns(ii).Visible = False
                Next

                ' The sheet starts with no data source and no rows until a search fills it.
                .DataSource = Nothing
                .RowCount = 0
            End With

            Call SetNrmCtlProperty()

            If SetShortcutsAll(PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            If FK04_SetCombo_Jigyou(True, PO_ErrMsg, cboJigyou) < 0 Then
                Exit Try
            End If

            ' The server time is cut to the first of its month and then moved back one month. A
            ' date in March gives the 1st of February in yyyyMMdd, and a January date gives the
            ' 1st of December of the previous year.
            m_sSearchYmd_1_Def = Strings.Format(CDate(gcnnMain.GetSvrTime(False)), "yyyy/MM") & "/01"
            m_sSearchYmd_1_Def = Strings.Format(DateAdd("m", -1, CDate(m_sSearchYmd_1_Def)), "yyyyMMdd")
            m_sSearchYmd_2_Def = ""

            Call InitJoken()

            If DispSetting_By_DenpyoKinou(PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            'インスタンス変数を呼び出し元の条件を考慮して初期値を設定
            With m_InitialCond
                'Select & G1 & G2 & G3の共通キー
                Me.txtTokskCd.Text = .Default_TokskCd
                Me.txtTokskCd.CdCheck()
                If .IsLock_TokskCd Then
                    Me.txtTokskCd.ReadOnly = True
                End If
                If (.Default_SyukkaFl And genmFK03JyuMei_SyukkaFlBit.Lock) = genmFK03JyuMei_SyukkaFlBit.Lock Then
                    Call ChangeEnabled_SyukkaFl(False)
                End If
                If (.Default_KanseiOnly And genmFK03JyuMei_KanseiOnlyBit.Lock) = genmFK03JyuMei_KanseiOnlyBit.Lock Then
                    chkKanseiOnly.Enabled = False
                End If
                ' The currency label and its title are both hidden when gunyGAIKOKU_RIYO is 0. A
                ' blank code hides only the title, which leaves an empty value label in place.
                lblTukaCd.Text = .Lock_TukaCd                               '通貨コードのロック
                If gunyGAIKOKU_RIYO = 0 Then
                    lblTukaCd.Visible = False
                    lblTukaCdTitle.Visible = False
                End If
                If lblTukaCd.Text.Trim = "" Then
                    lblTukaCdTitle.Visible = False
                End If
                btnDenpyo.Visible = .CanUseDenpyoHyouji

                Me.txtHinCd.Text = .Default_HinCd
                Me.txtHinCd.CdCheck()
                If .IsLock_HinCd Then
                    Me.txtHinCd.ReadOnly = True
                End If
            End With

            ' The select button starts disabled here, whatever the caller's conditions are.
            btnSelect.Enabled = False

            Rtn = 0
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        End Try
        Return Rtn
    End Function

    Private Sub FRM_FK03_JYU_MEI_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim sTmpIni As String = ""
        Dim sErrMsg As String = ""

        ' Owner is dereferenced on the next line, so the first load needs the form to have been
        ' shown with an owner.
        If m_IsFirstCall Then
            '画面上のセンタリング（位置復元）
            m_sIniSectionNm = Me.Name & " <= " & Me.Owner.Name
            RestoreColWidth()
            ' If the panel cannot shrink, the user only sees a message and loading goes on.
            If ShrinkJoken2Panel(sErrMsg) <> 0 Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                'キャンセルしても中断はしない
            End If
            Call DispJoken2(m_IsDispJoken2)

            ' A stored WindowState of 1 does not restore a minimized window; it places the form at
            ' the right top, the same as a missing or non-numeric value. A value of 2 maximizes
            ' the form, and any other number restores each of left, top, width and height on its
            ' own, only when that entry reads back as numeric.
            If COM05_IniGet(gstrMyPgIniFullPath, m_sIniSectionNm, "WindowState", sTmpIni) = 0 Then
                If IsNumeric(sTmpIni) Then
                    Select Case CInt(sTmpIni)
                        Case 1      'Minimized
                            COM09_LocateForm(Me, Com09_PosH.Right, Com09_PosV.Top)

                        Case 2      'Maximized
                            Me.WindowState = FormWindowState.Maximized

                        Case Else   'Normal

                            If COM05_IniGet(gstrMyPgIniFullPath, m_sIniSectionNm, "GamenLeft", sTmpIni) = 0 Then
                                If IsNumeric(sTmpIni) Then
                                    Me.Left = CInt(sTmpIni)
                                End If
                            End If
                            If COM05_IniGet(gstrMyPgIniFullPath, m_sIniSectionNm, "GamenTop", sTmpIni) = 0 Then
                                If IsNumeric(sTmpIni) Then
                                    Me.Top = CInt(sTmpIni)
                                End If
                            End If
                            If COM05_IniGet(gstrMyPgIniFullPath, m_sIniSectionNm, "GamenWidth", sTmpIni) = 0 Then
                                If IsNumeric(sTmpIni) Then
                                    Me.Width = CInt(sTmpIni)
                                End If
                            End If
                            If COM05_IniGet(gstrMyPgIniFullPath, m_sIniSectionNm, "GamenHeight", sTmpIni) = 0 Then
                                If IsNumeric(sTmpIni) Then
                                    Me.Height = CInt(sTmpIni)
                                End If
                            End If

                    End Select
                Else
                    COM09_LocateForm(Me, Com09_PosH.Right, Com09_PosV.Top)
                End If
            Else
                COM09_LocateForm(Me, Com09_PosH.Right, Com09_PosV.Top)
            End If

            ' The first load always searches from scratch. Later loads pass True only when an
            ' earlier SQL and a dataset are both present.
            Call SearchData(False)
        Else
            If m_sBaseSql <> "" AndAlso m_ds IsNot Nothing Then
                Call SearchData(True)
            Else
                Call SearchData(False)
            End If
        End If

        m_IsFirstCall = False
    End Sub

    '2022/07/11 WaitCursor後にもう一回処理が走る不具合の対応  ADD START
    Private Sub FRM_FK03_JYU_MEI_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged    'MOD 2017/10/05 (1)画面遷移速度向上

        ' Disabling the form shows the wait cursor and starts the progress animation, and enabling
        ' it again restores the default cursor and stops the animation.
        If Me.Enabled Then
            Me.Cursor = Cursors.Default             'MOD 2017/10/05 (1)画面遷移速度向上
            Ani_ProgressRev1.EndDsp()               'MOD 2017/10/05 (1)画面遷移速度向上
        Else
            Me.Cursor = Cursors.WaitCursor          'ADD 2017/10/05 (1)画面遷移速度向上
            Ani_ProgressRev1.StartDsp()             'MOD 2017/10/05 (1)画面遷移速度向上
        End If

    End Sub
    '2022/07/11 WaitCursor後にもう一回処理が走る不具合の対応  ADD END

End Class
