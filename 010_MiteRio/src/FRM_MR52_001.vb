' Shows the change history of one product, one history record at a time, on a grid whose rows are
' predefined fields. Entering a code in txtCd and pressing Enter, choosing one from the lookup, or
' clicking btnHyoji runs ShowData, which fills m_ds through MDL_MR52_001.GetData and stores its
' "Main" and "Sub" tables. ShowData then calls MoveRecord to show the newest record. btnPrev and
' btnAfter step m_rowIdx through Main with MoveRecord, which redraws the grid each time. The
' constructor and SetSpdDefine prepare the grid, SubChangeMode sets which controls are visible,
' and Load and FormClosing restore and save the window layout and column widths in the program's
' ini file.
Option Explicit On

Imports FarPoint.Win
Imports FarPoint.Win.Spread

''' <summary>
''' 商品履歴照会
''' </summary>
Public Class FRM_MR52_001

#Region "クラス内定数定義"
    ''' <summary> スタイル名。文字列 </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary> スタイル名。整数 </summary>
    Private Const C_STYLENAME_INTEGER As String = "styNum"
#End Region

#Region "列挙子"
    ''' <summary>
    ''' Grid column indexes. FieldNm holds the data column name that MoveRecord uses to index the
    ''' DataRows, and FieldKm holds the label copied into the row header. MainVal shows the record
    ''' itself, AftVal shows the after-change values, and Setumei is the description column.
    ''' </summary>
    Private Enum enmCol
        FieldNm = 0
        FieldKm = 1
        MainVal = 2
        AftVal = 3
        Setumei = 4
    End Enum

    ''' <summary>
    ''' Navigation targets for MoveRecord. EndRec has no Case of its own and is handled by Case
    ''' Else, so any value other than the three named ones means "last record".
    ''' </summary>
    Private Enum enmRec
        TopRec = 0
        EndRec = 1
        PrevRec = 2
        NextRec = 3
    End Enum
#End Region

#Region "クラス内変数宣言"
    ' データセット
    Private m_ds As New DataSet
    ' 現在の行INDEX
    Private m_rowIdx As Integer
    ' メイン履歴テーブル
    Private m_dtMain As DataTable
    ' サブ履歴テーブル
    Private m_dtSub As DataTable
#End Region

#Region "列挙子"
    ''' <summary>
    ''' Holds the last mode passed to SubChangeMode.
    ''' </summary>
    Private m_mode As MyMode
    Private Enum MyMode
        InitErr = 0     '初期処理でエラー発生
        Init = 1        '初期処理完了(SpreadのVisibleはFalse)
        Show = 2        '表示完了(SpreadのVisibleはTrue)
    End Enum
