' Maintains account master rows in a FarPoint Spread grid, with hidden inline editor controls used
' for input. The constructor reads the user's permission flags and the configured accounting
' software, then calls SetSpdDefine, which uses those flags to decide which of the 26 columns are
' shown. Load marks the program as active in the database, registers shortcuts, restores the saved
' window size and position, and fills the list. FormClosing asks for confirmation while btnF5 is
' enabled, then saves the window geometry that Load reads back. SetSpdCellLock sets which cells
' can be edited in a row range, based on the permission flags and on whether column 22 holds a
' master key.
Imports MyCommon_Dll
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
Imports MyCommon_Dll.Com05
Imports OfficeOpenXml
Imports MyCommon_Dll.SYORI_LOG

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FRM_M24_001
    Inherits FRM_COM01_001

#Region "メンバー定数"
    Private Const C_WIDTH_NM_BNR As Integer = 150
    Private Const C_WIDTH_NM_TIKU As Integer = 81
    Private Const C_WIDTH_NM_TANI As Integer = 52
    '
    'セル形式名
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_YMD As String = "styYmd"
    ''' <summary>
    ''' SetSpdDefine registers this name as a currency style that accepts whole values from 0 to
    ''' 999999999.
    ''' </summary>
    Private Const C_STYLENAME_INTEGER As String = "styNum"
    '
