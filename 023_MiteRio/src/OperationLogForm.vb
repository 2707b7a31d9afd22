''' <summary>
''' Searches operation-log records by date range, staff code, client, menu, operation kind, program
''' ID and license ID, and lists them in a FarPoint Spread sheet. The constructor restores the
''' window geometry from an INI file, registers the sheet styles and pre-fills a date range. Load
''' registers the program and enters the initial mode, and FormClosing writes the geometry back. A
''' search, started by the button or F1, runs FncErrCheck, ReadData and ShowData in that order; each
''' returns 0 on success and a negative value after it has shown its own message. The steps share
''' m_Joken as the filter, m_ds/m_dtOpeLog as the result and m_frmSyori as the progress dialog, and
''' SubChangeMode makes F10 (export options) usable only once a result is shown.
''' </summary>
Public Class OperationLogForm

    '/* ============================================================================== */
    '/*  定数                                                                          */
    '/* ============================================================================== */
    Private Const C_GAMEN_NAME As String = "操作ログ"               'メニュー等に表示する画面名称

    '   スプレッドの列構成(C16001 操作ログ)
    Private Enum enmCol
        ''' <summary>
        ''' ShowData writes each record field into the column given by these values, so changing a
        ''' value moves that field to another sheet column; ListEnd follows the last data column and
        ''' no cell is written to it.
        ''' </summary>
        OpeYmd = 0
        LogTntCd = 1
        LogTntRm = 2
        MenuNm = 3
        OpeKbn = 4
        OpeDetail = 5
        CliNm = 6
        CompNm = 7
        PG_ID = 8
        TanID = 9
        ListEnd = 10
    End Enum

    ''' <summary>
    ''' Screen states passed to SubChangeMode: InitErr hides the condition panel after a failed
    ''' Load, Init shows it with F5 to F11 disabled, and Hyoji shows the sheet and makes F10 usable.
    ''' </summary>
    Private Enum MyMode
        InitErr = 0
        Init = 1
        Hyoji = 2
    End Enum


    ''' <summary>
    ''' Named styles registered on the sheet by SetSpdDefine; ShowData applies only styText, to
    ''' every cell.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"                          '左寄せテキスト
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"               '右寄せテキスト
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"             '中央テキスト
    Private Const C_STYLENAME_CURRENCY As String = "styCurrencyTextCnter"     '通貨形式テキスト

    '/* ------------------------------------------------------------------------------ */
    '/*  内部定数定義                                                                  */
    '/* ------------------------------------------------------------------------------ */
    Private Const C_DSN_PAGEROW As Integer = 78           'データ数／スプレッド１ページ
    Private Const C_DSN_MEISAI_CNT As Integer = 5          '明細行数
    '/* ============================================================================== */
    '/*  変数                                                                          */
    '/* ============================================================================== */
    '   コントロールの表示/入力可/不可制御
    Private m_mode As MyMode

    ''' <summary>
    ''' Result set for the current search; ReadData disposes the previous one and creates a new one
    ''' each time, so only the latest search's tables are held.
    ''' </summary>
    Private m_ds As DataSet

    '出力するExcelのフォーマット
    Public m_ExcelTemplateNm As String

    ''' <summary>
    ''' Full designer height of grpJoken1, captured in the constructor before DispJoken1 first
    ''' collapses the group; DispJoken1 restores the group to this height and derives from it how
    ''' far to move the form and grpKekka.
    ''' </summary>
    Private m_Height_Joken1 As Integer               '詳細条件1の高さ

    ''' <summary>
    ''' Current state of the detail-condition group, flipped by btnSyousai; it starts False, so the
    ''' constructor collapses the group.
    ''' </summary>
    Private m_IsDispJoken1 As Boolean = False        '詳細条件1の表示/非表示 True:表示、False:非表示

    ''' <summary>
    ''' Any exception here is shown in a warning box and sets DialogResult to Abort; an early return
    ''' after SetSpdDefine fails leaves DialogResult unchanged, because that failure has already
    ''' shown its own message.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim strMsg As String = ""
        Dim strWinState As String = ""
        Try

            ' The window caption is taken from the title label, so both always show the same text.
            Me.Text = lblFrmTitle.Text
            spdBody.Visible = False

            ' Must be read before DispJoken1 shrinks the group to 20, otherwise the full height
            ' would be lost.
            m_Height_Joken1 = Me.grpJoken1.Height
            Call DispJoken1(m_IsDispJoken1)
            '前回終了時のウィンドウ状態・位置を復元する
            pnl1.Dock = DockStyle.Fill
            ' A saved value is applied only when the INI read returns 0 and is non-empty. The
            ' state is compared in the same string form FormClosing writes: Maximized restores
            ' only the maximized state, a saved Minimized state is ignored so the form never opens
            ' minimized, and any other state restores size and position from four separate keys.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strWinState) = 0 And strWinState <> "" Then
                If strWinState = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strWinState <> CStr(FormWindowState.Minimized) Then
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWinState) = 0 And strWinState <> "" Then
                        ' CInt throws on a non-numeric INI value; the exception falls to Catch, so
                        ' the form reports it and ends with Abort.
                        Me.Width = CInt(strWinState)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWinState) = 0 And strWinState <> "" Then
                        Me.Height = CInt(strWinState)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strWinState) = 0 And strWinState <> "" Then
                        Me.Top = CInt(strWinState)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWinState) = 0 And strWinState <> "" Then
                        Me.Left = CInt(strWinState)
                    End If
                End If
            End If

            'インプットマン以外はログ期間の設定を出来なくする
            If Not gstrInpMan = "9999" Then
                ' The retention-period button stays visible only when gstrInpMan equals "9999".
                btnLogTerm.Visible = False
            End If
            'エクセルのテンプレート名称
            m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"

            ' Runs before Load, which reads m_Joken.SaveLogM to build the retention-period label.
            Call m_Joken.Initialize()
            '画面サイズを調整する
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            'スプレッドの定義をする
            spdBody.Visible = False
            spdBody.Dock = DockStyle.Fill
            ' A failed sheet definition skips the date pre-fill and text clearing below;
            ' SetSpdDefine has already shown the cause.
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If
            '操作日に要素入力
            txtOpeYmdFr.Text = Now.AddDays(-6).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            ' The default range runs from six days ago to today, both as invariant yyyyMMdd text.
            ' Its difference of 6 days is the largest span FncErrCheck accepts without asking for
            ' confirmation.
            txtOpeYmdTo.Text = Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            'ログイン担当のテキストをクリア
            txtCliNm.Text = ""
            txtMenuNm.Text = ""
            txtOpeKbn.Text = ""
            txtLogTanCd.Text = ""
            lblTntRm.Text = ""
            txtPGID.Text = ""
            txtTanID.Text = ""

        Catch ex As Exception
            ' A fresh StackTrace's frame 0 is the method that builds it, so the message adds this
            ' method's declaring type and name to the exception text; every handler in the form
            ' uses the same pattern.
            strMsg = ex.Message & vbCrLf & vbCrLf _
                   & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                   & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Abort marks a failed construction for the code that shows the form.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub OperationLogForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strMsg As String = ""
        Try
            ' A negative result ends Load; Finally shows a message and switches to InitErr only if
            ' the call filled strMsg.
            If FK01.FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg) < 0 Then
                Exit Sub
            End If

            'ファンクションキーの表示名称を定義
            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            ' Shows the condition panel with F5 to F11 unusable until a search has displayed data.
            Call SubChangeMode(MyMode.Init)

            ' An empty SaveLogM is shown as "not set" instead of a month count.
            If m_Joken.SaveLogM <> "" Then
                Me.lblSaveLogM.Text = "ログ保持期間： " & m_Joken.SaveLogM & "ヶ月"
            Else
                Me.lblSaveLogM.Text = "ログ保持期間：未設定"
            End If


        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf _
                   & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                   & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    Private Sub OperationLogForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Geometry is saved on every close, whatever the window state, and the constructor reads
        ' it back on the next open.
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CType(Me.WindowState, String))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CType(Me.Width, String))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CType(Me.Height, String))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CType(Me.Top, String))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CType(Me.Left, String))
        Call FK01.FK01_WriteOpeLog("終了", "")
    End Sub

    Private Sub OperationLogForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F1 runs a search only when no dropdown of the active control is open and the form is
        ' enabled; btnSearch_Click disables the form while it runs, so F1 cannot start a second
        ' search during one.
        If Not CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            If Me.Enabled Then

                Select Case e.KeyCode
                    Case Keys.F1
                        e.Handled = True
                        Call btnSearch_Click(Nothing, Nothing)
                End Select

            End If

        End If
    End Sub

    ''' <summary>
    ''' Spreadの定義
    ''' </summary>
    ''' <remarks></remarks>
    Private Function SetSpdDefine() As Integer
        ' Returns 0 only when all four named styles are registered. Any helper failure exits the
        ' Try with -255 and its message in strMsg, which Finally shows.
        Dim strMsg As String = ""
        Dim iRet As Integer = -255
        Try

            ' Sheet tabs are drawn below the grid.
            spdBody.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Bottom

            ' Shared helpers set the focus indicator and the input map of spdBody.
            SpdComm.SetFocusIndicator(spdBody)

            SpdComm.ChangeInputmap(spdBody)

            'スプレッドの列の幅をユーザー側で調整する
            spdBody_Sheet1.Columns.Default.Resizable = True

            ' Columns can be resized by the user, and the first column stays frozen while
            ' scrolling horizontally.
            spdBody.Sheets(0).OperationMode = FarPoint.Win.Spread.OperationMode.Normal
            'Freezeは１列
            spdBody_Sheet1.FrozenColumnCount = 1

            '行ヘッダーを非表示
            spdBody_Sheet1.RowHeader.Visible = False

            '文字列
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                ' Exit Try skips the iRet = 0 below, so the caller receives -255.
                Exit Try
            End If

            '文字列右寄せ
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_RIGHT, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If

            '文字列中央
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_CENTER, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If

            '通貨形式
            If SpdComm.AddNamedStyle_Currency(
            spdBody, C_STYLENAME_CURRENCY, 0,
            -99999999999999, 99999999999999,
            True, strMsg, True, True, True,
            FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center,
            FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then
                ' The currency style is passed limits of plus and minus 99999999999999 and uses
                ' right alignment; no column in ShowData is given this style.
                Exit Try
            End If

            iRet = 0

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf _
                   & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                   & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

        Return iRet
    End Function

    ''' <summary>
    ''' ログ保持期間をコントロールします
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnLogTerm_Click(sender As Object, e As EventArgs) Handles btnLogTerm.Click

        ' Opens the retention-period dialog and repeats it until the input is a whole month count
        ' from 1 to 12, or until the user cancels.
        Try
            '操作ログ書込み
            Call FK01.FK01_WriteOpeLog("表示", "ログ保持期間: " & m_Joken.SaveLogM & "ヶ月")

            Dim UpdMonth As String
            ' Each pass sorts the reply into one of four cases. Empty text (Cancel, or a cleared
            ' box) ends without any change. Non-numeric text such as "abc" warns and asks again. A
            ' number outside 1 to 12, such as "13" or "0", warns and asks again. A number in range
            ' leaves the loop: "3" stores 3, and "2.5" passes IsNumeric and CInt rounds it to 2.
            Do '正しい入力がされるまで聞く

                '入力ダイアログ
                UpdMonth = InputBox("ログを保存する月数を入力してください。" & vbCrLf &
                                    "入力できる数字は1～12です。",
                                    "操作ログ保持期間設定",
                                    m_Joken.SaveLogM)
                '入力が数字以外
                If Not IsNumeric(UpdMonth) Then
                    'キャンセルボタン
                    If UpdMonth = "" Then
                        MsgBox("入力がキャンセルされました。" & vbCrLf &
                                "月数は更新されません。",
                                MsgBoxStyle.Information,
                                "操作ログ保持期間設定")
                        Exit Sub
                    End If
                    '数字以外
                    MsgBox("入力が正しくありません。数字を入力してください。",
                                MsgBoxStyle.Information,
                                "操作ログ保持期間設定")
                Else
                    '数字範囲
                    If CInt(UpdMonth) < 1 Or 12 < CInt(UpdMonth) Then
                        MsgBox("月数は1～12の範囲で設定してください",
                                MsgBoxStyle.Information,
                                "操作ログ保持期間設定")
                    Else
                        ' Exit Do is the only way out of the loop that goes on to update the
                        ' value; other exits leave the whole Sub.
                        Exit Do
                    End If

                End If
            Loop

            'ログ保持期間登録のため
            m_Joken.SaveLogM = CInt(UpdMonth)

            ' The new value is logged, then WriteUnyo_SaveLogMonth is called after
            ' m_Joken.SaveLogM has been updated, so it sees the new month count.
            Call FK01.FK01_WriteOpeLog("設定", "設定後のログ保持期間: " & m_Joken.SaveLogM & "ヶ月")
            Call WriteUnyo_SaveLogMonth()

            Me.lblSaveLogM.Text = "ログ保持期間： " & m_Joken.SaveLogM & "ヶ月"

        Catch ex As Exception
            ' Any exception ends the dialog with this message; for example, "1e20" passes
            ' IsNumeric but makes CInt overflow.
            MsgBox("不正な値が入力されたため処理を中止します。",
                        MsgBoxStyle.Critical,
                        "操作ログ保持期間設定")
        End Try
    End Sub

    ''' <summary>
    ''' Each step returns early on failure. The Finally block closes the progress dialog, re-enables
    ''' the form and resets the cursor on every exit path, including each Exit Sub.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        '------------------------------------------------------------
        '処理概要：スプレッドに結果を表示する
        '------------------------------------------------------------
        Dim strMsg As String = ""
        Try
            Dim intRet As Integer
            ' Disabling the form blocks input and F1 re-entry while data is read and displayed.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'ログイン担当を保持
            Call FK01.FK01_WriteOpeLog("検索", "担当者コード：" & txtLogTanCd.Text & ", 操作日: " & txtOpeYmdFr.Text & "～" & txtOpeYmdTo.Text)

            If intRet < 0 Then
                Exit Sub
            End If

            '入力チェック
            intRet = FncErrCheck()
            ' FncErrCheck returns a negative value when the date range is reversed, when the user
            ' declines a long range, or on an exception; it has already shown any message.
            If intRet < 0 Then
                Exit Sub
            End If

            'クリア
            spdBody.Visible = False

            '「処理中」ダイアログを開く
            If m_frmSyori Is Nothing Then
                ' The dialog is created only if none exists and lists two phases (data retrieval
                ' and display). It is closed and set to Nothing both at the end of a successful
                ' search and in Finally.
                m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ表示中"})
                m_frmSyori.SetBarValue(1, 0, 0)
            End If

            ' ReadData copies the current input into m_Joken and fills m_ds; on failure or cancel
            ' it has already shown its message.
            intRet = ReadData()
            If intRet < 0 Then
                Exit Sub
            End If

            ' With zero rows the sheet stays hidden, since it was hidden above, and Finally shows
            ' the zero-count message.
            If m_dtOpeLog.Rows.Count < 1 Then
                strMsg = "集計結果は０件でした。"
                Exit Sub
            End If

            If m_dtOpeLog.Rows.Count <> 0 Then

                If m_frmSyori IsNot Nothing Then
                    ' Passes the row count to the dialog, matching ShowData's one CountUp per row.
                    m_frmSyori.SetBarValue(m_dtOpeLog.Rows.Count, 0, 0)
                End If

                intRet = ShowData()
                If intRet < 0 Then
                    Exit Sub
                End If

                ' The sheet is shown only after every row has been written.
                spdBody.Visible = True

                '先頭行の先頭セルが選択されるようにする
                spdBody.ActiveSheet.SetActiveCell(0, 1) 'フォーカス
                ' The first pair scrolls the view to the top-left corner. The second pair moves
                ' the active cell to the first column of the last row and scrolls only as far as
                ' needed to bring that cell into view.
                spdBody.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                spdBody.ActiveSheet.SetActiveCell(spdBody.ActiveSheet.RowCount - 1, 0) 'フォーカス
                spdBody.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
            End If

            If m_frmSyori IsNot Nothing Then
                Call FK01.FK01_FncToTopGamen(Me.Handle, strMsg)
                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ' Leaving the search in display mode keeps F10 usable.
            Call SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf _
                   & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                   & New StackTrace().GetFrame(0).GetMethod.Name
        Finally

            ' The nested Try keeps an error while closing the dialog from stopping the form from
            ' being re-enabled and the message from being shown.
            Try
                If m_frmSyori IsNot Nothing Then
                    Call FK01.FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If

            Catch ex As Exception

            End Try

            ' These lines repeat the success-path reset, so early exits also restore the form.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' 入力チェック
    ''' </summary>
    ''' <remarks></remarks>
    Private Function FncErrCheck() As Integer
        ' Returns 0 when the search may go ahead. It returns -255 when the range is reversed, when
        ' the user answers No to a long range, or on an exception.
        Dim strMsg As String = ""
        Dim iRet As Integer = -255

        Try
            ' Applies the same adjustment as leaving the From box, so a To date earlier than From
            ' is raised to From before the checks below.
            Call txtOpeYmdFr_Validated(Nothing, Nothing)
            ' Runs the staff-code box's own code check before the search.
            Call txtLogTanCd.CdCheck()

            '操作日～操作日の大小関係をチェック
            If Trim(txtOpeYmdFr.Text) <> "" And Trim(txtOpeYmdTo.Text) <> "" Then
                ' Fixed-width yyyyMMdd text sorts in date order, so a plain string comparison
                ' finds a reversed range.
                If txtOpeYmdFr.Text > txtOpeYmdTo.Text Then
                    Me.ActiveControl = txtOpeYmdTo
                    MessageBox.Show("操作日の範囲指定が不正です", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Try
                End If
            End If

            Console.WriteLine(txtOpeYmdFr.Text)
            Console.WriteLine(txtOpeYmdFr.Value)

            ' Both boxes are converted to dates so the span can be measured in days.
            Dim dateOpeFr As Date = Com06_ToDate(txtOpeYmdFr.Text, DATESTR_TYPE.ALL)
            Dim dateOpeTo As Date = Com06_ToDate(txtOpeYmdTo.Text, DATESTR_TYPE.ALL)
            Dim intDayFromTo As Integer

            '両方未入力なら7
            If txtOpeYmdFr.Text = "        " And txtOpeYmdTo.Text = "        " Then
                ' When both boxes hold only the eight-character blank text, the span is set to 7,
                ' which forces the long-range confirmation below.
                intDayFromTo = 7
            Else
                ' The span is the difference in whole days: a range from day D to D+6 gives 6 and
                ' passes silently, while D to D+7 gives 7 and triggers the question.
                intDayFromTo = (dateOpeTo - dateOpeFr).Days
            End If
            '1週間を超えた
            If ((intDayFromTo > 6) Or (intDayFromTo < 0)) Then
                If MessageBox.Show("指定した締切日の範囲が1週間を超えています。" + vbCrLf +
                                   "読み込みに時間がかかる可能性があります。" + vbCrLf + "続けますか？" _
                                   , C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                   MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then
                    Exit Try
                End If
            End If

            iRet = 0

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf _
                   & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                   & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
        Return iRet
    End Function


    ''' <summary>
    ''' データを読込む
    ''' </summary>
    ''' <remarks></remarks>
    Private Function ReadData() As Integer

        ' Copies the trimmed screen conditions into m_Joken, replaces m_ds and calls
        ' GetData_OpeLog. It returns 0 on success and -255 on a read failure, an exception or a
        ' cancel, after showing the message.
        Dim strMsg As String = ""
        Dim iRet As Integer = -255

        Try
            '入力された条件でデータを絞り込む
            m_Joken.OpeYmdFr = txtOpeYmdFr.Text.Trim
            m_Joken.OpeYmdTo = txtOpeYmdTo.Text.Trim
            m_Joken.LogTntCd = txtLogTanCd.Text.Trim
            m_Joken.CliNm_Like = txtCliNm.Text.Trim
            m_Joken.PG_ID = txtPGID.Text.Trim
            m_Joken.MenuNm_Like = txtMenuNm.Text.Trim
            m_Joken.OpeKbn = txtOpeKbn.Text.Trim
            m_Joken.TanID = txtTanID.Text.Trim
            m_Joken.C16Log = chkC16Log.Checked
            m_Joken.ASLog = chkASLog.Checked

            If m_frmSyori IsNot Nothing Then
                Call m_frmSyori.SetBarValue(1, 0, 0)
            End If

            ' The previous result is disposed before a new DataSet is created, so a later failure
            ' leaves an empty set, not stale rows.
            If m_ds IsNot Nothing Then
                m_ds.Dispose() : m_ds = Nothing
            End If
            m_ds = New DataSet

            ' On a negative return, GetData_OpeLog leaves its message in strMsg, and Finally shows
            ' it.
            If GetData_OpeLog(m_ds, strMsg) < 0 Then
                Exit Try
            End If

            If m_frmSyori IsNot Nothing Then
                m_frmSyori.CountUp(0)
                ' DoEvents lets the dialog handle a pending Cancel click before CancelClicked is
                ' read.
                Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    strMsg = "処理を中止しました。"
                    Exit Try
                End If
            End If

            iRet = 0

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf _
                   & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                   & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return iRet
    End Function


    ''' <summary>
    ''' データをスプレッドに表示する
    ''' </summary>
    ''' <remarks></remarks>
    Private Function ShowData() As Integer
        ' Sizes the sheet to the result, applies styText to every cell and copies each record's
        ' fields into the columns given by enmCol. The caller calls it only when there is at least
        ' one row, so the cell range below never ends at row -1.
        Dim strMsg As String = ""
        Dim iRet As Integer = -255
        Try

            With spdBody_Sheet1

                ' RowCount is set first so that the cell range and the per-row writes below all
                ' address existing rows.
                .RowCount = m_dtOpeLog.Rows.Count
                'すべての行、列を文字列に設定
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT

                ' Row i of the result is written to sheet row i, so the sheet keeps the order of
                ' the result.
                For Row As Integer = 0 To m_dtOpeLog.Rows.Count - 1
                    With m_dtOpeLog.Rows(Row)
                        '操作日時
                        spdBody_Sheet1.Cells(Row, enmCol.OpeYmd).Text = Com06_DayFmt(.Item("OPE_DATE").ToString())
                        spdBody_Sheet1.Cells(Row, enmCol.OpeYmd).Text = .Item("OPE_DATE").ToString()

                        'ログイン担当者コード
                        spdBody_Sheet1.Cells(Row, enmCol.LogTntCd).Text = .Item("TAN_CD").ToString()
                        'ログイン担当者名
                        spdBody_Sheet1.Cells(Row, enmCol.LogTntRm).Text = .Item("TAN_RM").ToString()
                        'メニュー名
                        spdBody_Sheet1.Cells(Row, enmCol.MenuNm).Text = .Item("MENU_NM").ToString()
                        '操作区分
                        spdBody_Sheet1.Cells(Row, enmCol.OpeKbn).Text = .Item("OPE_KBN").ToString()
                        '内容
                        spdBody_Sheet1.Cells(Row, enmCol.OpeDetail).Text = .Item("OPE_DETAIL").ToString()
                        'クライアント名
                        spdBody_Sheet1.Cells(Row, enmCol.CliNm).Text = .Item("CLIENT_NAME").ToString()
                        'コンピュータ名
                        spdBody_Sheet1.Cells(Row, enmCol.CompNm).Text = .Item("COMPUTER_NAME").ToString()
                        'プログラムID
                        spdBody_Sheet1.Cells(Row, enmCol.PG_ID).Text = .Item("PG_ID").ToString()
                        'ライセンスID
                        spdBody_Sheet1.Cells(Row, enmCol.TanID).Text = .Item("TANID").ToString()
                    End With
                    ' The dialog advances one step per row and is checked for Cancel after each
                    ' row. A cancel leaves the rows filled so far, skips display mode (the sheet
                    ' stays hidden) and returns -255.
                    If m_frmSyori IsNot Nothing Then
                        Call m_frmSyori.CountUp(1)
                        Application.DoEvents()
                        If m_frmSyori.CancelClicked Then
                            strMsg = "処理を中止しました。"
                            Exit Try
                        End If
                    End If
                Next Row

            End With

            ' Display mode makes the sheet visible, focuses it and makes F10 usable.
            Call SubChangeMode(MyMode.Hyoji)

            iRet = 0

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf _
                   & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                   & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
        Return iRet
    End Function

    ''' <summary>
    ''' 各コントロールのロックを設定します。
    ''' </summary>
    ''' <param name="PI_Mode">MyModeを参照して下さい。</param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' Sets panel visibility and F-key states for the given mode, then records the mode in
        ' m_mode. A value outside the three cases shows an error, but m_mode is still set.
        Dim strMsg As String = ""
        Try
            Select Case PI_Mode

                Case MyMode.InitErr
                    Me.pnl1.Visible = False
                    ' After a failed Load the condition panel is hidden, so no search can be
                    ' started.
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)


                Case MyMode.Init

                    Me.pnl1.Visible = True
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
                    ' F10 is made usable only in this mode, so export options can be opened only
                    ' after a result has been shown.
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    spdBody.Visible = True
                    Me.ActiveControl = spdBody


                ' Reached only when a value outside the enum members is passed as MyMode.
                Case Else
                    strMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"
            End Select

            '画面モードの値設定
            m_mode = PI_Mode

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf _
                   & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                   & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

#Region "    - ファンクションキーの配布 -    "
    '/* ============================================================================== */
    '/*  F5(キー)押下                                                                  */
    '/* ============================================================================== */
    Protected Overrides Sub SubF5Syori()
    End Sub


    '/* ============================================================================== */
    '/*  F6(キー)押下                                                                  */
    '/* ============================================================================== */
    Protected Overrides Sub SubF6Syori()
    End Sub

    '/* ============================================================================== */
    '/*  F8(キー)押下                                                                  */
    '/* ============================================================================== */
    Protected Overrides Sub SubF8Syori()
    End Sub

    '/* ============================================================================== */
    '/*  F9(キー)押下                                                                  */
    '/* ============================================================================== */
    Protected Overrides Sub SubF9Syori()
    End Sub


    '/* ============================================================================== */
    '/*  F10(キー)押下                                            出力                 */
    '/* ============================================================================== */
    Protected Overrides Sub SubF10Syori()
        ' F10 is marked in use while the modal export dialog is open and set back to usable after
        ' the dialog is closed and disposed.
        Dim Frm As New ExportOptionForm
        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.InUse)
        Frm.ShowDialog(Me)
        Frm.Dispose()
        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
        Exit Sub
    End Sub

    '/* ============================================================================== */
    '/*  F11(キー)押下                                                                 */
    '/* ============================================================================== */
    Protected Overrides Sub SubF11Syori()
    End Sub
