' This partial class drives a customer ledger screen. It shows ledger rows in a spread grid and
' sends them to a printer, a print preview or Excel. SetSpdDefine builds the grid styles and
' decides which columns are visible. PrintCommon later reads that column visibility to choose the
' Excel design sheet before PrintData runs. SubF10Syori picks a printer, calls PrintCommon, and
' then previews or prints the document taken from XlsxReport1. SubF10Syori, SubF11Syori and
' PrintCommon share m_Joken, m_prtJoken and the progress form m_frmSyori; PrintCommon opens the
' progress form, and it is closed either at the end of a successful PrintCommon or in the callers'
' Finally blocks.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win
Imports FarPoint.CalcEngine
Imports GrapeCity.Spreadsheet.Data
Imports GrapeCity.Win.Editors

Partial Public Class FRM_LU31_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' 得意先計の計算
    ''' </summary>

    Private Sub CalcAddTokKei()

        ' Adds the current document's totals (m_denKei) into the running customer totals
        ' (m_tokKei), field by field, for the sales, advance-receipt and cash groups. Because
        ' every field is accumulated, calling this twice for the same m_denKei counts that
        ' document twice.
        With m_tokKei
            .UriZei += m_denKei.UriZei           '売上金額
            .UriKin += m_denKei.UriKin
            .UriZeiOff += m_denKei.UriZeiOff
            .UriZeikomi += m_denKei.UriZeikomi
            .MiKesiKin += m_denKei.MiKesiKin

            .UriNykKin += m_denKei.UriNykKin

            .MaeZei += m_denKei.MaeZei           '前受金額
            .MaeKin += m_denKei.MaeKin
            .MaeZeiOff += m_denKei.MaeZeiOff
            .MaeZeikomi += m_denKei.MaeZeikomi
            .MaeNykKin += m_denKei.MaeNykKin        '前受入金金額
            .MaeFuriNykKin += m_denKei.MaeFuriNykKin

            .GenZei += m_denKei.GenZei           '現金金額
            .GenKin += m_denKei.GenKin
            .GenZeiOff += m_denKei.GenZeiOff
            .GenZeikomi += m_denKei.GenZeikomi

            ''当残
            .UriCurrentZan = .UriStartZan + .UriZeikomi + .UriNykKin + .MaeFuriNykKin
            ' Both current balances are recomputed from the start balance and the accumulated
            ' totals on every call rather than incremented. Example for sales: UriStartZan 1000,
            ' UriZeikomi 500, UriNykKin -300, MaeFuriNykKin 0 gives 1200. The advance balance
            ' subtracts MaeZeikomi instead: MaeStartZan 2000, MaeZeikomi 500, MaeNykKin 300,
            ' MaeFuriNykKin 0 gives 1800.
            .MaeCurrentZan = .MaeStartZan - .MaeZeikomi + .MaeNykKin + .MaeFuriNykKin

        End With

    End Sub

    ''' <summary>
    ''' Sets the panel, grid and function-key states for a screen mode and records the mode in
    ''' m_mode. Any message built here, from an unknown mode or an exception, is shown once in the
    ''' Finally block.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim strMsg As String = ""

        Try
            Select Case PI_Mode
                ' After an initialisation error, the condition panel is hidden and F5 through F11
                ' are all put out of use.
                Case MyMode.InitErr
                    pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' In the initial state, the condition panel is shown and every function key from
                ' F5 to F11 stays out of use until data is displayed.
                Case MyMode.Init
                    pnl1.Visible = True
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Once data is displayed, only F10 (print) and F11 (Excel) are enabled, and
                ' keyboard focus moves to the grid.
                Case MyMode.Hyoji
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    spdMain.Visible = True
                    ActiveControl = spdMain

                ' An unrecognised mode only produces a message; no controls are changed.
                Case Else
                    strMsg = "入力パラメータが不正です。" & vbCrLf _
                          & "PI_Mode = " & CStr(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select
            m_mode = PI_Mode

        Catch ex As Exception
            ' GetFrame(0) is the frame of the running method, so the message names this class and
            ' method.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
               & sf.GetMethod.ReflectedType.ToString & vbCrLf _
               & sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "得意先元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#Region "[F5]抽出 処理"

    ''' <summary>
    ''' Left empty; SubChangeMode puts F5 out of use in every mode it handles.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

    End Sub

#End Region

#Region "[F6]指定"

    ''' <summary>
    ''' Left empty; F6 is out of use in every mode that SubChangeMode handles.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()

    End Sub

#End Region

#Region "[F8]"

    ''' <summary>
    ''' Left empty; F8 is out of use in every mode that SubChangeMode handles.
    ''' </summary>
    Protected Overrides Sub SubF8Syori()

    End Sub

