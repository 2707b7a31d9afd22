' Runs the foreign expense list search. The search button validates the conditions, copies them
' into m_Joken, has ExpenseListImport.GetData fill _dataSet, and then writes table 0 into the
' ResultSpread sheet chosen by the report type combo. The search handler creates the progress form
' in m_frmSyori; ReadData and ShowData step it and poll it for cancel, so both depend on it
' existing. Function buttons F6, F10 and F11 are switched off when a search starts, and F10 and
' F11 come back when SubChangeMode(MyMode.Hyoji) runs after a complete display. Double-clicking a
' data row launches the separate purchase input program with that row's number, after permission,
' window and exclusive-entry checks.
Imports FarPoint.Win.Spread

Partial Public Class ForeignExpenseListForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Opens FRM_LS44_002 modally and reruns the search only when it closes with OK, so the grid is
    ''' rebuilt from the current conditions; any other result leaves the grid untouched.
    ''' </summary>
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click
        Dim strMsg As String
        Dim frm As FRM_LS44_002 = Nothing

        strMsg = ""

        Try
            'フォームのインスタンス生成
            frm = New FRM_LS44_002

            'モーダル表示
            If frm.ShowDialog(Me) <> DialogResult.OK Then
                Exit Sub
            End If

            '表示
            Call btnSearch_Click(Nothing, Nothing)

            Exit Sub
        Catch ex As Exception
            ' StackTrace(0) frame 0 is the current method, so the message carries the exception
            ' text, the declaring class and the method name, and the Finally shows it.
            Dim st As New StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            Exit Sub
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' The dialog is disposed on every exit path, because a form shown with ShowDialog is
            ' not disposed when it closes.
            If frm IsNot Nothing Then
                frm.Dispose()
                frm = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Validates, reads, checks for rows, displays and restores the form. Every early exit passes
    ''' through Finally, which re-enables the form and shows strMSG. F10 and F11 are re-enabled here
    ''' only through SubChangeMode(MyMode.Hyoji) after a complete display, so after a failure,
    ''' cancel or empty result they stay disabled.
    ''' </summary>
    Private Sub btnSearch_Click(sender As System.Object, e As System.EventArgs) Handles btnSearch.Click
        Dim strMSG As String
        Dim nHandle As IntPtr
        Dim intRet As Integer

        strMSG = ""

        Try
            ' Disabling the whole form blocks further clicks while DoEvents runs inside ReadData
            ' and ShowData; Finally undoes it on every path.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '集計中は処理禁などにする
            Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
            Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
            Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

            ' FncErrCheck shows its own message and clears it, so strMSG stays empty here and
            ' Finally adds no second dialog.
            If FncErrCheck() < 0 Then
                Exit Sub
            End If

            'グリッドの非表示
            ResultSpread.Visible = False

            '進捗表示
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ表示中"})

            '対象データの読込
            intRet = ReadData()
            If intRet < 0 Then
                Exit Sub
            End If

            ' An empty result is not an error. ReadData returned 0, the grid stays hidden, and
            ' Finally shows the zero-count notice.
            If _dataSet.Tables(0).Rows.Count = 0 Then
                strMSG = "集計結果は０件でした。"
                Exit Sub
            End If

            '帳票ごとに表示
            intRet = ShowData()
            If intRet < 0 Then
                Exit Sub
            End If

            'グリッドの表示
            ResultSpread.Visible = True

            ' Activating column 1 with Top/Left and then column 0 with Nearest scrolls the view to
            ' the first row and leftmost column, and leaves the active cell at row 0, column 0.
            ResultSpread.ActiveSheet.SetActiveCell(0, 1)
            ResultSpread.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            ResultSpread.ActiveSheet.SetActiveCell(0, 0)
            ResultSpread.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            nHandle = Me.Handle ' ハンドル取得
            Call FK01_FncToTopGamen(nHandle, strMSG)

            ' Once this sets m_frmSyori to Nothing, the Close call in Finally throws, and the
            ' inner Try absorbs that exception.
            m_frmSyori.Close()
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            'F10用（完了までは使用不可）
            Call SubChangeMode(MyMode.Hyoji)
            Exit Sub
        Catch ex As Exception
            Dim st As New StackTrace(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
            Exit Sub
        Finally
            ' The inner Try absorbs failures from this cleanup, such as Close on a Nothing
            ' m_frmSyori. This ensures the form is still re-enabled and the message still shown.
            Try
                nHandle = Me.Handle
                Call FK01_FncToTopGamen(nHandle, "")

                m_frmSyori.Close()
                m_frmSyori = Nothing

            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' After the From date validates, a To text that sorts before it is replaced by the From text,
    ''' so the range never starts after it ends. The sender check limits the handler to txtKikanFr.
    ''' </summary>
    Private Sub txtKikanFr_Validated(sender As Object, e As EventArgs) Handles txtKikanFr.Validated
        Dim txtFr As Ctl_GcColorDate
        Dim txtTo As Ctl_GcColorDate

        If sender Is txtKikanFr Then
            txtFr = txtKikanFr
            txtTo = txtKikanTo

        Else
            Exit Sub
        End If

        ' The comparison is on trimmed strings, not dates. An empty To trims to "" and sorts
        ' before any From, so it is filled too. An empty From changes nothing.
        If Trim(txtTo.Text) < Trim(txtFr.Text) Then
            txtTo.Text = txtFr.Text
        End If

    End Sub

    ''' <summary>
    ''' Applies the same rule to product codes and also copies the displayed name. For example, From
    ''' "B200" with To "A100" gives To "B200", and ItemNameTo takes ItemNameFrom's text.
    ''' </summary>
    Private Sub txtHinCdFr_Validated(sender As Object, e As EventArgs) Handles txtHinCdFr.Validated

        If Trim(txtHinCdTo.Text) < Trim(txtHinCdFr.Text) Then
            txtHinCdTo.Text = txtHinCdFr.Text
            ItemNameTo.Text = ItemNameFrom.Text
        End If

    End Sub

    '----------------------------------------------------------------------
    ' 機能      : 入力チェック処理
    ' 
    ' 返り値    : -255 = ｴﾗｰ有り、0 = ｴﾗｰ無し
    '----------------------------------------------------------------------
    Private Function FncErrCheck() As Integer

        Dim strMsg As String
        Dim intRet As Integer

        strMsg = ""

        ' The result stays -255 unless every check passes. Checks run in order; the first failing
        ' one moves focus to the offending control, shows its message and stops, so at most one
        ' message appears per call.
        intRet = -255

        Try
            '仕入日Fr/Toのいずれも未入力はＮＧ
            If Trim(txtKikanFr.Text) = "" Then
                Me.ActiveControl = txtKikanFr
                strMsg = "仕入日を指定してください"
                GoTo ExitRtn
            End If
            If Trim(txtKikanTo.Text) = "" Then
                Me.ActiveControl = txtKikanTo
                strMsg = "仕入日を指定してください"
                GoTo ExitRtn
            End If

            '日付範囲
            If Trim(txtKikanFr.Text) <> "" And Trim(txtKikanTo.Text) <> "" Then
                ' Plain string comparison of the date texts. Only a From text sorting after the To
                ' text fails; equal texts pass.
                If txtKikanFr.Text > txtKikanTo.Text Then
                    Me.ActiveControl = txtKikanTo
                    strMsg = "仕入日の範囲指定が不正です"
                    GoTo ExitRtn
                End If
            End If

            '配賦状況
            If chkHaifu_Sumi.Checked = False AndAlso chkHaifu_Mi.Checked = False Then
                Me.ActiveControl = chkHaifu_Sumi
                strMsg = "配賦状況はどれか１つ以上チェックを付けてください"
                GoTo ExitRtn
            End If

            '商品コード
            If Trim(txtHinCdFr.Text) <> "" And Trim(txtHinCdTo.Text) <> "" Then
                If txtHinCdFr.Text > txtHinCdTo.Text Then
                    Me.ActiveControl = txtHinCdTo
                    strMsg = "商品ｺｰﾄﾞの範囲指定が不正です"
                    GoTo ExitRtn
                End If
            End If

            intRet = 0

            '------------------------------------------------------------------------
            ' 正常復帰
            '------------------------------------------------------------------------
            Exit Try

            '------------------------------------------------------------------------
            ' エラー復帰
            '------------------------------------------------------------------------
ExitRtn:
            ' The error exit restores the form and cursor itself, because the caller has disabled
            ' the form while this message is shown.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            ' Clearing the text stops Finally from showing the same dialog a second time.
            strMsg = ""


        Catch ex As Exception
            Dim st As New StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
            Exit Try

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return intRet

    End Function

    '----------------------------------------------------------------------
    ' 機能      : 表示対象データ取得処理
    ' 
    ' 返り値    : -255 = ｴﾗｰ有り、0 = ｴﾗｰ無し
    '----------------------------------------------------------------------
    Private Function ReadData() As Integer

        Dim strMsg As String
        Dim intRet As Integer

        strMsg = ""

        ' The result stays -255 unless GetData succeeds and no cancel was requested.
        intRet = -255

        Try
            'クリア
            _dataSet.Tables.Clear()

            '集計条件の画面退避
            m_Joken.Tyohyo = ReportTypeCombo.SelectedIndex
            ' m_Joken keeps the trimmed screen values, so the log line and ShowData's choice of
            ' sheet and columns work from one copy; ReportTypeCombo.SelectedIndex becomes the
            ' sheet index.
            m_Joken.KikanFr = Trim(txtKikanFr.Text)
            m_Joken.KikanTo = Trim(txtKikanTo.Text)
            m_Joken.SirskCd = Trim(txtSirskCd.Text)
            m_Joken.SoukoCd = Trim(txtSoukoCd.Text)
            m_Joken.HinCdFr = Trim(txtHinCdFr.Text)
            m_Joken.HinCdTo = Trim(txtHinCdTo.Text)
            m_Joken.chkHaifu_Sumi = chkHaifu_Sumi.Checked
            m_Joken.chkHaifu_Mi = chkHaifu_Mi.Checked
            ' With no business item selected, SelectedItem is Nothing and reading Tag throws; the
            ' Catch turns this into a message and a -255 return.
            m_Joken.JigyouCd = BusinessCombo.SelectedItem.Tag

            ' Each allocation flag adds its label to the log only when it is checked.
            Call FK01_WriteOpeLog("集計", _
                "仕入日: " & Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06_DayFmt(m_Joken.KikanTo) & _
                ", 仕入先コード: " & m_Joken.SirskCd & _
                ", 商品コード: " & m_Joken.HinCdFr & " ～ " & m_Joken.HinCdTo & _
                ", 配賦: " & If(m_Joken.chkHaifu_Sumi = True, "配賦済", "") & If(m_Joken.chkHaifu_Mi = True, "　未配布", "") _
                )

            'ProGridBar更新
            Call m_frmSyori.SetBarValue(1, 0, 0)

            'データセット生成
            If (Not _dataSet Is Nothing) Then
                ' The previous DataSet is disposed and replaced, so the grid never sees tables
                ' left from an earlier search.
                _dataSet.Dispose()
                _dataSet = Nothing
            End If
            _dataSet = New DataSet

            '表示対象データ取得処理
            If ExpenseListImport.GetData(_dataSet, strMsg) < 0 Then
                GoTo ExitRtn
            End If

            'ProGridBar更新
            Call m_frmSyori.CountUp(0)

            'Windowsメッセージ処理依頼
            System.Windows.Forms.Application.DoEvents()

            'キャンセル確認
            If m_frmSyori.CancelClicked = True Then
                strMsg = "処理を中止しました。"

                GoTo ExitRtn
            End If

            intRet = 0

            '------------------------------------------------------------------------
            ' 正常復帰
            '------------------------------------------------------------------------
            Exit Try

            '------------------------------------------------------------------------
            ' エラー復帰
            '------------------------------------------------------------------------
ExitRtn:
            Exit Try

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
            Exit Try

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRet

    End Function

    '----------------------------------------------------------------------
    ' 機能      : 表示処理
    ' 
    ' 返り値    : -255 = ｴﾗｰ有り、0 = ｴﾗｰ無し
    '----------------------------------------------------------------------
    Private Function ShowData() As Integer

        Dim strMSG As String
        Dim intI, intJ As Integer
        Dim intRet As Integer

        Dim colDenNo As Integer
        Dim colDenNo_02 As Integer
        Dim colSirCd As Integer
        Dim colSirNm As Integer

        strMSG = ""

        intRet = -255

        Try
            Dim dt As DataTable
            ' Only table 0 is read. The bar's range is set to its row count, and CountUp(1)
            ' advances it once per row below.
            dt = _dataSet.Tables(0)

            'ProGridBar更新
            Call m_frmSyori.SetBarValue(dt.Rows.Count, 0, 0)

            '規格名列の見出しを設定
            ResultSpread.Sheets(0).Columns(enmCol.Kikaku).Label = gstrKIKAKU_TITLE

            '該当帳票以外は表示しない
            For intI = 0 To ResultSpread.Sheets.Count - 1

                If intI = m_Joken.Tyohyo Then
                    ResultSpread.Sheets(intI).Visible = True
                    ResultSpread.ActiveSheetIndex = intI

                Else
                    ResultSpread.Sheets(intI).Visible = False
                End If
            Next

            '帳票の種類によって列の並びを決定
            Select Case m_Joken.Tyohyo
                Case ExpenseListImport.PrintOrderKind.DenNo
                    colDenNo = 1
                    colDenNo_02 = 2
                    colSirCd = 3
                    colSirNm = 4

                Case ExpenseListImport.PrintOrderKind.SirskCd
                    colDenNo = 4
                    colDenNo_02 = 3
                    colSirCd = 1
                    colSirNm = 2

                Case Else
                    colDenNo = 2
                    colDenNo_02 = 1
                    colSirCd = 3
                    colSirNm = 4
            End Select

            With ResultSpread.ActiveSheet
                '先頭カラムは常に非表示
                .Columns(enmCol.DataNo).Visible = False

                '行数設定
                .RowCount = 0
                ' Setting RowCount to 0 first drops the previous search's rows. Then one grid row
                ' is added per table row, summary rows included.
                .RowCount = dt.Rows.Count

                .Columns(enmCol.Kikaku).Label = gstrKIKAKU_TITLE

                ' Every column gets the text style first, and specific columns are overridden
                ' after. The right-aligned style follows colDenNo, so it moves with the report
                ' type.
                .Columns(0, .Columns.Count - 1).StyleName = C_STYLENAME_TEXT

                .Columns(colDenNo).StyleName = C_STYLENAME_TEXT_RIGHT
                .Columns(enmCol.LotNo).StyleName = C_STYLENAME_TEXT_CENTER
                .Columns(C_DSN_COLS).StyleName = C_STYLENAME_TEXT_CENTER

                .Columns(enmCol.Sur).StyleName = C_STYLENAME_SUR
                .Columns(enmCol.Jur).StyleName = C_STYLENAME_JUR
                .Columns(enmCol.HaifuTanka).StyleName = C_STYLENAME_TANKA

                .Columns(enmCol.Zeioff).StyleName = C_STYLENAME_CURRENCY
                .Columns(enmCol.Kanzei).StyleName = C_STYLENAME_CURRENCY
                .Columns(enmCol.Syokeihi).StyleName = C_STYLENAME_CURRENCY
                .Columns(enmCol.Sonota).StyleName = C_STYLENAME_CURRENCY
                .Columns(enmCol.HaifuKin).StyleName = C_STYLENAME_CURRENCY

                intJ = 0

                For intI = 0 To dt.Rows.Count - 1
                    Dim dr As DataRow = dt.Rows(intI)

                    '通常行
                    If CInt(dr.Item("GOKEI_ROW")) <> 1 Then
                        '番号
                        .Cells(intJ, enmCol.DataNo).Text = dr.Item("DATA_NO")
                        .Cells(intJ, colDenNo_02).Text = Com06_DayFmt(dr.Item("DEN_YMD"))
                        '仕入番号
                        .Cells(intJ, colDenNo).Text = dr.Item("DEN_NO")

                        '仕入先
                        .Cells(intJ, colSirCd).Text = CStr(dr.Item("SIRSK_CD")).Trim
                        .Cells(intJ, colSirNm).Text = CStr(dr.Item("SIRSK_RM")).Trim

                        '商品
                        .Cells(intJ, enmCol.HinCd).Text = CStr(dr.Item("HIN_CD")).Trim
                        .Cells(intJ, enmCol.HinNm).Text = CStr(dr.Item("HIN_NM1")).Trim
                        .Cells(intJ, enmCol.Kikaku).Text = CStr(dr.Item("KIKAKU")).Trim

                        'ロットNo
                        .Cells(intJ, enmCol.LotNo).Text = CStr(dr.Item("LOT_NO")).Trim

                        .Cells(intJ, enmCol.Zeioff).Value = CDec(dr.Item("ZEIOFF"))

                        '関税・諸経費
                        .Cells(intJ, enmCol.Kanzei).Value = CDec(dr.Item("KANZEI"))
                        .Cells(intJ, enmCol.Syokeihi).Value = CDec(dr.Item("SYOKEIHI"))

                        .Cells(intJ, enmCol.Sonota).Value = CDec(dr.Item("SONOTA"))

                        ' The shown allocation amount includes ZEIOFF. For example, HAIFU_KIN 1200
                        ' with ZEIOFF 300 displays 1500; summary rows use the same sum.
                        .Cells(intJ, enmCol.HaifuKin).Value = CDec(dr.Item("HAIFU_KIN")) + CDec(dr.Item("ZEIOFF"))

                        '数量
                        .Cells(intJ, enmCol.Sur).Value = CDec(dr.Item("SUR"))
                        .Cells(intJ, enmCol.Jur).Value = CDec(dr.Item("JUR"))

                        ' G_TANKA_FL "K" shows JUR_HAIFU_TANKA and any other flag shows
                        ' HAIFU_TANKA; the flag itself is written into C_DSN_COLS.
                        If CStr(dr.Item("G_TANKA_FL")) = "K" Then
                            .Cells(intJ, enmCol.HaifuTanka).Value = CDec(dr.Item("JUR_HAIFU_TANKA"))

                        Else
                            .Cells(intJ, enmCol.HaifuTanka).Value = CDec(dr.Item("HAIFU_TANKA"))
                        End If

                        .Cells(intJ, C_DSN_COLS).Value = CStr(dr.Item("G_TANKA_FL"))

                        '----- ADD 2019/06/11 ------------------------------------------>>>>>
                    Else
                        '商品
                        .Cells(intJ, enmCol.HinNm).Text = CStr(dr.Item("HIN_NM1")).Trim

                        .Cells(intJ, enmCol.Zeioff).Value = CDec(dr.Item("ZEIOFF"))

                        '関税・諸経費
                        .Cells(intJ, enmCol.Kanzei).Value = CDec(dr.Item("KANZEI"))
                        .Cells(intJ, enmCol.Syokeihi).Value = CDec(dr.Item("SYOKEIHI"))

                        .Cells(intJ, enmCol.Sonota).Value = CDec(dr.Item("SONOTA"))

                        .Cells(intJ, enmCol.HaifuKin).Value = CDec(dr.Item("HAIFU_KIN")) + CDec(dr.Item("ZEIOFF"))
                        '----- ADD 2019/06/11 ------------------------------------------<<<<<
                    End If

                    'ProGridBar更新
                    Call m_frmSyori.CountUp(1)

                    'Windowsメッセージ処理依頼
                    System.Windows.Forms.Application.DoEvents()

                    'キャンセル確認
                    If m_frmSyori.CancelClicked = True Then
                        strMSG = "処理を中止しました。"

                        GoTo ExitRtn
                    End If

                    ' intJ advances in step with intI, so grid row and table row indexes match.
                    intJ = intJ + 1
                Next

                ' The last grid row is pinned at the bottom and given the total colours, whichever
                ' table row landed there.
                .FrozenTrailingRowCount = 1

                '合計行の色変え
                .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorGokeiBack
                .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = gcolorGokeiFore

            End With

            'F5用（別の年月指定で処理を続けるため）
            Call SubChangeMode(MyMode.Hyoji)

            intRet = 0

            '------------------------------------------------------------------------
            ' 正常復帰
            '------------------------------------------------------------------------
            Exit Try

            '------------------------------------------------------------------------
            ' エラー復帰
            '------------------------------------------------------------------------
ExitRtn:
            Exit Try

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
            Exit Try

        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return intRet

    End Function

    '============================================================================
    'サブルーチン：画面モード変更処理
    '============================================================================
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim strMSG As String

        ' Sets the panel, function buttons and focus for the mode, then records it in m_mode. An
        ' unknown mode changes no controls but is still stored, and the parameter message is
        ' shown.
        strMSG = ""

        Try
            Select Case PI_Mode
                Case MyMode.InitErr
                    '初期処理エラーモード
                    pnl1.Visible = False

                    '使用不可
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    '初期処理中モード
                    pnl1.Visible = True

                    '使用不可
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    '初期フォーカス
                    Me.ActiveControl = ReportTypeCombo

                Case MyMode.Hyoji
                    '表示モード
                    '使用不可
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    ' Hyoji is the only mode that enables any button: F10 and F11.
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                    ResultSpread.Visible = True

                    Me.ActiveControl = ResultSpread


                Case Else
                    strMSG = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"
            End Select

            '現在の画面モード設定
            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
            Exit Sub

        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '----------------------------------------------------------------------
    ' 機能      : スプレッドのダブルクリックハンドラ（詳細実行）
    '                
    ' 返り値    : なし
    '----------------------------------------------------------------------
    Private Sub spd1_CellDoubleClick(ByVal sender As Object, ByVal e As CellClickEventArgs) Handles ResultSpread.CellDoubleClick
        Dim strCmdLine As String
        Dim strMSG As String
        Dim intRet As Integer
        Dim strNo As String
        Dim nWndH As IntPtr

        Dim intWait As Integer

        strMSG = ""

        Try
            ' Needs edit or view permission; with neither, the handler returns silently before the
            ' form is disabled.
            If (FK01_Kengen_CanEdit(_entryPermissionClass) Or FK01_Kengen_CanSyokai(_entryPermissionClass)) = False Then
                Exit Sub
            End If

            With ResultSpread.ActiveSheet
                '選択された行の番号を取得
                strNo = Trim(.Cells(e.Row, enmCol.DataNo).Text)

                '番号が取得できなければ終了
                If strNo = "" Then
                    Exit Sub
                End If

            End With

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '起動する相手のパラメータの作成
            strCmdLine = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName & " 0 即時修正 " & strNo

            '対象PGの表示状態を取得
            '使用中の場合は何もしない
            intRet = FK01_FncCheckHyojiPG(C_SIRINP_PGID, nWndH, strMSG)
            ' A negative result means failure, with strMSG already set. A result of 15 gets its
            ' own dialog saying the input screen is open, and nothing is launched.
            If intRet < 0 Then
                'エラー
                GoTo ExitRtn

            ElseIf 15 = intRet Then
                '仕入入力画面を表示中の場合
                MessageBox.Show("仕入入力画面は表示中です。先に仕入入力画面を閉じてください", C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                GoTo ExitRtn
            End If

            '排他の確認
            Dim strEXE As String
            Dim strEntryID As String
            strEXE = ""
            strEntryID = ""

            intRet = FK01_FncEntry_PGID(C_SIRINP_PGID, strEXE, strEntryID, strMSG, False)

            ' Zero is the only result that continues. A positive result means another terminal
            ' holds strEntryID, and the message is replaced; a negative one keeps whatever
            ' FK01_FncEntry_PGID left in strMSG.
            If 0 <> intRet Then
                If 0 < intRet Then
                    strMSG = "他の端末で 『" & strEntryID & "』 が起動されているため、" & vbCrLf & _
                            "この端末で 『仕入入力』 を起動することはできません。"
                End If
                GoTo ExitRtn
            End If

            '対象PGの起動
            Dim prcSirInp As Process = Process.Start(m_exePath_SirInp, strCmdLine)
            ' Process.Start returns Nothing when no new process is started. Disposing the Process
            ' object releases only this handle and leaves the started program running.
            If prcSirInp Is Nothing Then
                strMSG = "プログラムの起動に失敗しました。" & vbCrLf & strMSG
                GoTo ExitRtn
            End If
            prcSirInp.Dispose()

            '対象プログラムが起動するまでロック
            intWait = 0
            Do
                '0.1秒ウエイト
                System.Threading.Thread.Sleep(100)

                intRet = ReadPgHandle(C_SIRINP_PGID, strMSG)
                If 0 = intRet Then
                    '取得成功
                    Exit Do

                ElseIf 15 = intRet Then
                    '対象PGの取得失敗
                    intWait += 1
                    If intWait > 50 Then
                        '最大5秒まで待つ
                        Exit Do
                    End If

                Else
                    '異常復帰
                    GoTo ExitRtn
                End If

            Loop

            '------------------------------------------------------------------------
            ' 正常復帰
            '------------------------------------------------------------------------
            Exit Sub

            '------------------------------------------------------------------------
            ' エラー復帰
            '------------------------------------------------------------------------
ExitRtn:
            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
            Exit Sub
        Finally
            ' The form is re-enabled on every path, including the early exits taken before it was
            ' disabled.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

End Class
