' Lets the user enter a collection date, total the direct-debit rows for it into a grid, tick the
' rows to send, and write them to a fixed-width text file. The constructor checks execute rights,
' loads the company and account masters and uses GetIraiKoza to find the company's request
' account; that row supplies the default file name here and the header fields later. SearchData
' stores the date in m_Joken and binds m_dtHiki to grdHiki, and the three grid handlers keep each
' row's OUT_ON in step with the check column. F5 runs SubF5Syori, which calls MakeFbTxt to write
' only the ticked rows, so a search must come first.
Option Explicit On

''' <summary>
''' FB振替依頼作成：回収日を指定して口座振替（自動引落）の対象得意先と引落金額を集計・一覧表示し、
''' 会社マスタの振替依頼口座（口座マスタ）を委託者として口座振替依頼データ（全銀協フォーマット、
''' 1レコード120バイト＋改行、Shift_JIS）のテキストファイルを作る。
''' </summary>
Public Class DirectDebitRequestForm
    Inherits FRM_COM01_001

#Region "定数・変数定義"

    ''' <summary>
    ''' 口座振替依頼データの各項目の桁数（ヘッダー・データ・トレーラー・エンドとも計120桁）。
    ''' </summary>
    Private Enum enmFbKeta As Integer
        ''' <summary>
        ''' Header widths plus the literal "1", "91" and "0" (4 characters), the 4-character date
        ''' and the 1-character account type written in MakeFbTxt add up to 120:
        ''' 4+10+40+4+4+15+3+15+1+7+17.
        ''' </summary>
        Hd_ItakuCd = 10
        Hd_ItakuNm = 40
        Hd_BankCd = 4
        Hd_BankNm = 15
        Hd_SitenCd = 3
        Hd_SitenNm = 15
        Hd_KozaNo = 7
        Hd_Blank = 17

        ''' <summary>
        ''' Data record widths plus the leading "2", the account type and two single "0" characters
        ''' written inline give 1+4+15+3+15+4+1+7+30+10+1+20+1+8 = 120.
        ''' </summary>
        Dt_BankCd = 4
        Dt_BankNm = 15
        Dt_SitenCd = 3
        Dt_SitenNm = 15
        Dt_Blank1 = 4
        Dt_KozaNo = 7
        Dt_Meigi = 30
        Dt_HikiKin = 10
        Dt_CustomerNo = 20
        Dt_Blank2 = 8

        ''' <summary>
        ''' The trailer reuses these two widths for all three count/amount pairs, so it is 1 + 3 ×
        ''' (6+12) + 65 = 120.
        ''' </summary>
        Tr_GokeiCnt = 6
        Tr_GokeiKin = 12
        Tr_Blank = 65

        ''' <summary>
        ''' The end record is the single "9" plus 119 spaces.
        ''' </summary>
        Ed_Blank = 119
    End Enum

    ''' <summary>
    ''' Replaced by a new DataSet on every search and filled by GetData; the grid binds m_dtHiki,
    ''' not this set.
    ''' </summary>
    Private m_dsHiki As DataSet         '振替依頼データ（集計結果）

