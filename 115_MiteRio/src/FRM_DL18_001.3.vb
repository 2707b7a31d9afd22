' Code-behind for a form that searches billing summary rows and lists them in a spread grid. A
' search validates the screen, copies the conditions into m_Joken and then into the shared
' FK26.gusrFK26_Joken structure, and fills FK26.SummaryTable through FK26_GetData_Seqsk. When the
' web report option is on and its checkbox is ticked, each row is kept or dropped by a per-user
' lookup. ShowData then copies the table into the grid row for row, and SubChangeMode switches
' panels and function keys. F6 opens a detail form for the first selected grid row, so grid row
' order must match table row order.
#Region "参照"
Option Strict Off

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
#End Region

Partial Public Class FRM_DL18_001
    Inherits MiteRio.FRM_COM01_001

#Region "定数定義"

    'スタイル名

#End Region

#Region "変数定義"

#End Region

#Region "スプレッド定義情報"
    '******************************************************************************
    '処 理 名：スプレッドの初期処理を行う 
    '戻 り 値：0       ：正常終了
    '          0以外   ：リターンコード
    '解    説：スプレッドの初期処理を行う            
    '******************************************************************************
    Private Function SetSpdDefine() As Integer

        Dim strMsg As String = ""
        ' -255 is the failure code; it stays unless every style registers, so any Exit Function
        ' below reports failure.
        SetSpdDefine = -255

        Try

            spdBody.TabStripPlacement = TabStripPlacement.Bottom

            'フォーカスインデケータの表示
            SpdComm.SetFocusIndicator(spdBody)

            'スプレッドの入力モードを標準に切り替える
            SpdComm.ChangeInputmap(spdBody)

            'デフォルト列設定 列幅変更を許可する 
            spdBody_Sheet1.Columns.Default.Resizable = True
            'デフォルト行設定 行高変更を許可しない 
            spdBody_Sheet1.Rows.Default.Resizable = False
            '入力禁止モード
            spdBody_Sheet1.OperationMode = OperationMode.ExtendedSelect

            '行ヘッダ非表示
            spdBody_Sheet1.RowHeader.Visible = False

            'スタイル設定
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT, strMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then Exit Function 'テキスト 左詰
            ' Each helper returns nonzero on failure and may put text into strMsg; Exit Function
            ' still runs the Finally block, which shows that text.
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_RIGHT, strMsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then Exit Function 'テキスト 右詰
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_CENTER, strMsg, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Function 'テキスト 中央寄せ
            ' Currency style for the amount columns, bounded to plus or minus 99,999,999,999,999.
            If SpdComm.AddNamedStyle_Currency(spdBody, C_STYLENAME_CURRENCY, 0, -99999999999999, 99999999999999, True, strMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.UseRegional) <> 0 Then Exit Function '通貨（空白スタイル）

            SetSpdDefine = 0

        Catch ex As Exception
            ' GetFrame(0) is the frame of the method running this line, so the message adds the
            ' class and method name after the exception text.
            Dim objStack As New System.Diagnostics.StackTrace()
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & objStack.GetFrame(0).GetMethod.Name
        Finally
            ' strMsg is filled only by a failing helper or the Catch block, so a successful setup
            ' shows no box.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function
