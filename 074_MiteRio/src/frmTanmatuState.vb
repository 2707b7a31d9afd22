' Shows the client terminals that hold licences in a spread grid and lets the operator release
' them or clear one active-program record. The constructor sets up the grid through SetSpdDefine,
' which loads the terminal list through ShowTanmatuState, then fills the program list for row 0.
' Entering a cell, refreshing or finishing a clear reloads that program list. The licence list,
' release and per-program clear panels share one area, and the buttons switch which one is
' visible. The release target is picked in btnKaihou_Click and held in two fields until
' btnStart_Click runs it; every handler gathers errors into one message shown in its Finally
' block.
Option Explicit On


Public Class frmTanmatuState
    Inherits System.Windows.Forms.Form

    '=========================================================================================
    'システム  : MiteRio
    'サブシステム  : メインメニュー
    '
    '機能  : 設定する
    '
    '備考  : 
    '
    '作成  : 2017/07/29
    '=========================================================================================

#Region "   宣言部  ====================================================================="

    ''' <summary>
    ''' Registered as a named style in SetSpdDefine and applied to every grid cell in
    ''' ShowTanmatuState, so both places must use this same name.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"        '//テキストスタイル名

    ''' <summary>
    ''' Grid column indexes in display order: LicenceID is column 0 and YukoLimitYmd is column 6,
    ''' the index SetSpdDefine shows or hides directly.
    ''' </summary>
    Public Enum enmCol
        LicenceID
        KadoState
        PcNm
        Kaisya
        Tanto
        KidoDate
        YukoLimitYmd
    End Enum

#End Region

#Region "       イベントプロシージャ    ==================================================="

    '=========================================================================================
    '機能      :フォームロード時処理
    '
    '返り値    :
    '機能説明  :
    '備考      :
    '=========================================================================================
    Private m_TanmatuNm As String
    ''' <summary>
    ''' Release target, set from the active row by the single-terminal button and set to empty by
    ''' the all-terminals button in btnKaihou_Click; btnStart_Click reads it, and an empty ID means
    ''' every terminal is released.
    ''' </summary>
    Private m_TanmatuID As String

    Public Sub New()
        InitializeComponent()

        Dim strMsg As String = ""
        Try

            ' SetSpdDefine shows its own error box, so strMsg stays empty here and the form is not
            ' marked Abort on that path.
            If SetSpdDefine() <> 0 Then Exit Try

            pnlLicence.Visible = True
            pnlKaiho.Visible = False
            pnlKobetuClear.Visible = False
            Me.ActiveControl = spdMain

            With spdMain.ActiveSheet
                ' Row 0 is read because the grid was just filled. The returned array is listed
                ' from index 1 upward, so entry 0 is never shown.
                Dim strProg() As String = MDL_Menu_001.FncRead_C14_ACTIVE_PG(Trim(.Cells(0, enmCol.LicenceID).Text), Trim(.Cells(0, enmCol.Kaisya).Text))
                lstPg.Items.Clear()
                For i As Integer = 1 To UBound(strProg)
                    lstPg.Items.Add(strProg(i))
                Next
            End With

            Exit Try

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is the current method, so the message names this class
            ' and method after the exception text.
            Dim st As New StackTrace()
            strMsg = ex.Message & vbNewLine & vbNewLine &
                     st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine &
                     st.GetFrame(0).GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort lets whoever shows this form tell that construction failed.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    '=========================================================================================
    '機能      :スプレッド定義
    '
    '返り値    :0    - 正常終了
    '          :-255 - 異常終了
    '機能説明  :
    '備考      :
    '=========================================================================================
    Private Function SetSpdDefine() As Integer
        Dim strMsg As String = ""
        ' Starts as failure; only reaching the end of the With block sets 0, so an early Exit Try
        ' or exception returns -255.
        SetSpdDefine = -255

        Try

            With spdMain

                '==== スプレッドシート設定 ====
                .TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

                '==== フォーカス表示設定 ====
                SpdComm.SetFocusIndicator(spdMain)

                '==== 入力マップの変更 ====
                SpdComm.ChangeInputmap(spdMain)

                '==== 選択ブロックオプション: normalに設定 ====
                .SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None


                '==== デフォルトのアクティブセル方向を縦方向の移動 ====
                .ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

                ' Single-cell selection keeps ActiveRowIndex on exactly one terminal row, which
                ' the release and clear handlers read.
                With .ActiveSheet.Models.Selection
                    .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                    .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
                End With

                '==== アクティブセルを移動できる状態にする ====
                .ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

                '共通スタイル設定

                Const cDEF_TEXTMAXLEN As Integer = 255  '//初期入力可能最終バイト数

                ' On failure the helper fills strMsg, which the Finally block shows before -255 is
                ' returned.
                If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, strMsg, cDEF_TEXTMAXLEN, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try

                ' Column 6 (YukoLimitYmd) is visible only when the DB server flag is Self, the
                ' same test ShowTanmatuState uses before filling that column.
                spdMain_Sheet1.Columns(6).Visible = (gcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Self)

                '起動状況表示
                ShowTanmatuState()


                SetSpdDefine = 0
            End With

        Catch ex As Exception
            Dim st As New StackTrace()
            strMsg = ex.Message & vbNewLine & vbNewLine &
                     st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine &
                     st.GetFrame(0).GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If
        End Try
    End Function