#End Region

    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' Any step that fails leaves its message here and exits the Try; Finally shows the message
        ' and sets DialogResult to Abort so the caller can tell that construction failed.
        Dim strMsg As String = ""

        Try
            Me.Text = Me.lblFrmTitle.Text
            Me.pnl1.Visible = False

            '実行権限チェック
            If FK01_Kengen_CanExecute(-1) = False Then
                strMsg = gstrPgNm & "の実行権限がありません。"
                Exit Try
            End If

            '会社マスタ・口座マスタ（委託者となる振替依頼口座）
            If Read_M02_KAISYA(strMsg) <> 0 Then Exit Try
            ' Both masters must be loaded before GetIraiKoza, which matches the first company
            ' row's KOZA_CD against the account rows; a non-zero return leaves the reader's
            ' message in strMsg.
            If Read_M24_KOZA(strMsg) <> 0 Then Exit Try
            ' The row is looked up here so the form fails early with a message; MakeFbTxt looks it
            ' up again when it writes.
            Dim drIrai As DataRow = GetIraiKoza(strMsg)
            If drIrai Is Nothing Then Exit Try

            m_Joken.Initialize()

            'Default値セット
            Me.txtKaisyuYmd.Text = gcnnMain.GetSvrTime(True)
            ' The request account's HIKI_FILE_NM becomes the default output path, which the user
            ' can change by typing or through btnFileDialog.
            Me.txtFileNm.Text = drIrai("HIKI_FILE_NM").ToString.Trim

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is the method that creates it, so the message names
            ' this constructor rather than the place the exception was thrown.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub DirectDebitRequestForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strMsg As String = ""

        Try
            ' A negative return stops the setup here, so pnl1 stays hidden and no button state is
            ' changed.
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg) < 0 Then Exit Try

            Me.pnl1.Visible = True
            ' Only F5 (create) is enabled; F6 to F11 are all set out of use.
            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
            SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
            SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
            SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
            SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
            SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
            SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
            Me.ActiveControl = Me.txtKaisyuYmd

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub DirectDebitRequestForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        FK01_WriteOpeLog("終了", "")
    End Sub

    Private Sub DirectDebitRequestForm_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If Not Enabled Then Exit Sub
        ' F1 starts the search only while the button is enabled and is marked handled. Moving
        ' focus to the button first takes focus off the control being edited before the click
        ' runs.
        If e.KeyCode = Keys.F1 AndAlso btnSearch.Enabled Then
            e.Handled = True
            btnSearch.Focus()
            btnSearch.PerformClick()
        End If
    End Sub

    '集計ボタン
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim strMsg As String = ""

        Try
            ' The form is disabled while the search runs and is re-enabled in Finally. SearchData
            ' catches its own exceptions and returns them as a message.
            Me.Enabled = False
            FK01_WriteOpeLog("集計", "回収日: " & txtKaisyuYmd.Text)
            If SearchData(strMsg) <> 0 Then Exit Try
            ' This check runs only when SearchData returned 0. An empty result is reported as no
            ' matching data, and the grid stays bound to the empty table.
            If m_dtHiki.Rows.Count = 0 Then
                strMsg = "該当するデータがありません。"
            End If
        Finally
            Me.Enabled = True
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '出力欄：OUT_ON（1/0）をチェックの有無で表示し（一覧を表示したとき）、チェックの変更を OUT_ON に戻す
    Private Sub grdHiki_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles grdHiki.DataBindingComplete
        For Each row As DataGridViewRow In grdHiki.Rows
            ' OUT_ON is an integer in the table, so on every rebind it is turned into a Boolean
            ' for the check column: 1 shows ticked and any other value unticked.
            row.Cells(colOutOn.Index).Value = (CInt(CType(row.DataBoundItem, DataRowView)("OUT_ON")) = 1)
        Next
    End Sub

    Private Sub grdHiki_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles grdHiki.CurrentCellDirtyStateChanged
        ' A checkbox edit stays pending until the cell loses focus. Committing it at once makes
        ' CellValueChanged fire on each click, so OUT_ON follows the tick immediately.
        If grdHiki.IsCurrentCellDirty AndAlso grdHiki.CurrentCell.ColumnIndex = colOutOn.Index Then
            grdHiki.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub grdHiki_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles grdHiki.CellValueChanged
        ' RowIndex -1 is the header row, and only the output column is copied back.
        If e.RowIndex < 0 OrElse e.ColumnIndex <> colOutOn.Index Then Exit Sub
        Dim drv As DataRowView = CType(grdHiki.Rows(e.RowIndex).DataBoundItem, DataRowView)
        ' A tick becomes 1 and an empty box becomes 0, which are the values MakeFbTxt filters on.
        drv("OUT_ON") = If(CBool(grdHiki.Rows(e.RowIndex).Cells(e.ColumnIndex).Value), 1, 0)
    End Sub

    '出力ファイルの参照
    Private Sub btnFileDialog_Click(sender As Object, e As EventArgs) Handles btnFileDialog.Click
        With SaveFileDialog1
            ' The dialog starts from the current path, and the text box changes only when the user
            ' confirms with OK.
            .FileName = txtFileNm.Text
            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                txtFileNm.Text = .FileName
            End If
        End With
    End Sub

    'F5ボタン押下時処理（作成）
    Protected Overrides Sub SubF5Syori()
        Dim strMsg As String = ""
        Dim intCnt As Integer = 0

        Try
            Me.Enabled = False
            ' Both the log and the file's header date come from m_Joken as set by the last search,
            ' not from the date box. Editing the date without searching again therefore does not
            ' change the file's date.
            FK01_WriteOpeLog("作成", "回収日: " & m_Joken.CollectionDate & " " & txtFileNm.Text)
            If MakeFbTxt(txtFileNm.Text.Trim, intCnt, strMsg) <> 0 Then Exit Try

            ' intCnt is the number of data records written, the same number that goes into the
            ' trailer.
            MessageBox.Show("FB振替依頼データを作成しました。（" & intCnt & "件）", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            Me.Enabled = True
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '----------------------------------------------------------------------------------------------
    '　機能：回収日の振替依頼データを集計して一覧に表示する
    '  戻値：0 : 正常
    '----------------------------------------------------------------------------------------------
    Friend Function SearchData(ByRef PO_ErrMsg As String) As Integer
        ' -255 is returned on every path that leaves the Try before success, including a caught
        ' exception.
        Dim intErrCode As Integer = -255

        Try
            PO_ErrMsg = ""
            ' No Value means no usable date was entered, and focus goes back to the box so the
            ' user can correct it.
            If Not txtKaisyuYmd.Value.HasValue Then
                PO_ErrMsg = "回収日を入力して下さい。"
                txtKaisyuYmd.Focus()
                Exit Try
            End If

            ' The conditions are cleared before the two date forms are stored: CollectionDate as
            ' yyyy/MM/dd, and CollectionDateOpen as the box text, from which MakeFbTxt takes the
            ' header date.
            m_Joken.Initialize()
            m_Joken.CollectionDate = Format(txtKaisyuYmd.Value.Value, "yyyy/MM/dd")
            m_Joken.CollectionDateOpen = txtKaisyuYmd.Text

            ' The grid is unbound before the reload, so a failed load leaves it empty rather than
            ' still showing the previous result.
            grdHiki.DataSource = Nothing
            m_dsHiki = New DataSet
            If GetData(m_dsHiki, PO_ErrMsg) <> 0 Then Exit Try
            grdHiki.DataSource = m_dtHiki

            intErrCode = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

        Return intErrCode
    End Function

    '----------------------------------------------------------------------------------------------
    '　機能：会社マスタの振替依頼口座を口座マスタから取り出す
    '  戻値：口座マスタの行（無いときは Nothing、PO_ErrMsg に理由）
    '----------------------------------------------------------------------------------------------
    Private Function GetIraiKoza(ByRef PO_ErrMsg As String) As DataRow
        PO_ErrMsg = ""
        ' A missing or empty company table and a missing account table all give the same message;
        ' only the first company row is used.
        If CompanyTable Is Nothing OrElse CompanyTable.Rows.Count = 0 OrElse AccountTable Is Nothing Then
            PO_ErrMsg = "会社マスタに登録済みデータがありません"
            Return Nothing
        End If
        Dim strKozaCd As String = CompanyTable.Rows(0)("KOZA_CD").ToString.Trim
        For Each dr As DataRow In AccountTable.Rows
            ' A blank company KOZA_CD never matches, not even a blank account code, and falls
            ' through to the not-found message. When codes are duplicated, the first account row
            ' wins.
            If dr("KOZA_CD").ToString.Trim = strKozaCd AndAlso strKozaCd <> "" Then
                Return dr
            End If
        Next
        PO_ErrMsg = "会社マスタの振替依頼口座（" & strKozaCd & "）が口座マスタにありません"
        Return Nothing
    End Function

    '----------------------------------------------------------------------------------------------
    '　機能：一覧で出力にした行から口座振替依頼データのテキストファイルを作る
    '  引数：PI_FileNm : 出力ファイル
    '        PO_Cnt    : (O) 出力した件数
    '  戻値：0 : 正常
    '----------------------------------------------------------------------------------------------
    Friend Function MakeFbTxt(ByVal PI_FileNm As String, ByRef PO_Cnt As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim intErrCode As Integer = -255
        Dim objFile As System.IO.StreamWriter = Nothing
        Dim decGokeiKin As Decimal = 0

        Try
            PO_ErrMsg = ""
            PO_Cnt = 0
            ' Commits any pending grid edit so that OUT_ON reflects the latest tick before the
            ' rows are filtered.
            grdHiki.EndEdit()

            ' Every check runs before the StreamWriter is opened, so a failed check never creates
            ' or overwrites the output file.
            If m_dtHiki Is Nothing OrElse m_dtHiki.Rows.Count = 0 Then
                PO_ErrMsg = "集計して下さい。"
                Exit Try
            End If
            If PI_FileNm = "" Then
                PO_ErrMsg = "出力ファイルを入力して下さい。"
                txtFileNm.Focus()
                Exit Try
            End If

            Dim drIrai As DataRow = GetIraiKoza(PO_ErrMsg)
            If drIrai Is Nothing Then Exit Try

            Dim lstRow As New List(Of DataRow)
            For Each dr As DataRow In m_dtHiki.Rows
                ' Only rows whose OUT_ON is 1 are written, in the table's row order, which need
                ' not match the grid's sort order.
                If CInt(dr("OUT_ON")) = 1 Then lstRow.Add(dr)
            Next
            If lstRow.Count = 0 Then
                PO_ErrMsg = "出力する行がありません。"
                Exit Try
            End If

            ' False overwrites an existing file instead of appending, and code page 932 is
            ' Shift_JIS. In the header that follows, the 4-character date is taken from the fifth
            ' character of CollectionDateOpen onward.
            objFile = New System.IO.StreamWriter(PI_FileNm, False, System.Text.Encoding.GetEncoding(932))

            'ヘッダーレコード
            objFile.Write("1" & "91" & "0" _
                          & Com06_StrCut(drIrai("ITAKU_CD").ToString.Trim, enmFbKeta.Hd_ItakuCd, "L", True) _
                          & Com06_StrCut(drIrai("ITAKU_NM").ToString.Trim, enmFbKeta.Hd_ItakuNm, "L", True) _
                          & Mid(m_Joken.CollectionDateOpen, 5, 4) _
                          & Com06_StrCut(drIrai("BANK_CD").ToString.Trim, enmFbKeta.Hd_BankCd, "L", True) _
                          & Com06_StrCut(drIrai("BANK_KM").ToString.Trim, enmFbKeta.Hd_BankNm, "L", True) _
                          & Com06_StrCut(drIrai("SITEN_CD").ToString.Trim, enmFbKeta.Hd_SitenCd, "L", True) _
                          & Com06_StrCut(drIrai("SITEN_KM").ToString.Trim, enmFbKeta.Hd_SitenNm, "L", True) _
                          & Com06_StrCut(drIrai("KOZA_SYU").ToString.Trim, 1, "L", True) _
                          & Com06_StrCut(drIrai("KOZA_NO").ToString.Trim, enmFbKeta.Hd_KozaNo, "L", True) _
                          & Space(enmFbKeta.Hd_Blank) & vbCrLf)

            'データレコード（新規コード「0」、振替結果コード「0」）
            For Each dr As DataRow In lstRow
                ' The amount is zero-padded to ten digits, so 12345 becomes 0000012345, and it is
                ' also added to the running total for the trailer.
                Dim decKin As Decimal = CDec(dr("HIKI_KIN"))
                objFile.Write("2" _
                              & Com06_StrCut(dr("JIDO_BANK_CD").ToString.Trim, enmFbKeta.Dt_BankCd, "L", True) _
                              & Com06_StrCut(dr("JIDO_BANK_NM").ToString.Trim, enmFbKeta.Dt_BankNm, "L", True) _
                              & Com06_StrCut(dr("JIDO_SITEN_CD").ToString.Trim, enmFbKeta.Dt_SitenCd, "L", True) _
                              & Com06_StrCut(dr("JIDO_SITEN_NM").ToString.Trim, enmFbKeta.Dt_SitenNm, "L", True) _
                              & Space(enmFbKeta.Dt_Blank1) _
                              & Com06_StrCut(dr("JIDO_KOZA_SYU").ToString.Trim, 1, "L", True) _
                              & Com06_StrCut(dr("JIDO_KOZA_NO").ToString.Trim, enmFbKeta.Dt_KozaNo, "L", True) _
                              & Com06_StrCut(dr("JIDO_MEIGI").ToString.Trim, enmFbKeta.Dt_Meigi, "L", True) _
                              & Format(decKin, StrDup(CInt(enmFbKeta.Dt_HikiKin), "0")) _
                              & "0" _
                              & Com06_StrCut(dr("TOKSK_CD").ToString.Trim, enmFbKeta.Dt_CustomerNo, "L", True) _
                              & "0" _
                              & Space(enmFbKeta.Dt_Blank2) & vbCrLf)
                ' The count and total cover exactly the rows written. For example, three rows of
                ' 1000, 2500 and 500 give 000003 and 000000004000 in the trailer.
                PO_Cnt += 1
                decGokeiKin += decKin
            Next

            'トレーラーレコード（振替済・振替不能は 0）
            objFile.Write("8" _
                          & Format(PO_Cnt, StrDup(CInt(enmFbKeta.Tr_GokeiCnt), "0")) _
                          & Format(decGokeiKin, StrDup(CInt(enmFbKeta.Tr_GokeiKin), "0")) _
                          & StrDup(CInt(enmFbKeta.Tr_GokeiCnt), "0") & StrDup(CInt(enmFbKeta.Tr_GokeiKin), "0") _
                          & StrDup(CInt(enmFbKeta.Tr_GokeiCnt), "0") & StrDup(CInt(enmFbKeta.Tr_GokeiKin), "0") _
                          & Space(enmFbKeta.Tr_Blank) & vbCrLf)

            'エンドレコード
            objFile.Write("9" & Space(enmFbKeta.Ed_Blank) & vbCrLf)

            intErrCode = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' The writer is closed whether writing succeeded or failed, which flushes whatever has
            ' been written so far.
            If objFile IsNot Nothing Then objFile.Close()
        End Try

        Return intErrCode
    End Function

End Class
