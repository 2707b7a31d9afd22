' A maintenance screen for three masters (offices, departments and staff), each shown on its own
' sheet of one spreadsheet, spdMaster. The constructor reads permission and accounting-software
' flags, defines the sheets' styles and columns through SetSpdDefine, then creates the three
' repositories and fills the office combo. Load restores the saved window geometry from the
' program's ini file and then calls FncShowItiranTanto. When btnF5 is enabled, closing asks for
' confirmation before it writes the geometry back. SetSpdCellLockJigyou and SetSpdCellLockBuka
' lock or unlock a range of rows from the permission flags and from whether the row already
' exists.
Option Strict On
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
''' <summary>
''' StaffMasterForm  :  担当者登録
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class StaffMasterForm
    Inherits FRM_COM01_001

#Region "定数など"
    ' スタイル名称(Cell Type)
    Private Const CLASS_NAME As String = "StaffMasterForm."                 ' クラス名（メソッド名の接頭辞）
    ''' <summary>
    ''' Keys under which SetSpdDefine registers named styles in spdMaster.NamedStyles; a failed
    ''' registration stops the remaining ones from being added.
    ''' </summary>
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"                ' 削除チェックボックス用
    Private Const C_STYLENAME_TEXT As String = "styText"                    ' テキスト用(0)
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"         ' 数字右寄せ  
    Private Const C_STYLENAME_YMD As String = "styYmd"                      ' 年月日用
    Private Const C_STYLENAME_INTEGER As String = "styNum"                  ' 数字のみ
    ''' <summary>
    ''' Unlike the other styles, this one is built directly in SetSpdDefine rather than through
    ''' SpdComm: ASCII input, shown as '*', locked.
    ''' </summary>
    Private Const C_STYLENAME_PASSWORD As String = "styPass"                ' パスワード（＊）
    ' ===================================================================================================
    ' マスタ名称
    ' ===================================================================================================
    Private Const C_LST_FMT_FILENM As String = "\FkHb_ListFmtMst.xlsm"      ' リスト出力用フォーマットファイル名
    Private Const C_WK_TXTFILE_NM As String = "\wk_担当者登録.txt"              ' 出力ファイル名
    Private Const C_WK_EXP_TXTFILE_NM As String = "\wk_担当者登録Exp.txt"  ' 出力ワーク項目ファイル名
    Private Const C_LST_EXP_MACRO_NM As String = "gSubMst_MakeExoprt"       ' リスト出力用マクロ
#End Region

#Region "変数"
    ''' <summary>
    ''' All three lists are created empty in the constructor, after SetSpdDefine succeeds; they stay
    ''' Nothing if it fails.
    ''' </summary>
    Private m_jgData As List(Of OfficeRepository.OfficeRecord)              ' 事業データ
    Private m_bkData As List(Of CLS_M28_Buka.gtypBuka)                      ' 部門データ
    Private m_tnData As List(Of CLS_M29_Tanto.gtypTanto)                    ' 担当者データ

    ''' <summary>表示中のマスタ（値は spdMaster のシート番号）</summary>
    Private Enum SheetKind As Integer
        ''' <summary>
        ''' The values double as sheet indexes: SetSpdDefine sizes Sheets(0), (1) and (2) to 20, 15
        ''' and 19 columns.
        ''' </summary>
        Jigyou = 0  '事業所
        Buka = 1    '部課
        Tanto = 2   '担当者
    End Enum

    Private m_curSht As SheetKind                                           ' カレントシート
    ''' <summary>
    ''' FormClosing treats m_curRow &lt; 0 as "no current cell" and then returns the editor to row
    ''' 0, column m_cdCol.
    ''' </summary>
    Private m_curRow As Integer                                             ' カレントセルの行
    Private m_curCol As Integer                                             ' カレントセルの列
    Private m_curEditor As Control                                          ' 実体を持つエディタコントロール

    Private m_SpdMouseDownFlg As Boolean = False
    Private m_chgCol As Integer
    Private m_delCol As Integer
    Private m_cdCol As Integer
    Private m_nmCol As Integer
    Private m_rmCol As Integer
    ''' <summary>
    ''' m_trkCol through m_cnterCol is the inclusive column range that both SetSpdCellLock methods
    ''' lock as the audit columns. These fields are shared across sheets, so they must hold the
    ''' active sheet's values before either method is called.
    ''' </summary>
    Private m_trkCol As Integer
    Private m_cnterCol As Integer
    Private m_mode As MyMode

    Private m_colorSelected As Color = Color.DarkSlateBlue

    ''' <summary>
    ''' The upper bound is 2, so the array holds three slots; the constructor fills them with
    ''' radTaisyo1, radTaisyo2 and radTaisyo3, in that order.
    ''' </summary>
    Private _tabRadioButtons() As RadioButton = New RadioButton(2) {}
    Private m_targetHjo As hjoCheck
    Private m_List As List(Of MstDef.gtypMstListKoumoku) = New List(Of MstDef.gtypMstListKoumoku)