#End Region

#Region "       ボタン処理    ==========================================================="
    '=========================================================================================
    '機能      :更新ボタンクリック
    '
    '返り値    :
    '機能説明  :
    '備考      :
    '=========================================================================================
    Private Sub btnRefresh_Click(sender As System.Object, e As System.EventArgs) Handles btnRefresh.Click
        ' Rebuilds the whole grid, the counts, the program list and the release-all button state
        ' from a fresh read.
        ShowTanmatuState()

    End Sub

    '=========================================================================================
    '機能      :起動状況を表示する
    '
    '返り値    :
    '機能説明  : 
    '備考      :
    '=========================================================================================
    Private Sub ShowTanmatuState()
        Dim strMsg As String = ""
        Dim ds As DataSet = Nothing

        Try
            '起動状況の取得
            ds = New DataSet
            ' A negative return leaves the grid as it was; the message set by the read is shown in
            ' Finally.
            If MDL_Menu_001.FncRead_C01_TANMATU(ds, strMsg) < 0 Then Exit Try

            Dim strProg() As String

            With spdMain.ActiveSheet

                'クライアント台数計算
                Dim lngKadoCount As Long = 0
                ' Rows whose ACTKBN is 1 count as running. For example, 5 rows with 2 of them
                ' ACTKBN = 1 show 5 available and 2 active clients.
                For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                    If CInt(ds.Tables(0).Rows(i).Item("ACTKBN")) = 1 Then
                        lngKadoCount += 1
                    End If
                Next

                lblYukoCL.Text = "利用可能クライアント数：" & ds.Tables(0).Rows.Count
                lblActiveCL.Text = "稼働中のクライアント数：" & lngKadoCount

                '一覧の作成
                .RowCount = 0
                ' Setting RowCount to 0 just before this drops the old rows and their contents, so
                ' no stale terminal survives a refresh.
                .RowCount = ds.Tables(0).Rows.Count
                ' Style and cell state cover the whole sheet range, making every cell read-only
                ' and skipped by keyboard navigation.
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT

                SpdComm.SetCellState(spdMain.ActiveSheet, _
                               0, 0, _
                               .RowCount - 1, .ColumnCount - 1, _
                                SpdComm.genmCellState.UnEditable_Skip)

                For i As Integer = 0 To ds.Tables(0).Rows.Count - 1

                    .Cells(i, enmCol.LicenceID).Text = ds.Tables(0).Rows(i).Item("RISID")
                    .Cells(i, enmCol.KadoState).Text = ds.Tables(0).Rows(i).Item("ACTKBN")
                    .Cells(i, enmCol.PcNm).Text = ds.Tables(0).Rows(i).Item("NETBIOS")
                    .Cells(i, enmCol.Kaisya).Text = ds.Tables(0).Rows(i).Item("KAISYA_CD")
                    .Cells(i, enmCol.Tanto).Text = ds.Tables(0).Rows(i).Item("INPMAN")
                    .Cells(i, enmCol.KidoDate).Text = ds.Tables(0).Rows(i).Item("MNT_YMD")
                    ' The expiry date is written only for the Self server flag, matching the
                    ' column visibility set in SetSpdDefine.
                    If gcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Self Then
                        .Cells(i, enmCol.YukoLimitYmd).Text = Com06_DayFmt(ds.Tables(0).Rows(i).Item("YUKO_LIMIT_YMD"))
                    End If

                Next

                ' Uses whichever row is active after the refill, so the program list matches the
                ' highlighted terminal.
                strProg = MDL_Menu_001.FncRead_C14_ACTIVE_PG(Trim(.Cells(.ActiveRowIndex, enmCol.LicenceID).Text), Trim(.Cells(.ActiveRowIndex, enmCol.Kaisya).Text))
                lstPg.Items.Clear()
                For i As Integer = 1 To UBound(strProg)
                    lstPg.Items.Add(strProg(i))
                Next

                ' Release-all is off when nothing is running, or when exactly one terminal runs
                ' and gstrTanmatu is set. For example, a count of 1 with gstrTanmatu "T01"
                ' disables it, and a count of 2 enables it.
                If lngKadoCount = 0 Or (lngKadoCount = 1 And gstrTanmatu <> "") Then
                    btnKaihou.Enabled = False
                Else
                    btnKaihou.Enabled = True
                End If

            End With

        Catch ex As Exception
            Dim st As New StackTrace()
            strMsg = ex.Message & vbNewLine & vbNewLine &
                      st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine &
                      st.GetFrame(0).GetMethod.Name

        Finally

            Try
                ' Any error from Dispose is swallowed so the pending message is still shown.
                If ds IsNot Nothing Then ds.Dispose()
            Catch ex As Exception
            End Try

            '終了メッセージ
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Each cell entered reloads the program list for that row, using e.Row because the active row
    ''' may not have moved yet.
    ''' </summary>
    Private Sub spdMain_EnterCell(sender As Object, e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMain.EnterCell
        With spdMain.ActiveSheet
            Dim strProg() As String = MDL_Menu_001.FncRead_C14_ACTIVE_PG(Trim(.Cells(e.Row, enmCol.LicenceID).Text), Trim(.Cells(e.Row, enmCol.Kaisya).Text))
            lstPg.Items.Clear()
            For i As Integer = 1 To UBound(strProg)
                lstPg.Items.Add(strProg(i))
            Next
        End With
    End Sub

    Private Sub btnKaihou_Click(sender As Object, e As EventArgs) Handles btnKaihou.Click, btnKaihouOne.Click
        ' One handler serves both buttons; the sender decides between single-terminal and
        ' all-terminal release.
        Dim Kaihou As Boolean = sender Is btnKaihouOne
        If Kaihou Then
            ' A row whose LicenceID equals gstrTanmatu is refused before the panel opens.
            If spdMain_Sheet1.Cells(spdMain_Sheet1.ActiveRowIndex, enmCol.LicenceID).Text = gstrTanmatu Then
                MessageBox.Show("システム起動中の為、自端末は解放できません", "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            m_TanmatuNm = spdMain_Sheet1.Cells(spdMain_Sheet1.ActiveRowIndex, enmCol.PcNm).Text
            m_TanmatuID = spdMain_Sheet1.Cells(spdMain_Sheet1.ActiveRowIndex, enmCol.LicenceID).Text

            lblTanmatuNm.Text = "解放する端末: " & m_TanmatuID & " (" & m_TanmatuNm & ")"
            lblKaihoOne.Visible = True
            lblTanmatuNm.Visible = True
            txtPassword.Text = ""
            ActiveControl = txtPassword
        Else
            ' Empty fields send btnStart_Click down the all-terminals path.
            m_TanmatuNm = ""
            m_TanmatuID = ""
            lblKaihoOne.Visible = False
            lblTanmatuNm.Visible = False
        End If
        ' Swaps the licence list for the release panel, which sits in the same area.
        pnlLicence.Visible = False
        pnlKaiho.Visible = True
        txtPassword.Text = ""
        ActiveControl = txtPassword
    End Sub

    ''' <summary>
    ''' Also called after a successful release; the target fields are not cleared here because
    ''' btnKaihou_Click resets them whenever the panel reopens.
    ''' </summary>
    Private Sub btnKaihoCancel_Click(sender As Object, e As EventArgs) Handles btnKaihoCancel.Click
        pnlLicence.Visible = True
        pnlKaiho.Visible = False
        txtPassword.Text = ""
    End Sub

    '=========================================================================================
    '機能      :開放ボタン
    '
    '返り値    :
    '機能説明  : 
    '備考      :
    '=========================================================================================
    Private Sub btnStart_Click(sender As System.Object, e As System.EventArgs) Handles btnStart.Click
        Dim strMsg As String = ""

        Try
            ' The input is trimmed and uppercased before comparison, so letter case and
            ' surrounding spaces do not matter.
            If UCase(Trim(txtPassword.Text)) <> "@MAGIC@" Then   '暫定パスワード
                ActiveControl = txtPassword
                strMsg = "パスワードが違います"
                Exit Try
            End If

            ' The form stays disabled during the database call; Finally re-enables it and restores
            ' the cursor on every path, including a wrong password.
            Enabled = False
            Cursor = Cursors.WaitCursor

            If m_TanmatuID = "" Then
                ' The operation log is written before the clear runs, so an attempt is recorded
                ' even when the clear then fails.
                FK01_WriteOpeLog("実行", "全端末開放処理")
                If MDL_Menu_001.FncClear_C01_TANMATU_All(gstrTanmatu, strMsg) <> 0 Then
                    Exit Try
                End If
            Else
                FK01_WriteOpeLog("実行", "1端末解放処理, 対象: " & m_TanmatuID & " (" & m_TanmatuNm & ")")
                ' A nonzero return skips closing the panel and refreshing; the message from the
                ' clear is shown in Finally.
                If MDL_Menu_001.FncClear_C01_TANMATU_One(gstrTanmatu, m_TanmatuID, strMsg) <> 0 Then
                    Exit Try
                End If
            End If

            'キャンセルと同じ
            btnKaihoCancel_Click(Nothing, Nothing)

            '起動状況表示
            ShowTanmatuState()


        Catch ex As Exception
            Dim st As New StackTrace()
            strMsg = ex.Message & vbNewLine & vbNewLine &
                     st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine &
                     st.GetFrame(0).GetMethod.Name

        Finally

            Enabled = True
            Cursor = Cursors.Default

            '終了メッセージ
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    '=========================================================================================
    '機能      :個別クリア
    '
    '返り値    :
    '機能説明  :
    '備考      :
    '=========================================================================================
    Private Sub btnKobetuClear_Click(sender As System.Object, e As System.EventArgs) Handles btnKobetuClear.Click
        pnlLicence.Visible = False
        pnlKobetuClear.Visible = True
        ' Moved onto the release panel's location so every panel occupies the same spot.
        pnlKobetuClear.Location = pnlKaiho.Location

        ' ActiveRowIndex is negative when the sheet has no active row, and the field is then left
        ' blank.
        If spdMain_Sheet1.ActiveRowIndex >= 0 Then
            txtTanmatuID.Text = spdMain_Sheet1.Cells(spdMain_Sheet1.ActiveRowIndex, enmCol.LicenceID).Text
        Else
            txtTanmatuID.Text = ""
        End If

        If lstPg.SelectedIndex >= 0 Then
            Dim strTxt As String = lstPg.SelectedItem.ToString()
            ' The program ID is taken from the last parenthesised part of the list text. For
            ' example, "Menu (PG01)" gives "(PG01)" and then "PG01"; text without "(" leaves
            ' txtPgId unchanged.
            Dim intPos As Integer = strTxt.LastIndexOf("(")
            If intPos >= 0 Then
                txtPgId.Text = strTxt.Substring(intPos).Replace(")", "").Replace("(", "")
            End If
        Else
            txtPgId.Text = ""
        End If

        txtKobetuPassword.Text = ""

        ActiveControl = txtTanmatuID
    End Sub


    '=========================================================================================
    '機能      :個別クリア
    '
    '返り値    :
    '機能説明  : 
    '備考      :
    '=========================================================================================
    Private Sub btnKobetuStart_Click(sender As System.Object, e As System.EventArgs) Handles btnKobetuStart.Click
        Dim strMsg As String = ""

        Try

            If txtTanmatuID.Text = "" Then
                ActiveControl = txtTanmatuID
                strMsg = "端末IDを入力してください"
                Exit Try
            End If

            If txtPgId.Text = "" Then
                ActiveControl = txtPgId
                strMsg = "プログラムIDを入力してください"
                Exit Try
            End If

            ' Unlike the release panel, this uses the maintenance password check in
            ' FK01_ChkHosyuPassword on the trimmed input.
            If Not FK01_ChkHosyuPassword(Trim(txtKobetuPassword.Text)) Then   '保守用パスワード
                ActiveControl = txtKobetuPassword
                strMsg = "パスワードが違います"
                Exit Try
            End If

            Enabled = False
            Cursor = Cursors.WaitCursor

            FK01_WriteOpeLog("実行", "個別PGクリア処理, 対象: " & txtPgId.Text & " (" & txtTanmatuID.Text & ")")
            ' The log entry is written first, then the record for this terminal ID and program ID
            ' is cleared.
            Dim ret As Integer = MDL_Menu_001.FncClear_C14_ACTIVE_PG(txtTanmatuID.Text, txtPgId.Text, strMsg)

            'No data の場合はクリアメッセージ表示
            If ret <> 0 Then
                ' Return 15 replaces the message with a no-data notice; any other nonzero return
                ' keeps the text set by the clear function.
                If ret = 15 Then
                    strMsg = "指定したデータがありませんでした"
                End If
                Exit Try
            Else
                ' The success box appears before the panel closes and the grid reloads, so any
                ' refresh error shows after it.
                MessageBox.Show("クリアしました", "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            'キャンセルと同じ
            btnKobetuCancel_Click(Nothing, Nothing)

            '起動状況表示
            ShowTanmatuState()


        Catch ex As Exception
            Dim st As New StackTrace()
            strMsg = ex.Message & vbNewLine & vbNewLine &
                     st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine &
                     st.GetFrame(0).GetMethod.Name

        Finally

            Enabled = True
            Cursor = Cursors.Default

            '終了メッセージ
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Also called after a successful clear to return to the licence list.
    ''' </summary>
    Private Sub btnKobetuCancel_Click(sender As Object, e As EventArgs) Handles btnKobetuCancel.Click
        pnlLicence.Visible = True
        pnlKobetuClear.Visible = False
    End Sub
#End Region
End Class
