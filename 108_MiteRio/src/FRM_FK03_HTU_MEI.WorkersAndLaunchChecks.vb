' Runs the background-worker completion logic of this form and the checks around another program's
' window. In bgwKick, DoWork polls ReadPgHandle for C_HTUDSP_PGID, and its completion handler
' turns the status into a message box. The completion handler of bgwKnsk binds m_ds to spd1_Main,
' restores the header and detail selection on a refresh, and empties the grid on failure. Both
' completion handlers re-enable the form, and m_sBgErrMsg carries error text from the worker
' thread to them. CheckHyojiPG keeps prompting the user until the target screen is closed or the
' user cancels.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType

Imports System.ComponentModel
Imports System.Data.SqlClient

Partial Public Class FRM_FK03_HTU_MEI
    Inherits System.Windows.Forms.Form

#Region "定数"

    ''' <summary>
    ''' Column indices of the header grid. The displayed columns are 0 to 9, so Count_Dsp is 10.
    ''' KAISYA_CD is pinned to 10 so the hidden columns follow straight after, which gives HDATA_NO
    ''' 11 and Count_All 12.
    ''' </summary>
    Private Enum fldIdHd
        HTU_NO       ' 発注NO
        JYU_NO       ' 受注NO
        DEN_YMD_Dsp  ' 伝票日付
        NOUKI_YMD_Dsp ' 納期
        SIRSK_CD     ' 仕入先C
        SIRSK_NM1    ' 仕入先NM
        KENMEI       ' 件名
        CHOKUSO_NM1  ' 直送先NM
        TAN_RM      ' 担当者
        INPMAN_RM    ' 入力担当者
        Count_Dsp    ' 表示列数
        KAISYA_CD = 10    ' 会社C（非表示）
        HDATA_NO     ' ヘッダーデータNO（非表示）
        Count_All
    End Enum

    ''' <summary>
    ''' Column indices of the detail rows. The displayed columns 0 to 12 give Count_Dsp 13, and the
    ''' hidden KAISYA_CD, HDATA_NO, HTU_NO and HMEI_SEQ take 13 to 16, so Count_All is 17.
    ''' </summary>
    Private Enum fldIdBd
        LINE_NO      '行No
        DENKU_RM     '伝区分RM
        NYUUKA_RM    '入荷区分RM
        HIN_CD       '品C
        HIN_NM1      '品NM
        SOUKO_RM     '倉庫RM
        G_TANKA_FL   '原価単価
        SUR          '数量
        JUR          '重量
        TANKA        '単価
        KIN          '金額
        GAI_TANKA    '(外)単価
        GAI_KIN      '(外)金額
        Count_Dsp    '表示列数   13列
        KAISYA_CD = 13    '会社cｄ
        HDATA_NO     'データNO（非表示）
        HTU_NO       '発注NO（非表示）
        HMEI_SEQ     '発注明細SEQ（非表示）
        Count_All
    End Enum
#End Region

#Region "メンバ変数"

#End Region

    Private Sub bgwKick_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick.DoWork
        Try
            ' Only reaching label 0 replaces -255, so the Case Else exit and any exception leave
            ' -255 for the completion handler.
            e.Result = -255

            ' Cleared first because the completion handler shows this text whenever the result is
            ' not 0.
            m_sBgErrMsg = ""

            Dim iCnt As Integer = 0

01:
            Call Sleep(100)

            ' Status 0 ends the wait, and 15 retries after another Sleep(100). Any other status
            ' leaves with -255 and the message from ReadPgHandle in m_sBgErrMsg.
            Select Case ReadPgHandle(C_HTUDSP_PGID, m_sBgErrMsg)
                Case 0

                Case 15
                    iCnt += 1

                    ' The counter rises on each 15, so the 501st read that returns 15 ends the
                    ' loop with result 0, the same status as a plain 0.
                    If iCnt > 500 Then
                        GoTo 0
                    End If

                    GoTo 01

                Case Else
                    Exit Sub

            End Select
0:
            e.Result = 0
        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message adds this class and
            ' method name under the exception text.
            Dim sTrace As New System.Diagnostics.StackTrace
            Dim sFrame As System.Diagnostics.StackFrame = sTrace.GetFrame(0)
            m_sBgErrMsg = ex.Message() + ControlChars.CrLf + ControlChars.CrLf + sFrame.GetMethod().ReflectedType.ToString + ControlChars.CrLf + sFrame.GetMethod().Name
        End Try
    End Sub

    Private Sub bgwKick_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick.ProgressChanged
    End Sub

    Private Sub bgwKick_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick.RunWorkerCompleted
        Dim strMsg As String = ""
        Dim bFind As Boolean = False
        Try
            ' Any nonzero result is a failure. The specific text left by the worker is preferred
            ' over the generic message.
            If CInt(e.Result) <> 0 Then
                If m_sBgErrMsg <> "" Then
                    strMsg = m_sBgErrMsg
                Else
                    strMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
            End If
        Catch ex As Exception
            Dim sTrace As New System.Diagnostics.StackTrace
            Dim sFrame As System.Diagnostics.StackFrame = sTrace.GetFrame(0)
            strMsg = ex.Message() + ControlChars.CrLf + ControlChars.CrLf + sFrame.GetMethod().ReflectedType.ToString + ControlChars.CrLf + sFrame.GetMethod().Name
        Finally
            ' This is in Finally, so the form is re-enabled even if reading the result throws, and
            ' before any message box appears.
            Me.Enabled = True

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub bgwKnsk_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgwKnsk.RunWorkerCompleted
        Dim strMsg As String = ""
        Dim bFind As Boolean = False
        Try
            ' Only -255 counts as failure here. The jump to label 0 leaves bFind False, so Finally
            ' empties the grid.
            If CInt(e.Result) = -255 Then
                If m_sBgErrMsg <> "" Then
                    strMsg = m_sBgErrMsg
                Else
                    strMsg = "バックグラウンド処理でエラーが発生しました。"
                End If

                GoTo 0
            End If

            spd1_Main.DataSource = m_ds

            If spd1_Main.RowCount > 0 Then
                With spd1_Main

                    ' The previous header row is kept only on a refresh. A new search, or an
                    ' index outside the reloaded rows, starts at row 0.
                    If (m_RefreshOnly_On_Knsk = False) OrElse (m_nHdSelectRow < 0) OrElse (m_nHdSelectRow >= .RowCount) Then
                        m_nHdSelectRow = 0
                    End If
                    .SetActiveCell(m_nHdSelectRow, fldIdHd.HTU_NO)
                    ' Scrolls spd1 so the chosen header row is in view.
                    Me.spd1.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

                    .SetActiveCell(m_nHdSelectRow, fldIdHd.HTU_NO)

                    ' On a refresh the selected header row is expanded, and its first child view
                    ' becomes m_shtActiveChild so the detail row can be restored as well.
                    If (m_RefreshOnly_On_Knsk = True) AndAlso (m_nHdSelectRow >= 0) Then
                        spd1_Main.ExpandRow(m_nHdSelectRow, True)

                        m_shtActiveChild = spd1_Main.GetChildView(m_nHdSelectRow, 0)
                        ' Clamped like the header row. With 3 detail rows, a saved index of 5
                        ' falls back to 0.
                        If (m_nBdSelectRow < 0) OrElse (m_nBdSelectRow >= m_shtActiveChild.Rows.Count) Then
                            m_nBdSelectRow = 0
                        End If
                        m_shtActiveChild.SetActiveCell(m_nBdSelectRow, fldIdBd.LINE_NO)
                    End If
                End With
            End If

            btnSelect.Enabled = (spd1_Main.RowCount > 0)

            bFind = True
0:
        Catch ex As Exception
            Dim sTrace As New System.Diagnostics.StackTrace
            Dim sFrame As System.Diagnostics.StackFrame = sTrace.GetFrame(0)
            strMsg = ex.Message() + ControlChars.CrLf + ControlChars.CrLf + sFrame.GetMethod().ReflectedType.ToString + ControlChars.CrLf + sFrame.GetMethod().Name
        Finally
            Try
                ' bFind is set only after the grid is loaded, so a -255 result or an exception
                ' resets the grid, m_ds, m_sBaseSql and the select button. Errors in this cleanup
                ' are ignored.
                If bFind = False Then
                    spd1_Main.RowCount = 0

                    m_ds = Nothing
                    m_sBaseSql = ""

                    btnSelect.Enabled = False
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            ' Runs after failures too, so the form is visible before the message box.
            Me.Show()

            Try
                If spd1_Main.RowCount > 0 Then
                    spd1.Focus()

                    If m_shtActiveChild IsNot Nothing Then
                        Dim oSpdView As SpreadView = spd1.GetRootWorkbook

                        ' Activates the spread view of m_shtActiveChild inside the root workbook
                        ' of spd1.
                        oSpdView.SetActiveWorkbook(oSpdView.GetSpreadView(m_shtActiveChild, 0, 0))
                    End If
                Else
                    ' With no rows, moves to the next tab-stop control after pnlJoken1, searching
                    ' nested controls and wrapping around.
                    Me.SelectNextControl(pnlJoken1, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
            Catch ex As Exception
            End Try

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#Region "共通処理"
    ''' <summary>
    ''' Returns 0 when FK01_FncCheckHyojiPG reports 0, including after the user closes the screen
    ''' and clicks OK. Returns -255 on any other status, when bringing the window forward fails, on
    ''' Cancel, or on an exception.
    ''' </summary>
    Private Function CheckHyojiPG(PI_TargetPgId As String, PI_TargetPgNm As String, PI_SyoriNm As String, ByRef PO_ErrMsg As String) As Integer
        Dim hWnd As IntPtr
        Dim nRtn As Integer = -255

        Try
            PO_ErrMsg = ""