#End Region

    '******************************************************************************
    '機    能：詳細条件ボタンクリック
    '戻 り 値：
    '機能説明：
    '説    明：
    '******************************************************************************
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click

        Dim strMsg As String = ""
        Dim objForm As FRM_DL18_002 = Nothing

        Try

            ' The condition dialog is shown modally with this form as owner.
            objForm = New FRM_DL18_002()
            If objForm.ShowDialog(Me) = DialogResult.OK Then    'フォームを開く
                ' Reruns the search with the conditions from the dialog; btnSearch_Click does not
                ' use sender or e, so Nothing is fine.
                Call btnSearch_Click(Nothing, Nothing)
            End If

        Catch ex As Exception
            Dim objStack As New System.Diagnostics.StackTrace()
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & objStack.GetFrame(0).GetMethod.Name

            ' Re-enables the form in case the failure came from inside the nested search after it
            ' had disabled the form.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' The dialog is disposed whether it closed with OK, was cancelled, or threw.
            If objForm IsNot Nothing Then
                objForm.Dispose()
                objForm = Nothing
            End If
        End Try
    End Sub

    '******************************************************************************
    '機    能：検索ボタンクリック
    '戻 り 値：
    '機能説明：
    '説    明：
    '******************************************************************************
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

        Dim strMsg As String = ""
        Dim rtn As Integer

        ' Used only to build the log text; the search conditions are read again from the radio
        ' buttons in ReadData.
        Dim strGet As String    '発行区分用

        Try

            ' The form stays disabled until the Finally block, which restores it on every exit
            ' path, including validation failures and zero results.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' Output keys stay off until results are listed; SubChangeMode(Hyoji) turns them back
            ' on.
            SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)     'F6：出力
            SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)     'F10：一括出力

            Panel2.Visible = False

            ' Select Case True takes the first checked radio button; if neither "issued" nor "all"
            ' is checked, the log records "unissued".
            Select Case True
                Case rdoHakkoAlready.Checked : strGet = "発行済"
                Case rdoHakkoAll.Checked : strGet = "全て"
                Case Else : strGet = "未発行"
            End Select
            ' The operation log is written before validation, so searches that then fail the
            ' checks are also logged.
            FK01.FK01_WriteOpeLog("検索", "発行区分: " & strGet & ", " & "締切日: " & txtSimeDate.Text & ", " & "請求先コード: " & txtSeqskCdFr.Text & ", " & "事業所コード: " & cboJigyou.Text)

            '入力チェック
            rtn = FncErrCheck()
            ' FncErrCheck has already shown its own message and moved focus, so this only stops
            ' the search.
            If rtn < 0 Then
                Exit Sub
            End If

            spdBody.Visible = False

            ' The progress form has two stages, fetching and displaying; it is created only if no
            ' earlier one remains.
            If m_frmSyori Is Nothing Then
                m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ表示中"})
                m_frmSyori.SetBarValue(1, 0, 0)
            End If

            'データ取得
            rtn = ReadData()
            If rtn < 0 Then
                Exit Sub
            End If

            ' Web report filtering runs only when the option is enabled globally and the screen
            ' checkbox is ticked.
            If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari AndAlso chkWRRenkei.Checked Then

                ' The fetched rows are copied aside and the shared table is emptied, so only rows
                ' that pass the lookup below are put back.
                Dim dt As DataTable = FK26.SummaryTable.Copy()

                FK26.SummaryTable.Clear()

                ' If the connection fails, the search ends with the table still empty, and strMsg
                ' is shown in Finally.
                rtn = ConnectToWebReportDB(strMsg)
                If rtn <> 0 Then
                    Exit Sub
                End If

                For cnt As Integer = 0 To dt.Rows.Count - 1

                    ' A return of 15 drops the row, a negative value aborts the search, and any
                    ' other value keeps it. For example, returns of 0, 15 and 0 over three rows
                    ' leave two rows.
                    rtn = GetWRUser(dt.Rows(cnt)("WR_USER_NAME"), strMsg)
                    If rtn <> 15 Then
                        If rtn < 0 Then
                            Exit Sub
                        End If
                        FK26.SummaryTable.ImportRow(dt.Rows(cnt))
                    End If

                Next 'cnt

            End If

            ' An empty result after fetching or filtering ends here; the message is shown in
            ' Finally and focus returns to the checked issue-status radio button.
            If FK26.SummaryTable.Rows.Count < 1 Then
                strMsg = "集計結果は０件でした。"

                Select Case True
                    Case rdoHakkoAlready.Checked : Me.ActiveControl = rdoHakkoAlready
                    Case rdoHakkoAll.Checked : Me.ActiveControl = rdoHakkoAll
                    Case Else : Me.ActiveControl = rdoHakkoYet
                End Select
                Exit Sub
            End If

            If FK26.SummaryTable.Rows.Count <> 0 Then

                If m_frmSyori IsNot Nothing Then
                    ' The display stage is resized to the row count, because ShowData counts up
                    ' once per row.
                    m_frmSyori.SetBarValue(FK26.SummaryTable.Rows.Count, 0, 0)
                End If

                'データ表示
                rtn = ShowData()
                If rtn < 0 Then
                    Exit Sub
                End If

                'spdBody初期表示
                spdBody.Visible = True

                ' Scrolling to cell (0,1) aligned top-left and then moving to (0,0) leaves the
                ' grid scrolled to its origin with the first cell active.
                spdBody.ActiveSheet.SetActiveCell(0, 1)
                spdBody.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                spdBody.ActiveSheet.SetActiveCell(0, 0)
                spdBody.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            End If

            If m_frmSyori IsNot Nothing Then
                ' Called with this form's handle before the progress form closes; the Finally
                ' block repeats it with an empty message if the form is still open.
                FK01.FK01_FncToTopGamen(Me.Handle, strMsg)
                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If

            ' For unissued searches every row is selected; otherwise only a block on the first row
            ' is selected, so F6 always has a starting selection.
            If rdoHakkoYet.Checked = True Then
                btnAllChoose_Click(Nothing, Nothing)
            Else
                spdBody.ActiveSheet.AddSelection(0, 0, 1, 12)
            End If

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            Call SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim objStack As New System.Diagnostics.StackTrace()
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & objStack.GetFrame(0).GetMethod.Name

        Finally
            ' Errors while closing the progress form are swallowed, so the form is always
            ' re-enabled and any earlier message is still shown.
            Try
                If m_frmSyori IsNot Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#Region "ロジック"
    '******************************************************************************
    '機    能：入力チェック
    '戻 り 値：
    '機能説明：
    '説    明：
    '******************************************************************************
    Private Function FncErrCheck() As Integer

        Dim strMsg As String = ""

        ' Returns 0 only when all checks pass; otherwise it returns -255 after showing the first
        ' failing check.
        FncErrCheck = -255

        Try

            ' 締切日
            If txtSimeDate.Text.Trim = "" Then
                strMsg = "締切日を入力してください"
                txtSimeDate.Focus()

            ' 発行日
            ElseIf m_Joken.injiHakkoYmd AndAlso txtHakkoYmd.Text.Trim = "" Then
                strMsg = "発行日を入力してください"
                txtHakkoYmd.Focus()

            ElseIf chkInsatuOn_Sei.Checked = False And chkInsatuOn_Hikae.Checked = False Then
                strMsg = "出力チェックは正、控のどちらか1つは必ずチェックをONにしてください"
                chkInsatuOn_Sei.Focus()

            Else
                FncErrCheck = 0
                ' Exit Try skips the message display below.
                Exit Try
            End If

            ' The form is re-enabled before the modal box appears, because the caller disabled it.
            ' strMsg is then cleared so the Finally block does not show the same message twice.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(strMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            strMsg = ""

        Catch ex As Exception
            Dim objStack As New System.Diagnostics.StackTrace()
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & objStack.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function
    '******************************************************************************
    '機    能：データ取得
    '戻 り 値：
    '機能説明：
    '説    明：
    '******************************************************************************
    Private Function ReadData() As Integer

        Dim strMsg As String = ""

        ReadData = -255

        Try

            ' Slashes are removed from both dates so the conditions hold the digits only.
            m_Joken.SimeYmd = txtSimeDate.Text.Replace("/", "")
            m_Joken.onlyPreSime = chkOnlyPreSimeToksk.Checked

            '発行区分
            Select Case True
                Case rdoHakkoAll.Checked : m_Joken.HakkoKbn = FK26.enmFk26HakkoKbn.All
                Case rdoHakkoYet.Checked : m_Joken.HakkoKbn = FK26.enmFk26HakkoKbn.Unissued
                Case rdoHakkoAlready.Checked : m_Joken.HakkoKbn = FK26.enmFk26HakkoKbn.Already
            End Select

            m_Joken.HakkoYmd = txtHakkoYmd.Text.Replace("/", "")

            ' A combo box with nothing selected throws here; the Catch turns that into the message
            ' and a -255 return.
            m_Joken.Sort = cboSort.SelectedItem.Tag

            m_Joken.SeqskCd = txtSeqskCdFr.Text.Trim
            m_Joken.JigyouCd = CStr(cboJigyou.SelectedItem.Tag).Trim

            m_Joken.NyukinGrpKbn = cboNyukinGrpKbn.SelectedItem.Text.Trim
            m_Joken.WRRenkeiOnly = chkWRRenkei.Checked  ' WEB-REPORT連携のみチェック

            If m_frmSyori IsNot Nothing Then
                m_frmSyori.SetBarValue(1, 0, 0)
            End If

            ' Initialize runs first so no condition from an earlier search carries over into the
            ' shared structure.
            FK26.gusrFK26_Joken.Initialize()

            FK26.gusrFK26_Joken.PgId = "DL18"
            FK26.gusrFK26_Joken.SimeYmd = m_Joken.SimeYmd
            FK26.gusrFK26_Joken.onlyPreSime = m_Joken.onlyPreSime
            FK26.gusrFK26_Joken.WRRenkeiOnly = m_Joken.WRRenkeiOnly
            FK26.gusrFK26_Joken.HakkoKbn = m_Joken.HakkoKbn
            ' gokeiUriOnly, FuyoFukumu, Jogai, TokskBnrCd1 and TanCd are not read from the screen
            ' in this method; whatever m_Joken already holds is passed on.
            FK26.gusrFK26_Joken.gokeiUriOnly = m_Joken.gokeiUriOnly
            FK26.gusrFK26_Joken.FuyoFukumu = m_Joken.FuyoFukumu
            FK26.gusrFK26_Joken.Jogai = m_Joken.Jogai
            FK26.gusrFK26_Joken.NyukinGrpKbn = m_Joken.NyukinGrpKbn

            ' The same code is used as both the lower and the upper bound, so the range covers a
            ' single billing-to code.
            FK26.gusrFK26_Joken.SeqskCdFr = m_Joken.SeqskCd
            FK26.gusrFK26_Joken.SeqskCdTo = m_Joken.SeqskCd

            FK26.gusrFK26_Joken.TokskBnrCd1 = m_Joken.TokskBnrCd1
            FK26.gusrFK26_Joken.TanCd = m_Joken.TanCd
            FK26.gusrFK26_Joken.JigyouCd = m_Joken.JigyouCd

            ' FK26_GetData_Seqsk fills FK26.SummaryTable from the shared conditions; a negative
            ' return keeps ReadData at -255.
            If FK26_GetData_Seqsk(strMsg) < 0 Then
                Exit Try
            End If

            If m_frmSyori IsNot Nothing Then
                m_frmSyori.CountUp(0)
                ' DoEvents lets the progress form paint and register a cancel click; cancelling
                ' makes the search end without listing.
                Application.DoEvents()

                If m_frmSyori.CancelClicked Then
                    strMsg = "処理を中止しました。"
                    Exit Try
                End If
            End If

            ReadData = 0

        Catch ex As Exception
            Dim objStack As New System.Diagnostics.StackTrace()
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & objStack.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function
    '******************************************************************************
    '機    能：データ表示
    '戻 り 値：
    '機能説明：
    '説    明：
    '******************************************************************************
    Private Function ShowData() As Integer

        Dim strMsg As String = ""

        ShowData = -255

        Try

            With spdBody_Sheet1

                'スプレッドの行数設定
                .RowCount = FK26.SummaryTable.Rows.Count

                '各行にデータテーブルの値を表示する
                For idx As Integer = 0 To FK26.SummaryTable.Rows.Count - 1

                    Dim drw As DataRow = FK26.SummaryTable.Rows(idx)

                    ' スプレッド
                    .Cells(idx, 0).Text = drw("SEQSK_CD").ToString()      ' 請求先コード
                    .Cells(idx, 1).Text = drw("SEQSK_NM1").ToString()     ' 請求先名１
                    .Cells(idx, 2).Text = drw("SEQSK_NM2").ToString()     ' 請求先名２

                    ' CDec fails on a DBNull or non-numeric value; the Catch then reports the
                    ' error and ShowData returns -255 with the grid partly filled.
                    .Cells(idx, 3).Value = CDec(drw("ZENZAN"))            ' 前月残高
                    .Cells(idx, 4).Value = CDec(drw("NYU_KIN"))           ' 入金計
                    .Cells(idx, 5).Value = CDec(drw("KURIKOSI"))          ' 繰越残高
                    ' The pre-tax amount is derived as billed amount minus tax; for example,
                    ' URI_KIN 11000 and IKKATUZEI 1000 give 10000.
                    .Cells(idx, 6).Value = CDec(drw("URI_KIN")) - CDec(drw("IKKATUZEI"))     ' 税抜金額
                    .Cells(idx, 7).Value = CDec(drw("IKKATUZEI"))         ' 消費税等
                    .Cells(idx, 8).Value = CDec(drw("URI_KIN"))           ' 請求額
                    .Cells(idx, 9).Value = CDec(drw("KONZAN"))            ' 今回残高

                    ' Only a flag of exactly 1 shows as issued; any other integer shows as
                    ' unissued.
                    If CInt(drw("SEIQ_FL")) = 1 Then
                        .Cells(idx, 10).Text = "発行済"                         ' 発行状態フラグ
                    Else
                        .Cells(idx, 10).Text = "未発行"
                    End If

                    .Cells(idx, 11).Text = CStr(drw("JIGYOU_RM"))         ' 事業所略名
                    .Cells(idx, 12).Text = CStr(drw("NYUKIN_GRP_KBN"))    ' 入金区分

                    ' A cancel here leaves the rows filled so far in the grid and returns -255, so
                    ' the caller stops before showing the grid.
                    If m_frmSyori IsNot Nothing Then
                        m_frmSyori.CountUp(1)
                        Application.DoEvents()

                        If m_frmSyori.CancelClicked Then
                            strMsg = "処理を中止しました。"
                            Exit Try
                        End If
                    End If
                Next 'idx

            End With

            ' The mode is also switched by btnSearch_Click after this returns.
            Call SubChangeMode(MyMode.Hyoji)

            ShowData = 0

        Catch ex As Exception
            Dim objStack As New System.Diagnostics.StackTrace()
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & objStack.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Function
#End Region

