' Partial form code for budget registration that prints the budget list and saves edited grid
' rows. For printing, SubF10Syori checks that the template file exists, logs the operation, picks
' a sheet layout for the selected budget kind and calls PrintData, which fills a VBReport workbook
' and opens a preview. For saving, bgWorkerKousin_DoWork runs KousinYsn, which turns grid rows
' into budget records and hands them to YsnWriteList for a single database transaction.
' bgWorkerKousin_RunWorkerCompleted then resets the screen or returns to the top screen. The
' progress form in MDL_M91_Main.m_frmSyori is shared between SubF10Syori and PrintData, and either
' one may close it.
Option Strict On
Option Explicit On

Partial Public Class BudgetRegistrationForm
    Inherits FRM_COM01_001

#Region "定数"
    ''' <summary>EXCELテンプレート名</summary>
    Private Const C_XLS_SHEET_NM_TOK As String = "得意先予算一覧表"
    ''' <summary>
    ''' Each sheet name has to match a sheet in the template workbook. SubF10Syori picks one of them
    ''' for printing, and PrintData passes the same name to the preview form as its title.
    ''' </summary>
    Private Const C_XLS_SHEET_NM_TAN As String = "担当者予算一覧表"
    Private Const C_XLS_SHEET_NM_HIN As String = "商品予算一覧表"

#End Region
#Region "変数"

#End Region

#Region "コントロール"
#End Region

#Region "ボタンイベント禁止設定"
    ''' --------------------------------------------------------------------------
    ''' <summary>
    '''     印刷ボタン押下処理 </summary>
    ''' <remarks>
    ''' <para>作成情報：2012/08/03</para>
    ''' <para>変更情報：</para>
    ''' </remarks>
    ''' --------------------------------------------------------------------------
    Protected Overrides Sub SubF10Syori()
        ' This stays empty unless an error occurs. The Finally block shows it, so every exit path,
        ' including Exit Sub, reports a message.
        Dim strErrMsg As String = ""

        ' Exit Sub inside this Try still runs the Finally block, which re-enables the form,
        ' restores the cursor and shows the missing-template message.
        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' A nonzero result from the existence check is treated as "file not found". The full
            ' path is repeated in the message after a CR/LF line break.
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                strErrMsg = "デザインファイルがありません" & Chr(&HD) & Chr(&HA) & "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Sub
            End If

            '---------------------------------------------------
            '操作ログのログファイルへの書き出し
            '---------------------------------------------------
            Dim ss As String
            ' The progress form is stored in a module-level field because PrintData updates it,
            ' reads its cancel flag and may close it itself.
            MDL_M91_Main.m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ出力中"})

            '進捗表示フォームの表示
            MDL_M91_Main.m_frmSyori.SetBarValue(1, 0, 0)

            ' The log text is built in a fixed order: target master, sales or gross-profit flag,
            ' closing date, then office name.
            ss = ""

            ' Select Case True takes the first radio button that is checked. If none of them is
            ' checked, nothing is added for that part.
            Select Case True
                Case Me.radYosanToksk.Checked
                    ss = ss & "対象マスタ: 得意先予算, "
                Case Me.radYosanTanto.Checked
                    ss = ss & "対象マスタ: 担当者予算, "
                Case Me.radYosanHin.Checked
                    ss = ss & "対象マスタ: 商品予算, "
            End Select

            Select Case True
                Case radUri.Checked
                    ss = ss & "売上, "
                Case radAra.Checked
                    ss = ss & "粗利, "
            End Select

            ss = ss & "決算年月日: " & Me.cboSetlYmd.Text

            ss = ss & ", 事業所名: " & Me.cboJigyo.Text

            FK01.FK01_WriteOpeLog("印刷", ss)

            ' PrintData reads this after its row loop to decide whether to advance the page and
            ' delete the template row.
            m_outPageCount = 1
            ' The start row is the first sheet row that receives data. The page row and template
            ' row are the same number, so each data row is copied from the row at the page length.
            ' For example, the person-in-charge sheet uses 57, and the others use 61.
            If radYosanToksk.Checked = True Then
                m_Design_SheetNm = C_XLS_SHEET_NM_TOK
                m_Design_StartRow = 7
                m_Design_PageRow = 61
                m_Design_Template = 61
            ElseIf radYosanTanto.Checked = True Then
                m_Design_SheetNm = C_XLS_SHEET_NM_TAN
                m_Design_StartRow = 7
                m_Design_PageRow = 57
                m_Design_Template = 57
            Else
                ' This branch also covers the case where neither of the first two radio buttons is
                ' checked.
                m_Design_SheetNm = C_XLS_SHEET_NM_HIN
                m_Design_StartRow = 7
                m_Design_PageRow = 61
                m_Design_Template = 61
            End If

            '印刷処理
            PrintData()

        Catch ex As Exception
            ' Frame 0 of a stack trace created inside the Catch is the current method, so the
            ' message names the class and method that caught the exception.
            Dim stkTrace As New System.Diagnostics.StackTrace()
            Dim stkFrm As System.Diagnostics.StackFrame = stkTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stkFrm.GetMethod().ReflectedType.ToString & vbCrLf & stkFrm.GetMethod().Name
        Finally
            ' After a normal print, PrintData has already closed the form and set it to Nothing.
            ' This block closes it only after an error or a cancel. Any failure while closing is
            ' ignored so that the form is still re-enabled.
            Try
                If MDL_M91_Main.m_frmSyori IsNot Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    MDL_M91_Main.m_frmSyori.Close()
                    MDL_M91_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "予算登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub



    ''' --------------------------------------------------------------------------
    ''' <summary>
    '''     登録ボタン押下処理 </summary>
    ''' <remarks>
    ''' <para>作成情報：2012/08/03</para>
    ''' <para>変更情報：</para>
    ''' </remarks>
    ''' --------------------------------------------------------------------------
    Protected Overrides Sub SubF11Syori()
    End Sub
#End Region

#Region "エラーチェック(単項目)"
    ''' <summary>
    ''' Returns 0 when the code range is acceptable and -255 otherwise. Exit Try skips the line that
    ''' sets 0, so a bad range keeps -255.
    ''' </summary>
    Private Function FncErrCheck_Key() As Integer
        Dim intSts As Integer = -255
        Dim strErrMsg As String = ""
        ' The check runs only when both range boxes hold non-blank text. A single bound, or no
        ' bounds, always passes.
        Try
            '得意先マスタの範囲指定の不正チェック
            '指定あり
            If Trim(txtTaisyoCdFr.Text) <> "" And _
               Trim(txtTaisyoCdTo.Text) <> "" Then

                '範囲指定が不正な場合
                If txtTaisyoCdFr.Text > txtTaisyoCdTo.Text Then
                    ' The comparison uses string order on the untrimmed text. For example, "C001"
                    ' against "B999" is rejected, and focus moves to the start box.
                    Me.ActiveControl = txtTaisyoCdFr
                    strErrMsg = Me.lblTaisyoNm.Text & "の範囲指定が不正です"
                    Exit Try
                End If
            End If

            intSts = 0

        Catch ex As Exception
            ' Any exception also leaves the result at -255. The message is shown in the Finally
            ' block.
            Dim stkTrace As New System.Diagnostics.StackTrace()
            Dim stkFrm As System.Diagnostics.StackFrame = stkTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stkFrm.GetMethod().ReflectedType.ToString & vbCrLf & stkFrm.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "予算登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intSts

    End Function
#End Region

#Region "エラーチェック(全体)"
    ''' <summary>
    ''' Returns 0 unless an exception occurs. The row and column variables start at -1 and act as
    ''' the "no cell to show" marker for the Finally block.
    ''' </summary>
    Private Function FncErrCheck() As Integer
        Dim strErrMsg As String = ""
        Dim intRow As Integer = -1
        Dim intCol As Integer = -1

        Dim intSts As Integer = -255

        Try
            intSts = 0

        Catch ex As Exception
            Dim stkTrace As New System.Diagnostics.StackTrace()
            Dim stkFrm As System.Diagnostics.StackFrame = stkTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stkFrm.GetMethod().ReflectedType.ToString & vbCrLf & stkFrm.GetMethod().Name
        Finally
            '対象セルの表示
            If Not intRow = -1 And Not intCol = -1 Then
                Me.Enabled = True
                Me.ActiveControl = Me.spdMaster
                ShowEditor(intRow, intCol)
                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, "予算登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strErrMsg = ""
                End If
            End If
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "予算登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return intSts

    End Function
#End Region

#Region "更新処理"
    ''' --------------------------------------------------------------------------
    ''' <summary>
    '''     更新処理 </summary>
    ''' <returns>   0=正常
    '''             0以外=エラー  </returns>
    ''' <remarks>
    ''' <para>作成情報：2012/08/03</para>
    ''' <para>変更情報：</para>
    ''' </remarks>
    ''' --------------------------------------------------------------------------
    Private Function KousinYsn() As Integer
        ' Returns 0 only when every selected row has been written and committed. Otherwise it
        ' returns -255 after showing the error text.
        Dim strErrMsg As String = ""
        Dim intRow As Integer
        Dim lst処理データ As New List(Of BudgetMaster.BudgetRecord)
        Dim typDate As New BudgetMaster.BudgetRecord
        Dim intSts As Integer = -255


        ' Unlike the print log, this prefix has no office name. The code of each saved row is
        ' appended to it per record.
        Dim ss As String = ""

        Select Case True
            Case Me.radYosanToksk.Checked
                ss = ss & "対象マスタ: 得意先予算, "
            Case Me.radYosanTanto.Checked
                ss = ss & "対象マスタ: 担当者予算, "
            Case Me.radYosanHin.Checked
                ss = ss & "対象マスタ: 商品予算, "
        End Select

        Select Case True
            Case radUri.Checked
                ss = ss & "売上, "
            Case radAra.Checked
                ss = ss & "粗利, "
        End Select

        ss = ss & "決算年月日: " & Me.cboSetlYmd.Text

        Try
            With spdMaster.ActiveSheet
                ' Only rows whose column 0 value is 1 become records. Column 1 holds the code,
                ' column 5 the sales/gross-profit flag, column 6 the yearly budget, and columns 7
                ' to 18 the twelve monthly amounts.
                For intRow = 0 To .RowCount - 1

                    ' The record is re-initialized at the start of every row, so fields set for
                    ' one row do not leak into the next.
                    typDate.Initialize()

                    '使用しない得意先を排除する
                    '使用する（分類なし得意先の対応）
                    If CInt(.Cells(intRow, 0).Value) = 1 Then
                        ' Slashes are removed from the selected closing date text, so only the
                        ' digits are stored.
                        typDate.SETL_YMD = Replace(cboSetlYmd.SelectedItem.Text, "/", "")
                        typDate.Code = .Cells(intRow, 1).Text
                        '商品予算の場合
                        If Me.radYosanHin.Checked Then
                            ' The office code is taken from the Tag of the selected combo item,
                            ' and only for product budgets.
                            typDate.BusinessCode = CStr(cboJigyo_Yosan.SelectedItem.Tag)
                        End If

                        '売上粗利区分
                        typDate.URI_ARA_FL = CType(.Cells(intRow, 5).Value, BudgetMaster.enmUriAraFl)
                        '年間予算
                        typDate.YearBudget = CType(.Cells(intRow, 6).Value, Decimal)

                        For i As Integer = 0 To 11
                            ' A month is read from the grid only when the fiscal-year row has a
                            ' closing date for it. Months without one are stored as zero, whatever
                            ' the grid cell holds.
                            If CStr(m_drHanbNdo("MON_SIMYMD_" & CStr(i + 1))) <> "" Then
                                '月予算
                                typDate.MonthlyBudgets(i) = CType(.Cells(intRow, 7 + i).Value, Decimal)
                            Else
                                typDate.MonthlyBudgets(i) = Decimal.Zero
                            End If
                        Next

                        typDate.CNTER = -1

                        '操作ログ書込み
                        FK01.FK01_WriteOpeLog("登録", ss & ", 得意先コード: " & .Cells(intRow, 1).Text)

                        ' No rows are written until the loop has finished. YsnWriteList then
                        ' writes the whole list in one transaction.
                        lst処理データ.Add(typDate)

                    End If
                Next intRow
            End With

            ' YsnWriteList returns -255 on failure. The negative check therefore leaves the result
            ' at -255, and its error text is shown in the Finally block.
            If YsnWriteList(lst処理データ, strErrMsg) < 0 Then
                Exit Try
            End If

            intSts = 0

        Catch ex As Exception
            Dim stkTrace As New System.Diagnostics.StackTrace()
            Dim stkFrm As System.Diagnostics.StackFrame = stkTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stkFrm.GetMethod().ReflectedType.ToString & vbCrLf & stkFrm.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "予算登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intSts
    End Function

    ''' --------------------------------------------------------------------------
    ''' <summary>
    '''     対象予算データを書き込み </summary>
    ''' <param name="PI_WriteData">(INPUT)  書込データ</param>
    ''' <param name="PO_ErrMsg">(OUTPUT)   エラー文字列</param>
    ''' <returns>   0=正常
    '''             0以外=エラー  </returns>
    ''' <remarks>
    ''' <para>作成情報：2012/08/03</para>
    ''' <para>変更情報：</para>
    ''' </remarks>
    ''' --------------------------------------------------------------------------
    Private Function YsnWriteList(ByRef PI_WriteData As List(Of BudgetMaster.BudgetRecord) _
                                  , ByRef PO_ErrMsg As String) As Integer

        ' intSts holds each per-record update result. intSts_Write is the function result and
        ' stays -255 until the commit has succeeded.
        Dim intCnt As Integer
        Dim intSts As Integer
        Dim blnTrans As Boolean
        Dim emYsnType As BudgetMaster.enmYsnType

        Dim intSts_Write As Integer = -255


        Try
            ' The output message is cleared first, so callers can tell a failure by non-empty
            ' text.
            PO_ErrMsg = ""

            ' A missing or empty list returns 0 without starting a transaction.
            If PI_WriteData Is Nothing Then
                intSts_Write = 0
                Exit Try
            End If

            If PI_WriteData.Count = 0 Then
                intSts_Write = 0     '新規時の初期化のためのデフォルトリターン
                Exit Try
            End If

            ' A nonzero result from BeginTrans means the transaction did not start. blnTrans stays
            ' False, so no rollback is attempted.
            If CInt(MDL_M91_Main.m_clsYsn._database.BeginTrans()) <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If

            ' From here on, blnTrans marks an open transaction. The Finally block rolls it back
            ' whenever the function is not returning 0.
            blnTrans = True

            '予算タイプの設定
            '得意先予算
            If Me.radYosanToksk.Checked Then
                emYsnType = BudgetMaster.enmYsnType.toksk

                '担当者予算
            ElseIf Me.radYosanTanto.Checked Then
                emYsnType = BudgetMaster.enmYsnType.tanto

            Else
                '商品予算
                emYsnType = BudgetMaster.enmYsnType.Product
            End If

            ' The first record that FncUpdate rejects stops the loop before Commit. The Finally
            ' block then rolls back every record already written in this batch, and FncUpdate's
            ' message is returned.
            For intCnt = 0 To PI_WriteData.Count - 1
                Dim typDate As BudgetMaster.BudgetRecord
                typDate = PI_WriteData(intCnt)
                intSts = MDL_M91_Main.m_clsYsn.FncUpdate(emYsnType, typDate, False, PO_ErrMsg)


                If intSts <> 0 Then
                    Exit Try
                End If
            Next

            ' If Commit throws, blnTrans is still True and the result is still -255, so the
            ' Finally block attempts a rollback.
            MDL_M91_Main.m_clsYsn._database.Commit()

            blnTrans = False

            intSts_Write = 0

        Catch ex As Exception
            Dim stkTrace As New System.Diagnostics.StackTrace()
            Dim stkFrm As System.Diagnostics.StackFrame = stkTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stkFrm.GetMethod().ReflectedType.ToString & vbCrLf & stkFrm.GetMethod().Name
        Finally

            If intSts_Write <> 0 And blnTrans = True Then
                MDL_M91_Main.m_clsYsn._database.RollBack()
                blnTrans = False
            End If
        End Try

        Return intSts_Write
    End Function


    ''' --------------------------------------------------------------------------
    ''' <summary>
    '''     更新処理 非同期処理 </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' <para>作成情報：2018/11/09</para>
    ''' <para>変更情報：</para>
    ''' </remarks>
    ''' --------------------------------------------------------------------------
    Private Sub bgWorkerKousin_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork

        ' e.Result is set to -255 before any work is done. An exception therefore reaches
        ' RunWorkerCompleted as -255, the same value KousinYsn returns on failure.
        Dim strErrMsg As String = ""

        Try
            e.Result = -255                   '初期化（0=正常、-255=エラー）

            Dim intSts As Integer = -255

            '標準予算
            intSts = KousinYsn()

            ' KousinYsn returns only 0 or -255, and this value is copied through unchanged.
            e.Result = intSts

        Catch ex As Exception
            Dim stkTrace As New System.Diagnostics.StackTrace()
            Dim stkFrm As System.Diagnostics.StackFrame = stkTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stkFrm.GetMethod().ReflectedType.ToString & vbCrLf & stkFrm.GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "予算登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The worker's progress reports are not used for anything on the form.
    ''' </summary>
    Private Sub bgWorkerKousin_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged
    End Sub
    ''' --------------------------------------------------------------------------
    ''' <summary>
    '''     登録ボタン押下処理 後処理 </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' <para>作成情報：2018/11/09</para>
    ''' <para>変更情報：</para>
    ''' </remarks>
    ''' --------------------------------------------------------------------------
    Private Sub bgWorkerKousin_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted
        ' The top-screen call receives this string while it is still empty.
        Dim strErrMsg As String = ""

        Try
            ' -255 sends the user back to the top screen. Any other value clears the grid and
            ' returns the form to its initial mode.
            If CInt(e.Result) = -255 Then
                'TOPへ
                FK01.FK01_FncToTopGamenEx(Me.Handle, strErrMsg)
            Else
                '一覧初期化
                spdMaster.ActiveSheet.RowCount = 0
                '商品名称初期化
                lblCurrentName.Text = ""
                ' Selecting column 4 and showing it top-left scrolls the grid back to its origin.
                ' The active cell is then moved to the code column, whose editor is opened.
                spdMaster.ActiveSheet.SetActiveCell(0, 4)

                spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)

                spdMaster.ActiveSheet.SetActiveCell(0, 1)
                spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
                ShowEditor(0, 1)
                lblSetumei.Text = ""
                SubChangeMode(BudgetRegistrationForm.MyMode.Init)

            End If

        Catch ex As Exception
            Dim stkTrace As New System.Diagnostics.StackTrace()
            Dim stkFrm As System.Diagnostics.StackFrame = stkTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stkFrm.GetMethod().ReflectedType.ToString & vbCrLf & stkFrm.GetMethod().Name

        Finally

            ' These lines run whatever the outcome, so the form, the cursor and the progress
            ' animation are always restored.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "予算登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

