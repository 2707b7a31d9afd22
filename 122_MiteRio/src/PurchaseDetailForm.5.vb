' Implements the purchase detail report screen's actions: a double-click that launches the
' purchase entry program, and the F9 export, F10 print and F11 Excel keys. The double-click
' handler checks permissions and whether the program is already running, starts the executable
' with a space-separated condition string, and then polls ReadPgHandle until the active program
' table shows the new process. F10 picks a printer and calls PrintCommon, which builds the
' condition text into m_prtJoken, opens the m_frmSyori progress form and, for a list report, calls
' PrintDataHyo. PrintDataHyo fills the XlsxReport1 template row by row and prints subtotals
' whenever the m_preKey/m_curKey sort keys break. The progress form m_frmSyori and the condition
' builder m_prtJoken are shared fields, so each key handler's Finally closes any progress form
' still left open.
Option Strict On
Option Explicit On

Imports FarPoint.Win.Spread
Imports System.Text
Imports MiteRio.FK01

''' <summary>
''' 発注明細表
''' </summary>
''' <remarks></remarks>
Partial Public Class PurchaseDetailForm

    Inherits FRM_COM01_001

    '改シートブレイク時用

#Region "即時修正"
    ''' <summary>
    ''' 即時修正
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdMain_CellDoubleClick(sender As Object, e As CellClickEventArgs) Handles spdMain.CellDoubleClick
        Dim hwnd As IntPtr
        Dim strErrMsg As String = ""
        Dim intRtn As Integer
        Dim strEttNo As String
        Dim strJoken As String
        Dim strOwnPgId As String
        Dim strOwnPgNm As String
        Dim strRunPgNm As String
        Dim strPgPath As String = ""

        Try

            ' Double-clicks on the sheet at index 1 are ignored.
            If spdMain.ActiveSheetIndex = 1 Then
                Exit Sub
            End If

            ' This program id is used three ways below: for the already-displayed check, to build
            ' the executable name "FkHb_<id>.exe", and as the key that ReadPgHandle looks up.
            strOwnPgId = C_HTUINP_PGID

            '起動対象の発注入力の画面権限あれば起動
            If (FK01_Kengen_CanEdit(_permissionKind) = False) And _
               (FK01_Kengen_CanSyokai(_permissionKind) = False) Then
                ' The handler leaves only when both edit and view permission are missing, so
                ' either one is enough to launch.
                Exit Sub
            End If

            ' Column 0 of the clicked row supplies the number passed to the launched program, and
            ' Trim makes a cell holding only spaces count as blank.
            strEttNo = Trim(spdMain.ActiveSheet.Cells(e.Row, 0).Text)

            If strEttNo = "" Then
                '明細ではない
                Exit Sub
            End If

            ' The form is disabled before any further early exit, and the Finally block re-enables
            ' it and resets the cursor on every path.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' Seven fields are joined with single spaces in a fixed order: company code, input
            ' user, terminal, terminal name, literal "0", mode label, and the number. For number
            ' A001 the last token is "A001".
            strJoken = gstrKaiCd & " " &
                        gstrInpMan & " " &
                        gstrTanmatu & " " &
                        gstrTanmatuName & " " &
                        "0" & " " &
                        "即時修正" & " " &
                        strEttNo

            '既に起動されているかチェック　ある→起動されたPGに移行
            intRtn = FK01_FncCheckHyojiPG(strOwnPgId, hwnd, strErrMsg)

            ' On a negative result the handler exits, and any text the check left in strErrMsg is
            ' shown by the Finally block.
            If intRtn < 0 Then
                Exit Sub
            ElseIf intRtn = 15 Then

                ' A result of 15 means the target screen is already displayed, so only this
                ' warning is shown and nothing is launched.
                MessageBox.Show("発注入力画面は表示中です。先に見積発注入力画面を閉じてください", _
                                "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub

            End If

            '発注入力のEXEパス　作成
            Call Com05_PathBuild(gstrExeDirNm, _
                                 "FkHb" & "_" & strOwnPgId & ".exe", _
                                 strPgPath)

            '他の端末での起動チェック
            strOwnPgNm = ""
            strRunPgNm = ""
            ' The parentheses around strOwnPgId pass a copy, so this call cannot change the id
            ' used for the executable path and the polling below.
            intRtn = FK01_FncEntry_PGID((strOwnPgId), _
                                        strOwnPgNm, _
                                        strRunPgNm, _
                                        strErrMsg, _
                                        False)
            ' A positive result means another terminal runs a conflicting program, and its name
            ' goes into the message. A negative result keeps whatever message the call set.
            If intRtn <> 0 Then
                If intRtn > 0 Then
                    strErrMsg = "他の端末で 『" & strRunPgNm & "』 が起動されているため、" & vbNewLine & _
                                "この端末で 『発注入力』 を起動することはできません。"
                End If
                Exit Sub
            End If

            'PGファイルがある場合は起動    引数でjokenを送る
            If Process.Start(strPgPath, strJoken) Is Nothing Then
                strErrMsg = "プログラムの起動に失敗しました。" & vbNewLine & _
                            strErrMsg
                Exit Sub
            End If

            ' Counts the polls that returned 15 ("still starting").
            Dim nCount As Integer = 0

            'プログラムの起動を待つ
            Do
                ' This sleep blocks the UI thread between polls. With 100 ms per poll, the 51st
                ' result of 15 makes nCount exceed 50 and ends the wait after about 5.1 seconds
                ' plus query time, without an error.
                Threading.Thread.Sleep(100)  'スリープ

                intRtn = Me.ReadPgHandle(strOwnPgId, _
                                         strErrMsg)

                Select Case intRtn
                    Case 0
                        Exit Do
                    Case 15
                        '起動処理中
                        nCount = nCount + 1
                        If nCount > 50 Then
                            Exit Do
                        End If
                    Case Else
                        ' ReadPgHandle has already shown its own message box, so the text is
                        ' cleared here to keep the Finally block from showing a second one.
                        strErrMsg = ""
                        Exit Sub
                End Select
            Loop

        Catch ex As Exception
            ' GetFrame(0) is this method's own frame, so the message gives the exception text,
            ' then the declaring type and the method name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine &
                                         st.GetMethod().ReflectedType.ToString() & vbNewLine &
                                         st.GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "発注明細表", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub
    ''' <summary>
    ''' 起動PGテーブル読み込み
    ''' </summary>
    ''' <param name="PI_PgId"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReadPgHandle(ByVal PI_PgId As String, _
                                  ByRef PO_ErrMsg As String) As Integer

        ' -255 stays the result for every failure path, which leaves three outcomes: 0 when the
        ' query succeeds, 15 when ExecuteAdapter reports Inv, and -255 otherwise.
        Dim intRtn As Integer = -255
        Dim strSql As String = ""
        Dim ds As DataSet = Nothing
        Dim enmResult As Com01Def.Com01Err

        Try
            PO_ErrMsg = ""
            ' PI_PgId is ByVal, so trimming changes only the local copy used in the query.
            PI_PgId = Trim(PI_PgId)
            PO_ErrMsg = ""

            '①PGID取得できているか！
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                GoTo PROC_EXIT
            End If

            '起動しているかチェック（HWＮＤ＜＞Ｏ　が１件あるはず）
            strSql = ""

            ' The query looks for rows with a non-zero HWND for this program, this terminal and
            ' this company.
            strSql = strSql & "SELECT HWND FROM C14_ACTIVE_PG "
            strSql = strSql & " WHERE"
            strSql = strSql & "   HWND <> 0 AND "
            ' Each value is placed in a quoted SQL literal with every single quote doubled, so a
            ' value such as O'X becomes 'O''X'.
            strSql = strSql & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSql = strSql & "   TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            strSql = strSql & "   KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ds = New DataSet

            enmResult = gcnnMain.ExecuteAdapter(strSql, _
                                                ds, _
                                                "")
            ' Negative Com01Err values mean the adapter call failed.
            If CInt(enmResult) < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                GoTo PROC_EXIT
            End If

            ' Inv is not negative, yet it is treated as "not started yet". The caller answers it
            ' by polling again.
            If enmResult = Com01Def.Com01Err.Inv Then

                intRtn = 15
                GoTo PROC_EXIT
            End If

            intRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                                          st.GetMethod().ReflectedType.ToString() & vbNewLine &
                                          st.GetMethod().Name
        Finally
            ' Errors are shown here and not by the caller, which is why spdMain_CellDoubleClick
            ' clears its own message after a failure result.
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

' GoTo from inside Try lands here only after the Finally block has run, so the message box comes
' before the return.
PROC_EXIT:

        ReadPgHandle = intRtn
        Exit Function

    End Function
#End Region

#Region "画面入力チェック以降"
    ''' <summary>
    ''' 画面入力チェック以降
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF5Syori()
    End Sub
    ''' <summary>
    ''' Together with the empty SubF5Syori above, these empty overrides replace the base handlers,
    ''' so F5, F6 and F8 do nothing on this form.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
    End Sub
    Protected Overrides Sub SubF8Syori()
    End Sub
    Protected Overrides Sub SubF9Syori()

        Dim strErrMsg As String = ""
        Dim intRtn As Integer
        Dim ds As DataSet = Nothing
        Dim frm001 As FRM_FK12_001 = Nothing

        Try
            ' A negative result from FncErrCheck stops the export before any column setup or
            ' dialog.
            intRtn = FncErrCheck()
            If intRtn < 0 Then Exit Sub

            ' Both export column layouts are prepared before the output-destination dialog opens.
            SubSetExportCol_Edit()

            '新Excel
            SubSetExportCol_Pivt()

            '------------------------
            'エクセル出力先情報入力
            '------------------------
            frm001 = New FRM_FK12_001("LS01", "発注明細表")

            'ボタンの設定
            SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.InUse)

            '画面表示
            If frm001.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                ' Cancelling leaves frm001 set, so the Finally block closes and disposes it.
                Exit Sub
            End If

            ' On Cancel the dialog is not disposed here; Finally closes and disposes it and
            ' restores the F9 button.
            frm001.Dispose()
            ' Clearing the reference stops the Finally block from closing the already disposed
            ' dialog a second time.
            frm001 = Nothing

            'ボタンの設定
            SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)

            ' The progress form shows the fetch and output stages, and the Finally block always
            ' closes it.
            m_frmSyori = New FRM_COM09_001(Me, True, "データ取得中", "データ出力中")

            m_frmSyori.SetBarValue(1, 0, 0)

            '条件クラスにコントロールから取得した値を設定
            SetJokenFromCtrl()

            '操作ログ
            FK01_WriteOpeLog("出力", _
                             "発注日: " & Me.txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text & _
                             ", " & "仕入先コード: " & txtSirskCd.Text)

            '------------  Excel表示用の情報　作成
            ds = New DataSet

            ' GetExportData returns negative on error and 15 when there is no data. A zero-row
            ' first table is also rejected further down.
            intRtn = CellDefinitions.GetExportData(ds, _
                                                   strErrMsg)

            If intRtn < 0 Then
                Exit Sub
            End If

            If intRtn = 15 Then
                strErrMsg = "出力するデータがありません"
                Exit Sub
            End If

            If ds.Tables(0).Rows.Count = 0 Then
                strErrMsg = "出力データは０件でした。"
                Exit Sub
            End If

            ' DoEvents lets the progress form process a click on its cancel button. Cancel is
            ' checked only here, once, before the Excel write.
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                strErrMsg = "処理を中止しました。"
                Exit Sub
            End If


            '--------------------------------
            'Excelデータ作成 ( 旧方式、新方式 )
            '--------------------------------
            intRtn = Export_ExcelDirect(ds, _
                                        FK12.gstrFK12_ExportFileNm, _
                                        strErrMsg)

            ' Export_ExcelDirect leaves its error text in strErrMsg, and the Finally block shows
            ' it.
            If intRtn < 0 Then Exit Sub


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine &
                                         st.GetMethod().ReflectedType.ToString() & vbNewLine &
                                         st.GetMethod().Name
        Finally

            'ボタンの設定
            SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)

            ' Each cleanup step has its own Try, so a failure in one still lets the others run and
            ' the error message reach the user.
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try

            Try
                If m_frmSyori IsNot Nothing Then
                    ' The main form is brought to the front before the progress form closes.
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    'メッセージ出力を閉じる
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Try
                If frm001 IsNot Nothing Then
                    frm001.Close()
                    frm001.Dispose()
                    frm001 = Nothing
                End If
            Catch ex As Exception
            End Try

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "発注明細表", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' 印刷
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()
        Dim strErrMsg As String = ""

        Dim strDefaultPrinter As String = ""
        Dim strPrinter As String = ""
        Dim strDefaultNotExists As String = ""
        Dim boolZenkaiPrinterExists As Boolean = False
        Dim intRtn As Integer

        Try

            ' An empty active sheet stops printing before the form is disabled.
            If spdMain.ActiveSheet.RowCount = 0 Then
                strErrMsg = "印刷するデータがありません"
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01_WriteOpeLog("印刷", _
                            cboJoken.Text & ", " & _
                            "発注日: " & Me.txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text)


            ' The last-used printer name is read from the program INI, in the section named after
            ' this form.
            Com05_IniGet(gstrMyPgIniFullPath, _
                         Me.Name, "ZenkaiPrinterName", _
                         strPrinter)

            ' Com02_CheckWanPrinter returns a usable printer name or blank. When it is blank, the
            ' fallback in strDefaultNotExists is used. Printing is aborted only if that is also
            ' blank and preview is off, so preview can run without a printer.
            strDefaultPrinter = Com02_CheckWanPrinter(strPrinter, _
                                                      strDefaultNotExists, _
                                                      boolZenkaiPrinterExists)

            If strDefaultPrinter = "" Then
                strDefaultPrinter = strDefaultNotExists
                If chkPreview.Checked = False And strDefaultPrinter = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbNewLine & _
                                    "プリンタを設定してください", "発注明細表", _
                                    MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If

            'プリンタの設定
            Call FK01_SetDefaultPrinter(strDefaultPrinter)

            '印刷処理の共通部分
            intRtn = PrintCommon(False, _
                                 strErrMsg)
            ' False tells PrintCommon the report is for printing, not Excel. PrintDataHyo then
            ' shows its own errors, so strErrMsg can stay blank here.
            If intRtn < 0 Then Exit Sub

            'このアプリケーションで使用するプレビュー画面
            Dim frmPrvw As FRM_COM01_Preview = _
                    New FRM_COM01_Preview("発注明細表", _
                                          FK01.gstrMyTmpDirNm & "\" & "発注明細表", _
                                          strDefaultPrinter)

            Try
                ' PrintDataHyo started the report under the name "発注明細表", which is the name used
                ' to fetch the finished document here.
                frmPrvw.SetDocument(XlsxReport1.GetDocument("発注明細表"))

                If chkPreview.Checked = True Then
                    '画面に表示を行う
                    frmPrvw.ShowDialog(Me)
                Else
                    '直接印刷
                    frmPrvw.PrintDirect()
                End If
            Finally
                ' The inner Finally disposes the preview even when showing it or printing directly
                ' throws.
                frmPrvw.Dispose()
                frmPrvw = Nothing
            End Try

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine &
                                         st.GetMethod().ReflectedType.ToString() & vbNewLine &
                                         st.GetMethod().Name
        Finally
            ' The saved default printer is restored on every path, including errors, because this
            ' form changed it above.
            Call FK01_SetDefaultPrinter(gstrDefaultPrinterNm)

            Try
                ' PrintCommon closes the progress form only on success. This covers its failure
                ' exits, which leave the form open.
                If m_frmSyori IsNot Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    'メッセージ出力を閉じる
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "発注明細表", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Excel出力
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()
        Dim strErrMsg As String = ""
        Dim strJokenHyAddNm As String

        Try
            ' The F11 export works from the spread's contents, so an empty active sheet ends it at
            ' once.
            If spdMain.ActiveSheet.RowCount = 0 Then
                strErrMsg = "出力するデータがありません"
                Exit Sub
            End If
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01_WriteOpeLog("エクセル", _
                            cboJoken.Text & ", " & _
                            "発注日: " & Me.txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text)


            ' Setting Length to 0 empties the shared builder, clearing text left by an earlier
            ' print or export.
            m_prtJoken.Length = 0

            ' Here each condition goes on its own line with AppendLine. PrintCommon joins the same
            ' conditions on one line with spaces.
            m_prtJoken.AppendLine("発注日: " & Com06_DayFmt(m_Joken.DenYmdFr) & "～" & Com06_DayFmt(m_Joken.DenYmdTo) & " ")
            m_prtJoken.AppendLine("明細納期: " & Com06_DayFmt(m_Joken.MeiNoukiYmdFr) & "～" & Com06_DayFmt(m_Joken.MeiNoukiYmdTo) & " ")

            ' Non-blank sort keys are joined with "、" and followed by "順". Keys (A, blank, C) give
            ' "A、C順", and all-blank keys give just "順".
            strJokenHyAddNm = ""
            If Trim(m_Joken.Key(1)) <> "" Then
                strJokenHyAddNm = m_Joken.Key(1)
            End If
            If Trim(m_Joken.Key(2)) <> "" Then
                strJokenHyAddNm = strJokenHyAddNm & "、" & m_Joken.Key(2)
            End If
            If Trim(m_Joken.Key(3)) <> "" Then
                strJokenHyAddNm = strJokenHyAddNm & "、" & m_Joken.Key(3)
            End If

            m_prtJoken.AppendLine(strJokenHyAddNm & "順")


            ' The title, the spread and the condition text are passed to SetExceDirectOut, which
            ' writes the export. Its error text comes back through strErrMsg.
            Call SetExceDirectOut(Me, m_Joken.JokenNm, spdMain, m_prtJoken, strErrMsg)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine &
                                         st.GetMethod().ReflectedType.ToString() & vbNewLine &
                                         st.GetMethod().Name
        Finally

            Try
                If m_frmSyori IsNot Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    'メッセージ出力を閉じる
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "発注明細表", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

#Region "一覧表印刷関数"
    ''' <summary>
    ''' 印刷
    ''' </summary>
    ''' <param name="PI_ForExcel"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, _
                                   ByRef PO_ErrMsg As String) As Integer

        ' -255 is returned unless the template exists and the chosen data routine succeeds.
        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            'デザインファイルの存在チェック
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, _
                                False) <> 0 Then
                ' Com05_CheckFileExist returns non-zero when the template file is missing, and the
                ' message shows the full path that was checked.
                PO_ErrMsg = "デザインファイルがありません" & vbNewLine & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                GoTo PROC_EXIT
            End If

            '印刷条件セット
            m_prtJoken.Length = 0

            ' Conditions are joined on one line separated by spaces, with "順" after each non-blank
            ' sort key.
            m_prtJoken.Append("発注日: " & Com06_DayFmt(m_Joken.DenYmdFr) & "～" & Com06_DayFmt(m_Joken.DenYmdTo) & " ")
            m_prtJoken.Append("明細納期: " & Com06_DayFmt(m_Joken.MeiNoukiYmdFr) & "～" & Com06_DayFmt(m_Joken.MeiNoukiYmdTo) & " ")
            If Trim(m_Joken.Key(1)) <> "" Then
                m_prtJoken.Append(m_Joken.Key(1) & "順 ")
            End If
            If Trim(m_Joken.Key(2)) <> "" Then
                m_prtJoken.Append(m_Joken.Key(2) & "順 ")
            End If
            If Trim(m_Joken.Key(3)) <> "" Then
                m_prtJoken.Append(m_Joken.Key(3) & "順 ")
            End If

            ' The progress form is created here but closed only on the success path further down.
            ' The callers' Finally blocks close it when a GoTo skips that step.
            m_frmSyori = New FRM_COM09_001(Me, True, "データ出力中")
            m_frmSyori.SetBarValue(1, 0, 0)

            ' SyukeiGokei picks the totals-only routine. Otherwise the detail list is built by
            ' PrintDataHyo.
            If m_Joken.SyukeiGokei = True Then
                If PrintDataGokei() < 0 Then
                    GoTo PROC_EXIT
                End If
            Else
                '一覧表データ作成
                If PrintDataHyo(PI_ForExcel) < 0 Then
                    GoTo PROC_EXIT
                End If

            End If

            Call FK01_FncToTopGamen(Me.Handle, _
                                    PO_ErrMsg)

            'メッセージ出力を閉じる
            m_frmSyori.Close()
            m_frmSyori = Nothing

            ' Only the success path reaches this line, so every earlier exit returns -255.
            intRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                                             st.GetMethod().ReflectedType.ToString() & vbNewLine &
                                             st.GetMethod().Name
        End Try

PROC_EXIT:

        Return intRtn

    End Function

    ''' <summary>
    ''' 一覧表作成
    ''' </summary>
    ''' <param name="PI_ForExcel"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function PrintDataHyo(ByVal PI_ForExcel As Boolean) As Integer
        Dim strErrMsg As String = ""
        ' Stays -255 unless the whole report, including final totals, completes.
        Dim intAddedCount As Integer = -255
        Dim ldt1 As DataTable
        Dim intResult As Integer
        Dim ldr1RowData As DataRow
        Dim intKeiLen As Integer
        Dim intGMinSize As Integer

        Try

            '前回集計初期化
            Call _groupTotals(0).Initialize()
            ' Index 0 is initialized only here. The break handling below resets only indexes 1 to
            ' 3, so index 0 carries over every row until the final loop.
            Call _groupTotals(1).Initialize()
            Call _groupTotals(2).Initialize()
            Call _groupTotals(3).Initialize()
            intKeiLen = 3
            intGMinSize = 1

            ldt1 = _dataSet.Tables(0)

            ' Reading Rows(0) needs at least one row. On an empty table it throws, and the Catch
            ' turns that into a message.
            ldr1RowData = ldt1.Rows(0)

            ' The first row goes to SetPreKey before any comparison with m_preKey. A negative
            ' result uses Exit Try, which returns -255 after the Finally block.
            intResult = SetPreKey(ldr1RowData, strErrMsg, intKeiLen, intGMinSize)
            If intResult < 0 Then Exit Try


            With XlsxReport1

                ' The progress bar maximum is the number of rows, and each loop pass counts it up
                ' by one.
                m_frmSyori.SetBarValue(ldt1.Rows.Count, 0, 0)

                'デザインセット
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm

                '帳票スタート
                .Report.Start(AdvanceSoftware.VBReport.ReportMode.e_ReportMode_AllMode, "発注明細表")

                'ファイルスタート
                .Report.File()

                'ページスタート
                .Page.Start(m_Joken.DesignSheetNm, "1")

                '繰り返し指定
                .Page.Repeat(1, m_Joken.PageRowCount)

                ' Names starting with "**" are the named cells in the design template that receive
                ' header values.
                .Cell("**会社コード").Value = gstrKaiCd

                .Cell("**会社略名").Value = gstrKaiRyk

                ' When KaiPage is set, the header shows the first group's key 1 code and name.
                If m_Joken.KaiPage Then
                    .Cell("**グループコード").Value = m_preKey(1)
                    .Cell("**グループ名").Value = m_keyNm(1)
                End If

                '帳票タイトル
                .Cell("**帳票タイトル").Value = m_Joken.JokenNm

                '条件
                .Cell("**条件").Value = m_prtJoken.ToString()

                '作成日
                .Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                '改シートExcel処理用
                If (m_Joken.KaiPage = True) And (PI_ForExcel = True) Then
                    ' With per-sheet breaks in Excel mode, the sheet name is formed as key code
                    ' "_" key name.
                    .Cell("**エクセル出力時改シート名").Value = m_preKey(1) & "_" & m_keyNm(1)
                End If

                ' Each m_cellList entry puts its Japanese title at its own X/Y offset, with a
                ' hairline black border on all four sides and a light gray fill.
                For ii As Integer = 0 To m_cellList.Count - 1
                    .Cell("**項目タイトル", m_cellList(ii).pt.X, m_cellList(ii).pt.Y).Value = m_cellList(ii).JpnNm

                    .Cell("**項目タイトル", m_cellList(ii).pt.X, m_cellList(ii).pt.Y).Attr.LineTop(AdvanceSoftware.VBReport.BorderStyle.e_Hair, AdvanceSoftware.VBReport.xlColor.e_Black)
                    .Cell("**項目タイトル", m_cellList(ii).pt.X, m_cellList(ii).pt.Y).Attr.LineLeft(AdvanceSoftware.VBReport.BorderStyle.e_Hair, AdvanceSoftware.VBReport.xlColor.e_Black)
                    .Cell("**項目タイトル", m_cellList(ii).pt.X, m_cellList(ii).pt.Y).Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.e_Hair, AdvanceSoftware.VBReport.xlColor.e_Black)
                    .Cell("**項目タイトル", m_cellList(ii).pt.X, m_cellList(ii).pt.Y).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.e_Hair, AdvanceSoftware.VBReport.xlColor.e_Black)

                    .Cell("**項目タイトル", m_cellList(ii).pt.X, m_cellList(ii).pt.Y).Attr.BackColor = Color.LightGray
                Next


                ' The output row counter is reset before any detail row is written.
                m_xlsOutRowCount = 0

                For ii As Integer = 0 To ldt1.Rows.Count - 1

                    ' The first row is printed without any break check and with the flag False.
                    ' Every later row is compared with the previous keys first.
                    If ii = 0 Then
                        ldr1RowData = ldt1.Rows(ii)
                        If PrintRowHyo_Meisai(ldr1RowData, _
                                              False, _
                                              PI_ForExcel) < 0 Then
                            GoTo PROC_EXIT
                        End If
                    Else
                        '初回出力しないケース　全くの初回、それ以外の場合別の組み合わせ

                        'カレントキーの取得
                        For intKeyNo As Integer = 1 To 3
                            ' Only configured key columns are read, so a key without a column
                            ' keeps its earlier m_curKey value.
                            If m_Joken.ColNm_Key(intKeyNo) <> "" Then
                                m_curKey(intKeyNo) = Trim(CStr(ldt1.Rows(ii).Item(m_Joken.ColNm_Key(intKeyNo))))
                            End If
                        Next

                        ' "Same combination" requires key columns 2 and 3 to be configured. If
                        ' either is blank, every row after the first goes to the break branch. For
                        ' example, with only key 1 set and rows A, A, the ElseIf below matches and
                        ' levels 3 and 2 are closed.
                        If (m_preKey(1) = m_curKey(1)) And _
                           (m_Joken.ColNm_Key(2) <> "" And m_preKey(2) = m_curKey(2)) And _
                           (m_Joken.ColNm_Key(3) <> "" And m_preKey(3) = m_curKey(3)) Then
                            '組み合わせ同じ
                        Else
                            '今回と次回とでレベルが違うキーブレイクの場合があるため、逆順に集計を処理する
                            If (m_preKey(1) = m_curKey(1)) And _
                               (m_Joken.ColNm_Key(2) <> "" And m_preKey(2) = m_curKey(2)) Then
                                ' The highest level that broke decides how far up totals are
                                ' closed. Going from (X,Y,Z) to (X,W,Z) keeps key 1 equal, so
                                ' intGMinSize is 2 and levels 3 then 2 are printed and reset.
                                intKeiLen = 3
                                intGMinSize = 3
                            ElseIf (m_preKey(1) = m_curKey(1)) Then
                                intKeiLen = 3
                                intGMinSize = 2
                            Else
                                intKeiLen = 3
                                intGMinSize = 1
                            End If

                            ' Running from the deepest level up means inner subtotals print before
                            ' outer ones, and each total is cleared right after it prints.
                            For intKeyNo As Integer = intKeiLen To intGMinSize Step -1
                                intResult = PrintRowHyo_Kei(intKeyNo, _
                                                            strErrMsg)
                                If intResult < 0 Then
                                    GoTo PROC_EXIT
                                End If
                                Call _groupTotals(intKeyNo).Initialize()
                            Next
                        End If

                        ' The flag is True only when the top-level key changed, and it is passed
                        ' to PrintRowHyo_Meisai for this row.
                        Dim bln As Boolean = False
                        If m_preKey(1) <> m_curKey(1) Then
                            bln = True
                        End If
                        ldr1RowData = ldt1.Rows(ii)
                        ' SetPreKey runs only after the break totals are printed, so the
                        ' comparisons above used the previous row's keys.
                        intResult = SetPreKey(ldr1RowData, strErrMsg, intKeiLen, intGMinSize)
                        If intResult < 0 Then Exit Try

                        ldr1RowData = ldt1.Rows(ii)
                        If PrintRowHyo_Meisai(ldr1RowData, bln, PI_ForExcel) < 0 Then
                            GoTo PROC_EXIT
                        End If
                    End If

                    ' Progress and cancel are checked once per row. Cancel sets a message and
                    ' leaves through PROC_EXIT, which returns -255.
                    m_frmSyori.CountUp(0)

                    Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        strErrMsg = "処理を中止しました。"
                        GoTo PROC_EXIT
                    End If

                Next

                ' After the last row, levels 3 down to 0 are closed. This is the only place the
                ' index 0 total is printed.
                For intKeyNo As Integer = 3 To 0 Step -1
                    intResult = PrintRowHyo_Kei(intKeyNo, _
                                                strErrMsg)
                    If intResult < 0 Then
                        GoTo PROC_EXIT
                    End If
                Next

                .Page.End()

                .Report.End()

            End With

            intAddedCount = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine &
                                             st.GetMethod().ReflectedType.ToString() & vbNewLine &
                                             st.GetMethod().Name

        Finally
            Try
                ' Page.End and Report.End are called again here inside a Try that swallows errors,
                ' so the report is also closed on the error, cancel and GoTo paths. On success
                ' this repeats the calls made above.
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()

            Catch ex As Exception

            End Try
            ' This routine shows its own errors, so PrintCommon receives only the negative result
            ' and no message text.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

PROC_EXIT:

        ' The result is 0 only after both End calls in the With block succeed.
        PrintDataHyo = intAddedCount
    End Function

#End Region

End Class