#End Region

#Region "コントロール"
    'コンポーネント デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents spdJigyou As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMaster_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents spdMaster As FarPoint.Win.Spread.FpSpread
    Friend WithEvents txtItiranRm As Ctl_GcColorText
    Friend WithEvents txtItiranNm As Ctl_GcColorText
    Friend WithEvents spdMaster_Sheet2 As FarPoint.Win.Spread.SheetView
    Friend WithEvents spdMaster_Sheet3 As FarPoint.Win.Spread.SheetView
    Friend WithEvents txtItiranYayoiBmn As Ctl_GcColorText
    Friend WithEvents txtItiranBugyoBmn As Ctl_GcColorText
    Friend WithEvents lblSetumei As Label
    Friend WithEvents pnl2 As Panel
    Friend WithEvents radTaisyo3 As RadioButton
    Friend WithEvents radTaisyo2 As RadioButton
    Friend WithEvents radTaisyo1 As RadioButton
    Friend WithEvents txtItiranCd As Ctl_GcColorText
    Friend WithEvents txtItiranMstCd As Ctl_GcCdBox
    Friend WithEvents progBar As ProgressBar
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents cboItiranCombo As Ctl_GcColorCombo
    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents _officeCombo As Ctl_GcColorCombo
    Friend WithEvents bgWorkerHyoji As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtDummy As Ctl_GcColorText
    Friend WithEvents txtItiranTanPass As Ctl_GcColorText
    Friend WithEvents txtItiranBugyoBmn_i As Ctl_GcColorText
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents txtItiranDaijinBmn As Ctl_GcColorText
    Friend WithEvents txtItiranAlpha As Ctl_GcColorText
    Friend WithEvents txtItiranStr As Ctl_GcColorText
    Friend WithEvents btnOpenImgDir As Button