#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New()
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' Every method here follows the same pattern: a non-empty strErr, set by the Catch or by a
        ' called helper, is what makes Finally show the message box.
        Dim strErr As String = ""           'エラー内容
        Try
            ' The window caption is taken from the title label, so the two always match.
            Me.Text = lblFrmTitle.Text
            ' Docking is laid out from the back of the z-order forward, so sending the footer and
            ' title to the back lets them claim their edges first, and the Fill controls set below
            ' get the remaining space.
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()
            pnl1.Dock = DockStyle.Fill
            ProductSpread.Dock = DockStyle.Fill

            'スプレッド定義
            If SetSpdDefine() <> 0 Then Exit Sub

            '画面項目初期化
            txtCd.Text = ""
            ' Clears the record header fields so nothing is shown before the first search.
            lblLogFl.Text = ""
            lblInpman.Text = ""
            txtUpdTime.Text = ""
            ' The counter shows "current/total" as two 3-wide numbers; both are 0 until a history
            ' is loaded.
            lblCounter.Text = "  0/  0"
            ' Both navigation buttons start disabled because m_dtMain is still Nothing, and
            ' MoveRecord needs it. Only MoveRecord enables them.
            btnAfter.Enabled = False
            btnPrev.Enabled = False
            ' Column 2 is MainVal, so the cursor starts on the first field's value.
            spd1_Sheet1.SetActiveCell(0, 2)
            ProductSpread.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

        Catch ex As Exception
            ' A new StackTrace's frame 0 is the method that creates it, so the message names this
            ' class and the constructor.
            Dim objSt As New System.Diagnostics.StackTrace()
            Dim objStFrm As System.Diagnostics.StackFrame = objSt.GetFrame(0)
            strErr = ex.Message() & vbCrLf & vbCrLf _
                            & objStFrm.GetMethod().ReflectedType.ToString() & vbCrLf _
                            & objStFrm.GetMethod().Name
        Finally
            ' Abort is set only when the constructor itself catches an exception. When
            ' SetSpdDefine fails, it shows its own message and the constructor just returns.
            If strErr <> "" Then
                MessageBox.Show(strErr, "商品履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub
#End Region

#Region "イベント"
    ''' <summary>
    ''' 初期処理
    ''' </summary>
    Private Sub FRM_MR52_001_Load(sender As Object, e As EventArgs) Handles Me.Load
        '==========================
        '初期処理を行う
        '==========================
        Dim strErr As String = ""           'エラー内容
        ' One buffer is reused for every ini read below. Each read overwrites it, and each branch
        ' checks it for emptiness.
        Dim strGamenKakudai As String = ""    '画面拡大には、プログラムでは最大化させる
        Try
            'フォーカス制御対象コントロール自動設定
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strErr) < 0 Then Exit Sub

            'ホットキーを配列でセット
            Call CtlDef.SetShortcuts(Me, GcShortcut1, {"txtCd"}, True)

            '前回のレイアウトを復元
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strGamenKakudai) = 0 _
                                    And strGamenKakudai <> "" Then
                ' FormClosing saves the state as CStr(CInt(WindowState)), so Maximized (value 2)
                ' is stored and compared as "2".
                If strGamenKakudai = CStr(FormWindowState.Maximized) Then
                    '前回最大化されていたら最大化
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strGamenKakudai = CStr(FormWindowState.Minimized) Then
                    'ありえない
                Else
                    '前回通常に戻されていたとき、サイズとポジションを復元
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strGamenKakudai) = 0 _
                                    And strGamenKakudai <> "" Then
                        ' CInt throws on a non-numeric ini value. The Catch then skips the
                        ' remaining restores and the SubChangeMode(Init) call, and the error is
                        ' shown.
                        Me.Width = CInt(strGamenKakudai)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strGamenKakudai) = 0 _
                                    And strGamenKakudai <> "" Then
                        Me.Height = CInt(strGamenKakudai)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strGamenKakudai) = 0 _
                                    And strGamenKakudai <> "" Then
                        Me.Top = CInt(strGamenKakudai)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strGamenKakudai) = 0 _
                                    And strGamenKakudai <> "" Then
                        Me.Left = CInt(strGamenKakudai)
                    End If
                End If
                ' Column widths are restored whatever the window state was, but only when a
                ' WindowState entry exists, because this block sits inside that check.
                If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ColWidthMain", strGamenKakudai) = 0 _
                                    And strGamenKakudai <> "" Then
                    ' The restored widths go to the three visible value columns, using the same
                    ' keys FormClosing writes.
                    spd1_Sheet1.Columns(enmCol.MainVal).Width = CInt(strGamenKakudai)
                End If
                If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ColWidthSub", strGamenKakudai) = 0 _
                                    And strGamenKakudai <> "" Then
                    spd1_Sheet1.Columns(enmCol.AftVal).Width = CInt(strGamenKakudai)
                End If
                If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ColWidthSetumei", strGamenKakudai) = 0 _
                                    And strGamenKakudai <> "" Then
                    spd1_Sheet1.Columns(enmCol.Setumei).Width = CInt(strGamenKakudai)
                End If
            End If

            '各コントロール初期化
            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            ' Same message building as in the constructor, except that no DialogResult is set on
            ' failure here.
            Dim objSt As New System.Diagnostics.StackTrace()
            Dim objStFrm As System.Diagnostics.StackFrame = objSt.GetFrame(0)
            strErr = ex.Message() & vbCrLf & vbCrLf _
                            & objStFrm.GetMethod().ReflectedType.ToString() & vbCrLf _
                            & objStFrm.GetMethod().Name
        Finally
            ' On a load failure the message is shown and the form stays open.
            If strErr <> "" Then
                MessageBox.Show(strErr, "商品履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' 終了時処理(FormのClosingイベント)
    ''' </summary>
    Private Sub FRM_MR52_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        '==========================
        '終了処理(FormのClosingイベント)
        '==========================
        Call FK01_WriteOpeLog("終了", "")

        '画面レイアウト保存
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
        ' Size and position are saved even when the form is maximized. Load reads them back only
        ' when the saved state is Normal.
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
        ' The three column widths are saved under the keys Load reads.
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "ColWidthMain", CStr(spd1_Sheet1.Columns(enmCol.MainVal).Width))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "ColWidthSub", CStr(spd1_Sheet1.Columns(enmCol.AftVal).Width))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "ColWidthSetumei", CStr(spd1_Sheet1.Columns(enmCol.Setumei).Width))

    End Sub
    ''' <summary>
    ''' キー制御
    ''' </summary>
    Private Sub FRM_MR52_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        '関数GetCustomControlIsDroppedDown(myCtl)の戻り値について：
        'InputManの可変長コントロール/QRYCTL_CdBox/QRYCTL_Meisho が
        '(1)ドリルダウン中なら常にFalseを返します。
        '(2)存在しない時は常にFalseを返します。
        '(3)存在して普通にフォーカスを持っている時はフォーカスを持っている最も内側のコントロール(名指入力用のInputman)のドロップダウン表示状態を返します。
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub
        ' A disabled form ignores keys, which covers the period while work is running and the form
        ' has been set to Enabled = False.
        If Not Me.Enabled Then Exit Sub

        '発火条件無し
        Select Case e.KeyCode
            Case Keys.Enter
                Dim strCtrlName As String = Me.ActiveControl.Name 'Enter直後ActiveControl

        End Select
    End Sub
    ''' <summary>
    ''' フォーム上のスプレッドをデザイン設定。
    ''' </summary>
    ''' <remarks>コンストラクタで実行（実行失敗時は動かない）。</remarks>
    Private Function SetSpdDefine() As Integer
        '==========================
        '形式設定
        '---引数---------------------------
        '（引数設定）
        '---戻り値-------------------------
        'スプレッド定義ができた場合は0、できなかった場合は-255を返します
        '-----------------------------------
        Dim strErr As String = ""           'エラー内容
        ' intRtn stays -255 unless every step below succeeds, and the constructor stops setting up
        ' the form on any non-zero result.
        Dim intRtn As Integer = -255        '-255は未処理を示す
        Try
            'シートタブ設定--------------------------------
            ProductSpread.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

            'フォーカスインジケータ前景色設定--------------------------------
            SpdComm.SetFocusIndicator(ProductSpread)

            'キー入力環境設定--------------------------------
            SpdComm.ChangeInputmap(ProductSpread)

            '範囲選択設定-----------------------
            ProductSpread.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
            ' Cell references on the active sheet use R1C1 style.
            ProductSpread.ActiveSheet.ReferenceStyle = Model.ReferenceStyle.R1C1

            '========================================
            'ツールチップ設定
            ProductSpread.TextTipPolicy = FarPoint.Win.Spread.TextTipPolicy.Fixed

            '選択モード設定
            With ProductSpread.ActiveSheet.Models.Selection
                'セル・行・列選択設定
                'セル単位選択のみで選択範囲がハイライトの設定(行単位や列単位は選択されない)
                .SelectionPolicy = Model.SelectionPolicy.Single
                'セル単位で選択するモード
                .SelectionUnit = Model.SelectionUnit.Cell
            End With
            '操作モードを「標準モード」に設定
            ProductSpread.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            ' Registers a named text style and, on the next line, a named numeric style (built
            ' with the currency helper, range 0 to 999999999). A non-zero return jumps to
            ' PROC_EXIT with intRtn still -255, and the helper's strErr is shown in Finally.
            If SpdComm.AddNamedStyle_Text(ProductSpread, C_STYLENAME_TEXT, strErr, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then GoTo PROC_EXIT
            If SpdComm.AddNamedStyle_Currency(ProductSpread, C_STYLENAME_INTEGER, 0, 0.0, 999999999.0, True, strErr, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then GoTo PROC_EXIT

            'ROWヘッダーに項目名を設定
            With spd1_Sheet1
                ' Relies on the field rows already existing on the sheet. Each row header shows
                ' that row's FieldKm label.
                For intRowLoop As Integer = 0 To .RowCount - 1
                    .RowHeader.Cells(intRowLoop, 0).Text = .Cells(intRowLoop, enmCol.FieldKm).Text
                Next
            End With

            'フィールド名・項目名列を非表示
            spd1_Sheet1.Columns(enmCol.FieldNm).Visible = False
            ' FieldNm and FieldKm are only hidden, not removed. MoveRecord still reads FieldNm on
            ' every redraw.
            spd1_Sheet1.Columns(enmCol.FieldKm).Visible = False
            ' The description column gets the locked-control background color.
            spd1_Sheet1.Columns(enmCol.Setumei).BackColor = CtlDef.lockedBackColor
            '最後に正常終了をセット
            intRtn = 0

' Both success and the style-failure jump end here, and Exit Try still runs Finally.
PROC_EXIT:
            Exit Try
        Catch ex As Exception
            Dim objSt As New System.Diagnostics.StackTrace()
            Dim objStFrm As System.Diagnostics.StackFrame = objSt.GetFrame(0)
            strErr = ex.Message() & vbCrLf & vbCrLf _
                            & objStFrm.GetMethod().ReflectedType.ToString() & vbCrLf _
                            & objStFrm.GetMethod().Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "商品履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        ' 0 means the grid is fully set up; -255 means a step failed or threw.
        Return intRtn
    End Function
#End Region

#Region "共通 - CtlDef"
    ''' <summary>
    ''' コントロールの状態を一括変更
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        '==========================
        '機能：コントロールの状態を一括変更
        '※InputManの可変長コントロールを変更する時は、その一つ外側のPanelを操作する必要あり
        '---引数---------------------------
        ' Mode：変更するモード
        '---戻り値-------------------------
        '-----------------------------------
        Dim strErr As String = ""           'エラー内容
        ' Buttons F5 to F11 are marked out of use in both error and initial modes, and Show mode
        ' leaves them unchanged.
        Try
            Select Case PI_Mode
                ' Initialization error mode hides the whole main panel.
                Case MyMode.InitErr
                    'ボタンのEnabled true:押せる false:押せない
                    pnl1.Visible = False
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                ' Initial mode shows the panel and header but keeps the grid hidden until
                ' MoveRecord draws a record, then puts focus on the code box.
                Case MyMode.Init
                    'ボタンのEnabled true:押せる false:押せない
                    pnl1.Visible = True
                    pnlHd.Visible = True
                    ProductSpread.Visible = False
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    Me.ActiveControl = txtCd
                ' Show mode only makes the grid visible. MoveRecord's Finally uses that visibility
                ' to choose where focus goes.
                Case MyMode.Show
                    ProductSpread.Visible = True
                Case Else
                    ' An unknown mode is reported through strErr and the message box.
                    strErr = "入力パラメータが不正です。PI_Mode = " & CStr(CInt(PI_Mode))
            End Select
            ' Assigned after the Select, so it is also set when the mode was rejected.
            m_mode = PI_Mode
            Exit Try
        Catch ex As Exception
            Dim objSt As New System.Diagnostics.StackTrace()
            Dim objStFrm As System.Diagnostics.StackFrame = objSt.GetFrame(0)
            strErr = ex.Message() & vbCrLf & vbCrLf _
                            & objStFrm.GetMethod().ReflectedType.ToString() & vbCrLf _
                            & objStFrm.GetMethod().Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "商品履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "共通 - FormGeneral"
    ''' <summary>
    ''' 一覧画面表示
    ''' </summary>
    Private Function FncShowItiran() As Integer
        '==========================
        '一覧画面を表示する
        '---引数---------------------------
        '（引数設定）
        '---戻り値-------------------------
        '正常に開始できた場合は0、できなかった場合は-255を返します
        '-----------------------------------
        Dim strErr As String = ""           'エラー内容
        ' Returns 0 once the background worker has started. On that path the form stays disabled
        ' with the wait cursor, because only the Catch below restores them in this method.
        Dim intRtn As Integer = -255        '-255は未処理を示す
        Try
            '各コントロールの初期化
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            '明細クリア
            spd1_Sheet1.RowCount = 0

            '履歴取得
            bgWorkerHyoji.RunWorkerAsync()

            intRtn = 0