#End Region

#Region "[F9]"

    ''' <summary>
    ''' Left empty; F9 is out of use in every mode that SubChangeMode handles.
    ''' </summary>
    Protected Overrides Sub SubF9Syori()

    End Sub

#End Region

#Region "[F10]印刷"

    ''' <summary>
    ''' Prints the ledger. It resolves a printer, rebuilds the report through PrintCommon, and then
    ''' shows a preview or prints directly. Every Exit Sub inside the Try still runs the Finally
    ''' block. That block restores gstrDefaultPrinterNm as the default printer, closes any leftover
    ''' progress form, re-enables the form and shows strErr.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        Dim strErr As String = ""
        Dim intFuncRtn As Integer

        Dim strPrinterNm As String
        Dim strDefaultPrinterNm As String
        Dim FRM_Preview As FRM_COM01_Preview


        Try
            ' The form is disabled for the whole run, and only the Finally block turns it back on.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01_WriteOpeLog("印刷", "期間: " & txtKikanFr.Text & " ～ " &
                            txtKikanTo.Text & ", 請求先コード: " &
                            txtSeqskCdFr.Text & " ～ " & txtSeqskCdTo.Text)

            ' ''前回選択プリンタ名取得
            strPrinterNm = ""
            Dim blnValueChg As Boolean = False
            Dim strDefaultPrinterChk As String = ""
            ' The printer chosen last time is read from this program's ini file, using the form
            ' name as the section and ZenkaiPrinterName as the key.
            Com05.Com05_IniGet(gstrMyPgIniFullPath, Name, "ZenkaiPrinterName", strPrinterNm)

            ''プリンタの割当 
            strDefaultPrinterNm = ""
            ' Com02_CheckWanPrinter returns a printer name, and may also fill strDefaultPrinterChk
            ' and blnValueChg.
            strDefaultPrinterNm = Com02.Com02_CheckWanPrinter(strPrinterNm, strDefaultPrinterChk, blnValueChg)
            ' When no name is returned, the fallback in strDefaultPrinterChk is used.
            If strDefaultPrinterNm = "" Then
                strDefaultPrinterNm = strDefaultPrinterChk
                'プレビューチェックあれば印刷なしでも表示
                If chkPreview.Checked = False And strDefaultPrinterNm = "" Then
                    ' Printing stops only when there is still no printer and preview is not
                    ' requested. With preview checked, the run goes on even with an empty printer
                    ' name.
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & ControlChars.CrLf & _
                                    "プリンタを設定してください", "得意先元帳", MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If

            ' The chosen printer becomes the default only for this run; the Finally block switches
            ' back to gstrDefaultPrinterNm.
            FK01_SetDefaultPrinter(strDefaultPrinterNm)
            ''データの再取得と、印刷
            intFuncRtn = PrintCommon(False, strErr)
            ' A negative result means PrintCommon failed. Its message is already in strErr and is
            ' shown by the Finally block.
            If intFuncRtn < 0 Then
                Exit Sub
            End If

            FRM_Preview = New FRM_COM01_Preview("得意先元帳", gstrMyTmpDirNm & "\得意先元帳", strDefaultPrinterNm)
            ' The inner Finally disposes the preview form whether the preview dialog or direct
            ' printing throws or not.
            Try
                FRM_Preview.SetDocument(XlsxReport1.GetDocument("得意先元帳"))
                If chkPreview.Checked = True Then
                    FRM_Preview.ShowDialog(Me)
                Else
                    FRM_Preview.PrintDirect()
                End If
            Finally
                FRM_Preview.Dispose()
                FRM_Preview = Nothing
            End Try

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf _
                   & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                   & sf.GetMethod.Name
        Finally
            ' ''標準プリンタを元に戻しておく

            FK01_SetDefaultPrinter(gstrDefaultPrinterNm)

            'ステータスバー初期化
            Try
                ' Closes the progress form if PrintCommon left it open, which happens when it
                ' failed after creating the form. Errors while closing are ignored so that the
                ' form is still re-enabled below.
                If Not m_frmSyori Is Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try


            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErr <> "" Then
                MessageBox.Show(strErr, "得意先元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "[F11]Excel出力"

    ''' <summary>
    ''' Exports the grid to Excel with a condition header. An empty grid produces only the "no data"
    ''' message, which the Finally block shows.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
        Dim strErr As String = ""

        Try
            ' This check runs before the form is disabled, and the Finally block re-enables the
            ' form anyway.
            If spdMain.ActiveSheet.RowCount = 0 Then
                strErr = "出力するデータがありません"
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01_WriteOpeLog("エクセル", "期間: " & txtKikanFr.Text & " ～ " & _
                            txtKikanTo.Text & ", 請求先コード: " & _
                            txtSeqskCdFr.Text & " ～ " & txtSeqskCdTo.Text)

            ' Setting Length to 0 clears the shared header builder. AppendLine puts each condition
            ' on its own line here, while PrintCommon writes the same conditions on a single line
            ' with Append.
            m_prtJoken.Length = 0
            ' With chkToksk_Out off, the header shows the billing-code range; with it on, it shows
            ' the customer-code range. Both use the period held in m_Joken, not the text boxes.
            If m_Joken.chkToksk_Out = False Then
                m_prtJoken.AppendLine("期間: " & Com06_DayFmt(m_Joken.KikanFr) & _
                                   "～" & Com06_DayFmt(m_Joken.KikanTo) & " ")
                m_prtJoken.AppendLine("請求先: " & txtSeqskCdFr.Text & " " & lblSeqskRmFr.Text & _
                                   "～" & txtSeqskCdTo.Text & " " & lblSeqskRmTo.Text)
            Else
                m_prtJoken.AppendLine("期間: " & Com06.Com06_DayFmt(m_Joken.KikanFr) & _
                                   "～" & Com06.Com06_DayFmt(m_Joken.KikanTo) & " ")
                m_prtJoken.AppendLine("得意先: " & txtTokskCdFr.Text & " " & lblTokskRmFr.Text & _
                                   "～" & txtTokskCdTo.Text & " " & lblTokskRmTo.Text)
            End If

            ' The tax label depends only on whether ZeiSyutuHou is Gyou; every other value is
            ' labelled as lump-sum tax.
            If (m_Joken.ZeiSyutuHou = genmZeiSansyutu.Gyou) Then
                m_prtJoken.AppendLine("税表示: 調整税")
            Else
                m_prtJoken.AppendLine("税表示: 一括税")
            End If

            'Excel出力の場合ヘッダーを変更
            Com08.SetExceDirectOut(Me, "得意先元帳", spdMain, m_prtJoken, strErr)


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf _
               & sf.GetMethod.ReflectedType.ToString & vbCrLf _
               & sf.GetMethod.Name
        Finally
            'ステータスバー初期化
            Try
                If Not m_frmSyori Is Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try


            ' Also runs after the early exit for an empty grid, so the form and cursor are always
            ' restored here.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErr <> "" Then
                MessageBox.Show(strErr, "得意先元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "  印刷処理共通 "

    '************************************************************************************************
    '　機能：  印刷処理
    '　引数：　PI_ForExcel    :(INP)Excel出力用の場合True。それ以外False
    '　　　：　PO_ErrMsg      :(OUT)エラーメッセージ
    '　戻値：　INTEGER        :0=正常終了、0以外=異常
    '************************************************************************************************

    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' The result stays at -255 unless every step succeeds, so any Exit Try or exception
        ' returns a non-zero value together with PO_ErrMsg.
        Dim intFuncRtn As Integer = -255

        Dim frm As Form

        Try
            PO_ErrMsg = ""

            ''テンプレートエクセルファイル存在チェック
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                ' A missing design template stops the run before the progress form is created.
                PO_ErrMsg = "デザインファイルがありません" & ControlChars.CrLf & _
                           "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            ''処理中Form生成
            frm = Me
            ' The progress form is stored in m_frmSyori so that the callers' Finally blocks can
            ' close it if this function exits early.
            m_frmSyori = New FRM_COM09_001(frm, True, {"データ出力中"})

            ''ステータスバー　印刷中メッセージ表示 
            m_frmSyori.SetBarValue(1, 0, 0)

            ''印字ワーク初期化
            m_outPageCount = 0

            ''エクセル帳票パターンセット
            m_prtJoken.Length = 0

            'ヘッダー表示を変更
            If m_Joken.chkToksk_Out = False Then
                ' The same condition text as the Excel header, but joined on one line for the
                ' printed page.
                m_prtJoken.Append("期間: " & Com06_DayFmt(m_Joken.KikanFr) & _
                                   "～" & Com06_DayFmt(m_Joken.KikanTo) & " ")
                m_prtJoken.Append("請求先: " & txtSeqskCdFr.Text & " " & lblSeqskRmFr.Text & _
                                   "～" & txtSeqskCdTo.Text & " " & lblSeqskRmTo.Text)
            Else
                m_prtJoken.Append("期間: " & Com06.Com06_DayFmt(m_Joken.KikanFr) & _
                                   "～" & Com06.Com06_DayFmt(m_Joken.KikanTo) & " ")
                m_prtJoken.Append("得意先: " & txtTokskCdFr.Text & " " & lblTokskRmFr.Text & _
                                   "～" & txtTokskCdTo.Text & " " & lblTokskRmTo.Text)
            End If

            If (m_Joken.ZeiSyutuHou = genmZeiSansyutu.Gyou) Then
                m_prtJoken.Append(" 税表示: 調整税")
            Else
                m_prtJoken.Append(" 税表示: 一括税")
            End If

            ''開始行初期化
            m_Design_StartRow = 9
            ''行Copy数
            m_Design_Rows = 2

            ''帳票では　消しありが基本です　消し無し　消し込み無しの表示パターンということになります　20200227
            If gunyUSE_NYUKN_KESI = 0 Then
                ' Both branches use the same page-row constant. The design sheet and column count
                ' depend on two things: gunyUSE_NYUKN_KESI and whether grid column 11 is visible.
                ' SetSpdDefine sets that visibility from the check boxes.
                m_Design_PageRow = C_DSN_PAGEROW_KESIARI
                ' For gunyUSE_NYUKN_KESI = 0: column 11 visible selects the KESINASI sheet with 14
                ' columns; otherwise the KESINASI_ZANNASI sheet with its own column constant is
                ' used.
                If spdMain.Sheets(0).Columns(11).Visible = True Then
                    m_Design_ShtNm = C_XLS_SHEET_NM_KESINASI
                    m_Design_Cols = 14
                Else
                    m_Design_ShtNm = C_XLS_SHEET_NM_KESINASI_ZANNASI
                    m_Design_Cols = C_DSN_COLS_KESINASI_ZANNASI
                End If
            Else
                m_Design_PageRow = C_DSN_PAGEROW_KESIARI
                ' For any non-zero setting: column 11 visible selects the KESIARI sheet; otherwise
                ' the KESIARI_ZANNASI sheet with 14 columns is used.
                If spdMain.Sheets(0).Columns(11).Visible = True Then
                    m_Design_ShtNm = C_XLS_SHEET_NM_KESIARI
                    m_Design_Cols = C_DSN_COLS_KESIARI
                Else
                    m_Design_ShtNm = C_XLS_SHEET_NM_KESIARI_ZANNASI
                    m_Design_Cols = 14
                End If
            End If

            ''印刷処理
            If PrintData(PI_ForExcel) < 0 Then
                ' A negative PrintData result leaves the progress form open and the return value
                ' at -255.
                Exit Try
            End If

            ''ステータスバー初期化
            FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
            ' On success the progress form is closed here, so the callers' cleanup finds
            ' m_frmSyori set to Nothing.
            m_frmSyori.Close()
            m_frmSyori = Nothing

            intFuncRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                  & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                  & sf.GetMethod.Name
        End Try
        Return intFuncRtn

    End Function

#End Region

#Region "  txtTokskCdFr Validated  "

    Private Sub txtTokskCdFr_Validated(sender As Object, e As EventArgs) Handles txtTokskCdFr.Validated
        ' The codes are compared as strings. If the To code sorts before the From code, or is
        ' empty, it is replaced by the From code and its name label. For example, From "100" and
        ' To "" becomes To "100".
        If txtTokskCdTo.Text < txtTokskCdFr.Text Then
            txtTokskCdTo.Text = txtTokskCdFr.Text
            lblTokskRmTo.Text = lblTokskRmFr.Text
        End If
    End Sub

#End Region

#Region "  txtseqskCdFr Validated  "

    Private Sub txtseqskCdFr_Validated(sender As Object, e As EventArgs) Handles txtSeqskCdFr.Validated
        ' The same rule as the customer range, applied to the billing-code range and its name
        ' labels.
        If txtSeqskCdTo.Text < txtSeqskCdFr.Text Then
            txtSeqskCdTo.Text = txtSeqskCdFr.Text
            lblSeqskRmTo.Text = lblSeqskRmFr.Text
        End If
    End Sub

#End Region

#Region "  Input click "

    Private Sub chkToksk_Out_SelectedKikanChanged(sender As Object, e As EventArgs) Handles chkToksk_Out.CheckedChanged

        ' The billing-code boxes stay enabled in both states. Only the customer-code boxes switch
        ' between editable and read-only.
        If chkToksk_Out.Checked Then
            txtSeqskCdFr.Enabled = True
            txtSeqskCdTo.Enabled = True
            txtTokskCdFr.ReadOnly = False
            txtTokskCdTo.ReadOnly = False
        Else
            ' When customer output is off, the customer codes and names are cleared so that stale
            ' values cannot reach the range checks or the headers.
            txtSeqskCdFr.Enabled = True
            txtSeqskCdTo.Enabled = True
            txtTokskCdFr.ReadOnly = True
            txtTokskCdFr.Text = ""
            lblTokskRmFr.Text = ""
            txtTokskCdTo.ReadOnly = True
            txtTokskCdTo.Text = ""
            lblTokskRmTo.Text = ""
        End If
    End Sub
#End Region


#Region "  入力チェック(全体)　 "

    '************************************************************************************************
    '　機能：  入力ﾁｪｯｸ【全体】　
    '　戻値：　Integer    0:ﾁｪｯｸOK 
    '　　　：             0以外:ﾁｪｯｸNG
    '************************************************************************************************
    Private Function FncErrCheck() As Integer
        ' Validates the conditions in order and stops at the first failure, moving focus to the
        ' offending control. It returns 0 only when every check passes; otherwise it returns -255.
        Dim strMsg As String = ""
        Dim intRtn As Integer = -255

        Try

            ' A blank start or end of the period is rejected before any range comparison.
            If Trim(txtKikanFr.Text) = "" Then
                ActiveControl = txtKikanFr
                strMsg = "期間を指定してください"
            ElseIf Trim(txtKikanTo.Text) = "" Then
                ActiveControl = txtKikanTo
                strMsg = "期間を指定してください"
            ElseIf Trim(txtKikanFr.Text) <> "" And Trim(txtKikanTo.Text) <> "" AndAlso txtKikanFr.Text > txtKikanTo.Text Then
                ActiveControl = txtKikanTo
                strMsg = "期間の範囲指定が不正です"
            ElseIf Trim(txtTokskCdFr.Text) <> "" And Trim(txtTokskCdTo.Text) <> "" AndAlso txtTokskCdFr.Text > txtTokskCdTo.Text Then
                ActiveControl = txtTokskCdFr
                strMsg = "得意先の範囲指定が不正です"
            ElseIf Trim(txtSeqskCdFr.Text) <> "" And Trim(txtSeqskCdTo.Text) <> "" AndAlso txtSeqskCdFr.Text > txtSeqskCdTo.Text Then
                ActiveControl = txtSeqskCdFr
                strMsg = "請求先の範囲指定が不正です"
            ElseIf chkUriKake.Checked = False AndAlso chkMaeUke.Checked = False AndAlso chkGenkin.Checked = False Then
                ActiveControl = chkUriKake
                strMsg = "対象を一つ以上選択してください"

            Else
                intRtn = 0
                Exit Try
            End If

            ' The form is re-enabled before the message, because a caller may have disabled it.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(strMsg, "得意先元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Clearing the message prevents the Finally block from showing it a second time. That
            ' block then shows only exception text.
            strMsg = ""

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                   & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                   & sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "得意先元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

#End Region

#Region " SPREAD　初期定義 "

    '************************************************************************************************
    '　機能：  SPREAD　初期定義 
    '　戻値：  INTEGER        : 0=正常、0以外=異常
    '************************************************************************************************

    Private Function SetSpdDefine() As Integer
        ' Sets up the grid's behaviour, named cell styles and column visibility. It returns 0 only
        ' when every style registers; a failed registration exits with -255, and any message in
        ' strErrMsg is shown in Finally.
        Dim strErrMsg As String = ""
        Dim intRtn As Integer = -255

        Try

            ''タブ作成（shiten,tokui）
            spdMain.TabStripPlacement = TabStripPlacement.Top
            ''フォーカス枠
            SpdComm.SetFocusIndicator(spdMain)
            ''キーマップ変更
            SpdComm.ChangeInputmap(spdMain)

            ' Selects R1C1 reference style and normal operation mode, with no row header and no
            ' note editing.
            spdMain.Sheets(0).ReferenceStyle = Model.ReferenceStyle.R1C1
            spdMain.Sheets(0).OperationMode = Spread.OperationMode.Normal

            spdMain.Sheets(0).RowHeader.Visible = False
            spdMain.Sheets(0).AllowNoteEdit = False

            ''テキスト
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, strErrMsg, 255, True, _
                                         FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If
            ''テキスト右詰め
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_RIGHT, strErrMsg, 255, True, _
                                         FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If
            ''テキスト中央揃
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_CENTER, strErrMsg, 255, True, _
                                         FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If
            ''通貨・現金
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_CURRENCY, 0, -99999999999999.0, _
                                             99999999999999.0, True, strErrMsg, True, True, True, _
                                             FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                             FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then
                ' The cash style uses 0 decimals. The unit-price, quantity and weight styles use
                ' the global display digit settings, all with the same range of -99999999999999 to
                ' 99999999999999.
                Exit Try
            End If
            ''通貨・単価
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_TANKA, gKetaTANKA_SYOSU_DISP, -99999999999999.0, _
                                             99999999999999.0, True, strErrMsg, True, True, True, _
                                             FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                             FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then
                Exit Try
            End If
            ''通貨・数量
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -99999999999999.0, _
                                             99999999999999.0, True, strErrMsg, True, True, True, _
                                             FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                             FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then
                Exit Try
            End If
            ''通貨・重量
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_JUR, gKetaJUR_SYOSU_DISP, -99999999999999.0, _
                                             99999999999999.0, True, strErrMsg, True, True, True, _
                                             FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                             FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then
                Exit Try
            End If

            ''企画表示
            spdMain.Sheets(0).ColumnHeader.Cells(0, 3).Text = gstrKIKAKU_TITLE

            ''税を追加した場合最終の列を非表示にする
            spdMain.Sheets(0).Columns(C_DSN_COLS_KESIARI).Visible = False

            '消し込み無し税ありは非表示
            If gunyUSE_NYUKN_KESI = 0 Then
                ' Column C_DSN_COLS_KESIARI is hidden unconditionally just above. Column 12 is
                ' also hidden when gunyUSE_NYUKN_KESI is 0.
                spdMain.Sheets(0).Columns(12).Visible = False
            End If

            'Excel出力初期化
            If chkToksk_Out.Checked = True Then
                ' Column 11 is hidden for customer output and for cash-only selection. It is shown
                ' when only sales or only advance receipts are selected, and in every other
                ' combination. PrintCommon's choice of design sheet follows this setting.
                spdMain.Sheets(0).Columns(11).Visible = False
            ElseIf chkUriKake.Checked = False AndAlso chkMaeUke.Checked = True Then
                spdMain.Sheets(0).Columns(11).Visible = True
            ElseIf chkUriKake.Checked = True AndAlso chkMaeUke.Checked = False Then
                spdMain.Sheets(0).Columns(11).Visible = True
            ElseIf chkUriKake.Checked = False AndAlso chkMaeUke.Checked = False AndAlso chkGenkin.Checked = True Then
                spdMain.Sheets(0).Columns(11).Visible = False
            Else
                spdMain.Sheets(0).Columns(11).Visible = True
            End If

            ' Success is set only after every style has registered and the visibility rules have
            ' been applied.
            intRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                      & sf.GetMethod.Name
        Finally
            ' Shows either the exception text or a message left in strErrMsg by a failed style
            ' call.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

#End Region
End Class