#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New()

        InitializeComponent()

        ' Stays empty on success, and Finally shows a box only when it is non-empty. It is also
        ' handed to FK04_SetCombo_Jigyou.
        Dim WK_ERR_STR As String = ""

        Try
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""
            m_curEditor = Nothing

            '権限
            m_kengenHyj = FK01.FK01_Kengen_CanSyokai(-1)
            ' Each permission flag is read once, at construction, with the argument -1.
            m_kengenAdd = FK01.FK01_Kengen_CanAdd(-1)
            m_kengenEdt = FK01.FK01_Kengen_CanEdit(-1)
            m_kengenDel = FK01.FK01_Kengen_CanDelete(-1)

            '会計ソフト
            m_canUseYayoi = False
            ' All four flags are cleared first and at most one is set below. Nothing here sets
            ' m_canUseBugyo to True. These flags must be set before SetSpdDefine runs, because it
            ' reads them to show or hide the sheet 1 software columns.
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

            ' SetSpdDefine applies the tab-strip and focus settings again. Docking to Fill makes
            ' the spreadsheet take the form's whole client area.
            spdMaster.TabStripPolicy = TabStripPolicy.Always
            SpdComm.SetFocusIndicator(spdMaster)
            spdMaster.Dock = DockStyle.Fill

            ' A nonzero result means SetSpdDefine has already shown its own message. Exit Try
            ' skips creating the repositories and lists; WK_ERR_STR is still empty, so no second
            ' box appears.
            If SetSpdDefine() <> 0 Then
                Exit Try
            End If

            ' All three repositories share the connection FK01.gcnnMain.
            m_clsJg = New OfficeRepository(FK01.gcnnMain)
            m_clsBk = New CLS_M28_Buka(FK01.gcnnMain)
            m_clsTn = New CLS_M29_Tanto(FK01.gcnnMain)

            m_jgData = New List(Of OfficeRepository.OfficeRecord)
            m_bkData = New List(Of CLS_M28_Buka.gtypBuka)
            m_tnData = New List(Of CLS_M29_Tanto.gtypTanto)

            MakeSentakuList()

            FK04.FK04_SetCombo_Jigyou(False, WK_ERR_STR, _officeCombo)

            _tabRadioButtons(0) = radTaisyo1
            _tabRadioButtons(1) = radTaisyo2
            _tabRadioButtons(2) = radTaisyo3

        Catch ex As Exception
            ' GetFrame(0) is the frame of the method that builds the trace, so the message names
            ' this constructor's type and method.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WK_ERR_STR = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString() + vbCrLf + sf.GetMethod().Name
        Finally
            If WK_ERR_STR <> "" Then
                MessageBox.Show(WK_ERR_STR, "担当者登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub
#End Region

#Region "イベント"
    ''' <summary>
    ''' フォームロード
    ''' </summary>
    Private Sub FRM_M29_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim WK_ERR_STR As String = ""
        Dim wkStr As String = ""

        Try
            '-----------------------------------------------------------------------
            ' アクティブPG更新
            '-----------------------------------------------------------------------
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, WK_ERR_STR) < 0 Then
                Exit Try
            End If

            ' The state is stored as CStr of the enum, so the text is the number. Example: "2"
            ' (Maximized) maximizes the form and the size keys are ignored. "1" (Minimized)
            ' restores nothing. "0" (Normal) applies width, height, top and left, each only if its
            ' key reads successfully and is non-empty. A non-numeric value makes CInt throw, and
            ' that is reported by the Catch.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", wkStr) = 0 And wkStr <> "" Then
                If wkStr = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf wkStr <> CStr(FormWindowState.Minimized) Then
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", wkStr) = 0 And wkStr <> "" Then
                        Me.Width = CInt(wkStr)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", wkStr) = 0 And wkStr <> "" Then
                        Me.Height = CInt(wkStr)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", wkStr) = 0 And wkStr <> "" Then
                        Me.Top = CInt(wkStr)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", wkStr) = 0 And wkStr <> "" Then
                        Me.Left = CInt(wkStr)
                    End If
                End If
            End If

            ' Runs only after the geometry has been applied, so the first display happens at the
            ' restored size.
            FncShowItiranTanto()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WK_ERR_STR = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString() + vbCrLf + sf.GetMethod().Name
        Finally
            If WK_ERR_STR <> "" Then
                MessageBox.Show(WK_ERR_STR, "担当者登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' フォームクロージング
    ''' </summary>
    Private Sub FRM_M29_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Confirmation is asked only while btnF5 is enabled; otherwise the form closes straight
        ' away.
        If btnF5.Enabled = True Then
            If MessageBox.Show("終了してよろしいですか？", "担当者登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                ' Cancelling the close puts the cell editor back. With no current row it goes to
                ' row 0 in the code column, so focus is not left nowhere.
                e.Cancel = True
                If m_curRow < 0 Then
                    ShowEditor(0, m_cdCol)
                Else
                    ShowEditor(m_curRow, m_curCol)
                End If
                Exit Sub
            End If
        End If

        '終了ログを書く
        FK01.FK01_WriteOpeLog("終了", "")

        ' All five values are written whatever the state. A form closed while minimized saves "1",
        ' and the next Load then restores no size at all.
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
    End Sub

#End Region

#Region "ファンクション"

    ''' <summary>
    ''' spdデフォルトセッティング
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim WK_ERR_STR As String = ""
        ' -255 is returned unless every step below completes; only then does the method return 0.
        Dim WK_RTN As Integer = -255

        Try
            'フォーカス非表示ＯＫ
            spdMaster.TabStripPolicy = TabStripPolicy.Always
            SpdComm.SetFocusIndicator(spdMaster)

            'Textで入力は一発入力中を解除する
            Call SpdComm.ChangeInputmap(spdMaster)

            '選択範囲を非表示にする
            spdMaster.SelectionBlockOptions = SelectionBlockOptions.None


            '管理  
            spdMaster.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            ' Single-cell selection, combined with SelectionBlockOptions.None, means at most one
            ' cell is highlighted at a time.
            With spdMaster.ActiveSheet.Models.Selection
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            End With
            spdMaster.ActiveSheet.OperationMode = OperationMode.Normal

            '削除チェックボックス
            If SpdComm.AddNamedStyle_CheckBox(spdMaster, C_STYLENAME_DELCHK, WK_ERR_STR, False, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If
            'Text
            If SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT, WK_ERR_STR, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If
            '數値右寄せ
            If SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT_RIGHT, WK_ERR_STR, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If
            'DateTime
            If SpdComm.AddNamedStyle_DateTime(spdMaster, C_STYLENAME_YMD, WK_ERR_STR, CellType.DateTimeFormat.LongDate, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If
            '符号無し数字999,999,999
            If SpdComm.AddNamedStyle_Currency(spdMaster, C_STYLENAME_INTEGER, 0, 0.0, 999999999, False, WK_ERR_STR, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.UseRegional) <> 0 Then
                Exit Try
            End If

            'パスワード（＊表示）
            Dim celText As New CellType.TextCellType
            celText.AcceptsArrowKeys = FarPoint.Win.SuperEdit.AcceptsArrowKeys.CursorInText
            celText.CharacterCasing = CharacterCasing.Normal
            celText.CharacterSet = CharacterSet.Ascii
            celText.DropDownButton = False
            celText.Multiline = False
            celText.PasswordChar = "*"c
            Dim NS_Text As New NamedStyle(C_STYLENAME_PASSWORD)
            NS_Text.CellType = celText
            NS_Text.HorizontalAlignment = CellHorizontalAlignment.Left
            NS_Text.Locked = True
            NS_Text.VerticalAlignment = CellVerticalAlignment.Center
            spdMaster.NamedStyles.Add(NS_Text)

            ' 列の表示
            spdMaster.Sheets(0).Columns(0).Visible = False    ' データの更新一貫性チェックに使用される番号(S_JGSEQ)の為、非表示
            spdMaster.Sheets(1).Columns(0).Visible = False    ' データの更新一貫性チェックに使用される番号(S_JGSEQ)の為、非表示
            spdMaster.Sheets(2).Columns(0).Visible = False    ' データの更新一貫性チェックに使用される番号(S_JGSEQ)の為、非表示

            ' The counts are set after column 0 is hidden; only the column count is changed, not
            ' the existing column 0.
            spdMaster.Sheets(0).ColumnCount = 20                ' 列数
            spdMaster.Sheets(1).ColumnCount = 15                ' 列数
            spdMaster.Sheets(2).ColumnCount = 19                ' 列数

            spdMaster.Sheets(1).Columns(2).Visible = False     ' ソートキー

            ' The visibility of sheet 1 columns 7–10 follows the software flags, so at most one of
            ' them shows. Example: with Yayoi selected, only column 7 is visible. Column 8 stays
            ' hidden because m_canUseBugyo is never set True here.
            spdMaster.Sheets(1).Columns(7).Visible = m_canUseYayoi
            spdMaster.Sheets(1).Columns(8).Visible = m_canUseBugyo
            spdMaster.Sheets(1).Columns(9).Visible = m_canUseBugyo_i
            spdMaster.Sheets(1).Columns(10).Visible = m_canUseDaijin
            spdMaster.Sheets(2).Columns(13).Visible = False     ' 登録日時

            ' When foreign-use is 0, sheet 2 columns 7 and 8 are hidden; any other value leaves
            ' them at their default visibility.
            If FK01.gunyGAIKOKU_RIYO = 0 Then
                spdMaster.Sheets(2).Columns(7).Visible = False  ' 外国
                spdMaster.Sheets(2).Columns(8).Visible = False  ' 適格事業
            End If

            WK_RTN = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WK_ERR_STR = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString() + vbCrLf + sf.GetMethod().Name
        Finally
            If WK_ERR_STR <> "" Then
                MessageBox.Show(WK_ERR_STR, "担当者登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return WK_RTN

    End Function

    ''' <summary>
    ''' 入力対象をセット（事業）
    ''' </summary>
    Private Function SetSpdCellLockJigyou(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer

        ' This method works on ActiveSheet, so the office sheet must be the active one before it
        ' is called. Column 16 of PI_FirstRow alone decides "new row" (empty text) versus
        ' "existing row", and the whole range gets the same states.
        Dim WK_RTN As Integer = -255
        Dim trkcol As Integer, cnterCol As Integer

        Try

            PO_ErrMsg = ""

            '削除ボタン
            If m_kengenDel Or spdMaster.ActiveSheet.Cells(PI_FirstRow, 16).Text = "" Then
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 1, PI_LastRow, 1, SpdComm.genmCellState.Editable_Skip) '削除チェック
                spdMaster.ActiveSheet.Cells(PI_FirstRow, 1, PI_LastRow, 1).Locked = False

            Else
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 1, PI_LastRow, 1, SpdComm.genmCellState.UnEditable_Skip) '削除チェック
                spdMaster.ActiveSheet.Cells(PI_FirstRow, 1, PI_LastRow, 1).Locked = True
            End If

            '値
            '新規
            If (m_kengenAdd And spdMaster.ActiveSheet.Cells(PI_FirstRow, 16).Text = "") Or _
                (m_kengenEdt And spdMaster.ActiveSheet.Cells(PI_FirstRow, 16).Text <> "") Then
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 2, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)
                ' For an existing row, column 2 is locked again after the blanket unlock, so its
                ' value cannot be changed once saved.
                If spdMaster.ActiveSheet.Cells(PI_FirstRow, 16).Text <> "" Then        '変更ログ
                    '変更ログ
                    SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 2, PI_LastRow, 2, SpdComm.genmCellState.UnEditable_Skip)
                End If

                ' The audit range is always locked, after the unlock above, so that the later call
                ' wins.
                trkcol = m_trkCol
                cnterCol = m_cnterCol
                '作成日時,担当者,更新日時,更新者
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, trkcol, PI_LastRow, cnterCol, SpdComm.genmCellState.UnEditable_Skip)
            Else
                ' Locks columns 1 onward, which also overrides any delete-check unlock made above.
                ' Note that the checkbox's Locked property was already set separately.
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 1, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
            End If

            WK_RTN = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString() + vbCrLf + sf.GetMethod().Name
        End Try

        ' The return goes through the function name. On an exception it is -255 with the text in
        ' PO_ErrMsg and no message box, so the caller must report it.
        SetSpdCellLockJigyou = WK_RTN

    End Function

    ''' <summary>
    ''' 入力対象をセット（部門）
    ''' </summary>
    Private Function SetSpdCellLockBuka(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer
        ' This mirrors SetSpdCellLockJigyou for the department sheet: column 11 marks an existing
        ' row, and column 4 instead of column 2 is frozen once saved.
        Dim WK_RTN As Integer = -255
        Dim trkcol As Integer, cnterCol As Integer
        Try

            PO_ErrMsg = ""

            '削除ボタン
            If m_kengenDel Or spdMaster.ActiveSheet.Cells(PI_FirstRow, 11).Text = "" Then
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 1, PI_LastRow, 1, SpdComm.genmCellState.Editable_Skip) '削除チェック
                spdMaster.ActiveSheet.Cells(PI_FirstRow, 1, PI_LastRow, 1).Locked = False

            Else
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 1, PI_LastRow, 1, SpdComm.genmCellState.UnEditable_Skip) '削除チェック
                spdMaster.ActiveSheet.Cells(PI_FirstRow, 1, PI_LastRow, 1).Locked = True
            End If

            '値
            '新規
            If (m_kengenAdd And spdMaster.ActiveSheet.Cells(PI_FirstRow, 11).Text = "") Or _
               (m_kengenEdt And spdMaster.ActiveSheet.Cells(PI_FirstRow, 11).Text <> "") Then
                ' Column 4 is unlocked here first, then relocked below only when the row already
                ' exists.
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 2, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)
                If spdMaster.ActiveSheet.Cells(PI_FirstRow, 11).Text <> "" Then        '変更ログ
                    '変更ログ
                    SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 4, PI_LastRow, 4, SpdComm.genmCellState.UnEditable_Skip)
                End If


                ' The same shared m_trkCol and m_cnterCol fields are used as in the office
                ' version, so they must already point at this sheet's audit columns.
                trkcol = m_trkCol
                cnterCol = m_cnterCol


                '作成日時,担当者,更新日時,更新者
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, trkcol, PI_LastRow, cnterCol, SpdComm.genmCellState.UnEditable_Skip)
            Else
                ' Without the needed permission, every column from the delete check onward is
                ' locked for the whole row range.
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 1, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
            End If
            WK_RTN = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString() + vbCrLf + sf.GetMethod().Name
        End Try
        ' Returns 0 on success, or -255 with PO_ErrMsg filled; no message is shown here.
        SetSpdCellLockBuka = WK_RTN
    End Function

#End Region

End Class