#End Region

#Region "対象選択処理"



    ''' <summary>
    ''' When the end box is empty on leaving the start box, the start code is copied into it. For
    ''' example, entering "A100" alone makes the range A100 to A100, and CdCheck then runs on the
    ''' end box.
    ''' </summary>
    Private Sub txtHinCdFrom_Validated(ByVal sender As Object,
                                       ByVal e As System.EventArgs) Handles txtTaisyoCdFr.Validated

        '品名（開始品番を入力し、終了品番が入力されていない場合）
        If txtTaisyoCdTo.Text = "" Then
            txtTaisyoCdTo.Text = txtTaisyoCdFr.Text
            txtTaisyoCdTo.CdCheck()
        End If

    End Sub

    ''' <summary>
    ''' CheckedChanged fires both for the radio button being unchecked and for the one being
    ''' checked. The list panel is hidden in both cases, and the target setup runs only for the
    ''' button that is now checked.
    ''' </summary>
    Private Sub radYosanToksk_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radYosanToksk.CheckedChanged
        pnlItiran.Visible = False
        If radYosanToksk.Checked Then
            lblTaisyoNm.Text = "得意先"
            txtTaisyoCdFr.Text = ""
            lblTaisyoRmFr.Text = ""
            ' Both code boxes are switched to the customer master, and their text and name labels
            ' are cleared, so a code from the previous target is not reused.
            txtTaisyoCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
            txtTaisyoCdTo.Text = ""
            lblTaisyoRmTo.Text = ""
            txtTaisyoCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
            chkSiyoOn.Text = "使用しない得意先除外"

            ' Column 1 shows the code. Column 3 (product name) is hidden, column 4 (billing) is
            ' shown, and the first three columns stay frozen while scrolling.
            With spdMaster.ActiveSheet
                .Columns.Item(1).Label = "得意先"
                '商品名を表示
                .Columns.Item(3).Visible = False
                '請求先を表示
                .Columns.Item(4).Visible = True
                '品番までフリーズする
                .FrozenColumnCount = 3
            End With
            '事業所が無い場合 start
            Me.lblTitle_Jigyo_Yosan.Visible = False
            Me.cboJigyo_Yosan.Visible = False
            '事業所が無い場合 end

        End If
    End Sub

    ''' <summary>
    ''' The office combo and its title are hidden outside the If, so these lines also run when this
    ''' button is being unchecked.
    ''' </summary>
    Private Sub radYosanTanto_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radYosanTanto.CheckedChanged
        pnlItiran.Visible = False
        If radYosanTanto.Checked Then
            lblTaisyoNm.Text = "担当者"
            txtTaisyoCdFr.Text = ""
            lblTaisyoRmFr.Text = ""
            txtTaisyoCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
            txtTaisyoCdTo.Text = ""
            lblTaisyoRmTo.Text = ""
            txtTaisyoCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
            chkSiyoOn.Text = "使用しない担当者除外"

            ' Both column 3 and column 4 are hidden for person-in-charge budgets, and three
            ' columns stay frozen.
            With spdMaster.ActiveSheet
                .Columns.Item(1).Label = "担当者"
                '商品名を表示
                .Columns.Item(3).Visible = False
                '請求先を表示
                .Columns.Item(4).Visible = False
                '品番までフリーズする
                .FrozenColumnCount = 3
            End With
        End If
        '事業所が無い場合 start
        Me.lblTitle_Jigyo_Yosan.Visible = False
        Me.cboJigyo_Yosan.Visible = False
        '事業所が無い場合 end
    End Sub

    ''' <summary>
    ''' Only this target shows the office combo, whose selected Tag becomes the record's office code
    ''' in KousinYsn and whose text is printed in PrintData.
    ''' </summary>
    Private Sub radYosanHin_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radYosanHin.CheckedChanged
        pnlItiran.Visible = False
        If radYosanHin.Checked Then
            lblTaisyoNm.Text = "商品"
            txtTaisyoCdFr.Text = ""
            lblTaisyoRmFr.Text = ""
            txtTaisyoCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
            txtTaisyoCdTo.Text = ""
            lblTaisyoRmTo.Text = ""
            txtTaisyoCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
            chkSiyoOn.Text = "使用しない商品除外"

            ' Column 3 (product name) is shown, and four frozen columns keep it fixed next to the
            ' code.
            With spdMaster.ActiveSheet
                .Columns.Item(1).Label = "商品"
                '商品名を表示
                .Columns.Item(3).Visible = True
                '請求先を表示
                .Columns.Item(4).Visible = False
                '品番までフリーズする
                .FrozenColumnCount = 4
            End With
        End If
        '事業所が ある場合 start
        Me.lblTitle_Jigyo_Yosan.Visible = True
        Me.cboJigyo_Yosan.Visible = True
        '事業所が ある場合 end
    End Sub

