' Sets up a three-sheet spreadsheet grid and drives the purchase detail search: it collects
' conditions from the form, fetches rows into a DataSet, and shows them either as a grouped table
' with subtotal rows or on one of two total sheets. btnSearch_Click runs the sequence: FncErrCheck
' validates, the inputs are copied into m_Joken, GetSirData fills _dataSet, and
' m_Joken.SyukeiGokei picks the sheet and the display routine. ShowDataHyo walks the rows and uses
' SetPreKey to keep the previous key values in m_preKey and m_keyNm so it can detect group breaks.
' SetSpdDefine must run before any search because it assigns _reportSheet, m_shtSum and
' m_shtSum_Nuki. The Integer functions return 0 on success and -255 otherwise.
Option Strict On
Option Explicit On

Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

Imports MiteRio.FK01

Imports GrapeCity.Win
Imports GrapeCity.Win.Editors

Partial Public Class PurchaseDetailForm
    Inherits FRM_COM01_001

    '===================================================================================================
    '処理概要  :スプレッド定義
    'パラメータ:
    '戻り値   :0:正常終了、0以外:異常終了
    '特記事項  :
    '===================================================================================================
    Private Function SetSpdDefine() As Integer

        Dim strErrMsg As String = ""
        ' Stays -255 unless every step completes; each early Exit Try leaves it that way, so the
        ' caller sees a failure.
        Dim iRet As Integer = -255

        Try

            With Me
                ' Caches the three sheets for the display routines: btnSearch_Click shows sheet 1
                ' for SummaryMode.gokei, sheet 2 for SummaryMode.gokei_zei and sheet 0 for any
                ' other mode.
                _reportSheet = .spdMain.Sheets(0)
                m_shtSum = .spdMain.Sheets(1)
                m_shtSum_Nuki = .spdMain.Sheets(2)
                'スプレッドの初期化
                .spdMain.TabStripPolicy = TabStripPolicy.Always
                'フォーカスインジケータ 表示
                SpdComm.SetFocusIndicator(.spdMain)
                '入力時入力モードの設定
                SpdComm.ChangeInputmap(.spdMain)

                ' Gives all three sheets the same R1C1 reference style and normal operation mode,
                ' and hides their row headers.
                For ii As Integer = 0 To 2
                    .spdMain.Sheets(ii).ReferenceStyle = ReferenceStyle.R1C1
                    .spdMain.Sheets(ii).OperationMode = OperationMode.Normal
                    .spdMain.Sheets(ii).RowHeader.Visible = False
                Next ii

                ''員数
                If SpdComm.AddNamedStyle_Text(.spdMain, C_STYLENAME_TEXT, strErrMsg _
                    , 255, True _
                    , CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then Exit Try
                ''員数
                If SpdComm.AddNamedStyle_Text(.spdMain, C_STYLENAME_TEXT_RIGHT, strErrMsg _
                    , 255, True _
                    , CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then Exit Try

                ''中央寄せ
                If SpdComm.AddNamedStyle_Text(.spdMain, C_STYLENAME_TEXT_CNTER, strErrMsg _
                    , 255, True _
                    , CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Try

                ''金額
                If SpdComm.AddNamedStyle_Currency(.spdMain, C_STYLENAME_CURRENCY, 0 _
                    , -99999999999999, 99999999999999, True, strErrMsg _
                    , True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center _
                    , LeadingZero.Yes) <> 0 Then Exit Try

                ''単価（円単位）
                If SpdComm.AddNamedStyle_Currency(.spdMain, C_STYLENAME_TANKA _
                   , gKetaTANKA_SYOSU_DISP, -999999999, 999999999, True, strErrMsg _
                   , True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center _
                   , LeadingZero.Yes) <> 0 Then Exit Try
                ''金額（円単位）
                If SpdComm.AddNamedStyle_Currency(.spdMain, C_STYLENAME_JUR, gKetaJUR_SYOSU_DISP _
                   , -9999999, 9999999, True, strErrMsg _
                   , True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center _
                   , LeadingZero.Yes) <> 0 Then Exit Try
                ''売上金額（円単位）
                If SpdComm.AddNamedStyle_Currency(.spdMain, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP _
                   , -9999999, 9999999, True, strErrMsg _
                   , True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center _
                   , LeadingZero.Yes) <> 0 Then Exit Try
                ''単価（小数計算時）
                If SpdComm.AddNamedStyle_Currency(.spdMain, C_STYLENAME_GAI_TANKA, 4 _
                   , -999999999, 999999999, True, strErrMsg _
                   , True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center _
                   , LeadingZero.Yes) <> 0 Then Exit Try
                ''金額（小数計算時）
                If SpdComm.AddNamedStyle_Currency(.spdMain, C_STYLENAME_GAI_KIN, 4 _
                   , -99999999999, 99999999999, True, strErrMsg _
                   , True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center _
                   , LeadingZero.Yes) <> 0 Then Exit Try

                ' Column 0 is hidden on every sheet; ShowDataHyo keeps column 0 when it rebuilds
                ' columns and places the display columns from index 1.
                .spdMain.Sheets(0).Columns(0).Visible = False
                .spdMain.Sheets(1).Columns(0).Visible = False
                .spdMain.Sheets(2).Columns(0).Visible = False

                ''結合対象となるカラムの設定
                With .spdMain.Sheets(1)
                    ' MergePolicy.Always merges vertically adjacent cells with equal text in
                    ' columns 1 to 6 without regard to neighbouring columns, so a repeated group
                    ' value shows as one tall cell.
                    .SetColumnMerge(1, MergePolicy.Always)
                    .SetColumnMerge(2, MergePolicy.Always)
                    .SetColumnMerge(3, MergePolicy.Always)
                    .SetColumnMerge(4, MergePolicy.Always)
                    .SetColumnMerge(5, MergePolicy.Always)
                    .SetColumnMerge(6, MergePolicy.Always)
                End With

                ''結合対象となるカラムの設定
                With .spdMain.Sheets(2)
                    ' Same merge setup for sheet 2, so both total sheets group their first six
                    ' columns in the same way.
                    .SetColumnMerge(1, MergePolicy.Always)
                    .SetColumnMerge(2, MergePolicy.Always)
                    .SetColumnMerge(3, MergePolicy.Always)
                    .SetColumnMerge(4, MergePolicy.Always)
                    .SetColumnMerge(5, MergePolicy.Always)
                    .SetColumnMerge(6, MergePolicy.Always)
                End With
            End With

            ' Reached only when every AddNamedStyle call returned 0.
            iRet = 0

        Catch ex As Exception
            ' A StackTrace created inside the Catch has this method as frame 0, so the message
            ' ends with the class and method name where the exception was caught; every method
            ' here uses the same pattern.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString _
                & vbCrLf & sf.GetMethod().Name
        Finally
            ' Shows any text left in strErrMsg, including text from a failed style registration
            ' that exited the Try early.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return iRet

    End Function

    ''' <summary>
    ''' Opens the condition dialog, then rebuilds the format combo and the controls from m_Joken,
    ''' and starts a search only when the dialog returns OK.
    ''' </summary>
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click

        Dim strErrMsg As String = ""
        Dim frmInp As PurchaseDetailForm2 = Nothing

        Try

            '表示中の場合は列幅を保存
            If spdMain.Visible Then
                ' Column widths are saved only while the grid is shown, before the dialog can
                ' change the layout.
                SaveColumnWidth()
            End If

            'Jokenワークに保持
            With m_Joken
                ' Here the sort keys are stored as the items' Tag values; btnSearch_Click later
                ' writes the same Key entries from the items' Text.
                .Key(1) = CStr(cboKey1.SelectedItem.Tag)
                .Key(2) = CStr(cboKey2.SelectedItem.Tag)
                .Key(3) = CStr(cboKey3.SelectedItem.Tag)
                .SirskCd = txtSirskCd.Text
                .HinCdFr = txtHinCdFr.Text      '品名-FROM
                .HinCdTo = txtHinCdTo.Text      '品名-TO
                .JigyouCd = CStr(_businessCombo2.SelectedItem.Tag)
                .TanCd = txtTanCd.Text          '担当者CD
            End With
            'frmInp -- 条件設定画面
            frmInp = New PurchaseDetailForm2(cboJoken.SelectedItem.Text)

            '画面表示
            Dim DiagReturn As DialogResult = frmInp.ShowDialog(Me)

            ' The form is disabled only after the modal dialog closes; Finally always re-enables
            ' it.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            '条件設定画面表示後の処理
            'フォーマットコンボボックス
            cboJoken.Items.Clear()
            ' The format combo is rebuilt with the single entry m_Joken.JokenNm, so after the
            ' dialog only the current condition name can be selected.
            cboJoken.AddList(m_Joken.JokenNm, "")
            cboJoken.SelectedIndex = 0

            '条件設定画面の内容を画面にセット
            SetCtrlFromJoken()

            ' A cancelled dialog still refreshes the controls through SetCtrlFromJoken but runs no
            ' search. btnSearch_Click handles its own enabling and messages.
            If DiagReturn = DialogResult.OK Then
                btnSearch_Click(Nothing, Nothing)
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString _
                & vbCrLf & sf.GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' The dialog is disposed in Finally whether it closed normally or an exception
            ' occurred.
            If frmInp IsNot Nothing Then
                frmInp.Dispose()
                frmInp = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Runs a full search: validate, log, fetch, check cancel and empty result, choose the sheet,
    ''' fill it, then switch the form to display mode.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim strErrMsg As String = ""

        Try
            ' FncErrCheck re-enables the form itself before showing a validation message.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '画面入力のチェック
            If FncErrCheck() < 0 Then Exit Try

            'ログ出力
            FK01_WriteOpeLog("集計", cboJoken.Text & ", 仕入日:  " & txtDenYmdFr.Text & " ～ " _
            & txtDenYmdTo.Text & ", 仕入先コード: " & txtSirskCd.Text)

            ' Creates a progress form with two labelled stages. Stage 0 is counted once after the
            ' fetch, and stage 1 is counted once per row in ShowDataHyo.
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ表示中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            'スプレッドを不可視化
            spdMain.Visible = False

            '前回の検索データをクリア
            spdMain.ActiveSheet.RowCount = 0

            ' The date flags for keys 1 to 3 are reset on every search so no flag carries over
            ' into SetPreKey's date formatting.
            With m_Joken
                For ii As Integer = 1 To 3
                    .ColNm_KeyIsDate(ii) = False
                Next

                .Key(1) = cboKey1.SelectedItem.Text
                .Key(2) = cboKey2.SelectedItem.Text
                .Key(3) = cboKey3.SelectedItem.Text

                ' Only the dates are trimmed; the other text fields are copied as typed.
                .DenYmdFr = Trim(txtDenYmdFr.Text)
                .DenYmdTo = Trim(txtDenYmdTo.Text)
                .SirskCd = txtSirskCd.Text
                .HinCdFr = txtHinCdFr.Text          'FROM品名設定
                .HinCdTo = txtHinCdTo.Text          'TO品名設定
                .JigyouCd = CStr(_businessCombo2.SelectedItem.Tag)      '事業所設定
                .TanCd = txtTanCd.Text


            End With

            '検索
            If GetSirData() < 0 Then Exit Try

            'キャンセルチェック
            m_frmSyori.CountUp(0)
            ' DoEvents lets the progress form process a click on its cancel button before
            ' CancelClicked is read.
            System.Windows.Forms.Application.DoEvents()
            If CBool(m_frmSyori.CancelClicked) = True Then
                strErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ' This empty check also guarantees that ShowDataHyo can read dt.Rows(0).
            If _dataSet.Tables(0).Rows.Count = 0 Then
                strErrMsg = "集計結果は０件でした。"
                Exit Try
            End If

            '検索終了
            m_frmSyori.SetBarValue(_dataSet.Tables(0).Rows.Count, 0, 0)

            'スプレッドに設定する際のカラム順の作成
            m_cellList.Clear()

            ' Rebuilds m_cellList as the first-line cells followed by the second-line cells. For
            ' example, 5 and 5 cells give 10 entries, with the second line at indexes 5 to 9.
            For ii As Integer = 0 To m_Joken.Display1Cells.Count - 1
                m_cellList.Add(m_Joken.Display1Cells.Item(ii))
            Next
            For ii As Integer = 0 To m_Joken.Display2Cells.Count - 1
                m_cellList.Add(m_Joken.Display2Cells.Item(ii))
            Next

            '合計画面の表示パターンにより画面とタイトル設定を分岐
            '0：表で表示
            '1：合計で表示（消費税は外税）
            '2：合計で表示（消費税は内税）

            'シートの選択
            Select Case m_Joken.SyukeiGokei
                ' Only the sheet that matches the mode is made visible and active before its
                ' display routine fills it.
                Case SummaryMode.gokei
                    spdMain.ActiveSheet = m_shtSum
                    spdMain.Sheets(0).Visible = False   '縦合計シートを不可視化
                    spdMain.Sheets(1).Visible = True    '横合計(税別)シートを可視化
                    spdMain.Sheets(2).Visible = False   '横合計(税込)シートを不可視化

                    '合計(税別)表示
                    If ShowDataGokei() < 0 Then Exit Try

                Case SummaryMode.gokei_zei
                    spdMain.ActiveSheet = m_shtSum_Nuki
                    spdMain.Sheets(0).Visible = False   '縦合計シートを不可視化
                    spdMain.Sheets(1).Visible = False   '横合計(税別)シートを不可視化
                    spdMain.Sheets(2).Visible = True    '横合計(税込)シートを可視化

                    '合計(税込)表示
                    If ShowDataGokei_Nuki() < 0 Then Exit Try

                Case Else
                    spdMain.ActiveSheet = _reportSheet
                    spdMain.Sheets(0).Visible = True    '縦合計シートを可視化
                    spdMain.Sheets(1).Visible = False   '横合計(税別)シートを不可視化
                    spdMain.Sheets(2).Visible = False   '横合計(税込)シートを不可視化

                    '表示
                    If ShowDataHyo() < 0 Then Exit Try

            End Select

            ' First scrolls the view so that row 0, column 1 is at the top-left. It then moves the
            ' active cell to column 0, which SetSpdDefine hides, with Nearest positioning so the
            ' view moves only as much as needed.
            spdMain.ActiveSheet.SetActiveCell(0, 1)
            spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)

            spdMain.ActiveSheet.SetActiveCell(0, 0)
            spdMain.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            '画面を最前面に移動
            FK01_FncToTopGamen(Me.Handle, strErrMsg)
            ' On the normal path the progress form is closed and set to Nothing, so Finally does
            ' not close it a second time.
            m_frmSyori.Close()
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            '表示モードに変更
            SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString _
            & vbCrLf & sf.GetMethod().Name
        Finally
            Try
                ' This runs only when the search exited early (error, cancel or zero rows). The
                ' inner Try keeps a failure here from skipping the re-enabling and the message.
                If m_frmSyori IsNot Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '----------------------------------------------------------------------------------------------------
    'データ取得
    '----------------------------------------------------------------------------------------------------
    Private Function GetSirData() As Integer
        Dim strErrMsg As String = ""
        Dim iRet As Integer = -255
        Try

            ' Any previous DataSet is disposed, and the fetch fills a fresh one. Both total modes
            ' use the same GetGokeiData and differ only in the sheet and display routine that
            ' btnSearch_Click chooses.
            _dataSet?.Dispose()
            _dataSet = Nothing
            _dataSet = New DataSet

            '合計画面の表示パターンにより画面とタイトル設定を分岐
            '0：表で表示
            '1：合計で表示（消費税は外税）
            '2：合計で表示（消費税は内税）

            Select Case m_Joken.SyukeiGokei
                Case SummaryMode.gokei
                    If GetGokeiData(_dataSet, strErrMsg) < 0 Then Exit Try

                Case SummaryMode.gokei_zei
                    If GetGokeiData(_dataSet, strErrMsg) < 0 Then Exit Try

                Case Else
                    If GetData(_dataSet, strErrMsg) < 0 Then Exit Try

            End Select

            iRet = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString _
            & vbCrLf & sf.GetMethod().Name
        Finally
            ' Error text from the fetch routines comes back through strErrMsg and is shown here,
            ' so btnSearch_Click just exits on a negative result.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return iRet

    End Function


    ''' <summary>
    ''' Keeps the To date from being earlier than the From date after the From box is validated.
    ''' </summary>
    Private Sub txtNoukiYmdFr_Validated(sender As Object, e As EventArgs) Handles txtDenYmdFr.Validated

        If sender Is txtDenYmdFr Then
            With txtDenYmdTo
                ' This is a string comparison: with To "0501" and From "0510", To becomes "0510".
                ' A blank To sorts before any non-blank text, so a blank To is filled with From.
                If Trim(.Text) < Trim(txtDenYmdFr.Text) Then
                    .Text = txtDenYmdFr.Text
                End If
            End With
        End If

    End Sub

    ''' <summary>
    ''' Checks the inputs in order and reports only the first rule that fails, moving focus to the
    ''' control at fault.
    ''' </summary>
    Private Function FncErrCheck() As Integer

        Dim strErrMsg As String = ""
        Dim iRet As Integer = -255

        Try

            ' The sort key combos are compared with an offset of one: cboKey1 index n counts as
            ' the same choice as index n+1 of cboKey2 or cboKey3, where index 0 means no key.
            If cboKey1.SelectedIndex = cboKey2.SelectedIndex - 1 Then
                ActiveControl = cboKey2
                strErrMsg = "並べ替えの選択が重複しています"
            ElseIf cboKey1.SelectedIndex = cboKey3.SelectedIndex - 1 _
                    Or (cboKey2.SelectedIndex <> 0 And cboKey2.SelectedIndex = cboKey3.SelectedIndex) Then
                ' Key 3 is checked against key 1 with the offset and against key 2 directly, but
                ' two index-0 (unset) entries are not counted as a duplicate.
                ActiveControl = cboKey3
                strErrMsg = "並べ替えの選択が重複しています"

            ElseIf cboKey2.SelectedIndex = 0 And cboKey3.SelectedIndex <> 0 Then
                ' A third sort key is rejected when the second is unset.
                ActiveControl = cboKey2
                strErrMsg = "並べ替え３を指定する場合は並べ替え２を指定してください"

            ElseIf Trim(txtDenYmdFr.Text) <> "" And Trim(txtDenYmdTo.Text) <> "" _
                    AndAlso txtDenYmdFr.Text > txtDenYmdTo.Text Then
                ' The emptiness test trims, but the comparison uses the raw text, as a string
                ' comparison.
                ActiveControl = txtDenYmdTo
                strErrMsg = "仕入日の範囲指定が不正です"

            ElseIf txtHinCdFr.Text <> "" And txtHinCdTo.Text <> "" _
                    AndAlso txtHinCdFr.Text > txtHinCdTo.Text Then
                ' The product range is checked only when both ends are filled in, again by string
                ' order.
                ActiveControl = txtHinCdTo              '["TO"品名]へ移動
                strErrMsg = "商品の範囲指定が不正です"

            End If

            If strErrMsg <> "" Then
                ' The form is re-enabled so the message is not shown over a disabled form. The
                ' text is cleared so Finally does not show it again, and -255 is returned.
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                MessageBox.Show(strErrMsg, "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                strErrMsg = ""
                Exit Try
            End If

            iRet = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString _
                & vbCrLf & sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return iRet

    End Function

    'キー項目のセット
    Private Function SetPreKey(ByRef PI_Row As DataRow _
                                    , ByRef PO_ErrMsg As String _
                                    , ByVal PI_StartKeyNo As Integer _
                                    , ByVal PI_EndKeyNo As Integer) As Integer

        ' Copies the key values and key display names of one row into m_preKey and m_keyNm for
        ' levels PI_StartKeyNo down to PI_EndKeyNo. Errors go to PO_ErrMsg and are not shown here.
        Dim iRet As Integer = -255

        Try

            PO_ErrMsg = ""

            ' The loop counts down, so the start must be at least the end. For example, 3 to 2
            ' refreshes levels 3 and 2 and leaves level 1; a start below the end runs no
            ' iteration.
            For ii As Integer = PI_StartKeyNo To PI_EndKeyNo Step -1
                If m_Joken.ColNm_Key(ii) = "" Then
                    m_preKey(ii) = ""
                Else
                    ' A level with no column name gets "". CStr on a DBNull field throws, and the
                    ' Catch turns that into PO_ErrMsg.
                    m_preKey(ii) = Trim(CStr(PI_Row(m_Joken.ColNm_Key(ii))))
                End If
                If m_Joken.ColNm_KeyRm(ii) = "" Then
                    m_keyNm(ii) = ""
                ElseIf m_Joken.ColNm_KeyIsDate(ii) Then
                    ' Date keys are converted and then formatted for display; other names are
                    ' taken as stored.
                    m_keyNm(ii) = Com06_DayFmt(Com06_99toDD(CStr(PI_Row(m_Joken.ColNm_KeyRm(ii)))))
                Else
                    m_keyNm(ii) = CStr(PI_Row(m_Joken.ColNm_KeyRm(ii)))
                End If
            Next

            iRet = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString _
            & vbCrLf & sf.GetMethod().Name
        End Try

        Return iRet

    End Function


    ''' <summary>
    ''' Fills the table sheet with detail rows from _dataSet and inserts subtotal rows whenever a
    ''' sort key changes, with a grand total at the end.
    ''' </summary>
    Private Function ShowDataHyo() As Integer

        Dim strErrMsg As String = ""
        Dim dt As DataTable
        ' Starting at 3 down to 1 makes the first SetPreKey load all three levels.
        Dim fromkeyNo As Integer = 3
        Dim toKeyNo As Integer = 1

        Dim iRet As Integer = -255

        ' Keeps column 0 and the last column, removes the rest, then inserts Display1Cells.Count -
        ' 1 columns at index 1. For example, 10 existing columns and 5 cells: remove 8, add 4,
        ' leaving 6 columns, which are hidden column 0 plus columns 1 to 5.
        Try

            '行をクリア
            _reportSheet.RowCount = 0
            'カラムをクリア
            _reportSheet.Columns.Remove(1, _reportSheet.Columns.Count - 2)
            'カラムを設定
            _reportSheet.Columns.Add(1, m_Joken.Display1Cells.Count - 1)
            'ヘッダを設定
            _reportSheet.ColumnHeader.Rows.Count = m_Joken.LineCount
            ' One header row per layout line, each 21 high.
            For iRow As Integer = 0 To m_Joken.LineCount - 1
                _reportSheet.ColumnHeader.Rows(iRow).Height = CSng(21)
            Next

            '1行目のタイトル名設定
            For ii As Integer = 0 To m_Joken.Display1Cells.Count - 1
                ' With two lines, each column takes the wider of its two cells. Display2Cells is
                ' read with the same index, so it must have at least as many entries as
                ' Display1Cells.
                _reportSheet.Columns(ii + 1).Width = CSng(m_Joken.Display1Cells(ii).cellWidth)
                _reportSheet.ColumnHeader.Cells(0, ii + 1).Text = m_Joken.Display1Cells(ii).JpnNm
                If m_Joken.LineCount = 2 Then
                    If _reportSheet.Columns(ii + 1).Width < m_Joken.Display2Cells(ii).cellWidth Then
                        _reportSheet.Columns(ii + 1).Width = CSng(m_Joken.Display2Cells(ii).cellWidth)
                    End If
                    _reportSheet.ColumnHeader.Cells(1, ii + 1).Text = m_Joken.Display2Cells(ii).JpnNm
                End If
            Next

            ' Column auto sort is enabled only for the single-line layout.
            If m_Joken.LineCount = 1 Then
                _reportSheet.Columns(0, _reportSheet.Columns.Count - 1).AllowAutoSort = True
            Else
                _reportSheet.Columns(0, _reportSheet.Columns.Count - 1).AllowAutoSort = False
            End If

            'グループ順をリセットし項目を初期化
            For ii As Integer = 0 To 3
                ' Four accumulators: levels 1 to 3 follow the sort keys, and level 0 is written
                ' only after the last row.
                _subtotalGroups(ii).Initialize()
            Next
            dt = _dataSet.Tables(0)

            ' Relies on btnSearch_Click having rejected an empty result, so row 0 exists.
            If SetPreKey(dt.Rows(0), strErrMsg, fromkeyNo, toKeyNo) < 0 Then Exit Try

            For ii As Integer = 0 To dt.Rows.Count - 1
                '1行目
                If ii = 0 Then       '先頭行
                    ' The first row has no previous key to compare, so it is written as a detail
                    ' row at once.
                    If AddRowHyo_Meisai(dt.Rows(ii), strErrMsg) < 0 Then
                        Exit Try
                    End If
                    '2行目以降
                Else
                    '並び順のカレント値をセット
                    For jj As Integer = 1 To 3
                        ' Levels without a column name keep their old m_curKey, and their m_preKey
                        ' is "".
                        If m_Joken.ColNm_Key(jj) <> "" Then
                            m_curKey(jj) = Trim(CStr(dt.Rows(ii)(m_Joken.ColNm_Key(jj))))
                        End If
                    Next

                    ' There is no break only when all three keys are configured and equal. If key
                    ' 2 or key 3 has no column name, the code always takes the else branch.
                    If m_preKey(1) = m_curKey(1) _
                            And m_Joken.ColNm_Key(2) <> "" And m_preKey(2) = m_curKey(2) _
                            And m_Joken.ColNm_Key(3) <> "" And m_preKey(3) = m_curKey(3) Then
                        '何もしない
                    Else
                        If m_preKey(1) = m_curKey(1) _
                                And m_Joken.ColNm_Key(2) <> "" And m_preKey(2) = m_curKey(2) Then
                            ' Picks the levels that broke. For example, previous (A,X,p) and
                            ' current (A,Y,q): key 1 is equal but key 2 is not, so levels 3 and 2
                            ' are closed.
                            fromkeyNo = 3 : toKeyNo = 3
                        ElseIf m_preKey(1) = m_curKey(1) Then
                            fromkeyNo = 3 : toKeyNo = 2
                        Else
                            fromkeyNo = 3 : toKeyNo = 1
                        End If

                        ' Subtotals are written innermost first, so inner totals come before outer
                        ' ones. Each group is reset after its row so the next group starts from
                        ' zero.
                        For jj As Integer = fromkeyNo To toKeyNo Step -1   'キー項目の小計行を表示
                            ''計情報を出力
                            If AddRowHyo_Kei(jj, strErrMsg) < 0 Then
                                Exit Try
                            End If
                            _subtotalGroups(jj).Initialize()
                        Next
                    End If

                    ' The current detail row follows the subtotal rows of the group that just
                    ' ended.
                    If AddRowHyo_Meisai(dt.Rows(ii), strErrMsg) < 0 Then
                        Exit Try
                    End If

                End If  '１行目以外
                ' Uses the same range as the break, so unchanged outer levels keep their values.
                ' After the no-break branch the previous range is reused, and its values are equal
                ' anyway.
                If SetPreKey(dt.Rows(ii), strErrMsg, fromkeyNo, toKeyNo) < 0 Then Exit Try

                ' Advances progress stage 1 per row; DoEvents lets a cancel click register inside
                ' the loop.
                m_frmSyori.CountUp(1)
                System.Windows.Forms.Application.DoEvents()
                If CBool(m_frmSyori.CancelClicked) = True Then
                    strErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            ' After the last row, the final groups are closed from level 3 to 1, and level 0 adds
            ' the grand total last.
            For jj As Integer = 3 To 0 Step -1   'キー項目の小計行を表示
                ''計情報を出力
                If AddRowHyo_Kei(jj, strErrMsg) < 0 Then
                    Exit Try
                End If
            Next jj

            ' When the level-0 total is on, the last LineCount rows, added after the level-0 call,
            ' stay pinned at the bottom while scrolling.
            If m_Joken.GokeiOn(0) Then
                _reportSheet.FrozenTrailingRowCount = m_Joken.LineCount
            Else
                _reportSheet.FrozenTrailingRowCount = 0
            End If

            iRet = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString _
                    & vbCrLf & sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return iRet

    End Function

End Class
