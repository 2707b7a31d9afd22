' Builds the work data and layout for the credit-control report (与信管理表) in a form with two output
' types: 手形管理 and 債権債務管理. GetYosinData runs a fixed chain of SQL steps. It first clears the
' WLU52_YOSIN rows of the current terminal and company, then inserts one row per filtered customer
' and fills in receivables, payables, advances, notes and site data on those rows. Between steps
' it advances the shared progress counter and stops if 中止 was pressed. The header and output
' checks guard those steps. GetOutputInfo and PrintKeisen shape the sheet drawn through
' XlsxReport1 according to cboSyutuType.
Option Strict Off
Imports System.Text
Imports AdvanceSoftware.VBReport
Partial Public Class CreditControlTableForm
    Inherits FRM_COM01_001

    'テンプレートファイル名


    ''' <summary>
    ''' データ取得処理
    ''' </summary>
    ''' <param name="PO_frmCom09_001">進捗表示幕</param>
    ''' <param name="PrgCnt">進捗表示位置</param>
    ''' <returns>True=正常終了、False=異常終了</returns>
    ''' <remarks>帳票出力用のワークテーブルのデータを作成する</remarks>
    Private Function GetYosinData(ByRef PO_frmCom09_001 As FRM_COM09_001,
                        ByRef PrgCnt As Integer) As Boolean
        ' Every SQL_ helper writes into this same string only when it fails, so a non-empty value
        ' after a step stops the chain before the next step can run on incomplete data.
        Dim strErrMsg As String = ""

        ' Any exception thrown by a step ends the chain in the Catch below with False, so later
        ' steps never run on a partly built table.
        Try

            '進捗表示位置の設定
            PO_frmCom09_001.ShowProgress(0, PrgCnt, LU52_Const.CSTR_SYORI_GETDATA_MAX)
            ' DoEvents lets the progress form repaint and take the 中止 click before CancelClicked
            ' is polled; without it the click would only be seen after the whole chain had
            ' finished.
            System.Windows.Forms.Application.DoEvents()
            '『中止』がクリックされたかを判定
            If PO_frmCom09_001.CancelClicked() Then
                '『中止』クリック時の処理
                MessageBox.Show(LU52_Const.ERROR_STOP_OUTPUT, LU52_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' PrgCnt is ByRef, so on cancel the caller keeps the position reached so far.
                GetYosinData = False
                Exit Function
            End If

            '①与信管理表更新前のクリア
            SQL_ClearWLU(strErrMsg)
            ' The clear must come before SQL_GetToksk, because that step only appends rows;
            ' skipping it would leave the previous run's rows for this terminal and company beside
            ' the new ones.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, LU52_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
                GetYosinData = False
                Exit Function
            End If

            ' PrgCnt moves once per completed step, seven times in all. For example, entering with
            ' 0 shows 0, then 1 after the clear, and so on up to 7 after SQL_GetSite; the final
            ' WLU52_YOSIN step adds no increment.
            PrgCnt = PrgCnt + 1
            '進捗表示位置の設定
            PO_frmCom09_001.ShowProgress(0, PrgCnt, LU52_Const.CSTR_SYORI_GETDATA_MAX)
            System.Windows.Forms.Application.DoEvents()
            '『中止』がクリックされたかを判定
            If PO_frmCom09_001.CancelClicked() Then
                '『中止』クリック時の処理
                MessageBox.Show(LU52_Const.ERROR_STOP_OUTPUT, LU52_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                GetYosinData = False
                Exit Function
            End If

            '②与信管理表抽出(得意先情報＋手形発生明細　更新)
            SQL_GetToksk(strErrMsg)
            ' On success the work table holds one row per customer code that passed the form's
            ' filters, and the remaining steps only update those rows.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, LU52_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
                GetYosinData = False
                Exit Function
            End If

            PrgCnt = PrgCnt + 1
            '進捗表示位置の設定
            PO_frmCom09_001.ShowProgress(0, PrgCnt, LU52_Const.CSTR_SYORI_GETDATA_MAX)
            System.Windows.Forms.Application.DoEvents()
            '『中止』がクリックされたかを判定
            If PO_frmCom09_001.CancelClicked() Then
                '『中止』クリック時の処理
                MessageBox.Show(LU52_Const.ERROR_STOP_OUTPUT, LU52_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                GetYosinData = False
                Exit Function
            End If

            '③売掛金過去１年分更新
            If cboZeiSyutuHou.SelectedIndex = 0 Then
                '税抜き
                SQL_GetUrikake_C(strErrMsg)
            Else
                '消費税分含む
                SQL_GetUrikake_I(strErrMsg)
            End If

            ' Both tax variants report through strErrMsg. cboZeiSyutuHou index 0 picks the
            ' tax-excluded query, and any other index picks the tax-inclusive one, including -1
            ' when nothing is selected.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, LU52_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
                GetYosinData = False
                Exit Function
            End If

            PrgCnt = PrgCnt + 1
            '進捗表示位置の設定
            PO_frmCom09_001.ShowProgress(0, PrgCnt, LU52_Const.CSTR_SYORI_GETDATA_MAX)
            System.Windows.Forms.Application.DoEvents()
            '『中止』がクリックされたかを判定
            If PO_frmCom09_001.CancelClicked() Then
                '『中止』クリック時の処理
                MessageBox.Show(LU52_Const.ERROR_STOP_OUTPUT, LU52_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                GetYosinData = False
                Exit Function
            End If

            '③買掛金過去１年分更新
            If cboZeiSyutuHou.SelectedIndex = 0 Then
                '税抜き
                SQL_GetKaikake_C(strErrMsg)
            Else
                '消費税分含む
                SQL_GetKaikake_I(strErrMsg)
            End If

            ' Payables follow the same tax choice as receivables, so both columns use one basis.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, LU52_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
                GetYosinData = False
                Exit Function
            End If

            PrgCnt = PrgCnt + 1
            '進捗表示位置の設定
            PO_frmCom09_001.ShowProgress(0, PrgCnt, LU52_Const.CSTR_SYORI_GETDATA_MAX)
            System.Windows.Forms.Application.DoEvents()
            '『中止』がクリックされたかを判定
            If PO_frmCom09_001.CancelClicked() Then
                '『中止』クリック時の処理
                MessageBox.Show(LU52_Const.ERROR_STOP_OUTPUT, LU52_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                GetYosinData = False
                Exit Function
            End If

            '③前受金過去１年分更新
            If cboZeiSyutuHou.SelectedIndex = 0 Then
                '税抜き
                SQL_GetMaeuke_C(strErrMsg)
            Else
                '消費税分含む
                SQL_GetMaeuke_I(strErrMsg)
            End If

            ' Advances received also follow the cboZeiSyutuHou choice made for the two steps
            ' above.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, LU52_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
                GetYosinData = False
                Exit Function
            End If

            PrgCnt = PrgCnt + 1
            '進捗表示位置の設定
            PO_frmCom09_001.ShowProgress(0, PrgCnt, LU52_Const.CSTR_SYORI_GETDATA_MAX)
            System.Windows.Forms.Application.DoEvents()
            '『中止』がクリックされたかを判定
            If PO_frmCom09_001.CancelClicked() Then
                '『中止』クリック時の処理
                MessageBox.Show(LU52_Const.ERROR_STOP_OUTPUT, LU52_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                GetYosinData = False
                Exit Function
            End If

            '④受手残高過去１年分更新
            SQL_GetUkete(strErrMsg)

            ' Notes received have a single query with no tax variant, so cboZeiSyutuHou plays no
            ' part here.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, LU52_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
                GetYosinData = False
                Exit Function
            End If

            PrgCnt = PrgCnt + 1
            '進捗表示位置の設定
            PO_frmCom09_001.ShowProgress(0, PrgCnt, LU52_Const.CSTR_SYORI_GETDATA_MAX)
            System.Windows.Forms.Application.DoEvents()
            '『中止』がクリックされたかを判定
            If PO_frmCom09_001.CancelClicked() Then
                '『中止』クリック時の処理
                MessageBox.Show(LU52_Const.ERROR_STOP_OUTPUT, LU52_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                GetYosinData = False
                Exit Function
            End If

            '⑤遺贈対応（拠点情報更新）
            SQL_GetSite(strErrMsg)

            ' Site information is written after all amount steps and before the final update.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, LU52_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
                GetYosinData = False
                Exit Function
            End If

            PrgCnt = PrgCnt + 1
            '進捗表示位置の設定
            PO_frmCom09_001.ShowProgress(0, PrgCnt, LU52_Const.CSTR_SYORI_GETDATA_MAX)
            System.Windows.Forms.Application.DoEvents()
            '『中止』がクリックされたかを判定
            If PO_frmCom09_001.CancelClicked() Then
                '『中止』クリック時の処理
                MessageBox.Show(LU52_Const.ERROR_STOP_OUTPUT, LU52_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                GetYosinData = False
                Exit Function
            End If

            '②与信管理表抽出(WLU52_Yosinに対する更新)
            SQL_GetWLU52_YOSIN(strErrMsg)
            ' SQL_GetWLU52_YOSIN works on the table that is filled by now, so it has to stay last
            ' in the chain.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, LU52_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
                GetYosinData = False
                Exit Function
            End If


        Catch ex As Exception
            ' Frame 0 of a StackTrace built here is GetYosinData itself, so GetFrame(1) hands
            ' SetExceptionMsg the frame of the method that called it.
            Dim st As New StackTrace
            MDL_LU52_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, st.GetFrame(1))
            ' An exception counts as failure, just like a non-empty strErrMsg or a cancel.
            Return False

        End Try

        '出常終了（処理続行）
        Return True

    End Function

    ''' <summary>
    ''' 区切り線の出力
    ''' </summary>
    ''' <param name="PI_RowNo">帳票データの行No</param>
    ''' <returns>処理終了コード（0:正常終了/0以外：エラー）</returns>
    ''' <remarks>区切り線の出力</remarks>
    Private Function PrintKeisen(ByVal PI_RowNo As Integer) As Integer

        Dim strErrMsg As String = ""                        'エラーメッセージ
        ' -255 stays as the result whenever the Try block throws, because only a full pass sets 0.
        PrintKeisen = -255

        Try

            With XlsxReport1
                ' In each Pos call the first and third arguments are columns and the second and
                ' fourth are the row. PI_RowNo 1 maps to CINT_PAGE_START_ROW. The columns run from
                ' 1 to the column count of the chosen type: 手形 for index 0 and 債権債務 otherwise.
                .Pos(1, LU52_Const.CINT_PAGE_START_ROW + PI_RowNo - 1,
                         1 + If(cboSyutuType.SelectedIndex = 0, LU52_Const.CINT_PAGE_COLS_TEGATA, LU52_Const.CINT_PAGE_COLS_SAIKEN) - 1,
                         LU52_Const.CINT_PAGE_START_ROW + PI_RowNo - 1).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, xlColor.Black)
                .Pos(1, LU52_Const.CINT_PAGE_START_ROW + PI_RowNo - 1,
                         1 + If(cboSyutuType.SelectedIndex = 0, LU52_Const.CINT_PAGE_COLS_TEGATA, LU52_Const.CINT_PAGE_COLS_SAIKEN) - 1,
                         LU52_Const.CINT_PAGE_START_ROW + PI_RowNo - 1).Attr.LineTop(AdvanceSoftware.VBReport.BorderStyle.Thin, xlColor.Black)
                .Pos(1, LU52_Const.CINT_PAGE_START_ROW + PI_RowNo - 1,
                         1 + If(cboSyutuType.SelectedIndex = 0, LU52_Const.CINT_PAGE_COLS_TEGATA, LU52_Const.CINT_PAGE_COLS_SAIKEN) - 1,
                         LU52_Const.CINT_PAGE_START_ROW + PI_RowNo - 1).Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.Thin, xlColor.Black)
                ' The left border goes on column 1 only, so it closes the row's left edge.
                .Pos(1, LU52_Const.CINT_PAGE_START_ROW + PI_RowNo - 1,
                         1,
                         LU52_Const.CINT_PAGE_START_ROW + PI_RowNo - 1).Attr.LineLeft(AdvanceSoftware.VBReport.BorderStyle.Thin, xlColor.Black)
                ' This right border goes on the last column alone, the outer edge of the row.
                .Pos(1 + If(cboSyutuType.SelectedIndex = 0, LU52_Const.CINT_PAGE_COLS_TEGATA, LU52_Const.CINT_PAGE_COLS_SAIKEN) - 1, LU52_Const.CINT_PAGE_START_ROW + PI_RowNo - 1,
                      1 + If(cboSyutuType.SelectedIndex = 0, LU52_Const.CINT_PAGE_COLS_TEGATA, LU52_Const.CINT_PAGE_COLS_SAIKEN) - 1,
                         LU52_Const.CINT_PAGE_START_ROW + PI_RowNo - 1).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, xlColor.Black)
            End With

            ''処理終了
            PrintKeisen = 0

        Catch ex As Exception
            Dim st As New StackTrace
            ' Frame 0 here is PrintKeisen itself, so the message names this class and method under
            ' the exception text.
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf &
                        st.GetFrame(0).GetMethod().Name
        Finally

            ' Finally shows the message only when the Catch filled it, so a normal pass stays
            ' silent.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "与信管理表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' VBReportイベント
    ''' </summary>
    Private Sub XlsReportCtrl_Error(ByVal sender As Object, ByVal e As ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Every VBReport error event on XlsxReport1 is passed, with its arguments, to
        ' Com02_JudgeVBReportError.
        Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

    ''' <summary>
    ''' 書式情報のテーブル取得
    ''' </summary>
    Private Function GetOutputInfo() As DataTable

        ' The table has at most one row. If cboSyutuType index is neither 0 nor 1, the caller gets
        ' the columns with no rows.
        Dim wTable As New DataTable

        Dim wRow As DataRow
        Dim wPrtNo As Integer = 0
        Dim wMyIniData As Hashtable = LU52_Const.MyIniData

        Try
            With wTable
                .Columns.Add("RowNo", GetType(Integer))
                .Columns.Add("PrintKind", GetType(String))
                .Columns.Add("PrintNm", GetType(String))
                .Columns.Add("ViewCaption", GetType(String))
                .Columns.Add("ViewSaveName", GetType(String))                           'プレビュー対応
                ' RepCtrl holds the report control object itself, so the receiver can draw through
                ' it.
                .Columns.Add("RepCtrl", GetType(CellReport))                       'Excel Report Control
            End With

            If Me.cboSyutuType.SelectedIndex = 0 Then
                '*****************************************
                ''手形管理表の場合
                '*****************************************
                wRow = wTable.NewRow
                ' wPrtNo is never changed, so RowNo is 0 for either output type.
                wRow("RowNo") = wPrtNo
                wRow("PrintKind") = LU52_Const.CSTR_TEMP_SHEET_NM_YOSIN_TEG
                wRow("PrintNm") = LU52_Const.MyPrinterYosin
                wRow("ViewCaption") = "与信管理表(手形管理)"
                ' TempFilePath and the sheet name are joined with no separator added here.
                wRow("ViewSaveName") = MDL_LU52_Main.TempFilePath & LU52_Const.CSTR_TEMP_SHEET_NM_YOSIN_TEG
                ' Both output types point at the same XlsxReport1 control.
                wRow("RepCtrl") = XlsxReport1
                wTable.Rows.Add(wRow)

            ElseIf Me.cboSyutuType.SelectedIndex = 1 Then
                '*****************************************
                ''債権債務管理表の場合
                '*****************************************
                wRow = wTable.NewRow
                wRow("RowNo") = wPrtNo
                wRow("PrintKind") = LU52_Const.CSTR_TEMP_SHEET_NM_YOSIN_SAI
                wRow("PrintNm") = LU52_Const.MyPrinterYosin
                wRow("ViewCaption") = "与信管理表(債権債務管理)"
                wRow("ViewSaveName") = MDL_LU52_Main.TempFilePath & LU52_Const.CSTR_TEMP_SHEET_NM_YOSIN_SAI
                wRow("RepCtrl") = XlsxReport1
                wTable.Rows.Add(wRow)

            End If

        Catch ex As Exception
            Dim st As New StackTrace
            MDL_LU52_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Warning, st.GetFrame(0))

        End Try

        ' The table is returned even after an exception, holding whatever had been added before
        ' it.
        Return wTable

    End Function

    ''' <summary>
    ''' ヘッダー入力チェック(フォーマット)
    ''' </summary>
    Private Sub ChkHeaderInputFmt(ByRef PO_ErrMsg As String)

        Try
            ' The range is only compared when both ends are filled; a blank end means an open
            ' range.
            If Not txtSeqskCd_Fr.Text.Trim().Equals(String.Empty) _
            AndAlso Not txtSeqskCd_To.Text.Trim().Equals(String.Empty) Then
                ' With Option Strict Off this is a string comparison, character by character on
                ' the untrimmed text. "0200" against "0100" fails the check, while "100" against
                ' "99" passes because '1' sorts before '9'.
                If txtSeqskCd_Fr.Text > txtSeqskCd_To.Text Then
                    PO_ErrMsg = LU52_Const.ERROR_DEN_T
                    ' Each failing check sets focus and exits, so only the first error is
                    ' reported, in this order: code range, then 伝票日, then 手形日.
                    Me.txtSeqskCd_Fr.Focus() : Exit Sub
                End If
            End If

            ' Only blankness is tested here, not whether the text is a valid date.
            If Trim(Me.txtDenDay.Text) = "" Then
                PO_ErrMsg = LU52_Const.ERROR_DENDAY
                Me.txtDenDay.Focus() : Exit Sub
            End If

            If Trim(Me.txtTegDay.Text) = "" Then
                PO_ErrMsg = LU52_Const.ERROR_TEGDAY
                Me.txtTegDay.Focus() : Exit Sub
            End If

        Catch ex As Exception
            ' The exception is reported against the caller's frame. PO_ErrMsg is left as it was,
            ' so ChkHeaderInput sees no format error.
            Dim st As New StackTrace
            MDL_LU52_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, st.GetFrame(1))
            Exit Sub

        End Try

    End Sub

    ''' <summary>
    ''' ヘッダー入力チェック
    ''' </summary>
    ''' <returns>False:エラーリターン</returns>
    Private Function ChkHeaderInput() As Boolean
        Dim strErrMsg As String = ""

        Try
            'フォーマットチェック
            ChkHeaderInputFmt(strErrMsg)
            ' An empty PO_ErrMsg after ChkHeaderInputFmt means every format check passed.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, LU52_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

        Catch ex As Exception
            Dim st As New StackTrace
            MDL_LU52_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, st.GetFrame(1))

        End Try

        ' This line is also reached after a caught exception, so the caller goes on as if the
        ' check passed.
        Return True

    End Function

    ''' <summary>
    ''' 画面内の出力に関する入力チェック
    ''' </summary>
    ''' <returns>True=正常、False=異常</returns>
    Private Function ChkOutputInput() As Boolean

        Dim wMyIniData As Hashtable = LU52_Const.MyIniData

        Try

            'デザインファイル有無チェック
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & Me.m_ExcelTemplateNm, False) <> 0 Then
                ' The message shows the full path built from gstrXlsDirNm and m_ExcelTemplateNm,
                ' so the user can see where the template was expected.
                MessageBox.Show("デザインファイルがありません" & vbCrLf &
                                "(" & FK01.gstrXlsDirNm & "\" & Me.m_ExcelTemplateNm & ")",
                        LU52_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

        Catch ex As Exception
            Dim st As New StackTrace
            MDL_LU52_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, st.GetFrame(0))

        End Try

        ' This line is also reached after a caught exception, so only a template reported as
        ' missing returns False.
        Return True

    End Function

    ''' <summary>
    ''' 得意先コード(開始)ValidatedEvent
    ''' </summary>
    Private Sub txtTokskCd_Fr_Validated(sender As Object, e As EventArgs) Handles txtSeqskCd_Fr.Validated

        ' When the end code is blank or below the start code in trimmed text order, the end is
        ' overwritten with the start. For example, start "0500" and end "0300" give end "0500", a
        ' one-code range. Or evaluates both sides even when the first is already True.
        If txtSeqskCd_To.Text.Trim = "" Or
           txtSeqskCd_Fr.Text.Trim > txtSeqskCd_To.Text.Trim Then
            ' The untrimmed start text is copied, spaces included.
            txtSeqskCd_To.Text = txtSeqskCd_Fr.Text
            ' The end-name label is refreshed only on an exact hit (CINT_RET_EXIST); any other
            ' result clears it.
            If FK02.FK02_Search_Toksk(txtSeqskCd_To.Text, False, FK02.FK02Siyokbn.SiyoOn, "", 0, 0) = LU52_Const.CINT_RET_EXIST Then
                lblSeqskRm_To.Text = FK02.gusrFK02_Toksk.TOKSK_RM
            Else
                lblSeqskRm_To.Text = ""
            End If
        End If

    End Sub

    ''' <summary>
    ''' WLU52_YOSIN クリア
    ''' </summary>
    Private Function SQL_ClearWLU(ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New System.Text.StringBuilder

        ' GetYosinData ignores this return value and checks only PO_ErrMsg.
        SQL_ClearWLU = -255

        Try
            '===データクリア ===================================================
            strSQL.Length = 0
            With strSQL
                ' Only rows of this terminal (gstrTanmatu) and company (gstrKaiCd) are deleted, so
                ' other terminals' work data stays in place.
                .AppendLine("DELETE FROM WLU52_YOSIN WHERE TANID = '" & FK01.gstrTanmatu & "'")
                .AppendLine("AND KAISYA_CD = '" & FK01.gstrKaiCd & "'")

            End With

            ' A negative result from RunSql is treated as failure.
            If FK01.gcnnMain.RunSql(strSQL.ToString, 0) < 0 Then
                PO_ErrMsg = LU52_Const.ERROR_WLU_CLEAR : Exit Function
            End If


        Catch ex As Exception
            Dim st As New StackTrace
            PO_ErrMsg = LU52_Const.ERROR_WLU_CLEAR
            MDL_LU52_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, st.GetFrame(1))
            Exit Function

        End Try

    End Function


    ''' <summary>
    ''' 【ワークテーブル】更新（得意先情報）
    ''' </summary>
    Private Function SQL_GetToksk(ByRef PO_ErrMsg As String) As Integer


        Dim strSQL As New StringBuilder
        Dim strWork As New StringBuilder

        ' Like SQL_ClearWLU, this sets no success code, and its caller relies on PO_ErrMsg.
        SQL_GetToksk = -255


        Try

            '***得意先情報***
            With strSQL
                ' INSERT ... SELECT builds the rows in layers. The innermost query filters
                ' M32_TOKSK by the form's conditions and attaches each customer's offset supplier
                ' code. M42_SIRSK turns that code into SIHSK_CD. Two more joins back onto
                ' M32_TOKSK add the credit limits and TOKSK_KBN1. The outer layers add TANID and
                ' the timestamps.
                .AppendLine("INSERT INTO WLU52_YOSIN (")

                .AppendLine("TANID,")
                .AppendLine("KAISYA_CD,")
                .AppendLine("SEQSK_CD,")
                .AppendLine("TOKSK_KBN1,")
                .AppendLine("SOUSAI_CD,")
                .AppendLine("YSN_R_DAY,")
                .AppendLine("YSN_R_GAK,")
                .AppendLine("YSN_T_DAY,")
                .AppendLine("YSN_T_GAK, ")
                .AppendLine(" TRK_YMD, ")
                .AppendLine(" MNT_YMD ")

                .AppendLine(")")
                .AppendLine("SELECT ")
                .AppendLine("TOKR.TANID,")
                .AppendLine("TOKR.KAISYA_CD,")
                .AppendLine("TOKR.SEQSK_CD,")
                .AppendLine("TOKR.TOKSK_KBN1,")
                .AppendLine("TOKR.SOUSAI_CD,")
                .AppendLine("TOKR.YSN_R_DAY,")
                .AppendLine("TOKR.YSN_R_GAK,")
                .AppendLine("TOKR.YSN_T_DAY,")
                .AppendLine("TOKR.YSN_T_GAK,")
                ' Both TRK_YMD and MNT_YMD are set from server time, written as quoted literals.
                .AppendLine("'" & FK01.gcnnMain.GetSvrTime(False) & "', ")
                .AppendLine("'" & FK01.gcnnMain.GetSvrTime(False) & "' ")
                .AppendLine("FROM")
                .AppendLine("(")
                .AppendLine("SELECT ")
                .AppendLine("'" & FK01.gstrTanmatu & "' AS TANID,")
                .AppendLine("TOK.KAISYA_CD,")
                .AppendLine("TOK.SEQSK_CD,")
                .AppendLine("TOK_RM.TOKSK_KBN1,")
                .AppendLine("TOK.SOUSAI_CD,")
                .AppendLine("TOK.YSN_R_DAY,")
                .AppendLine("TOK.YSN_R_GAK,")
                .AppendLine("TOK.YSN_T_DAY,")
                .AppendLine("TOK.YSN_T_GAK ")

                .AppendLine("FROM")
                .AppendLine("(")
                .AppendLine("SELECT ")
                .AppendLine("A.KAISYA_CD, ")
                .AppendLine("A.SEQSK_CD AS SEQSK_CD, ")
                .AppendLine("A.SOUSAI_SIRSK_CD AS SOUSAI_CD, ")
                .AppendLine("YSN.YSN_R_DAY, ")
                .AppendLine("YSN.YSN_R_GAK, ")
                .AppendLine("YSN.YSN_T_DAY, ")
                .AppendLine("YSN.YSN_T_GAK")
                .AppendLine("FROM ")
                .AppendLine("(")
                .AppendLine("SELECT")
                .AppendLine("SOSAI_A.KAISYA_CD,")
                .AppendLine("SOSAI_A.SEQSK_CD,")
                .AppendLine("SOSAI_A.SOUSAI_SIRSK_CD_T,")
                ' Customers whose offset code has no match in M42_SIRSK get '' in place of NULL.
                .AppendLine("ISNULL(M42.SIHSK_CD,'') AS SOUSAI_SIRSK_CD")
                .AppendLine("FROM")
                .AppendLine("(SELECT ")
                .AppendLine("M32.KAISYA_CD, ")
                .AppendLine("M32.SEQSK_CD, ")
                ' Customers with no offset supplier get ''.
                .AppendLine("ISNULL(SOSAI.SOUSAI_SIRSK_CD,'') AS SOUSAI_SIRSK_CD_T ")
                .AppendLine("FROM ")
                .AppendLine("M32_TOKSK AS M32 ")
                .AppendLine("LEFT JOIN  ")
                .AppendLine("(SELECT ")
                .AppendLine("KAISYA_CD, ")
                .AppendLine("SEQSK_CD, ")
                .AppendLine("SOUSAI_SIRSK_CD ")
                .AppendLine("FROM ")
                .AppendLine("M32_TOKSK")
                .AppendLine("WHERE")
                .AppendLine("KAISYA_CD = '" & FK01.gstrKaiCd & "' AND")
                ' Only rows with an offset supplier code enter SOSAI, and the GROUP BY below
                ' removes duplicate code pairs.
                .AppendLine("SOUSAI_SIRSK_CD <> '' ")
                .AppendLine("GROUP BY SEQSK_CD,SOUSAI_SIRSK_CD,KAISYA_CD")
                .AppendLine(") AS SOSAI ON")
                .AppendLine("SOSAI.SEQSK_CD=M32.SEQSK_CD")
                .AppendLine("WHERE")
                ' Each optional filter ends in AND, and the required KAISYA_CD condition on the
                ' last line closes the chain. Without that final condition the WHERE would end in
                ' a dangling AND. The text values pass through Com06_ForSql before being joined
                ' in.
                If txtSeqskCd_Fr.Text <> "" Then
                    .AppendLine("M32.SEQSK_CD>= '" & Com06.Com06_ForSql(txtSeqskCd_Fr.Text, False) & "' AND")
                End If
                If txtSeqskCd_To.Text <> "" Then
                    .AppendLine("M32.SEQSK_CD<= '" & Com06.Com06_ForSql(txtSeqskCd_To.Text, False) & "' AND")
                End If
                If txtTokskKbn1.Text <> "" Then
                    .AppendLine("M32.TOKSK_KBN1='" & Com06.Com06_ForSql(txtTokskKbn1.Text, False) & "'  AND")
                End If
                If txtTokskKbn2.Text <> "" Then
                    .AppendLine("M32.TOKSK_KBN2='" & Com06.Com06_ForSql(txtTokskKbn2.Text, False) & "'  AND")
                End If
                If txtTokskKbn3.Text <> "" Then
                    .AppendLine("M32.TOKSK_KBN3='" & Com06.Com06_ForSql(txtTokskKbn3.Text, False) & "'  AND")
                End If
                If txtTokskKbn4.Text <> "" Then
                    .AppendLine("M32.TOKSK_KBN4='" & Com06.Com06_ForSql(txtTokskKbn4.Text, False) & "'  AND")
                End If
                If txtTokskKbn5.Text <> "" Then
                    .AppendLine("M32.TOKSK_KBN5='" & Com06.Com06_ForSql(txtTokskKbn5.Text, False) & "'  AND")
                End If
                ' The business filter uses the Tag of the selected item, not the visible text.
                If BusinessCombo.Text <> "" Then
                    .AppendLine("M32.JIGYOU_CD= '" & BusinessCombo.SelectedItem.Tag & "' AND")
                End If

                .AppendLine("M32.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                ' Grouping collapses repeat rows from the SOSAI join to one row per customer and
                ' offset code.
                .AppendLine("GROUP BY M32.SEQSK_CD,SOSAI.SOUSAI_SIRSK_CD,M32.KAISYA_CD")
                .AppendLine(") AS SOSAI_A")
                .AppendLine("LEFT JOIN M42_SIRSK AS M42 ON")
                .AppendLine("SOSAI_A.SOUSAI_SIRSK_CD_T=M42.SIRSK_CD")
                .AppendLine("AND")
                .AppendLine("SOSAI_A.KAISYA_CD = M42.KAISYA_CD")
                .AppendLine(") AS A")
                .AppendLine("LEFT JOIN(")
                ' Credit-limit columns are joined on TOKSK_CD equal to the customer's SEQSK_CD,
                ' within the same company.
                .AppendLine("SELECT TOKSK_CD,YSN_T_GAK,YSN_R_GAK,YSN_T_DAY,YSN_R_DAY ")
                .AppendLine("FROM M32_TOKSK")
                .AppendLine("WHERE KAISYA_CD='" & FK01.gstrKaiCd & "'")
                .AppendLine(") AS YSN ON")
                .AppendLine("A.SEQSK_CD=YSN.TOKSK_CD")
                .AppendLine(") AS TOK")
                .AppendLine("LEFT JOIN(")
                .AppendLine("SELECT TOKSK_CD,TOKSK_KBN1")
                .AppendLine("FROM M32_TOKSK ")
                .AppendLine("WHERE ")
                .AppendLine("KAISYA_CD='" & FK01.gstrKaiCd & "' )")
                .AppendLine("AS TOK_RM ON")
                .AppendLine("TOK.SEQSK_CD = TOK_RM.TOKSK_CD")
                .AppendLine(") AS TOKR")

            End With

            ' Any negative RunSql result becomes ERROR_WLU_UPDATE_TOKSK, which stops the chain in
            ' GetYosinData.
            If FK01.gcnnMain.RunSql(strSQL.ToString, 0) < 0 Then
                PO_ErrMsg = LU52_Const.ERROR_WLU_UPDATE_TOKSK : Exit Function
            End If

        Catch ex As Exception
            Dim st As New StackTrace
            PO_ErrMsg = LU52_Const.ERROR_WLU_UPDATE_TOKSK
            MDL_LU52_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, st.GetFrame(1))
            Exit Function

        End Try

    End Function

End Class