#End Region

#Region "OUTPUT処理"
    ''' <summary>
    ''' Returns 0 after the preview has been shown, and -255 after an error or a cancel. The caller
    ''' must have set m_frmSyori and the m_Design_* layout fields before calling it.
    ''' </summary>
    Private Function PrintData() As Integer

        Dim PrintRCount As Integer
        Dim strErrMsg As String = ""
        Dim intSts_Print As Integer = -255
        Dim intRow As Integer


        Try
            ' The previous report object is disposed and replaced, so every print starts from a
            ' fresh report.
            XlsxReport1.Dispose()
            XlsxReport1 = New AdvanceSoftware.VBReport.CellReport

            With XlsxReport1

                '出力開始データ件数は工場分類＋製番マスタ件数
                MDL_M91_Main.m_frmSyori.SetBarValue(m_ysnData.Count, 0, 0)

                .FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm
                ' The document name given here must match the name passed to GetDocument when the
                ' preview is opened.
                .Report.Start(AdvanceSoftware.VBReport.ReportMode.Preview, "予算登録")
                .Report.File()

                '印刷するシート名を一番最初にStartしておく
                .Page.Start(m_Design_SheetNm, "1")
                .Page.Repeat(1, m_Design_PageRow)

                '作成日付
                If Me.radUri.Checked Then
                    ' The header marks whether the list shows sales or gross-profit budgets, based
                    ' on the radio button.
                    .Cell("**売上/粗利", 0, 0).Value = "(売上)"
                Else
                    .Cell("**売上/粗利", 0, 0).Value = "(粗利)"
                End If

                .Cell("**会社コード", 0, 0).Value = FK01.gstrKaiCd
                .Cell("**会社略名", 0, 0).Value = FK01.gstrKaiRyk
                .Cell("**決算年月日", 0, 0).Value = Me.cboSetlYmd.SelectedItem.Text

                '事業所が ある場合 start
                If radYosanHin.Checked Then
                    .Cell("**事業所", 0, 0).Value = Me.cboJigyo_Yosan.SelectedItem.Text
                End If

                '事業所が ある場合 end

                .Cell("**規格・型番名称", 0, 0).Value = FK01.gstrKIKAKU_TITLE
                ' The creation date is today's date, formatted with slashes and followed by "作成".
                .Cell("**作成日", 0, 0).Value = Format(Now, "yyyy/MM/dd") & "作成"

                '月度
                For i As Integer = 1 To 12
                    ' A month header is printed only when the fiscal-year row has a closing date
                    ' for that month. Otherwise the header cell is blanked.
                    If Trim(CStr(m_drHanbNdo("MON_SIMYMD_" & CStr(i)))) <> "" Then
                        Dim strTmpTUKDO As String
                        ' Characters 5 and 6 of the closing date are taken as the month, and CInt
                        ' drops the leading zero. For example, "07" prints "7月度". A non-numeric
                        ' value throws, and the error is reported through the Catch block.
                        strTmpTUKDO = CStr(Mid(CStr(m_drHanbNdo("MON_SIMYMD_" & CStr(i))), 5, 2))
                        .Cell("**" & CStr(i + 0) & "月目", 0, 0).Value = CStr(CInt(strTmpTUKDO)) & "月度"
                    Else
                        .Cell("**" & CStr(i + 0) & "月目", 0, 0).Value = ""
                    End If

                Next i

                ' Output starts at the first data row, and this counter advances by one per
                ' record.
                m_xlsOutRowCount = m_Design_StartRow

                For intRow = 0 To m_ysnData.Count - 1

                    '指定印字行に１行挿入する
                    KaiPage(1, False)
                    ' Named cells sit on the template row, so the output row is reached as a row
                    ' offset from it. With start row 7 and template row 61, the first record uses
                    ' offset -54.
                    PrintRCount = m_xlsOutRowCount - m_Design_Template

                    ' The template row is copied to the output row before any values are written,
                    ' so each row gets the template's layout.
                    .RowCopy(m_Design_Template, m_xlsOutRowCount)

                    .Cell("**年間予算", 0, PrintRCount).Attr.Format = "#,##0"

                    For i As Integer = 1 To 12
                        .Cell("**" & CStr(i + 0) & "月目予算", 0, PrintRCount).Attr.Format = "#,##0"
                    Next i

                    'CDを比較してブレイク状態を確認してる

                    If Me.radYosanToksk.Checked Then

                        ' Within a run of records that share a trimmed code, the code and names
                        ' are printed only on the first record. m_ysnData must therefore keep such
                        ' records next to each other.
                        If intRow = 0 Then
                            'コード
                            .Cell("**得意先コード", 0, PrintRCount).Value = m_ysnData(intRow).Code
                            .Cell("**得意先略名", 0, PrintRCount).Value = m_ysnData(intRow).Remark
                            ' The billing name is printed only when the billing code differs from
                            ' the customer's own code.
                            If Trim(m_ysnData(intRow).ParentCode) <> Trim(m_ysnData(intRow).Code) Then
                                '請求先略名
                                .Cell("**請求先略名", 0, PrintRCount).Value = m_ysnData(intRow).ParentRemark
                            End If
                        Else

                            '金額/原価
                            If Trim(m_ysnData(intRow).Code) <> Trim(m_ysnData(intRow - 1).Code) Then
                                'コード
                                .Cell("**得意先コード", 0, PrintRCount).Value = m_ysnData(intRow).Code
                                .Cell("**得意先略名", 0, PrintRCount).Value = m_ysnData(intRow).Remark
                                If Trim(m_ysnData(intRow).ParentCode) <> Trim(m_ysnData(intRow).Code) Then
                                    '請求先
                                    .Cell("**請求先略名", 0, PrintRCount).Value = m_ysnData(intRow).ParentRemark
                                End If
                            End If
                        End If

                    ElseIf Me.radYosanTanto.Checked Then

                        If intRow = 0 Then
                            'コード
                            .Cell("**担当者コード", 0, PrintRCount).Value = m_ysnData(intRow).Code
                            .Cell("**担当者略名", 0, PrintRCount).Value = m_ysnData(intRow).Remark
                        Else

                            'コード
                            If Trim(m_ysnData(intRow).Code) <> Trim(m_ysnData(intRow - 1).Code) Then
                                .Cell("**担当者コード", 0, PrintRCount).Value = m_ysnData(intRow).Code
                                .Cell("**担当者略名", 0, PrintRCount).Value = m_ysnData(intRow).Remark

                            End If
                        End If

                    Else

                        If intRow = 0 Then
                            'コード
                            .Cell("**商品コード", 0, PrintRCount).Value = m_ysnData(intRow).Code
                            .Cell("**商品略名", 0, PrintRCount).Value = m_ysnData(intRow).Remark
                            .Cell("**規格・型番", 0, PrintRCount).Value = m_ysnData(intRow).Specification
                        Else

                            'コード
                            If Trim(m_ysnData(intRow).Code) <> Trim(m_ysnData(intRow - 1).Code) Then
                                .Cell("**商品コード", 0, PrintRCount).Value = m_ysnData(intRow).Code
                                .Cell("**商品略名", 0, PrintRCount).Value = m_ysnData(intRow).Remark
                                .Cell("**規格・型番", 0, PrintRCount).Value = m_ysnData(intRow).Specification
                            End If
                        End If
                    End If

                    ' The yearly and monthly amounts are printed on every row, including rows
                    ' whose code was suppressed as a repeat.
                    .Cell("**年間予算", 0, PrintRCount).Value = m_ysnData(intRow).YearBudget
                    '月予算

                    For i As Integer = 1 To 12
                        .Cell("**" & CStr(i + 0) & "月目予算", 0, PrintRCount).Value = m_ysnData(intRow).MonthlyBudgets(i - 1)
                    Next i

                    '出力済み件数を+1する
                    m_xlsOutRowCount += 1
                    MDL_M91_Main.m_frmSyori.CountUp(0)
                    ' DoEvents lets the progress form handle clicks, so its cancel flag can change
                    ' between rows.
                    Application.DoEvents()

                    ' A cancel skips the rest of the output and the preview. The Finally block
                    ' still ends the page and report, and the cancel message is shown.
                    If MDL_M91_Main.m_frmSyori.CancelClicked = True Then
                        strErrMsg = "処理を中止しました。"
                        Exit Try
                    End If

                Next

                ' Because the template row and page row are the same number, this deletes the
                ' template row from a single-page output.
                If m_outPageCount = 1 Then
                    .Page.Next(True)
                    .RowDelete(m_Design_PageRow)
                End If

                .Page.End()
                .Report.End()

                ' The progress form is closed and cleared before the preview dialog opens.
                ' SubF10Syori's Finally block then finds Nothing and skips it.
                FK01.FK01_FncToTopGamen(Me.Handle, strErrMsg)
                MDL_M91_Main.m_frmSyori.Close()
                MDL_M91_Main.m_frmSyori = Nothing

                Dim strPageNm As String
                ' The preview title uses the same sheet names as the layout choice, except that
                ' the fallback here is the person-in-charge sheet.
                If Me.radYosanToksk.Checked Then
                    strPageNm = C_XLS_SHEET_NM_TOK
                ElseIf Me.radYosanHin.Checked Then
                    strPageNm = C_XLS_SHEET_NM_HIN
                Else
                    strPageNm = C_XLS_SHEET_NM_TAN
                End If

                ' The preview is modal, so this method does not return until the user closes it,
                ' and the preview form is then disposed.
                Dim frmP As New FRM_COM01_Preview(strPageNm, FK01.gstrMyTmpDirNm & "\予算登録", "")
                frmP.SetDocument(XlsxReport1.GetDocument("予算登録"))
                frmP.ShowDialog(Me)
                frmP.Dispose()

            End With
            intSts_Print = 0

        Catch ex As Exception
            Dim stkTrace As New System.Diagnostics.StackTrace()
            Dim stkFrm As System.Diagnostics.StackFrame = stkTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stkFrm.GetMethod().ReflectedType.ToString & vbCrLf & stkFrm.GetMethod().Name
        Finally
            Try
                ' Page and report are ended here on every path. Errors from ending twice, or from
                ' a report that was never started, are ignored.
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "予算登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
        Return intSts_Print

    End Function

#End Region

End Class