PROC_EXIT:
            Exit Try
        Catch ex As Exception
            Dim objSt As New System.Diagnostics.StackTrace()
            Dim objStFrm As System.Diagnostics.StackFrame = objSt.GetFrame(0)
            strErr = ex.Message() & vbCrLf & vbCrLf _
                            & objStFrm.GetMethod().ReflectedType.ToString() & vbCrLf _
                            & objStFrm.GetMethod().Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "商品履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' After a failure here the form switches to error mode and the main panel is
                ' hidden.
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try
        Return intRtn
    End Function
#End Region

#Region "共通 - FormOutput"
    ''' <summary>
    ''' F5押下サブルーチン
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
    End Sub
    ''' <summary>
    ''' バッチ処理
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
        '==================================
        '内容　: バッチ処理
        '引数　: 
        '備考　:
        '==================================
        Dim strErr As String = ""           'エラー内容

        '開始
        Try

            '<<<終了>>>
            Exit Try
        Catch ex As Exception
            Dim objSt As New System.Diagnostics.StackTrace()
            Dim objStFrm As System.Diagnostics.StackFrame = objSt.GetFrame(0)
            strErr = ex.Message() & vbCrLf & vbCrLf _
                            & objStFrm.GetMethod().ReflectedType.ToString() & vbCrLf _
                            & objStFrm.GetMethod().Name
        Finally
            '共通処理
            Me.Enabled = True
            ' Finally restores the form, cursor and progress display on every path, including a
            ' normal exit.
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            'エラー処理
            If strErr <> "" Then
                MessageBox.Show(strErr, "商品履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' 更新ファンクションキー押下
    ''' </summary>
    Protected Overrides Sub SubF7Syori()

    End Sub
    ''' <summary>
    ''' 追加ファンクションキー押下：SubF12Syoriは基底クラスにて定義済みです。
    ''' </summary>
    Protected Overrides Sub SubF8Syori()

    End Sub
    ''' <summary>
    ''' 'F9押下サブルーチン(新規)
    ''' </summary>
    Protected Overrides Sub SubF9Syori()
    End Sub
    ''' <summary>
    ''' 'F10押下サブルーチン
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
    End Sub
    ''' <summary>
    ''' 'F11押下サブルーチン
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
    End Sub
#End Region

#Region "表示クリック"

    ''' <summary>
    ''' Finally re-enables the form and stops the progress display even on paths where nothing in
    ''' this handler disabled them.
    ''' </summary>
    Private Sub btnHyoji_Click(sender As Object, e As EventArgs) Handles btnHyoji.Click
        Dim strErr As String = ""           'エラー内容
        Try
            ' A code runs the search; an empty box opens the lookup instead, passing a Space key
            ' event.
            If txtCd.Text <> "" Then
                Call ShowData()
            Else
                txtCd.ShowSansyo(New KeyEventArgs(Keys.Space))
            End If

        Catch ex As Exception
            Dim objSt As New System.Diagnostics.StackTrace()
            Dim objStFrm As System.Diagnostics.StackFrame = objSt.GetFrame(0)
            strErr = ex.Message() & vbCrLf & vbCrLf _
                            & objStFrm.GetMethod().ReflectedType.ToString() & vbCrLf _
                            & objStFrm.GetMethod().Name
        Finally
            '各コントロールの初期化
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If strErr <> "" Then
                MessageBox.Show(strErr, "商品履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' データ表示
    ''' </summary>
    Private Sub ShowData()
        Dim strErr As String = ""           'エラー内容
        Try
            ' The operation log is written before the fetch, so a search is logged even if it
            ' finds nothing or fails.
            FK01_WriteOpeLog("表示", "商品コード: " & txtCd.Text)

            ' m_ds is reused across searches and passed to GetData to be filled. A negative return
            ' exits, and Finally shows GetData's strErr.
            If MDL_MR52_001.GetData(txtCd.Text, m_ds, strErr) < 0 Then Exit Sub

            ' Emptiness is judged on the first table of the set, while navigation below uses the
            ' tables named "Main" and "Sub".
            If m_ds.Tables(0).Rows.Count = 0 Then
                '初期化
                lblLogFl.Text = ""
                lblInpman.Text = ""
                txtUpdTime.Text = ""
                ' Resets the counter to zero of zero.
                lblCounter.Text = "  0 /   0"
                btnAfter.Enabled = False
                btnPrev.Enabled = False
                ' The grid is hidden directly rather than through SubChangeMode, so m_mode keeps
                ' its previous value.
                ProductSpread.Visible = False
                MessageBox.Show("変更履歴はありませんでした", "商品履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.ActiveControl = txtCd
                txtCd.SelectAll()
            Else
                m_dtMain = m_ds.Tables("Main")
                m_dtSub = m_ds.Tables("Sub")
                ' Every new search starts on the last Main row, and MoveRecord overwrites m_rowIdx
                ' left over from the previous product.
                MoveRecord(enmRec.EndRec)
            End If
            Exit Try
        Catch ex As Exception
            Dim objSt As New System.Diagnostics.StackTrace()
            Dim objStFrm As System.Diagnostics.StackFrame = objSt.GetFrame(0)
            strErr = ex.Message() & vbCrLf & vbCrLf _
                            & objStFrm.GetMethod().ReflectedType.ToString() & vbCrLf _
                            & objStFrm.GetMethod().Name
        Finally
            '各コントロールの初期化
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If strErr <> "" Then
                MessageBox.Show(strErr, "商品履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' レコードの移動
    ''' </summary>
    ''' <param name="PI_iti">移動位置</param>
    Private Sub MoveRecord(PI_iti As enmRec)
        ' Picks a Main row from m_rowIdx, then fills MainVal from it. For change records it fills
        ' AftVal from the matching Sub row. It colors both columns by comparison, then sets the
        ' counter, header and buttons.
        Dim strErr As String = ""           'エラー内容
        Try
            Select Case PI_iti
                Case enmRec.PrevRec '前
                    ' At the first row, Prev only disables its button and leaves the grid as it
                    ' is. Exit Try still runs Finally, which moves focus.
                    If m_rowIdx <> 0 Then
                        m_rowIdx -= 1
                    Else
                        btnPrev.Enabled = False
                        Exit Try
                    End If
                Case enmRec.NextRec '次
                    ' At the last row, Next only disables its button, the same way.
                    If m_rowIdx <> m_dtMain.Rows.Count - 1 Then
                        m_rowIdx += 1
                    Else
                        btnAfter.Enabled = False
                        Exit Try
                    End If
                Case enmRec.TopRec
                    ' An empty Main table leaves m_rowIdx unchanged and draws nothing.
                    If m_dtMain.Rows.Count <> 0 Then
                        m_rowIdx = 0
                    Else
                        Exit Try
                    End If
                Case Else
                    ' Example: with 5 Main rows, m_rowIdx becomes 4 and the counter later reads "
                    ' 5/  5".
                    If m_dtMain.Rows.Count <> 0 Then
                        m_rowIdx = m_dtMain.Rows.Count - 1
                    Else
                        Exit Try
                    End If
            End Select

            Dim dRowMain As DataRow = m_dtMain.Rows(m_rowIdx)
            ' LOG_FL is converted to MstDef.defLogFl and selects the header label, its color, the
            ' MainVal caption and whether AftVal is shown.
            Dim fl As MstDef.defLogFl = dRowMain("LOG_FL")
            ' A LOG_FL outside these three cases leaves the label and column settings from the
            ' previously shown record, and the checks below read lblLogFl.Text.
            Select Case fl
                Case MstDef.defLogFl.Add
                    lblLogFl.Text = "新規"
                    lblLogFl.ForeColor = Color.Blue
                    spd1_Sheet1.Columns(enmCol.AftVal).Visible = False
                    spd1_Sheet1.Columns(enmCol.MainVal).Label = "新規登録"
                Case MstDef.defLogFl.UpdBefore
                    lblLogFl.Text = "変更"
                    lblLogFl.ForeColor = Color.Green
                    spd1_Sheet1.Columns(enmCol.AftVal).Visible = True
                    spd1_Sheet1.Columns(enmCol.MainVal).Label = "変更前"
                Case MstDef.defLogFl.Del
                    lblLogFl.Text = "削除"
                    lblLogFl.ForeColor = Color.Red
                    spd1_Sheet1.Columns(enmCol.AftVal).Visible = False
                    spd1_Sheet1.Columns(enmCol.MainVal).Label = "削除内容"
            End Select
            Dim dRowSub As DataRow = Nothing
            ' The branch is keyed on the label text set above, so a change record looks up its
            ' after-change values.
            If lblLogFl.Text = "変更" Then
                ' When no Sub row has CNTER equal to NEW_CNTER, dRowSub stays Nothing and the
                ' After column is cleared for this record.
                Dim aRowSub() As DataRow = m_dtSub.Select("CNTER = " & CInt(dRowMain("NEW_CNTER")))
                ' Example: NEW_CNTER 12 gives the filter "CNTER = 12". If several Sub rows match,
                ' the first one is used.
                If aRowSub.Length > 0 Then
                    dRowSub = aRowSub(0)
                End If
            End If
            '比較用（前レコードの内容。前レコードが変更の場合は変更後の内容）
            Dim dRowSubPrev As DataRow = Nothing
            ' The first record has nothing before it to compare with, so its MainVal cells stay
            ' uncolored.
            If Not (m_rowIdx = 0) Then
                ' Only change and delete records are compared with the state before them.
                ' New-registration records are never highlighted.
                If lblLogFl.Text = "変更" Or lblLogFl.Text = "削除" Then
                    ' The comparison basis is the previous Main row. If that row was a change
                    ' record, its Sub row (the state after that change) replaces it when found.
                    dRowSubPrev = m_dtMain.Rows(m_rowIdx - 1)
                    Dim fl2 As MstDef.defLogFl = dRowSubPrev("LOG_FL")
                    If fl2 <> 0 AndAlso fl2 = MstDef.defLogFl.UpdBefore Then
                        Dim aRowSubPrev() As DataRow = m_dtSub.Select("CNTER = " & CInt(dRowSubPrev("NEW_CNTER")))
                        If aRowSubPrev.Length > 0 Then
                            dRowSubPrev = aRowSubPrev(0)
                        End If
                    End If
                End If
            End If

            ' Each grid row's FieldNm text must be a column of Main, and of Sub when a Sub row is
            ' used. An unknown name makes the DataRow indexer throw into the Catch.
            For i As Integer = 0 To spd1_Sheet1.RowCount - 1
                Dim fldName As String = spd1_Sheet1.Cells(i, enmCol.FieldNm).Text
                spd1_Sheet1.Cells(i, enmCol.MainVal).Text = dRowMain(fldName).ToString
                'メインが得意先・倉庫・仕入先のときその名称を追記
                Select Case fldName
                ' Example: code "001" with name "ABC  " is shown as "001 (ABC)".
                Case "SOUKO_CD"
                    spd1_Sheet1.Cells(i, enmCol.MainVal).Text = dRowMain(fldName).ToString & " (" & dRowMain("SOUKO_RM").ToString.Trim & ")"
                Case "TOKSK_CD"
                    spd1_Sheet1.Cells(i, enmCol.MainVal).Text = dRowMain(fldName).ToString & " (" & dRowMain("TOKSK_RM").ToString.Trim & ")"
                Case "SIRSK_CD"
                    spd1_Sheet1.Cells(i, enmCol.MainVal).Text = dRowMain(fldName).ToString & " (" & dRowMain("SIRSK_RM").ToString.Trim & ")"
                Case Else
                    spd1_Sheet1.Cells(i, enmCol.MainVal).Text = dRowMain(fldName).ToString
                End Select
                ' AftVal is filled only when a matching Sub row was found.
                If dRowSub IsNot Nothing Then
                    '倉庫・仕入先・得意先は変更後の入力欄に名称も表示する
                    Select Case fldName
                        Case "SOUKO_CD"
                            spd1_Sheet1.Cells(i, enmCol.AftVal).Text = dRowSub(fldName).ToString & " (" & dRowSub("SOUKO_RM").ToString.Trim & ")"
                        Case "TOKSK_CD"
                            spd1_Sheet1.Cells(i, enmCol.AftVal).Text = dRowSub(fldName).ToString & " (" & dRowSub("TOKSK_RM").ToString.Trim & ")"
                        Case "SIRSK_CD"
                            spd1_Sheet1.Cells(i, enmCol.AftVal).Text = dRowSub(fldName).ToString & " (" & dRowSub("SIRSK_RM").ToString.Trim & ")"
                        Case Else
                            spd1_Sheet1.Cells(i, enmCol.AftVal).Text = dRowSub(fldName).ToString
                    End Select
                    ' The raw field values are compared, not the text with names appended, so for
                    ' a code field only a change in the code itself is highlighted.
                    If dRowMain(fldName).ToString <> dRowSub(fldName).ToString Then
                        spd1_Sheet1.Cells(i, enmCol.AftVal).BackColor = Color.MistyRose
                        spd1_Sheet1.Cells(i, enmCol.AftVal).ForeColor = Color.Red
                    Else
                        spd1_Sheet1.Cells(i, enmCol.AftVal).BackColor = Color.White
                        spd1_Sheet1.Cells(i, enmCol.AftVal).ForeColor = Color.Black
                    End If
                Else
                    ' Clears AftVal and resets its colors so values from the previously shown
                    ' record do not remain.
                    spd1_Sheet1.Cells(i, enmCol.AftVal).Text = ""
                    spd1_Sheet1.Cells(i, enmCol.AftVal).BackColor = Color.White
                    spd1_Sheet1.Cells(i, enmCol.AftVal).ForeColor = Color.Black
                End If
                If dRowSubPrev IsNot Nothing Then
                    ' MainVal is highlighted when the field differs from the comparison row chosen
                    ' above.
                    If dRowMain(fldName).ToString <> dRowSubPrev(fldName).ToString Then
                        spd1_Sheet1.Cells(i, enmCol.MainVal).BackColor = Color.LightCyan
                        spd1_Sheet1.Cells(i, enmCol.MainVal).ForeColor = Color.Blue
                    Else
                        spd1_Sheet1.Cells(i, enmCol.MainVal).BackColor = Color.White
                        spd1_Sheet1.Cells(i, enmCol.MainVal).ForeColor = Color.Black
                    End If
                Else
                    spd1_Sheet1.Cells(i, enmCol.MainVal).BackColor = Color.White
                    spd1_Sheet1.Cells(i, enmCol.MainVal).ForeColor = Color.Black
                End If
            Next

            ' Each number is right-aligned in 3 characters. For example, index 2 of 10 rows gives
            ' "  3/ 10"; totals above 999 widen the text.
            lblCounter.Text = String.Format("{0,3}", m_rowIdx + 1) & "/" & String.Format("{0,3}", m_dtMain.Rows.Count)
            ' When LOG_FL is 1 and dRowSub was found above, the person and time are read from
            ' dRowSub; otherwise they are read from dRowMain.
            If CInt(dRowMain("LOG_FL")) = 1 AndAlso dRowSub IsNot Nothing Then
                lblInpman.Text = dRowSub("INP_NM").ToString
                ' MNT_YMD must convert to Date, so a DBNull value throws into the Catch. The
                ' invariant culture keeps the "/" and ":" separators on any locale.
                txtUpdTime.Text = CType(dRowSub("MNT_YMD"), Date).ToString("yyyy/MM/dd HH:mm:ss", Globalization.DateTimeFormatInfo.InvariantInfo)
            Else
                lblInpman.Text = dRowMain("INP_NM").ToString
                txtUpdTime.Text = CType(dRowMain("MNT_YMD"), Date).ToString("yyyy/MM/dd HH:mm:ss", Globalization.DateTimeFormatInfo.InvariantInfo)
            End If
            ' The buttons follow the position. With a single row both are disabled, because index
            ' 0 is also the last index.
            If m_rowIdx = 0 Then
                btnPrev.Enabled = False
            Else
                btnPrev.Enabled = True
            End If
            If m_rowIdx = m_dtMain.Rows.Count - 1 Then
                btnAfter.Enabled = False
            Else
                btnAfter.Enabled = True
            End If
            ' Makes the grid visible, which is what sends focus to the grid in Finally.
            Call SubChangeMode(MyMode.Show)

        Catch ex As Exception
            Dim objSt As New System.Diagnostics.StackTrace()
            Dim objStFrm As System.Diagnostics.StackFrame = objSt.GetFrame(0)
            strErr = ex.Message() & vbCrLf & vbCrLf _
                            & objStFrm.GetMethod().ReflectedType.ToString() & vbCrLf _
                            & objStFrm.GetMethod().Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "商品履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Focus goes to the grid whenever it is visible, including after a Prev or Next click
            ' at a boundary. If an error occurs before the first record is shown, focus returns to
            ' the code box.
            If ProductSpread.Visible Then
                Me.ActiveControl = ProductSpread
            Else
                Me.ActiveControl = txtCd
                txtCd.SelectAll()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Enter is marked handled. An empty code does nothing here, unlike the Display button, which
    ''' opens the lookup.
    ''' </summary>
    Private Sub txtCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCd.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            If txtCd.Text <> "" Then
                Call ShowData()
            End If
        End If
    End Sub

    ''' <summary>
    ''' After a lookup selection the search uses txtCd.Text, not the Cd argument.
    ''' </summary>
    Private Sub txtCd_SansyoSelected(ByRef sender As Object, Cd As String) Handles txtCd.SansyoSelected
        '参照後処理
        If txtCd.Text <> "" Then
            Call ShowData()
        End If
    End Sub

    ''' <summary>
    ''' Only MoveRecord enables this button, so m_dtMain has been loaded by the time it can be
    ''' clicked.
    ''' </summary>
    Private Sub btnAfter_Click(sender As Object, e As EventArgs) Handles btnAfter.Click
        Call MoveRecord(enmRec.NextRec)
    End Sub

    ''' <summary>
    ''' The same holds here: only MoveRecord enables Prev, after m_dtMain is loaded.
    ''' </summary>
    Private Sub btnPrev_Click(sender As Object, e As EventArgs) Handles btnPrev.Click
        Call MoveRecord(enmRec.PrevRec)
    End Sub

#End Region
End Class