#End Region

    Private Sub XlsxReport1_Error(ByVal sender As Object, ByVal e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.[Error]

        ' Report errors are passed with the report object to the shared handler
        ' Com02_JudgeVBReportError.
        Call Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

    ''' <summary>
    ''' When To is not empty and earlier than From (a string comparison of yyyyMMdd text), To is set
    ''' to From; an empty To stays empty. FncErrCheck also calls this directly, with Nothing for
    ''' both arguments.
    ''' </summary>
    Private Sub txtOpeYmdFr_Validated(sender As Object, e As EventArgs) Handles txtOpeYmdFr.Validated
        Dim cdBoxFrom As Ctl_GcColorDate = Me.txtOpeYmdFr
        Dim cdBoxTo As Ctl_GcColorDate = Me.txtOpeYmdTo

        '操作日ToがFromより前だったらFromと同じにする
        If (cdBoxTo.Text.Trim() <> "") AndAlso (cdBoxTo.Text < Trim(cdBoxFrom.Text)) Then
            cdBoxTo.Text = cdBoxFrom.Text
        End If

    End Sub

    ''' <summary>
    ''' Each click shows the group if it is hidden and hides it if it is shown.
    ''' </summary>
    Private Sub btnSyousai_Click(sender As Object, e As EventArgs) Handles btnSyousai.Click

        ' 詳細条件1表示/非表示
        Call DispJoken1(Not m_IsDispJoken1)

    End Sub

    ''' <summary>
    ''' 詳細条件1表示/非表示
    ''' </summary>
    ''' <param name="PI_IsDisp">表示・非表示 True:表示、false：非表示</param>
    ''' <remarks></remarks>
    Private Sub DispJoken1(ByVal PI_IsDisp As Boolean)

        ' The collapsed height is fixed at 20, so showing or hiding the group changes the form
        ' height and moves grpKekka by the full height minus 20. For example, a designer height of
        ' 120 gives a shift of 100. The button caption switches between 非表示 and 表示 to name the
        ' next action.
        Dim Joken_height As Integer      '詳細条件部の高さ

        Joken_height = (m_Height_Joken1 - 20)

        If PI_IsDisp = True Then

            Me.grpJoken1.Height = m_Height_Joken1
            Me.btnSyousai.Text = "非表示"
            Me.Height = Me.Height + Joken_height
            Me.grpKekka.Location = New System.Drawing.Point(Me.grpKekka.Location.X, Me.grpKekka.Location.Y + Joken_height)

            m_IsDispJoken1 = True

        Else

            Me.grpJoken1.Height = 20
            Me.btnSyousai.Text = "表示"
            Me.Height = Me.Height - Joken_height
            Me.grpKekka.Location = New System.Drawing.Point(Me.grpKekka.Location.X, Me.grpKekka.Location.Y - Joken_height)

            m_IsDispJoken1 = False

        End If

    End Sub

End Class
