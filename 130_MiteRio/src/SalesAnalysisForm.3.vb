' Handles the search side of the sales analysis form: key navigation, spread set-up, input checks
' and loading either the ranking report or the trend report into the grid and charts.
' btnSearch_Click runs the whole flow. It validates through FncErrCheck, then calls Syukei_Juni or
' Syukei_Suii. Those open the shared progress window m_frmSyori and call GetJuniData or
' GetSuiiData, which fill the shared m_Joken conditions and replace _dataSet. Failures travel back
' as negative return codes (-255 until success) together with a message. btnSearch_Click's Finally
' closes any progress window still open, re-enables the form and shows the message.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model


Partial Public Class SalesAnalysisForm
    Inherits FRM_COM01_001

#Region "定数宣言"
#End Region

#Region "イベント"
    '--------------------
    ' フォームイベント 
    '--------------------
    ''-----------------------------------------------------------
    ''' <summary>
    ''' キー入力制御（フォーム）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_LU41_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Leave the key alone while a custom drop-down is open, so Enter can still pick its item.
        ' Also ignore keys while the form is disabled during a search.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub

        Dim SendKeys As String

        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode

            Case Keys.Enter
                ' Enter moves focus along a fixed path that depends on the report type. Controls
                ' not listed here keep their default Enter behaviour because e.Handled stays
                ' False.
                SendKeys = Me.ActiveControl.Name

                Select Case SendKeys
                    Case "txtBassui"
                        e.Handled = True

                        ' Index 0 is the ranking report, whose item is chosen by one of three
                        ' radio buttons, so focus lands on whichever radio is checked. The other
                        ' report uses check boxes, so focus goes to the first one.
                        If cboTyohyo.SelectedIndex = 0 Then
                            If radUri.Checked = True Then
                                Me.ActiveControl = radUri
                            ElseIf radAra.Checked = True Then
                                Me.ActiveControl = radAra
                            Else
                                Me.ActiveControl = radSur
                            End If

                        Else
                            Me.ActiveControl = chkUri
                        End If

                    Case "radUri", "radAra", "radSur"
                        e.Handled = True
                        ' After the ranking item is chosen, Enter jumps straight to the search
                        ' button.
                        Me.ActiveControl = btnSearch

                    Case "chkUri"
                        e.Handled = True
                        ' SelectNextControl with wrap enabled moves to the next tab stop, letting
                        ' Enter walk through the trend-report check boxes.
                        Me.SelectNextControl(chkUri, True, True, True, True)

                    Case "chkAra"
                        e.Handled = True
                        Me.SelectNextControl(chkAra, True, True, True, True)

                    Case Else
                        Exit Sub
                End Select

            Case Keys.F1
                e.Handled = True
                ' F1 runs the same search as the button. Nothing is passed as sender and e because
                ' btnSearch_Click does not use them.
                btnSearch_Click(Nothing, Nothing)
        End Select

    End Sub
#End Region

