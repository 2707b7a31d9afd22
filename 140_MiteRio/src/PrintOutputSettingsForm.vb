' Prints a list of shipping-destination master records and exports them to Excel or text. The
' records are filtered by a code range and an in-use flag. Printing fills marked cells of an Excel
' design template through XlsxReport1 and then hands the document to a preview form or sends it
' straight to the printer. Export lets the user pick columns in MasterOutputForm and writes them
' through EPPlus or a StreamWriter. The three output routines share the same order of steps:
' create the progress dialog in m_frmSyori, call SetJoken, fetch the data, write the output, and
' close the dialog in Finally. The print layout (sheet name, start row, rows per record, page row
' limit) comes from the INI file at load time and can be saved back from the design tab.
Imports System.IO

''' <summary>
''' データ保守・直送先マスタ　印刷設定画面
''' </summary>
''' <remarks></remarks>
Public Class PrintOutputSettingsForm
    ''' <summary>
    ''' Default layout values. Load falls back to them when the INI entry is missing or not numeric,
    ''' and btnSyukkaVal copies them back into the design boxes.
    ''' </summary>
    Private Const C_XLS_ROW_START As Integer = 5
    Private Const C_XLS_ROW_ITEM As Integer = 3
    Private Const C_XLS_ROW_PAGE As Integer = 67
    Private Const C_XLS_SHEET_NM As String = "直送先リスト"

    ''' <summary>
    ''' Appended directly to FK01.gstrXlsDirNm. The leading backslash supplies the path separator.
    ''' Both export kinds require this file to exist before they run.
    ''' </summary>
    Private Const C_LST_FMT_FILENM As String = "\FkHb_ListFmtMst.xlsm"
    Private Const C_WK_TXTFILE_NM As String = "\wk_直送先.txt"
    Private Const C_WK_EXP_TXTFILE_NM As String = "\wk_直送先Exp.txt"
    Private Const C_LST_EXP_MACRO_NM As String = "gSubMst_MakeExoprt"
    ''' <summary>
    ''' Only tested against Nothing in Load. No member of the type is ever used.
    ''' </summary>
    Dim m_ExcelType As Type = Nothing
    ''' <summary>
    ''' Layout values currently in force for ReportPrint. Load sets them and btnDesignHozon replaces
    ''' them, so a saved change applies to the next print without reopening the form.
    ''' </summary>
    Dim m_DesignSheetNm As String
    Dim m_DesignStartRow As Integer
    Dim m_DesignItemRow As Integer
    Dim m_DesignPageRow As Integer

    ''' <summary>
    ''' Progress dialog shared by ReportPrint, MakeTxt and MakeExcel_Direct. Each creates it before
    ''' fetching data and closes it and sets it to Nothing in its own Finally, so only one run at a
    ''' time may use it.
    ''' </summary>
    Private m_frmSyori As FRM_COM09_001 = Nothing

    ''' <summary>
    ''' Design template file name, built in Load from the program ID and name. ReportPrint and
    ''' btnDesignXls look for it under FK01.gstrXlsDirNm.
    ''' </summary>
    Public m_ExcelTemplateNm As String

    ''' <summary>
    '''   フォームロード
    ''' </summary>
    ''' <param name="sender">呼び出し元オブジェクト</param>
    ''' <param name="e">イベント発生時情報</param>
    ''' <remarks>初期処理
    ''' </remarks>
    Private Sub FRM_M34_002_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Collects any exception text so the Finally block can show a single message box after a
        ' failed load.
        Dim strErrInfo As String
        Dim strErrMsg As String

        strErrInfo = ""
        strErrMsg = ""

        Try
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)
            ' The template name depends on FK01.gstrPgID and FK01.gstrPgNm, so those must be set
            ' before this form loads.
            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            ' The lookup only detects whether the Excel class is there. When it is not, the
            ' design tab is removed and the Excel button disabled. RemoveAt(1) relies on TabPage2
            ' being the second tab.
            m_ExcelType = Type.GetType("Excel.Application, Excel")

            If (m_ExcelType Is Nothing) Then
                TabControl1.TabPages.RemoveAt(1)
                btnExcel.Enabled = False
            End If

            ' Both ends of the code range start empty. CdCheck runs on each box after it is
            ' cleared.
            txtCd1.Text = ""
            txtCd1.CdCheck()
            txtCd2.Text = ""
            txtCd2.CdCheck()


            ' Checked by default, so SetJoken asks for in-use records only unless the user clears
            ' the box.
            chkSiyoKbn.Checked = True

            ' strErrMsg doubles as the output buffer. When Com05_IniGet returns 0, the text it
            ' placed there becomes the sheet name. Any other return uses the constant default.
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SheetName", strErrMsg) = 0 Then
                m_DesignSheetNm = strErrMsg
            Else
                m_DesignSheetNm = C_XLS_SHEET_NM
            End If
            txtDesignSheetNm.Text = m_DesignSheetNm

            ' The INI value must be read successfully and also be numeric. For example, a stored
            ' "abc" fails IsNumeric and the start row falls back to 5. And evaluates both sides,
            ' so IsNumeric also runs when the read failed.
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "StartRow", strErrMsg) = 0 And IsNumeric(strErrMsg) Then
                m_DesignStartRow = CInt(strErrMsg)
            Else
                m_DesignStartRow = C_XLS_ROW_START
            End If
            txtDesignStartRow.Value = m_DesignStartRow

            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ItemRow", strErrMsg) = 0 And IsNumeric(strErrMsg) Then
                m_DesignItemRow = CInt(strErrMsg)
            Else
                m_DesignItemRow = C_XLS_ROW_ITEM
            End If
            txtDesignItemRow.Value = m_DesignItemRow

            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "PageRow", strErrMsg) = 0 And IsNumeric(strErrMsg) Then
                m_DesignPageRow = CInt(strErrMsg)
            Else
                m_DesignPageRow = C_XLS_ROW_PAGE
            End If
            txtDesignPageRow.Value = m_DesignPageRow

            ' Shift_JIS is selected on every load. When the encoding panel stays hidden, MakeTxt
            ' therefore always writes Shift_JIS.
            radShift_JIS.Checked = True

            ' The encoding choice is only offered when the foreign-use setting is Ari.
            ' CreateKoumokuList uses the same setting to add the third and fourth address columns.
            If FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
                Me.lblMojiCode_Title.Visible = True
                Me.pnlMojiCode.Visible = True
            Else
                Me.lblMojiCode_Title.Visible = False
                Me.pnlMojiCode.Visible = False
            End If

            '最初にアクティブにするコントロール
            Me.ActiveControl = txtCd1

        Catch ex As Exception
            ' Frame 0 of a StackTrace created here is the current method, so the message names
            ' this load handler and its declaring type.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrInfo = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "直送先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    '''   フォームキーダウン
    ''' </summary>
    ''' <param name="sender">Object：呼び出し元オブジェクト</param>
    ''' <param name="e">KeyEventArgs：キーイベント情報</param>
    ''' <remarks>
    '''   フォーム上でキーダウンイベントが発生した場合の処理を行います
    ''' </remarks>
    Private Sub FRM_M34_002_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Enter moves focus forward only for controls whose Tag contains the marker text. Escape
        ' always closes the form through the OK handler.
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Enter
                ' A control with no Tag gives an empty string, so InStr returns 0 and the Enter
                ' key is left unhandled.
                If InStr(CStr(Me.ActiveControl.Tag), "Enter移動する") <> 0 Then
                    e.Handled() = True
                    Call Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                End If
            Case System.Windows.Forms.Keys.Escape
                e.Handled() = True
                ' Called with Nothing arguments. btnOK_Click ignores both and only closes the
                ' form.
                btnOK_Click(Nothing, Nothing)
        End Select
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    Private Sub btnPreview_Click(sender As System.Object, e As System.EventArgs) Handles btnPreview.Click
        ' The selected code range is logged before output. Both preview and print share
        ' ReportPrint and differ only in the flag.
        FK01_WriteOpeLog("プレビュー", "直送先コード: " & txtCd1.Text & " ～  " & txtCd2.Text)
        ReportPrint(True)
    End Sub

    Private Sub btnPrint_Click(sender As System.Object, e As System.EventArgs) Handles btnPrint.Click
        FK01_WriteOpeLog("印刷", "直送先コード: " & txtCd1.Text & " ～  " & txtCd2.Text)
        ReportPrint(False)
    End Sub

    ''' <summary>
    ''' Builds the report from the design template, one block of rows per record. Preview shows it
    ''' modally and print sends it directly. Every early exit sets strErrMsg and jumps to Finally,
    ''' which ends the report, closes the progress dialog and shows the message.
    ''' </summary>
    Protected Sub ReportPrint(ByVal PI_IsPreview As Boolean)
        Dim strErrMsg As String

        strErrMsg = ""


        Try
            ' A non-zero return means the template is missing. The message shows the full path so
            ' the user can see where the file was expected.
            If Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                strErrMsg = "デザインファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            ' Two progress stages: stage 0 for fetching and stage 1 for writing. CountUp(0) and
            ' CountUp(1) below advance them.
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)
            ' Must run before GetChokuso. It fills m_Joken on the same m_clsChokuso object that
            ' GetChokuso is then called on.
            SetJoken()    '入力条件をセットする
            '------------------------------------------------------------------------
            ' 処理実行
            '------------------------------------------------------------------------
            Dim lstData As List(Of CLS_M34_Chokuso.gtypChokuso)
            Dim lngRecCnt As Integer

            lstData = New List(Of CLS_M34_Chokuso.gtypChokuso)

            ' A negative count means GetChokuso has already put its error text in strErrMsg. A
            ' return of 15 is reported as having no data to output.
            lngRecCnt = MDL_M34_Main.m_clsChokuso.GetChokuso(lstData, strErrMsg)
            If lngRecCnt < 0 Then
                Exit Try
            ElseIf lngRecCnt = 15 Then
                strErrMsg = "出力するデータがありません"
                Exit Try
            End If

            m_frmSyori.CountUp(0)
            ' DoEvents lets the progress dialog process a click on its cancel button before
            ' CancelClicked is read.
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                strErrMsg = "処理を中止しました。"
                Exit Try
            End If
            With XlsxReport1
                .FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm
                .Report.Start(AdvanceSoftware.VBReport.ReportMode.Normal, "直送先登録")
                .Report.File()
                ' Output starts from the design sheet named in the layout settings. A wrong sheet
                ' name fails here and is reported through the Catch.
                .Page.Start(m_DesignSheetNm, "1")
                .Page.Repeat(1)

                Dim srtPageSt As Integer
                Dim srtItemSt As Integer
                Dim intItemLoop As Integer

                ' srtPageSt is the sheet row where the current record starts and decides page
                ' breaks. srtItemSt is the row offset from the marked cells where the record's
                ' values go.
                srtPageSt = m_DesignStartRow
                srtItemSt = 0

                For intItemLoop = 0 To lstData.Count - 1
                    ' The first record stays at offset 0. Each later record moves both counters
                    ' down by the rows one record takes.
                    If intItemLoop <> 0 Then
                        srtPageSt = srtPageSt + m_DesignItemRow
                        srtItemSt = srtItemSt + m_DesignItemRow
                    End If

                    ' Page break with the defaults of 5, 3 and 67: record k starts at row 5 + 3k.
                    ' Record 21 would start at row 68, which is at least 67, so it opens a new
                    ' page at offset 0 instead. Each page therefore holds records 0 to 20, which
                    ' is 21 records.
                    If intItemLoop <> 0 And srtPageSt >= m_DesignPageRow Then
                        srtPageSt = m_DesignStartRow
                        .Page.Next(True)
                        .Page.Repeat(1, m_DesignPageRow)
                        srtPageSt = m_DesignStartRow
                        srtItemSt = 0
                    End If


                    ' Each value goes into the cell marked with this text, moved down by srtItemSt
                    ' rows. The marker names must match the template exactly.
                    .Cell("**直送先コード", 0, srtItemSt).Value = lstData(intItemLoop).Code
                    .Cell("**直送先カナ", 0, srtItemSt).Value = lstData(intItemLoop).KanaName
                    .Cell("**直送先名１", 0, srtItemSt).Value = lstData(intItemLoop).Name1
                    .Cell("**直送先名２", 0, srtItemSt).Value = lstData(intItemLoop).Name2
                    .Cell("**郵便番号", 0, srtItemSt).Value = lstData(intItemLoop).POST_NO
                    .Cell("**住所１", 0, srtItemSt).Value = lstData(intItemLoop).Address1
                    .Cell("**住所２", 0, srtItemSt).Value = lstData(intItemLoop).Address2
                    .Cell("**住所３", 0, srtItemSt).Value = lstData(intItemLoop).Address3
                    .Cell("**住所４", 0, srtItemSt).Value = lstData(intItemLoop).Address4
                    .Cell("**電話番号", 0, srtItemSt).Value = lstData(intItemLoop).TELNO
                    .Cell("**FAX", 0, srtItemSt).Value = lstData(intItemLoop).Fax
                    .Cell("**敬称", 0, srtItemSt).Value = lstData(intItemLoop).KEISYO_NM
                    .Cell("**直送先略名", 0, srtItemSt).Value = lstData(intItemLoop).ShortName
                    .Cell("**仕入先コード", 0, srtItemSt).Value = lstData(intItemLoop).SIRSK_CD
                    .Cell("**仕入先略名", 0, srtItemSt).Value = lstData(intItemLoop).SIRSK_RM
                    .Cell("**メールアドレス", 0, srtItemSt).Value = lstData(intItemLoop).MAIL
                    .Cell("**URL", 0, srtItemSt).Value = lstData(intItemLoop).URL
                    .Cell("**運送会社コード", 0, srtItemSt).Value = lstData(intItemLoop).UNSOU_CD
                    .Cell("**運送会社名", 0, srtItemSt).Value = lstData(intItemLoop).UNSOU_NM
                    .Cell("**事業所コード", 0, srtItemSt).Value = lstData(intItemLoop).BusinessCode
                    .Cell("**事業所略名", 0, srtItemSt).Value = lstData(intItemLoop).BusinessShortName
                    .Cell("**備考", 0, srtItemSt).Value = lstData(intItemLoop).Remarks
                    ' The in-use flag is printed as text. Any value other than SiyoOn prints as
                    ' 使用しない.
                    If lstData(intItemLoop).UseCategory = FKDef.genmSiyoKbn.SiyoOn Then
                        .Cell("**使用区分", 0, srtItemSt).Value = "使用する"
                    Else
                        .Cell("**使用区分", 0, srtItemSt).Value = "使用しない"
                    End If
                    .Cell("**登録日時", 0, srtItemSt).Value = lstData(intItemLoop).RegisteredDate
                    .Cell("**更新日時", 0, srtItemSt).Value = lstData(intItemLoop).UpdatedDate
                    .Cell("**入力担当者コード", 0, srtItemSt).Value = lstData(intItemLoop).INPMAN
                    .Cell("**入力担当者名", 0, srtItemSt).Value = lstData(intItemLoop).TAN_NM
                    .Cell("**更新回数", 0, srtItemSt).Value = lstData(intItemLoop).CNTER

                    m_frmSyori.CountUp(1)
                    System.Windows.Forms.Application.DoEvents()
                    ' Cancelling mid-loop leaves the page and report open. The Finally block ends
                    ' them and no preview or print happens.
                    If m_frmSyori.CancelClicked Then
                        strErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next

                .Page.End()
                .Report.End()
            End With

            'Preview起動
            Dim frmPre As FRM_COM01_Preview

            ' The preview form receives the document finished above under the same report name
            ' passed to Report.Start. It is disposed after a modal preview or after a direct
            ' print.
            frmPre = New FRM_COM01_Preview("直送先登録", FK01.gstrMyTmpDirNm & "\直送先登録", "")
            frmPre.SetDocument(XlsxReport1.GetDocument("直送先登録"))
            If PI_IsPreview Then
                frmPre.ShowDialog(Me) 'プレビュー起動
            Else
                frmPre.PrintDirect()  '印刷実行
            End If
            frmPre.Dispose()
            frmPre = Nothing

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Restores the form and the default cursor if the form was left disabled during the
            ' run.
            If Me.Enabled = False Then
                Me.Enabled = True
                Me.Cursor = System.Windows.Forms.Cursors.Default
            End If
            ' Page and report are ended again so an early exit never leaves them open. On the
            ' normal path they were already ended, and any exception from the repeat call is
            ' ignored.
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
                '何もしない
            End Try

            '画面除去
            Try
                ' Always closes the progress dialog so the next run can create a fresh one.
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
                '何もしない
            End Try

            'エラーメッセージ表示
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "直送先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies the screen filter into the shared search condition. Initialize runs first so nothing
    ''' from an earlier run carries over.
    ''' </summary>
    Private Sub SetJoken()
        With MDL_M34_Main.m_clsChokuso

            .m_Joken.Initialize()

            ' The range is passed exactly as typed, so either end may be empty.
            .m_Joken.CodeFrom = txtCd1.Text
            .m_Joken.CodeTo = txtCd2.Text
            ' UseCategory is assigned only when the box is checked. When it is unchecked, the value
            ' left by Initialize applies.
            If chkSiyoKbn.Checked Then
                .m_Joken.UseCategory = MstDef.defFindSiyoKbn.SiyoOn
            End If
        End With
    End Sub


    ''' <summary>
    ''' Missing marker cells are ignored, so a template without some of the ** markers still prints.
    ''' Any other report error is raised as an exception with its number and message, and the
    ''' caller's Catch reports it.
    ''' </summary>
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs)
        If (XlsxReport1.ErrorNo = AdvanceSoftware.VBReport.ErrorNo.NotExistsMarkCell) Then
        Else
            Throw New Exception("ﾚﾎﾟｰﾄ出力ｴﾗｰ(" & XlsxReport1.ErrorNo.ToString() & ")" & vbCrLf & XlsxReport1.ErrorMessage)
        End If
    End Sub

    Private Sub btnDesignXls_Click(sender As System.Object, e As System.EventArgs) Handles btnDesignXls.Click
        ' Opens the design template itself so the user can edit the layout file.
        COM08_OpenFile(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm)
    End Sub

    Private Sub btnSyukkaVal_Click(sender As System.Object, e As System.EventArgs) Handles btnSyukkaVal.Click
        ' Resets only the boxes on the design tab. The layout in force and the INI file keep their
        ' values until btnDesignHozon is pressed.
        txtDesignSheetNm.Text = C_XLS_SHEET_NM
        txtDesignStartRow.Value = C_XLS_ROW_START
        txtDesignItemRow.Value = C_XLS_ROW_ITEM
        txtDesignPageRow.Value = C_XLS_ROW_PAGE

    End Sub

    ''' <summary>
    ''' Applies the design-tab values to the current layout and saves them under this form's name in
    ''' the INI file, so Load reads them next time. The sheet name is trimmed, and the row values
    ''' are stored as entered.
    ''' </summary>
    Private Sub btnDesignHozon_Click(sender As System.Object, e As System.EventArgs) Handles btnDesignHozon.Click
        m_DesignSheetNm = Trim(txtDesignSheetNm.Text)
        m_DesignStartRow = CInt(txtDesignStartRow.Value)
        m_DesignItemRow = CInt(txtDesignItemRow.Value)
        m_DesignPageRow = CInt(txtDesignPageRow.Value)

        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SheetName", m_DesignSheetNm)
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "StartRow", m_DesignStartRow)
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ItemRow", m_DesignItemRow)
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "PageRow", m_DesignPageRow)

    End Sub

    ''' <summary>
    ''' Handles both export buttons. The sender's control name selects Excel or text, so renaming
    ''' either button changes which branch runs.
    ''' </summary>
    Private Sub btnExcel_Click(sender As System.Object, e As System.EventArgs) Handles btnExcel.Click, btnText.Click
        Dim strErrMsg As String

        Dim Db2ListFmt As MasterOutputForm = Nothing

        strErrMsg = ""

        Try
            ' The list-format template must exist for both kinds of export, even though neither
            ' writer below opens it.
            If Com05_CheckFileExist(FK01.gstrXlsDirNm & C_LST_FMT_FILENM, False) <> 0 Then
                strErrMsg = "テンプレートファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\FkHb_ListFmtMst.xlsm)"
                Exit Try
            End If

            If CType(sender, Control).Name = "btnExcel" Then
                Db2ListFmt = New MasterOutputForm(MstDef.defMstOutListType.Excel, "直送先")
            Else
                Db2ListFmt = New MasterOutputForm(MstDef.defMstOutListType.Text, "直送先")
            End If

            '出力項目セット
            CreateKoumokuList(Db2ListFmt.m_List)

            '出力項目選択画面表示
            If Db2ListFmt.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                Db2ListFmt.Dispose()
                Db2ListFmt = Nothing
                Exit Try
            End If

            Try
                ' Removes any existing file at the chosen path first. File.Delete does not fail
                ' when the path does not exist, but a locked file does raise an exception, and
                ' that stops the export.
                File.Delete(Db2ListFmt.m_FileName)
            Catch ex As Exception
                MessageBox.Show("既存ファイルの削除に失敗しました" & vbCrLf & ex.Message, "直送先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Returns without further output. The Finally block still runs and disposes the
                ' dialog.
                Return
            End Try


            If CType(sender, Control).Name = "btnExcel" Then
                FK01_WriteOpeLog("エクセル", "直送先コード: " & txtCd1.Text & " ～  " & txtCd2.Text)
                ' The Excel writer opens the finished file itself, so no completion message is
                ' shown for this branch.
                If MakeExcel_Direct(Db2ListFmt.m_SelCol, Db2ListFmt.m_FileName, strErrMsg) < 0 Then Exit Try
            Else
                'テキストファイルを作成
                FK01_WriteOpeLog("テキスト", "直送先コード: " & txtCd1.Text & " ～ " & txtCd2.Text)
                ' Passes the dialog's header flag, delimiter and enclosing text through to
                ' MakeTxt. The completion message appears only when MakeTxt returns 0 or more.
                If MakeTxt(Db2ListFmt.m_SelCol, Db2ListFmt.m_FileName, _
                           Db2ListFmt.m_ColTitle, Db2ListFmt.Delimiter, Db2ListFmt.m_Kakomi, strErrMsg) < 0 Then Exit Try

                MessageBox.Show("出力しました", "直送先登録", MessageBoxButtons.OK)
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If Db2ListFmt IsNot Nothing Then Db2ListFmt.Dispose()

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "直送先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds the full list of exportable columns in display order, each unchecked. Each entry maps
    ''' a Japanese title to a column name from the DataSet that GetChokuso fills. The same ListDat
    ''' variable is reused for every entry, and Initialize is called before each later entry so
    ''' fields not set here start from Initialize's values.
    ''' </summary>
    Private Sub CreateKoumokuList(ByRef PO_KoumokuList As List(Of MstDef.gtypMstListKoumoku))
        Dim ListDat As MstDef.gtypMstListKoumoku
        ListDat = Nothing
        With PO_KoumokuList
            .Clear()

            '出力項目一覧にデータを追加
            ListDat.JpnColNm = "直送先コード"
            ListDat.SqlColNm = "CHOKUSO_CD"
            ListDat.XlsDataType = MstDef.defMstListExcelFormat.xlText
            ListDat.checked = False
            .Add(ListDat)

            ListDat.Initialize()
            ListDat.JpnColNm = "直送先名１"
            ListDat.SqlColNm = "CHOKUSO_NM1"
            ListDat.XlsDataType = MstDef.defMstListExcelFormat.xlText
            ListDat.checked = False
            .Add(ListDat)

            ListDat.Initialize()
            ListDat.JpnColNm = "直送先名２"
            ListDat.SqlColNm = "CHOKUSO_NM2"
            ListDat.XlsDataType = MstDef.defMstListExcelFormat.xlText
            ListDat.checked = False
            .Add(ListDat)

            ListDat.Initialize()
            ListDat.JpnColNm = "敬称"
            ListDat.SqlColNm = "KEISYO_NM"
            ListDat.XlsDataType = MstDef.defMstListExcelFormat.xlText
            ListDat.checked = False
            .Add(ListDat)

            ListDat.Initialize()
            ListDat.JpnColNm = "直送先ｶﾅ名"
            ListDat.SqlColNm = "CHOKUSO_KM"
            ListDat.XlsDataType = MstDef.defMstListExcelFormat.xlText
            ListDat.checked = False
            .Add(ListDat)

            ListDat.Initialize()
            ListDat.JpnColNm = "直送先略名"
            ListDat.SqlColNm = "CHOKUSO_RM"
            ListDat.XlsDataType = MstDef.defMstListExcelFormat.xlText
            ListDat.checked = False
            .Add(ListDat)

            ListDat.Initialize()
            ListDat.JpnColNm = "仕入先ｺｰﾄﾞ"
            ListDat.SqlColNm = "SIRSK_CD"
            ListDat.XlsDataType = MstDef.defMstListExcelFormat.xlText
            ListDat.checked = False
            .Add(ListDat)

            ListDat.Initialize()
            ListDat.JpnColNm = "仕入先略名"
            ListDat.SqlColNm = "SIRSK_RM"
            ListDat.XlsDataType = MstDef.defMstListExcelFormat.xlText
            ListDat.checked = False
            .Add(ListDat)

            ListDat.Initialize()
            ListDat.JpnColNm = "郵便番号"
            ListDat.SqlColNm = "POST_NO"
            ListDat.XlsDataType = MstDef.defMstListExcelFormat.xlText
            ListDat.checked = False
            .Add(ListDat)

            ListDat.Initialize()
            ListDat.JpnColNm = "住所１"
            ListDat.SqlColNm = "ADR1"
            ListDat.XlsDataType = MstDef.defMstListExcelFormat.xlText
            ListDat.checked = False
            .Add(ListDat)

            ListDat.Initialize()
            ListDat.JpnColNm = "住所２"
            ListDat.SqlColNm = "ADR2"
            ListDat.XlsDataType = MstDef.defMstListExcelFormat.xlText
            ListDat.checked = False
            .Add(ListDat)

            ' The third and fourth address columns are offered only under the same foreign-use
            ' setting that shows the encoding choice on load.
            If FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
                ListDat.Initialize()
                ListDat.JpnColNm = "住所３"
                ListDat.SqlColNm = "ADR3"
                ListDat.XlsDataType = MstDef.defMstListExcelFormat.xlText
                ListDat.checked = False
                .Add(ListDat)

                ListDat.Initialize()
                ListDat.JpnColNm = "住所４"
                ListDat.SqlColNm = "ADR4"
                ListDat.XlsDataType = MstDef.defMstListExcelFormat.xlText
                ListDat.checked = False
                .Add(ListDat)
            End If

            ListDat.Initialize()
            ListDat.JpnColNm = "電話番号"
            ListDat.SqlColNm = "TELNO"
            ListDat.XlsDataType = MstDef.defMstListExcelFormat.xlText
            ListDat.checked = False
            .Add(ListDat)

            ListDat.Initialize()
            ListDat.JpnColNm = "FAX"
            ListDat.SqlColNm = "FAXNO"
            ListDat.XlsDataType = MstDef.defMstListExcelFormat.xlText
            ListDat.checked = False
            .Add(ListDat)

            ListDat.Initialize()
            ListDat.JpnColNm = "ﾒｰﾙｱﾄﾞﾚｽ"
            ListDat.SqlColNm = "MAIL"
            ListDat.XlsDataType = MstDef.defMstListExcelFormat.xlText
            ListDat.checked = False
            .Add(ListDat)


            ListDat.Initialize()
            ListDat.JpnColNm = "URL"
            ListDat.SqlColNm = "URL"
            ListDat.XlsDataType = MstDef.defMstListExcelFormat.xlText
            ListDat.checked = False
            .Add(ListDat)

            ListDat.Initialize()
            ListDat.JpnColNm = "事業所ｺｰﾄﾞ"
            ListDat.SqlColNm = "JIGYOU_CD"
            ListDat.XlsDataType = MstDef.defMstListExcelFormat.xlText
            ListDat.checked = False
            .Add(ListDat)

            ListDat.Initialize()
            ListDat.JpnColNm = "事業所略名"
            ListDat.SqlColNm = "JIGYOU_RM"
            ListDat.XlsDataType = MstDef.defMstListExcelFormat.xlText
            ListDat.checked = False
            .Add(ListDat)

            ' The carrier columns are offered only when m_CanUseUnsou is True.
            If m_CanUseUnsou = True Then
                ListDat.Initialize()
                ListDat.JpnColNm = "運送会社コード"
                ListDat.SqlColNm = "UNSOU_CD"
                ListDat.XlsDataType = MstDef.defMstListExcelFormat.xlText
                ListDat.checked = False
                .Add(ListDat)

                ListDat.Initialize()
                ListDat.JpnColNm = "運送会社略名"
                ListDat.SqlColNm = "UNSOU_NM"
                ListDat.XlsDataType = MstDef.defMstListExcelFormat.xlText
                ListDat.checked = False
                .Add(ListDat)
            End If

            ListDat.Initialize()
            ListDat.JpnColNm = "備考"
            ListDat.SqlColNm = "BIKOU"
            ListDat.XlsDataType = MstDef.defMstListExcelFormat.xlText
            ListDat.checked = False

            .Add(ListDat)

            ' Both writers find this column by its Japanese title 使用区分 and turn it into text.
            ' Changing the title here would make the flag export as a raw value.
            ListDat.Initialize()
            ListDat.JpnColNm = "使用区分"
            ListDat.SqlColNm = "SIYO_KBN"
            ' xlGeneral entries are written through Format with FormatStr in the text export. In
            ' the Excel export they get a number format only when FormatStr is not empty.
            ListDat.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            ListDat.checked = False
            .Add(ListDat)

            ListDat.Initialize()
            ListDat.JpnColNm = "登録日時"
            ListDat.SqlColNm = "TRK_YMD"
            ListDat.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            ListDat.checked = False
            .Add(ListDat)

            ListDat.Initialize()
            ListDat.JpnColNm = "更新日時"
            ListDat.SqlColNm = "MNT_YMD"
            ListDat.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            ListDat.checked = False
            .Add(ListDat)

            ListDat.Initialize()
            ListDat.JpnColNm = "入力担当者コード"
            ListDat.SqlColNm = "INPMAN"
            ListDat.XlsDataType = MstDef.defMstListExcelFormat.xlText
            ListDat.checked = False
            .Add(ListDat)

            ListDat.Initialize()
            ListDat.JpnColNm = "入力担当者名"
            ListDat.SqlColNm = "TAN_NM"
            ListDat.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            ListDat.checked = False
            .Add(ListDat)

            ListDat.Initialize()
            ListDat.JpnColNm = "更新回数"
            ListDat.SqlColNm = "CNTER"
            ListDat.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            ListDat.checked = False
            .Add(ListDat)

        End With
    End Sub
    ''' <summary>
    ''' Writes the selected columns of every fetched row as delimited lines in the chosen encoding.
    ''' It returns 0 on success and keeps the initial -255 on any failure or cancel, with the reason
    ''' in PO_ErrMsg.
    ''' </summary>
    Private Function MakeTxt(ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku), ByRef PI_FileNm As String, ByRef PI_ColTitle As Boolean, _
                          ByRef PI_Kugiri As String, ByRef PI_Kakomi As String, ByRef PO_ErrMsg As String) As Integer
        Dim intRecCnt As Integer
        Dim strOutMsg As String = ""
        Dim drwCurM34 As DataSet = Nothing
        MakeTxt = -255
        Try
            Dim encode As System.Text.Encoding

            PO_ErrMsg = ""


            ''-----------------------------------------------------------------------
            ''対象データ取得
            ''-----------------------------------------------------------------------
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            SetJoken()

            drwCurM34 = New DataSet()
            Dim strJpnColNm As String = ""
            ' strJpnColNm is passed as an extra buffer here and reused below for each column's
            ' title.
            intRecCnt = MDL_M34_Main.m_clsChokuso.GetChokuso(drwCurM34, strJpnColNm, PO_ErrMsg)
            If intRecCnt < 0 Then
                Exit Try
            ElseIf intRecCnt = 15 Then
                PO_ErrMsg = "出力するデータがありません"
                Exit Try
            End If

            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            If radShift_JIS.Checked Then
                'シフトＪＩＳで出力する場合の処理
                encode = System.Text.Encoding.GetEncoding("shift_jis")
            Else
                'ＵＴＦ８で出力する場合の処理
                encode = System.Text.Encoding.GetEncoding("utf-8")
            End If

            ' The second argument False overwrites any existing file at PI_FileNm rather than
            ' appending to it.
            Using sw As New StreamWriter(PI_FileNm, False, encode)
                Dim intRow As Integer
                Dim intCol As Integer

                Dim strData As String
                ' Header names are joined with PI_Kugiri, like the data rows, and are never wrapped
                ' in PI_Kakomi.
                If PI_ColTitle = True Then
                    '項目名を書き込み
                    strOutMsg = ""
                    With PI_OutList

                        For intCol = 0 To .Count - 1
                            If intCol <> 0 Then
                                strOutMsg = strOutMsg & PI_Kugiri
                            End If
                            strOutMsg = strOutMsg & .Item(intCol).JpnColNm
                        Next
                    End With
                    sw.WriteLine(strOutMsg)
                End If

                With drwCurM34.Tables(0)

                    ' The bar's range is reset to the row count so CountUp(1) advances once per
                    ' written line.
                    m_frmSyori.SetBarValue(.Rows.Count, 0, 0)
                    For intRow = 0 To .Rows.Count - 1
                        strOutMsg = ""
                        For intCol = 0 To PI_OutList.Count - 1
                            If intCol <> 0 Then
                                strOutMsg = strOutMsg & PI_Kugiri
                            End If

                            strData = PI_OutList.Item(intCol).SqlColNm
                            strJpnColNm = PI_OutList.Item(intCol).JpnColNm
                            ' A stored value of 1 is written as 使用する and any other value as 使用しない,
                            ' without PI_Kakomi around it.
                            If strJpnColNm = "使用区分" Then
                                If CInt(.Rows(intRow).Item(strData)) = 1 Then
                                    strOutMsg = strOutMsg & "使用する"
                                Else
                                    strOutMsg = strOutMsg & "使用しない"
                                End If
                            ElseIf PI_OutList(intCol).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral Then
                                If .Rows(intRow).IsNull(strData) = False Then
                                    strOutMsg = strOutMsg & Format(.Rows(intRow).Item(strData), PI_OutList(intCol).FormatStr)
                                Else
                                    strOutMsg = strOutMsg & Format(0, PI_OutList(intCol).FormatStr)
                                End If
                            ' Text values are trimmed and each CRLF is replaced by a space so a
                            ' record stays on one line. A null still writes the pair of enclosers,
                            ' for example "" when PI_Kakomi is a double quote.
                            ElseIf .Rows(intRow).IsNull(strData) = False Then
                                strOutMsg = strOutMsg & PI_Kakomi & _
                                            Replace(Trim(CStr(.Rows(intRow).Item(strData))), vbCrLf, " ") & PI_Kakomi
                            Else
                                strOutMsg = strOutMsg & PI_Kakomi & PI_Kakomi
                            End If
                        Next
                        sw.WriteLine(strOutMsg)

                        m_frmSyori.CountUp(1)
                        System.Windows.Forms.Application.DoEvents()
                        ' Cancelling leaves the Using block, so the writer is closed and the lines
                        ' written so far stay in the file while the function returns -255.
                        If m_frmSyori.CancelClicked Then
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Try
                        End If
                    Next
                End With
            End Using

            drwCurM34.Dispose()
            drwCurM34 = Nothing

            MakeTxt = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If drwCurM34 IsNot Nothing Then
                drwCurM34.Dispose()
                drwCurM34 = Nothing
            End If
            '画面除去
            Try
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
                '何もしない
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Writes the selected columns to a new single-sheet workbook with EPPlus, with a header row of
    ''' Japanese titles and one row per record, and then opens it. It returns 0 on success and keeps
    ''' -255 on failure or cancel.
    ''' </summary>
    Private Function MakeExcel_Direct(ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku), ByRef PI_FileNm As String, ByRef PO_ErrMsg As String) As Integer
        Dim drwCurM34 As DataSet = Nothing
        Dim Pck As OfficeOpenXml.ExcelPackage = Nothing
        Dim intRecCnt As Integer
        Dim strOutMsg As String = ""
        MakeExcel_Direct = -255
        Try
            PO_ErrMsg = ""
            ''-----------------------------------------------------------------------
            ''対象データ取得
            ''-----------------------------------------------------------------------
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)
            SetJoken()

            drwCurM34 = New DataSet()
            intRecCnt = MDL_M34_Main.m_clsChokuso.GetChokuso(drwCurM34, strOutMsg, PO_ErrMsg)
            If intRecCnt < 0 Then
                Exit Try
            ElseIf intRecCnt = 15 Then
                PO_ErrMsg = "出力するデータがありません"
                Exit Try
            End If

            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If


            ' Any existing file is deleted and a fresh FileInfo is created so ExcelPackage starts
            ' an empty workbook.
            Dim objInfo As New System.IO.FileInfo(PI_FileNm)
            If objInfo.Exists Then
                objInfo.Delete()
                objInfo = New System.IO.FileInfo(PI_FileNm)
            End If
            Pck = New OfficeOpenXml.ExcelPackage(objInfo)
            Dim wkst As OfficeOpenXml.ExcelWorksheet = Pck.Workbook.Worksheets.Add("Sheet1")

            Dim lngXlsRow As Integer
            Dim lngXlsCol As Integer

            ' Row 1 holds the titles. EPPlus cells are 1-based, so list index n maps to column n +
            ' 1.
            lngXlsRow = 1
            For lngXlsCol = 0 To PI_OutList.Count - 1
                wkst.Cells(lngXlsRow, lngXlsCol + 1).Value = PI_OutList(lngXlsCol).JpnColNm
                wkst.Column(lngXlsCol + 1).Style.Font.Name = "Meiryo UI"

                ' Columns with a FormatStr on an xlGeneral entry use that number format. Every
                ' other column is set to the text format "@" so codes stay as text.
                If PI_OutList(lngXlsCol).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral AndAlso PI_OutList(lngXlsCol).FormatStr <> "" Then
                    wkst.Column(lngXlsCol + 1).Style.Numberformat.Format = PI_OutList(lngXlsCol).FormatStr
                Else
                    wkst.Column(lngXlsCol + 1).Style.Numberformat.Format = "@"
                End If
            Next lngXlsCol

            Dim intRow As Integer
            Dim intCol As Integer
            Dim strColNm As String
            ' Data rows start at row 2, directly under the titles.
            lngXlsRow = lngXlsRow + 1
            For intRow = 0 To drwCurM34.Tables(0).Rows.Count - 1
                With drwCurM34.Tables(0).Rows(intRow)
                    For intCol = 0 To PI_OutList.Count - 1
                        strColNm = PI_OutList.Item(intCol).SqlColNm
                        strOutMsg = PI_OutList.Item(intCol).JpnColNm
                        If strOutMsg = "使用区分" Then
                            ' Here the flag is converted through GetValListNm with m_listSiyoKbn,
                            ' not the fixed check against 1 used in MakeTxt. A DBNull flag is
                            ' turned into text by CStr before the lookup.
                            wkst.Cells(lngXlsRow, intCol + 1).Value = MstDef.GetValListNm(m_listSiyoKbn, CStr(.Item(strColNm)))
                        Else
                            If PI_OutList(intCol).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral And PI_OutList(intCol).FormatStr <> "" Then
                                '２１．０１．１４ サマリー処理する項目が空の場合のエラー処理を追加 Start ===============================================
                                If .IsNull(strColNm) = False Then
                                    ' Format returns a string, so formatted numbers are stored as
                                    ' text in the cell. A null is written as 0 in the column's
                                    ' format.
                                    wkst.Cells(lngXlsRow, intCol + 1).Value = Format(.Item(strColNm), PI_OutList(intCol).FormatStr)
                                Else
                                    wkst.Cells(lngXlsRow, intCol + 1).Value = Format(0, PI_OutList(intCol).FormatStr)
                                End If
                                '２１．０１．１５ サマリー処理する項目が空の場合のエラー処理を追加  End  ===============================================

                            Else
                                If .IsNull(strColNm) = False Then
                                    ' As in the text export, values are trimmed and each CRLF
                                    ' becomes a space. A null writes an empty string.
                                    wkst.Cells(lngXlsRow, intCol + 1).Value = Replace(CStr(.Item(strColNm)).Trim, vbCrLf, " ")
                                Else
                                    wkst.Cells(lngXlsRow, intCol + 1).Value = ""

                                End If
                            End If
                        End If
                    Next
                End With
                lngXlsRow = lngXlsRow + 1
                m_frmSyori.CountUp(1)
                System.Windows.Forms.Application.DoEvents()
                ' Cancelling exits before Save, so the deleted file is not written again and
                ' nothing is opened.
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next intRow

            ' Column widths are fitted after all rows are written so they cover the longest value.
            wkst.Cells.AutoFitColumns()

            Pck.Save()

            ' Opens the saved workbook for the user before the package is disposed in Finally.
            COM08_OpenFile(PI_FileNm)

            drwCurM34.Dispose()
            drwCurM34 = Nothing
            MakeExcel_Direct = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If Pck IsNot Nothing Then
                Pck.Dispose()
                Pck = Nothing
            End If
            If drwCurM34 IsNot Nothing Then
                drwCurM34.Dispose()
                drwCurM34 = Nothing
            End If
            '画面除去
            Try
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
                '何もしない
            End Try
        End Try
    End Function

End Class