#End Region
#Region "メンバー変数"
    ''' <summary>
    ''' Created empty in the constructor, next to m_clsKoza.
    ''' </summary>
    Private m_KozaData As List(Of CLS_M24_Koza.gtypKoza)
    ''' <summary>
    ''' Together with m_curCol, this is the position FormClosing returns the editor to when the user
    ''' cancels closing; a negative row means there is no current row.
    ''' </summary>
    Private m_curRow As Integer
    Private m_curCol As Integer
    Private m_curEditor As System.Windows.Forms.Control
    '
    'ｽﾌﾟﾚｯﾄﾞ共通
    Private m_SpdMouseDownFlg As Boolean = False  'SPDマウスダウン検出フラグ
    ''' <summary>
    ''' SetSpdDefine assigns these indices as 0, 1, 2, 3 and 22. SetSpdCellLock still refers to
    ''' columns 1, 2 and 22 by literal number, so a layout change must update both places.
    ''' </summary>
    Private m_chgCol As Integer                     'データ変更Col
    Private m_delCol As Integer                     '削除チェックCol
    Private m_cdCol As Integer                      'コードCol
    Private m_nmCol As Integer                      '名称Col
    Private m_trkCol As Integer                     '完全マスタキー退避用Col（表示しない）
    '
    Private m_mode As MyMode     'モード
    Private m_targetHjo As hjoCheck  '特定の１補助科目を対象とする（主に金融機関のみ指定のとき）
#End Region
#Region "コントロール"
    Private components As System.ComponentModel.IContainer
#End Region
#Region "コンストラクタ"
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim msg As String = ""
        ' Any exception becomes a message made of the exception text plus the declaring type and
        ' method name. Finally shows it and sets DialogResult to Abort.
        Try
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""
            m_curEditor = Nothing

            '権限
            m_kengenHyj = FK01.FK01_Kengen_CanSyokai(-1)
            m_kengenAdd = FK01.FK01_Kengen_CanAdd(-1)
            m_kengenEdt = FK01.FK01_Kengen_CanEdit(-1)
            m_kengenDel = FK01.FK01_Kengen_CanDelete(-1)

            '会計ソフト別の使用可否
            m_canUseYayoi = False
            m_canUseBugyo = False
            m_canUseBugyo_i = False
            m_canUseDaijin = False
            If FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Yayoi Then
                m_canUseYayoi = True
            ElseIf FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Bugyo_i Then
                m_canUseBugyo_i = True
            ElseIf FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Daijin Then
                m_canUseDaijin = True
            End If

            ' WinForms docks controls from the back of the z-order first. Sending the panels to
            ' the back lets them claim the edges, and the grid filled last takes the space left
            ' over.
            pnl1.SendToBack()
            pnlSetumei.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()
            spdMaster.Dock = DockStyle.Fill

            'スプレッドの初期設定
            If SetSpdDefine() <> 0 Then Exit Try

            m_clsKoza = New CLS_M24_Koza(FK01.gcnnMain)
            m_KozaData = New List(Of CLS_M24_Koza.gtypKoza)
            Call MakeSentakuList()

            '一覧入力用コントロール
            cboItiranCombo.Visible = False
            txtItiranCd.Visible = False
            txtItiranNm.Visible = False
            txtItiranBankCd.Visible = False
            txtItiranSitenCd.Visible = False
            txtItiranKozaNo.Visible = False
            txtItiranBankKm.Visible = False
            txtItiranSitenKm.Visible = False
            txtItiranKanameigi.Visible = False
            txtItiranFbIraiCd.Visible = False
            txtItiranItakuCd.Visible = False
            txtItiranItakuNm.Visible = False
            txtItiranHikiFileNm.Visible = False
            txtItiranYayoiHjo.Visible = False
            txtItiranBugyoHjo.Visible = False
            txtItiranBugyoHjo_i.Visible = False
            txtItiranDaijinHjo.Visible = False
            txtItiranCd.MaxLength = 7
            txtItiranNm.MaxLength = 30
            txtItiranBankCd.MaxLength = 4
            txtItiranSitenCd.MaxLength = 3
            txtItiranKozaNo.MaxLength = 7
            txtItiranBankKm.MaxLength = 15
            txtItiranSitenKm.MaxLength = 15
            txtItiranKanameigi.MaxLength = 20
            txtItiranFbIraiCd.MaxLength = 10
            txtItiranItakuCd.MaxLength = 10
            txtItiranItakuNm.MaxLength = 40
            txtItiranHikiFileNm.MaxLength = 20
            txtItiranYayoiHjo.MaxLength = 24
            txtItiranBugyoHjo.MaxLength = 4
            txtItiranBugyoHjo_i.MaxLength = 4
            txtItiranDaijinHjo.MaxLength = 4

        Catch ex As Exception
            ' Frame 0 is the current method, so the message names this form's type and the method
            ' that failed.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub
#End Region
#Region "フォームロード"
    ''' <summary>
    ''' フォームロード
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FRM_M24_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim msg As String = ""
        Dim sRet As String = ""
        '
        Try

            '他で使われていないか状態を確認しDBを更新（※そのテーブルを使用している間ずっとロックされます）
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, msg) < 0 Then Exit Try

            'ショートカットキー登録
            CtlDef.SetShortcuts(
                Me,
                GcShortcut1,
                New String() {
                Me.txtItiranCd.Name, Me.txtItiranNm.Name,
                Me.txtItiranBankCd.Name, Me.txtItiranBankKm.Name,
                Me.txtItiranSitenCd.Name, Me.txtItiranSitenKm.Name,
                Me.txtItiranFbIraiCd.Name, Me.txtItiranKanameigi.Name,
                Me.txtItiranKozaNo.Name, Me.txtItiranYayoiHjo.Name,
                Me.txtItiranDaijinHjo.Name, Me.txtItiranBugyoHjo_i.Name,
                Me.cboItiranCombo.Name, txtItiranItakuCd.Name, txtItiranItakuNm.Name, txtItiranHikiFileNm.Name
                },
                True)

            '画面サイズ＆位置復元
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", sRet) = 0 And sRet <> "" Then
                ' The stored state is compared with the string form of the FormWindowState values.
                ' A saved Minimized state falls through with nothing applied, so the form opens at
                ' its default size and position.
                If sRet = CStr(FormWindowState.Maximized) Then
                    '「最大化」
                    Me.WindowState = FormWindowState.Maximized
                ElseIf sRet = CStr(FormWindowState.Minimized) Then
                    '「最小化」';何もしない
                Else
                    '「通常」
                    If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", sRet) = 0 And sRet <> "" Then
                        ' CInt throws on text that is not numeric. Control then goes to Catch,
                        ' which shows a message and skips FncShowItiran.
                        Me.Width = CInt(sRet)
                    End If
                    If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", sRet) = 0 And sRet <> "" Then
                        Me.Height = CInt(sRet)
                    End If
                    If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", sRet) = 0 And sRet <> "" Then
                        Me.Top = CInt(sRet)
                    End If
                    If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", sRet) = 0 And sRet <> "" Then
                        Me.Left = CInt(sRet)
                    End If
                End If
            End If

            '一覧表示
            Call FncShowItiran()

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region
    Private Sub FRM_M24_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Confirmation is asked only while btnF5 is enabled. The default button is No, so pressing
        ' Enter keeps the form open.
        If btnF5.Enabled Then
            If MessageBox.Show("終了してよろしいですか？", "口座登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                e.Cancel = True
                ' With no current row, the editor opens at row 0, column 2 (the code column).
                If m_curRow < 0 Then
                    Call ShowEditor(0, 2)
                Else
                    Call ShowEditor(m_curRow, m_curCol)
                End If
                Exit Sub
            End If
        End If

        '操作ログ書込み
        FK01.FK01_WriteOpeLog("終了", "")

        '画面サイズ＆位置保存
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)

    End Sub
#Region "キーダウンイベント"
    Private Sub FRM_M24_001_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Keys are ignored while a drop-down is open, so a key meant for the list is not taken by
        ' the form, and also while the form is disabled.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub
        If Me.Enabled = False Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Enter
                Dim nm As String = Me.ActiveControl.Name   'エラーメッセージ設定用

            ' Runs the search handler with Nothing for both arguments, so that handler must not
            ' depend on sender or e.
            Case Keys.F1
                e.Handled = True
                Call btnSearch_Click(Nothing, Nothing)
        End Select
    End Sub
#End Region
#Region "スプレッドの設定"
    ''' <summary>
    ''' スプレッドの初期設定
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetSpdDefine() As Integer
        Dim msg As String = ""
        ' Starts at -255 and becomes 0 only after every step succeeds. If a style registration
        ' fails, Exit Try leaves -255, and Finally shows the message that call returned.
        Dim C_ERR As Integer = -255

        Try


            '一覧の設定
            spdMaster.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
            SpdComm.SetFocusIndicator(spdMaster)
            SpdComm.ChangeInputmap(spdMaster)
            '
            spdMaster.SelectionBlockOptions = SelectionBlockOptions.None
            ' With single-cell selection and no block selection, only one cell is selected at a
            ' time.
            spdMaster.ActiveSheet.ReferenceStyle = Model.ReferenceStyle.R1C1
            With spdMaster.ActiveSheet.Models.Selection
                .SelectionPolicy = Model.SelectionPolicy.Single
                .SelectionUnit = Model.SelectionUnit.Cell
            End With
            spdMaster.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            '共通のセル形式
            If SpdComm.AddNamedStyle_CheckBox(spdMaster, C_STYLENAME_DELCHK, msg, False, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Try

            If SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT, msg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then Exit Try

            If SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT_RIGHT, msg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then Exit Try

            If SpdComm.AddNamedStyle_DateTime(spdMaster, C_STYLENAME_YMD, msg, DateTimeFormat.LongDate, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Try

            If SpdComm.AddNamedStyle_Currency(spdMaster, C_STYLENAME_INTEGER, 0, 0, 999999999, True, msg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.UseRegional) <> 0 Then Exit Try
            With spdMaster.ActiveSheet
                ' The grid starts with no rows. Column 0, the change-flag column (m_chgCol), stays
                ' hidden.
                .ColumnCount = 26
                .RowCount = 0
                .Columns(0).Visible = False


                ' Each of columns 16 to 19 is visible only when its accounting software is the one
                ' configured; for example, with Daijin configured only column 19 shows.
                .Columns(16).Visible = m_CanUseYayoi    '弥生のみ表示
                .Columns(17).Visible = m_CanUsebugyo    '奉行のみ表示
                .Columns(18).Visible = m_CanUseBugyo_i  '奉行iのみ表示
                .Columns(19).Visible = m_CanUseDaijin   '大臣のみ表示

                'オプションによる列表示
                If FK01.gunyMIHARAI_OPTION <> FKDef.genmMiharaiOption.Ari Then
                    .Columns(12).Visible = False
                End If
                If FK01.gunyFB_HIKI_NYUKIN_OPTION <> FKDef.genmSiyoKbn.SiyoOn Then
                    .Columns(13).Visible = False
                    .Columns(14).Visible = False
                    .Columns(15).Visible = False
                End If
                ' Columns 6 and 20 are hidden whatever the options are.
                .Columns(6).Visible = False
                .Columns(20).Visible = False

                'スプレッドcol位置
                m_chgCol = 0
                m_delCol = 1
                m_cdCol = 2
                m_nmCol = 3
                ' SetSpdCellLock reads this column by its literal index 22. An empty cell there
                ' marks a new row that is not yet saved.
                m_trkCol = 22

            End With
            '================================================================
            C_ERR = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        '
        Return C_ERR

    End Function
#End Region
    ''' <summary>
    ''' スプレッドセルロック解除
    ''' </summary>
    ''' <param name="PI_FirstRow">対象始点行</param>
    ''' <param name="PI_LastRow">対象終点行</param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Only the first row's column 22 is checked, and the result is applied to the whole range
        ' from PI_FirstRow to PI_LastRow, so the rows passed should all be new or all existing.
        ' Returns 0 on success, or -255 with PO_ErrMsg set; it shows no message itself.
        Dim C_ERR As Integer = -255
        Dim CStC As Integer
        Dim CEdC As Integer
        '
        Try

            PO_ErrMsg = ""

            '削除・変更チェック列：削除権限がなく、且つ既存データのみはロック
            If m_kengenDel = True Or spdMaster.ActiveSheet.Cells(PI_FirstRow, 22).Text = "" Then
                Call SpdComm.SetCellState(spdMaster.ActiveSheet,
                                          PI_FirstRow, 1, PI_LastRow, 1,
                                          SpdComm.genmCellState.Editable_Skip)
                spdMaster.ActiveSheet.Cells(PI_FirstRow, 1, PI_LastRow, 1).Locked = False
            Else
                Call SpdComm.SetCellState(spdMaster.ActiveSheet,
                                          PI_FirstRow, 1, PI_LastRow, 1,
                                          SpdComm.genmCellState.UnEditable_Skip)
                spdMaster.ActiveSheet.Cells(PI_FirstRow, 1, PI_LastRow, 1).Locked = True
            End If

            '完全マスタキーに応じて処理
            If (m_kengenAdd = True And spdMaster.ActiveSheet.Cells(PI_FirstRow, 22).Text = "") Or (m_kengenEdt = True And spdMaster.ActiveSheet.Cells(PI_FirstRow, 22).Text <> "") Then
                '追加権限があり、且つ新規入力行　または、修正権限があり、且つ既存データの場合
                Call SpdComm.SetCellState(spdMaster.ActiveSheet,
                                         PI_FirstRow, 2, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1,
                                         SpdComm.genmCellState.Editable_NoSkip)
                '既存データの場合、口座コードはロック
                If spdMaster.ActiveSheet.Cells(PI_FirstRow, 22).Text <> "" Then
                    ' For an existing row, the code column is locked so that the stored key cannot
                    ' be changed.
                    Call SpdComm.SetCellState(spdMaster.ActiveSheet,
                                             PI_FirstRow, 2, PI_LastRow, 2,
                                             SpdComm.genmCellState.UnEditable_Skip)
                End If
                '表示のみの列
                CStC = 22
                CEdC = 25
                Call SpdComm.SetCellState(spdMaster.ActiveSheet,
                                          PI_FirstRow, CStC, PI_LastRow, CEdC,
                                          SpdComm.genmCellState.UnEditable_Skip)
            Else
                '追加権限がない、且つ、既存データのみ、または、修正・削除権限がなく、既存データのみ
                Call SpdComm.SetCellState(spdMaster.ActiveSheet,
                                         PI_FirstRow, 2, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1,
                                         SpdComm.genmCellState.UnEditable_Skip)
            End If
            C_ERR = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try

        '
        Return C_ERR
    End Function
End Class