#Region "ファンクション"
    '--------------------------------
    ' Spread設定
    ' 　返り値：  0=正常 0以外=異常
    '　機能：    初期処理
    '--------------------------------
    Private Function SetSpdDefine() As Integer
        ' Returns 0 only after every named style has been added. Any nonzero result from SpdComm
        ' jumps out of the Try with the return value still -255, and Finally shows any text placed
        ' in WW_ERRMSG.
        Dim WW_ERRMSG As String
        Dim WW_I As Integer
        Dim retXX As Integer

        ' ***** 初期処理
        SetSpdDefine = -255     ' 基本的にエラー発生

        WW_ERRMSG = ""
        Try

            ' 初期設定 (スプレッド)
            spdMain.TabStripPlacement = TabStripPlacement.Bottom
            ' FOCUSインジケータ設定
            SpdComm.SetFocusIndicator(spdMain)
            ' キーインプットマップに追加
            SpdComm.ChangeInputmap(spdMain)

            ' Only the first two sheets of spdMain get R1C1 references, normal operation mode and
            ' a hidden row header.
            For WW_I = 0 To 1

                spdMain.Sheets(WW_I).ReferenceStyle = ReferenceStyle.R1C1
                spdMain.Sheets(WW_I).OperationMode = OperationMode.Normal
                spdMain.Sheets(WW_I).RowHeader.Visible = False
            Next

            ' 標準スタイル定義 (テキスト型、左寄せ)
            retXX = SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, WW_ERRMSG, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center)
            If retXX <> 0 Then Exit Try

            ' 標準スタイル定義 (テキスト型、右寄せ)
            retXX = SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_RIGHT, WW_ERRMSG, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center)
            If retXX <> 0 Then Exit Try

            ' 標準スタイル定義 (通貨型)
            retXX = SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_CURRENCY, 0, -99999999999999.0#, 99999999999999.0#, True, WW_ERRMSG, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.No)
            If retXX <> 0 Then Exit Try

            ' Second currency style, identical to C_STYLENAME_CURRENCY except that its third
            ' argument comes from FK01.gKetaSUR_SYOSU_DISP instead of 0.
            retXX = SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, -99999999999999.0#, 99999999999999.0#, True, WW_ERRMSG, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.No)
            If retXX <> 0 Then Exit Try

            ' ***** 終了処理
            SetSpdDefine = 0        ' 正常終了

        Catch ex As Exception
            ' GetFrame(0) is the current method, so the message ends with this class and method
            ' name after the exception text. The same pattern appears in every Catch below.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)          ' スタックフレームを設定

            WW_ERRMSG = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString() + vbCrLf + sf.GetMethod().Name
        Finally
            ' ***** 異常時処理
            If WW_ERRMSG <> "" Then
                MessageBox.Show(WW_ERRMSG, "売上分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''-----------------------------------------------------------
    ''' <summary>
    ''' 集計対象明細（明細）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSyosai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSyosai.Click

        Dim WW_ERRMSG As String
        Dim frm As FRM_LU41_002 = Nothing

        Try
            WW_ERRMSG = ""

            ' The combo indexes are cast straight to the enums, so the item order of cboTyohyo and
            ' cboSyukei must match the enum values. The detail dialog reads these two conditions
            ' from m_Joken.
            m_Joken.ReportKind = CType(cboTyohyo.SelectedIndex, ReportKindType)    ' 帳票種類
            m_Joken.Aggregation = CType(cboSyukei.SelectedIndex, SyukeiTaisyo)  ' 集計対象
            frm = New FRM_LU41_002()
            ' Only an OK result from the detail dialog reruns the search. Exit Sub still passes
            ' through Finally, so the dialog is always disposed.
            If frm.ShowDialog(Me) <> DialogResult.OK Then
                Exit Sub
            End If

            btnSearch_Click(Nothing, Nothing)       ' 一覧表示
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)          ' スタックフレームを設定

            WW_ERRMSG = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString() + vbCrLf + sf.GetMethod().Name
            ' The form is re-enabled here because the nested search may have failed after
            ' disabling it.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        Finally
            If WW_ERRMSG <> "" Then
                MessageBox.Show(WW_ERRMSG, "売上分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If frm Is Nothing = False Then
                frm.Dispose()
                frm = Nothing
            End If
        End Try

    End Sub

    ''-----------------------------------------------------------
    ''' <summary>
    ''' 一覧表示（一覧）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click

        Dim WW_ERRMSG As String

        Try
            WW_ERRMSG = ""
            ' The form stays disabled for the whole search. Every exit path re-enables it in
            ' Finally, including validation failure and cancel.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '入力ﾁｪｯｸ
            If FncErrCheck() < 0 Then Exit Sub

            'OPE_LOG出力
            FK01.FK01_WriteOpeLog("集計", cboTyohyo.Text & ", 期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & ", 集計対象: " & cboSyukei.Text)

            ' The grid and tabs are hidden before loading. The Syukei functions show them again
            ' only after the data has been displayed, and Finally uses spdMain.Visible to decide
            ' whether to fall back to the initial mode.
            tabMain.Visible = False
            spdMain.Visible = False

            '順位表
            If cboTyohyo.SelectedIndex = 0 Then
                ' For the ranking report, data is aggregated first. Tabs 0 to 2 are then shown and
                ' tab 3 is hidden before the ranking chart is drawn.
                If Syukei_Juni(WW_ERRMSG) < 0 Then
                    Exit Sub
                End If

                m_tabPageManager.ChangeTabPageVisible(0, True)
                m_tabPageManager.ChangeTabPageVisible(1, True)
                m_tabPageManager.ChangeTabPageVisible(2, True)
                m_tabPageManager.ChangeTabPageVisible(3, False)

                If SetChartJuni(WW_ERRMSG) < 0 Then
                    Exit Sub
                End If

                '推移表
            Else
                ' For the trend report, tabs are switched before aggregation. Tabs 0 and 3 are
                ' shown, tabs 1 and 2 are hidden, and then the trend chart is drawn.
                m_tabPageManager.ChangeTabPageVisible(0, True)
                m_tabPageManager.ChangeTabPageVisible(3, True)
                m_tabPageManager.ChangeTabPageVisible(1, False)
                m_tabPageManager.ChangeTabPageVisible(2, False)

                If Syukei_Suii(WW_ERRMSG) < 0 Then
                    Exit Sub
                End If

                If SetChartSuii(WW_ERRMSG) < 0 Then
                    Exit Sub
                End If
            End If


            Me.Enabled = True       ' 画面を使用可にする
            Me.Cursor = Cursors.Default

            ' Display mode is entered only when both aggregation and chart drawing succeed.
            SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)          ' スタックフレームを設定

            WW_ERRMSG = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString() + vbCrLf + sf.GetMethod().Name
        Finally
            Try
                ' The Syukei functions close m_frmSyori only on success. On any earlier exit the
                ' progress window is still open and is closed here, and errors while closing it
                ' are swallowed.
                If m_frmSyori Is Nothing = False Then

                    FK01.FK01_FncToTopGamen(MyBase.Handle, "")

                    ' ***** 処理中画面を閉じる
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True       ' 画面を使用可にする
            Me.Cursor = Cursors.Default

            If WW_ERRMSG <> "" Then
                MessageBox.Show(WW_ERRMSG, "売上分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' If the grid was never shown, the screen returns to initial mode. A cancel after the
            ' grid became visible leaves the current mode as it is.
            If spdMain.Visible = False Then
                SubChangeMode(MyMode.Init)
            End If
        End Try

    End Sub

    '----------------------------------------------------------------------
    ' 　機能：    順位表集計処理
    ' 　変数：    PO_ErrMsg   OUT用エラーメッセージ
    ' 　返却：    0           : 正常
    '             0以外       : エラー
    '----------------------------------------------------------------------
    Private Function Syukei_Juni(ByRef PO_ErrMsg As String) As Integer

        ' *** 初期処理
        Syukei_Juni = -255

        Try
            PO_ErrMsg = ""

            ' ***** 処理中画面を開く
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ集計中", "データ表示中"})
            ' Three stage labels are passed to the progress window. SetBarValue(1, 0, 0) is called
            ' before fetching and again before display, and CountUp(2) is called after the grid is
            ' shown.
            m_frmSyori.SetBarValue(1, 0, 0)

            ' ***** データ取得処理
            If GetJuniData() < 0 Then
                Exit Function
            End If

            ' An empty first table produces a message but no exception. The return value stays
            ' -255, and the caller's Finally shows the message and closes the progress window.
            If _dataSet.Tables(0).Rows.Count = 0 Then
                PO_ErrMsg = "集計結果は０件でした。"
                Exit Function
            End If

            ' ***** データ集計処理
            m_frmSyori.SetBarValue(1, 0, 0)
            If ShowData_Juni() < 0 Then
                Exit Function
            End If

            tabMain.Visible = True
            spdMain.Visible = True

            m_frmSyori.CountUp(2)
            ' DoEvents lets a pending click on the progress window's cancel button be processed
            ' before CancelClicked is checked.
            System.Windows.Forms.Application.DoEvents()

            If m_frmSyori.CancelClicked() Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            ' Activating column 1 with a top-left scroll and then column 0 with nearest
            ' positioning scrolls the grid back to its origin and leaves the cursor on the first
            ' cell.
            spdMain.ActiveSheet.SetActiveCell(0, 1)
            spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            spdMain.ActiveSheet.SetActiveCell(0, 0)
            spdMain.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            FK01.FK01_FncToTopGamen(MyBase.Handle, PO_ErrMsg)

            ' ***** 処理中画面閉じる
            m_frmSyori.Close()
            ' The reference is cleared after closing, so btnSearch_Click's Finally does not try to
            ' close it again.
            m_frmSyori = Nothing

            Syukei_Juni = 0             ' 終了

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)          ' スタックフレームを設定

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString() + vbCrLf + sf.GetMethod().Name
        End Try

    End Function

    '--------------------------------
    ' 　機能：    推移表集計処理
    '--------------------------------
    Private Function Syukei_Suii(ByRef PO_ErrMsg As String) As Integer

        ' *** 初期処理
        Syukei_Suii = -255

        Try
            PO_ErrMsg = ""

            ' ***** 処理中画面を開く
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ集計中", "データ表示中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            ' ***** データ取得処理
            If GetSuiiData() < 0 Then
                Exit Function
            End If

            ' The result counts as empty only when exactly one table came back and it has no rows.
            ' With more than one table, empty tables still go on to ShowData_Suii.
            If _dataSet.Tables.Count = 1 And _dataSet.Tables(0).Rows.Count = 0 Then
                PO_ErrMsg = "集計結果は０件でした。"
                Exit Function
            End If

            ' ***** データ集計処理
            m_frmSyori.SetBarValue(1, 0, 0)
            If ShowData_Suii() < 0 Then
                Exit Function
            End If

            tabMain.Visible = True
            spdMain.Visible = True

            m_frmSyori.CountUp(2)
            System.Windows.Forms.Application.DoEvents()

            If m_frmSyori.CancelClicked() Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            spdMain.ActiveSheet.SetActiveCell(0, 1)
            spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            spdMain.ActiveSheet.SetActiveCell(0, 0)
            spdMain.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            FK01.FK01_FncToTopGamen(MyBase.Handle, PO_ErrMsg)

            ' ***** 処理中画面閉じる
            m_frmSyori.Close()
            m_frmSyori = Nothing

            Syukei_Suii = 0             ' 終了

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)          ' スタックフレームを設定

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString() + vbCrLf + sf.GetMethod().Name
        End Try

    End Function

    '--------------------------------
    ' 　機能：    画面入力チェック
    '--------------------------------
    Private Function FncErrCheck() As Integer
        Dim WW_ERRMSG As String

        ' *** 初期処理
        FncErrCheck = -255

        WW_ERRMSG = ""
        ' The checks run in order and the first failure sets both the message and the focus. The
        ' start-after-end test compares the Text strings, so it follows character order, which
        ' matches date order only for equal-length digit strings.
        Try
            '期間必須チェック
            If Trim(txtKikanFr.Text) = "" Then
                Me.ActiveControl = Me.txtKikanFr
                WW_ERRMSG = "期間を指定してください"

            ElseIf Trim(txtKikanTo.Text) = "" Then
                Me.ActiveControl = Me.txtKikanTo
                WW_ERRMSG = "期間を指定してください"

            ElseIf txtKikanFr.Text > txtKikanTo.Text Then
                Me.ActiveControl = Me.txtKikanTo
                WW_ERRMSG = "期間の範囲指定が不正です"

            Else
                '推移表
                If cboTyohyo.SelectedIndex = 1 Then
                    '期間２年チェック
                    If txtKikanTo.Number > txtKikanFr.Number + 20000000000 Then
                        ' The trend report limits the span by comparing the numeric values of the
                        ' two period boxes against a fixed offset. Anything beyond it is rejected
                        ' with the two-year message.
                        Me.ActiveControl = Me.txtKikanTo
                        WW_ERRMSG = "期間の範囲は２年以内を指定してください"

                    '項目チェック
                    ElseIf chkUri.Checked = False And chkAra.Checked = False Then
                        ' A trend report needs at least one of the two item check boxes ticked.
                        Me.ActiveControl = Me.chkUri
                        WW_ERRMSG = "項目は最低１つはチェックをつけてください"
                    End If
                End If

                ' 0 is returned only when no message was produced. Every failure path falls
                ' through to show its message and keeps -255.
                If WW_ERRMSG = "" Then
                    FncErrCheck = 0
                    Exit Function
                End If
            End If

            ' The form is re-enabled before the message box because btnSearch_Click disabled it
            ' and the box must be answerable.
            Me.Enabled = True       ' 画面を使用可にする
            Me.Cursor = Cursors.Default

            MessageBox.Show(WW_ERRMSG, "売上分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Clearing the message stops Finally from showing the same validation message a second
            ' time. Finally then only reports exceptions.
            WW_ERRMSG = ""

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)          ' スタックフレームを設定

            WW_ERRMSG = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString() + vbCrLf + sf.GetMethod().Name
        Finally
            If WW_ERRMSG <> "" Then
                MessageBox.Show(WW_ERRMSG, "売上分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '--------------------------------
    ' 　機能：    順位表のデータ取得
    '--------------------------------
    Private Function GetJuniData() As Integer

        Dim WW_ERRMSG As String

        ' *** 初期処理
        GetJuniData = -255
        WW_ERRMSG = ""

        Try

            ' The ranking conditions are built in m_Joken from the screen and passed implicitly to
            ' GetData_Juni through the form's state.
            m_Joken.ReportKind = ReportKindType.Juni                            ' 帳票種類
            m_Joken.KikanFr = Trim(txtKikanFr.Text)                         ' 開始
            m_Joken.KikanTo = Trim(txtKikanTo.Text)                         ' 終了
            m_Joken.Aggregation = CType(cboSyukei.SelectedIndex, SyukeiTaisyo)   ' 集計対象
            m_Joken.SubJokenJuni.SlipBusinessCode = CStr(cboJigyou.SelectedItem.Tag)   ' 事業所

            ' The narrowing code in txtBassui goes into a different m_Joken field for each
            ' aggregation target. For any other target it is not copied.
            Select Case m_Joken.Aggregation
                Case SyukeiTaisyo.Toksk, SyukeiTaisyo.Sequence
                    m_Joken.CustomerCodeFrom = txtBassui.Text
                Case SyukeiTaisyo.Product
                    m_Joken.ProductCodeFrom = txtBassui.Text
                Case SyukeiTaisyo.Tanto
                    m_Joken.BukaCd = txtBassui.Text
                Case SyukeiTaisyo.Buka
                    m_Joken.BusinessCode = txtBassui.Text
            End Select

            ' Gross profit and volume are checked explicitly; sales is the fallback when neither
            ' of those radios is checked.
            If radAra.Checked = True Then
                m_Joken.SubJokenJuni.Koumoku = JuniKoumoku.GrossProfit      ' 項目（粗利）
            ElseIf radSur.Checked Then
                m_Joken.SubJokenJuni.Koumoku = JuniKoumoku.Volume           ' 項目（数量）
            Else
                m_Joken.SubJokenJuni.Koumoku = JuniKoumoku.Uri              ' 項目（売上）
            End If

            ' 前年期間
            Dim dt As DateTime = Com06_ToDate(m_Joken.KikanFr, Com06.DATESTR_TYPE.YMD)
            ' AddYears(-1) shifts the period to the prior year and clamps leap days. For example,
            ' 20240229 becomes 20230228, while 20240331 becomes 20230331.
            dt = dt.AddYears(-1)
            m_Joken.SubJokenJuni.KikanFr_Zen = dt.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            dt = Com06_ToDate(m_Joken.KikanTo, Com06.DATESTR_TYPE.YMD)
            dt = dt.AddYears(-1)
            m_Joken.SubJokenJuni.KikanTo_Zen = dt.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            ' The previous result set is disposed before a new one is created, so _dataSet only
            ' ever holds the latest search.
            If _dataSet Is Nothing = False Then
                _dataSet.Dispose()
                _dataSet = Nothing
            End If
            _dataSet = New DataSet
            If GetData_Juni(_dataSet, WW_ERRMSG) < 0 Then
                Exit Try
            End If

            ' ***** 終了処理
            GetJuniData = 0        ' 正常終了

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)          ' スタックフレームを設定

            WW_ERRMSG = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString() + vbCrLf + sf.GetMethod().Name
        Finally
            ' ***** 異常時処理
            If WW_ERRMSG <> "" Then
                MessageBox.Show(WW_ERRMSG, "売上分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '--------------------------------
    ' 　機能：    推移表のデータ取得
    '--------------------------------
    Private Function GetSuiiData() As Integer

        Dim WW_ERRMSG As String
        Dim ds As DataSet = Nothing
        Dim dr As DataRow
        ' *** 初期処理
        GetSuiiData = -255
        WW_ERRMSG = ""

        Try

            m_Joken.ReportKind = ReportKindType.Series                          ' 帳票種類
            ' The trend period boxes carry year and month only. Appending "01" turns "202404" into
            ' "20240401" so it can be parsed as a full date.
            m_Joken.KikanFr = Trim(txtKikanFr.Text) & "01"                  ' 開始
            m_Joken.KikanTo = Trim(txtKikanTo.Text) & "01"                  ' 終了
            m_Joken.Aggregation = CType(cboSyukei.SelectedIndex, SyukeiTaisyo)   ' 集計対象
            m_Joken.SubJokenSuii.SortType = CInt(cboSort.SelectedItem.Tag)  ' 表示順（ソートType）
            m_Joken.SubJokenSuii.SlipBusinessCode = CStr(cboJigyou.SelectedItem.Tag)   ' 事業所

            Select Case m_Joken.Aggregation
                Case SyukeiTaisyo.Toksk, SyukeiTaisyo.Sequence
                    m_Joken.CustomerCodeFrom = txtBassui.Text
                Case SyukeiTaisyo.Product
                    m_Joken.ProductCodeFrom = txtBassui.Text
                Case SyukeiTaisyo.Tanto
                    m_Joken.BukaCd = txtBassui.Text
                Case SyukeiTaisyo.Buka
                    m_Joken.BusinessCode = txtBassui.Text
            End Select

            m_Joken.SubJokenSuii.KoumokuUri = chkUri.Checked                ' 項目（売上）
            m_Joken.SubJokenSuii.KoumokuAra = chkAra.Checked                ' 項目（粗利）

            ' 月次締日一覧を取得
            Dim WW_SimyYmd As String = ""
            m_Joken.SubJokenSuii.monSimYmd.Clear()
            m_Joken.SubJokenSuii.setlYmd.Clear()
            ' Starting from the first day of the start month, each month's closing date and
            ' settlement date are computed and appended. Both lists are cleared first, so repeated
            ' searches do not accumulate entries.
            Dim cWork12 As Date = Com06_ToDate(m_Joken.KikanFr, Com06.DATESTR_TYPE.YMD)
            For iCnt As Integer = 1 To 24

                If FK01_CalcMonSimYmd(cWork12.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo), WW_SimyYmd) < 0 Then
                    WW_ERRMSG = "月次締切日の算出に失敗しました"
                    Exit Try
                End If
                m_Joken.SubJokenSuii.monSimYmd.Add(WW_SimyYmd)

                If FK01_CalcKessanYmd(cWork12.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo), WW_SimyYmd) < 0 Then
                    WW_ERRMSG = "決算年月日の算出に失敗しました"
                    Exit Try
                End If
                m_Joken.SubJokenSuii.setlYmd.Add(WW_SimyYmd)

                '開始年月～終了年月
                If cWork12.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo) >= m_Joken.KikanTo Then
                    ' The current month is appended before the end check. For 202404 to 202406,
                    ' three months are added (20240401, 20240501, 20240601), the loop stops on the
                    ' third, and siteiTukisu becomes 2. It is assigned only when the end month is
                    ' reached within 24 iterations.
                    m_Joken.SubJokenSuii.siteiTukisu = iCnt - 1     '選択された期間の月数
                    Exit For
                End If
                cWork12 = cWork12.AddMonths(1)
            Next iCnt

            ' 前年月次締日一覧を取得（月次締め日を1年戻す）
            m_Joken.SubJokenSuii.zenSimYmd.Clear()
            Dim moya90 As String
            For iCnt As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1
                moya90 = m_Joken.SubJokenSuii.monSimYmd(iCnt)
                ' The previous-year closing date is built by subtracting 1 from the four-digit
                ' year and keeping the month and day text. For example, "20240531" becomes
                ' "20230531".
                moya90 = (CInt(moya90.Substring(0, 4)) - 1) & moya90.Substring(4, 4)
                m_Joken.SubJokenSuii.zenSimYmd.Add(moya90)
            Next

            ds = New DataSet
            If FK01_GetHanbInfoAll(ds, WW_ERRMSG) < 0 Then
                Exit Try
            End If

            Dim table As DataTable = ds.Tables(0)

            ' DataRowCollection.Find needs a primary key, so SETL_YMD is set as the key before
            ' looking up each month's settlement date.
            table.PrimaryKey = {table.Columns("SETL_YMD")}
            m_Joken.SubJokenSuii.keikaTukisu.Clear()
            For iCnt As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1
                ' Each month's settlement date must exist in the fetched table. A missing row
                ' aborts the whole load with an error.
                dr = table.Rows.Find(m_Joken.SubJokenSuii.setlYmd(iCnt))
                If dr Is Nothing Then
                    WW_ERRMSG = "経過月数の設定に失敗しました"
                    Exit Try
                End If
                ' The month's closing date is searched for among columns MON_SIMYMD_1 to
                ' MON_SIMYMD_12, and the matching column number is stored as the elapsed month
                ' count. If no column matches, nothing is added for that month, so keikaTukisu can
                ' end up shorter than monSimYmd.
                For i As Integer = 1 To 12
                    If m_Joken.SubJokenSuii.monSimYmd(iCnt) = CStr(dr("MON_SIMYMD_" & i)) Then
                        m_Joken.SubJokenSuii.keikaTukisu.Add(CStr(i))
                        Exit For
                    End If
                Next

            Next

            If _dataSet Is Nothing = False Then
                _dataSet.Dispose()
                _dataSet = Nothing
            End If
            _dataSet = New DataSet
            If GetData_Suii(_dataSet, WW_ERRMSG) < 0 Then
                Exit Try
            End If

            ' ***** 終了処理
            GetSuiiData = 0        ' 正常終了

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)          ' スタックフレームを設定

            WW_ERRMSG = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString() + vbCrLf + sf.GetMethod().Name
        Finally
            ' ***** 異常時処理
            If ds Is Nothing = False Then
                ds.Dispose()
                ds = Nothing
            End If
            If WW_ERRMSG <> "" Then
                MessageBox.Show(WW_ERRMSG, "売上分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

#End Region

End Class