#Region "モード切り替え情報"
    '******************************************************************************
    '機    能：モード状態の切り替え
    '引    数：PI_Mode   ：モード状態
    '戻 り 値：無し
    '機能説明：モード状態の切り替え
    '説    明：モード状態と一覧表示及びボタン制御をまとめて行う
    '******************************************************************************

    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim strMsg As String = ""

        Try
            ' Each mode sets every function key F5 to F11 explicitly, so the result does not
            ' depend on the previous mode.
            Select Case PI_Mode
                Case MyMode.InitErr
                    '初期エラー状態
                    pnl1.Visible = False  'エラー画面の表示

                    ' F5 stays unusable in every mode; its handler SubF5Syori has an empty body.
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)     'F5:
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)     'F6:出力
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)     'F7:
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)     'F8:条件指定
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)     'F9:
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)     'F10
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)     'F11:
                Case MyMode.Init
                    '初期表示 抽出状態
                    pnl1.Visible = True  'エラー画面の非表示

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)     'F5:絞込
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)     'F6:出力
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)     'F7:
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)     'F8:条件指定
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)     'F9:
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)     'F10:一括出力
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)     'F11:

                    Panel2.Visible = False
                    Me.ActiveControl = rdoHakkoYet

                Case MyMode.Hyoji
                    '一覧表示
                    Panel2.Visible = True

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)     'F5:絞込
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)     'F6:出力
                    ' F7 is enabled only when the web report option is on.
                    If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                        SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.CanUse)     'F7
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)     'F7
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)     'F8:条件指定
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)     'F9
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)     'F10
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)     'F11:

                    spdBody.Visible = True
                    Me.ActiveControl = spdBody

                Case Else
                    ' An unknown mode only produces a message; panels and keys are left unchanged.
                    strMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & PI_Mode & "  " & "SubChangeModeプロシージャ"

            End Select

            ' m_mode is assigned after the Select for every value, including one that reached Case
            ' Else.
            m_mode = PI_Mode   'モードセット

        Catch ex As Exception
            Dim objStack As New System.Diagnostics.StackTrace()
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & objStack.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "コントロールズの変更・入力制御"
    '******************************************************************************
    '機    能：「検索」ボタンクリック処理
    '引    数：
    '戻 り 値：
    '機能説明：
    '説    明：
    '******************************************************************************
    Protected Overrides Sub SubF5Syori()

    End Sub
    '******************************************************************************
    '機    能：「出力」ボタンクリック処理
    '引    数：
    '戻 り 値：
    '機能説明：
    '説    明：
    '******************************************************************************
    Protected Overrides Sub SubF6Syori()
        Dim strMsg As String = ""

        Try

            ' Each entry is a selected cell range; an empty array means no grid selection.
            Dim selectCnt = spdBody_Sheet1.GetSelections()

            If selectCnt.Length = 0 Then
                strMsg = "出力対象データが選択されていません　一覧から出力したいデータを選択してください"
                Exit Try
            End If

            ' Only the first range's starting row is used, as an index into FK26.SummaryTable that
            ' matches the grid row filled by ShowData.
            Dim drwHdr As DataRow = FK26.SummaryTable.Rows.Item(selectCnt(0).Row)
            Dim objForm As New BillingDetailForm(drwHdr)
            ' The detail form is shown without a modal wait, so this form stays usable while it is
            ' open.
            objForm.Show()

        Catch ex As Exception
            Dim objStack As New System.Diagnostics.StackTrace()
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & objStack.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                strMsg = ""
            End If
        End Try

    End Sub

#End Region

End Class