01:
            ' 表示するボタンが押下されたとき、対象の検索画面が起動されていたらエラー
            Select Case FK01.FK01_FncCheckHyojiPG(PI_TargetPgId, hWnd, PO_ErrMsg)
                Case 0

                Case 15
                    ' For status 15 the window found is brought to the front before the prompt. A
                    ' negative result there ends the check with -255.
                    If FK01.FK01_FncToTopGamen(hWnd, PO_ErrMsg) < 0 Then
                        GoTo 0
                    End If
                    ' Any answer other than Cancel repeats the check from label 01, so the prompt
                    ' returns for as long as the screen is still reported.
                    If MessageBox.Show(PI_TargetPgNm + "画面は表示中です。" + PI_TargetPgNm + "画面を閉じてからOKボタンをクリックしてください。" + ControlChars.CrLf + PI_SyoriNm + "をしない場合は「キャンセル」をクリックしてください", C_GAMEN_NAME, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) <> DialogResult.Cancel Then
                        GoTo 01
                    Else
                        GoTo 0
                    End If
                Case Else
                    GoTo 0
            End Select

            nRtn = 0
0:
        Catch ex As Exception
            Dim sTrace As New System.Diagnostics.StackTrace
            Dim sFrame As System.Diagnostics.StackFrame = sTrace.GetFrame(0)
            PO_ErrMsg = ex.Message() + ControlChars.CrLf + ControlChars.CrLf + sFrame.GetMethod().ReflectedType.ToString + ControlChars.CrLf + sFrame.GetMethod().Name
        End Try

        Return nRtn
    End Function

    ''' <summary>
    ''' 起動PGテーブルから指定PGのデータ取得
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ（システムエラー）</param>
    ''' <returns>ステータス</returns>
    Private Function ReadPgHandle(PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        Dim nRtn = -255

        Dim nRet As Com01Def.Com01Err
        Dim sSql As String
        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            ' PI_PgId is ByVal, so trimming changes only the local copy. A blank or all-space id
            ' returns -255 with a message.
            PI_PgId = Trim(PI_PgId)

            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                GoTo 0
            End If

            sSql = ""

            sSql += "SELECT HWND "
            sSql += "FROM C14_ACTIVE_PG "
            sSql += "WHERE "
            sSql += " HWND <> 0 AND "
            ' Single quotes are doubled, so an id O'K becomes 'O''K'. The row must also match the
            ' current terminal and company and have a nonzero HWND.
            sSql += " PG_ID = '" + Replace(PI_PgId, "'", "''") + "' AND "
            sSql += " TANID = '" + Replace(FK01.gstrTanmatu, "'", "''") + "' AND "
            sSql += " KAISYA_CD = '" + Replace(FK01.gstrKaiCd, "'", "''") + "' "

            ds = New DataSet

            nRet = FK01.gcnnMain.ExecuteAdapter(sSql, ds, "")

            ' 読み込み失敗
            If nRet <> Com01Def.Com01Err.Ok Then
                ' Inv maps to 15 with an empty message, which is the status bgwKick_DoWork keeps
                ' retrying on. Any other failure gives -255 with a read-failure message.
                If nRet = Com01Def.Com01Err.Inv Then
                    nRtn = 15
                Else
                    PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                End If

                GoTo 0
            End If

            ' Ok gives 0. The status alone decides the result, because the rows filled into ds are
            ' not read here.
            nRtn = 0
0:
        Catch ex As Exception
            Dim sTrace As New System.Diagnostics.StackTrace
            Dim sFrame As System.Diagnostics.StackFrame = sTrace.GetFrame(0)
            PO_ErrMsg = ex.Message() + ControlChars.CrLf + ControlChars.CrLf + sFrame.GetMethod().ReflectedType.ToString + ControlChars.CrLf + sFrame.GetMethod().Name
        Finally
            Try
                ' Disposed on every path, including the early jumps to label 0. Errors while
                ' disposing are swallowed.
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return nRtn
    End Function
#End Region
End Class
