''' <summary>
''' Exports the quantity-based sales unit prices for the entered customer, delivery and product
''' codes, either as a delimited text file or as an Excel workbook. One click handler serves both
''' buttons: it checks the input, fills the column list, lets the user pick columns and a target
''' file in MasterOutputForm, and then calls MakeTxt or MakeExcelWkTxt. For Excel, MakeExcelWkTxt
''' writes a format file and a tab-separated data file to the temporary folder, and the template
''' macro then builds the workbook from them. Both export methods fill their search condition
''' through SetJoken, query through m_clsSurTnk, and share the m_frmSyori progress form, which is
''' opened and closed inside each call.
''' </summary>
Public Class FRM_M56_002
    ''' <summary>
    ''' Name of the template workbook. It is appended directly to gstrXlsDirNm, which is why it
    ''' starts with a backslash.
    ''' </summary>
    Private Const C_LST_FMT_FILENM As String = "\FkHb_ListFmtMst.xlsm"
    ''' <summary>
    ''' Format file written by MakeExcelWkTxt and handed to the macro as its last argument.
    ''' </summary>
    Private Const C_WK_TXTFILE_NM As String = "\wk_数量別売上単価.txt"
    ''' <summary>
    ''' Tab-separated data file for the Excel route. Its full path is the first line of the format
    ''' file.
    ''' </summary>
    Private Const C_WK_EXP_TXTFILE_NM As String = "\wk_数量別売上単価Exp.txt"
    Private Const C_LST_EXP_MACRO_NM As String = "gSubMst_MakeExoprt"

    ''' <summary>
    ''' Set at load time. Nothing means the Excel class could not be resolved.
    ''' </summary>
    Private m_ExcelType As Type = Nothing
    ''' <summary>
    ''' Progress form for the running export. Each export method creates it and closes it in its
    ''' Finally block.
    ''' </summary>
    Private m_frmSyori As FRM_COM09_001 = Nothing
    Private Sub FRM_M56_002_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strMsg As String = ""
        Try
            Call SetShortcuts(Me, GcShortcut1, Nothing, True)
            ' The form only exports data, so the preview and print buttons are hidden.
            btnPreview.Visible = False
            btnPrint.Visible = False
            ' Type.GetType returns Nothing when the Excel class cannot be found. In
            ' that case only text export stays available.
            m_ExcelType = Type.GetType("Excel.Application, Excel")
            If m_ExcelType Is Nothing Then
                btnExcel.Enabled = False
            End If
            Me.ActiveControl = txtNounyuCd
        Catch ex As Exception
            ' StackTrace(0) frame 0 is this handler itself, so the message names this class and
            ' method, while ex.Message carries the actual error.
            Dim st As New StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString _
                     & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            ' A message box appears only when an error text was set; the normal path leaves strMsg
            ' empty.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "数量別売上単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Escape is routed to the OK button, which closes the form; Handled stops the key from being
    ''' processed further.
    ''' </summary>
    Private Sub FRM_M56_003_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                btnOK_Click(Nothing, Nothing)
        End Select
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Resets the search condition on the shared m_clsSurTnk and copies the three code text boxes
    ''' into it, so each export queries with the values on screen at click time.
    ''' </summary>
    Private Sub SetJoken()
        With m_clsSurTnk
            .m_Joken.Initialize()
            .m_Joken.TokskCd = txtTokskCd.Text
            .m_Joken.NounyuCd = txtNounyuCd.Text
            .m_Joken.HinCd = txtHinCd.Text
            ' The order setting is always fixed at 0 here.
            .m_Joken.Junjo = 0
        End With
    End Sub

    ''' <summary>
    ''' Handles both output buttons. Each failure sets strMsg and leaves through Exit Try or Exit
    ''' Sub, so the Finally block disposes the dialog and shows the message in one place.
    ''' </summary>
    Private Sub btnExcel_Click(sender As Object, e As EventArgs) Handles _
        btnExcel.Click, btnText.Click
        Dim strMsg As String = ""
        Dim frmKoumokuSel As MasterOutputForm = Nothing
        Try
            ' Only the customer and product codes are required; an empty delivery code is passed
            ' on as it is.
            If txtTokskCd.Text = "" Then
                strMsg = "得意先コードを指定してください"
                Me.ActiveControl = txtTokskCd
                Exit Try
            End If

            If txtHinCd.Text = "" Then
                strMsg = "商品コードを指定してください"
                Me.ActiveControl = txtHinCd
                Exit Try
            End If
            ' A True result is reported as a missing template. This check runs for text output
            ' too, although only the Excel branch uses the template.
            If Com05_CheckFileExist(gstrXlsDirNm & C_LST_FMT_FILENM, False) Then
                strMsg = "テンプレートファイルがありません" & vbCrLf & _
                     "(" & gstrXlsDirNm & "\FkHb_ListFmtMst.xlsm)"
                Exit Try
            End If
            ' The button's name chooses the mode; the cast holds because only the two buttons are
            ' wired to this handler.
            If CType(sender, Control).Name = "btnExcel" Then
                frmKoumokuSel = New MasterOutputForm(MstDef.defMstOutListType.Excel, "数量別売上単価")
            Else
                frmKoumokuSel = New MasterOutputForm(MstDef.defMstOutListType.Text, "数量別売上単価")
            End If
            '出力項目（リスト）を作成
            CreateKoumokuList(frmKoumokuSel.m_List)

            ' If the user cancels, the handler leaves silently. Exit Sub still runs the Finally
            ' block, but with the dialog already Nothing and no message it does nothing.
            If frmKoumokuSel.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                frmKoumokuSel.Dispose()
                frmKoumokuSel = Nothing
                Exit Sub
            End If
            'エクセル、テキスト出力
            Try
                ' The old target is removed first. File.Delete raises no error for a missing file,
                ' so only a failed deletion of an existing file or an invalid path reaches the
                ' Catch.
                IO.File.Delete(frmKoumokuSel.m_FileName)
            Catch exIO As Exception
                strMsg = "既存ファイルの削除に失敗しました" & vbCrLf & exIO.Message
                ' Exit Sub inside the nested Try still runs the outer Finally, which shows this
                ' message and disposes the dialog.
                Exit Sub
            End Try
            If CType(sender, Control).Name = "btnExcel" Then
                Dim strWkTxtFileFullPath As String = gstrMyTmpDirNm & C_WK_TXTFILE_NM '常駐用一時出力テキストファイル
                ' Only the columns the user ticked (m_SelCol) are exported. A negative result
                ' stops the export and leaves its error text in strMsg.
                If MakeExcelWkTxt(frmKoumokuSel.m_SelCol, strWkTxtFileFullPath, frmKoumokuSel.m_FileName, strMsg) < 0 Then
                    Exit Try
                End If
                ' The macro receives the template location and name, the output file and the
                ' format file path. A True result leaves through Exit Try so that strMsg is shown;
                ' this branch has no success message.
                If COM08_RunMacro(gstrXlsDirNm, C_LST_FMT_FILENM, C_LST_EXP_MACRO_NM, _
                    frmKoumokuSel.m_FileName, strMsg, strWkTxtFileFullPath) Then
                    Exit Try
                End If
            Else
                ' Text output goes straight to the chosen file, using the dialog's heading flag,
                ' delimiter and enclosure character.
                If MakeTxt(frmKoumokuSel.m_SelCol, frmKoumokuSel.m_FileName, _
                    frmKoumokuSel.m_ColTitle, frmKoumokuSel.Delimiter, frmKoumokuSel.m_Kakomi, strMsg) < 0 Then
                    Exit Try
                End If
                MessageBox.Show("出力しました", "数量別売上単価登録", MessageBoxButtons.OK)
            End If
        Catch ex As Exception
            Dim st As New StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString _
                     & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            ' The dialog is disposed here on every path that created it and did not dispose it
            ' already.
            If frmKoumokuSel IsNot Nothing Then
                frmKoumokuSel.Dispose()
                frmKoumokuSel = Nothing
            End If
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "数量別売上単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Refills the caller's list with ten entries in a fixed order: seven text columns, then three
    ''' numeric ones. Initialize is called before each entry, and every entry starts unchecked for
    ''' the selection dialog.
    ''' </summary>
    Private Sub CreateKoumokuList(ByRef PO_KoumokuList As List(Of MstDef.gtypMstListKoumoku))
        Dim KoumokuRow As New MstDef.gtypMstListKoumoku
        With PO_KoumokuList
            .Clear()

            KoumokuRow.Initialize()
            KoumokuRow.JpnColNm = "得意先コード"
            KoumokuRow.SqlColNm = "TOKSK_CD"
            KoumokuRow.XlsDataType = MstDef.defMstListExcelFormat.xlText
            KoumokuRow.checked = False
            .Add(KoumokuRow)

            KoumokuRow.Initialize()
            KoumokuRow.JpnColNm = "得意先略名"
            KoumokuRow.SqlColNm = "TOKSK_RM"
            KoumokuRow.XlsDataType = MstDef.defMstListExcelFormat.xlText
            KoumokuRow.checked = False
            .Add(KoumokuRow)

            KoumokuRow.Initialize()
            KoumokuRow.JpnColNm = "納入先コード"
            KoumokuRow.SqlColNm = "NOUNYU_CD"
            KoumokuRow.XlsDataType = MstDef.defMstListExcelFormat.xlText
            KoumokuRow.checked = False
            .Add(KoumokuRow)

            KoumokuRow.Initialize()
            KoumokuRow.JpnColNm = "納入先略名"
            KoumokuRow.SqlColNm = "NOUNYU_RM"
            KoumokuRow.XlsDataType = MstDef.defMstListExcelFormat.xlText
            KoumokuRow.checked = False
            .Add(KoumokuRow)

            KoumokuRow.Initialize()
            KoumokuRow.JpnColNm = "商品コード"
            KoumokuRow.SqlColNm = "HIN_CD"
            KoumokuRow.XlsDataType = MstDef.defMstListExcelFormat.xlText
            KoumokuRow.checked = False
            .Add(KoumokuRow)

            KoumokuRow.Initialize()
            KoumokuRow.JpnColNm = "商品略名"
            KoumokuRow.SqlColNm = "HIN_RM"
            KoumokuRow.XlsDataType = MstDef.defMstListExcelFormat.xlText
            KoumokuRow.checked = False
            .Add(KoumokuRow)

            KoumokuRow.Initialize()
            ' The heading for HIN_NM2 comes from gstrKIKAKU_TITLE instead of a fixed literal.
            KoumokuRow.JpnColNm = gstrKIKAKU_TITLE
            KoumokuRow.SqlColNm = "HIN_NM2"
            KoumokuRow.XlsDataType = MstDef.defMstListExcelFormat.xlText
            KoumokuRow.checked = False
            .Add(KoumokuRow)

            KoumokuRow.Initialize()
            KoumokuRow.JpnColNm = "売上数量"
            KoumokuRow.SqlColNm = "TO_SUR"
            KoumokuRow.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            ' Only the numeric entries set decimal digits and a format string; both export methods
            ' read these to format values.
            KoumokuRow.SyosuKeta = gKetaSUR_SYOSU_DISP
            KoumokuRow.FormatStr = gstrFmtSurSyosuDisp
            KoumokuRow.checked = False
            .Add(KoumokuRow)

            KoumokuRow.Initialize()
            KoumokuRow.JpnColNm = "売上単価（税抜）"
            KoumokuRow.SqlColNm = "URI_TNK_NUKI"
            KoumokuRow.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            KoumokuRow.SyosuKeta = gKetaTANKA_SYOSU_DISP
            KoumokuRow.FormatStr = gstrFmtTankaSyosuDisp
            KoumokuRow.checked = False
            .Add(KoumokuRow)

            KoumokuRow.Initialize()
            KoumokuRow.JpnColNm = "売上単価（税込）"
            KoumokuRow.SqlColNm = "URI_TNK_KOMI"
            KoumokuRow.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            KoumokuRow.SyosuKeta = gKetaTANKA_SYOSU_DISP
            KoumokuRow.FormatStr = gstrFmtTankaSyosuDisp
            KoumokuRow.checked = False
            .Add(KoumokuRow)
        End With
    End Sub

    ''' <summary>
    ''' 数量別売上単価をデータ出力(Excel)
    ''' </summary>
    ''' <param name="PI_OutList">SELECT項目リスト</param>
    ''' <param name="PI_FmtTxtFileNm">テキストファイル名(固定長フォーマット)フルパス</param>
    ''' <param name="PI_FileNm">Excel出力ファイル名フルパス</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>=0:正常 <0:エラー</returns>
    ''' <remarks></remarks>
    Private Function MakeExcelWkTxt(ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku), _
                           ByRef PI_FmtTxtFileNm As String, _
                           ByRef PI_FileNm As String, _
                           ByRef PO_ErrMsg As String) As Integer
        Dim intRtn As Integer
        Dim strSQL As String = ""
        Dim ds As DataSet = Nothing
        ' Stays -255 unless both files are fully written. A fetch error, no data or a cancel all
        ' return -255 with PO_ErrMsg set, and the caller then skips the macro.
        Dim intRet As Integer = -255

        Try
            PO_ErrMsg = ""

            ' Two stages: the fetch is advanced once with CountUp(0), and the bar is later resized
            ' to the row count and advanced per row with CountUp(1).
            m_frmSyori = New FRM_COM09_001(Me, True, New String() _
                             {"データ取得中", "データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            ' SetJoken must run before GetTokskSurTnk so that the query uses the current codes.
            SetJoken()
            'データ取得
            ds = New DataSet
            ' PO_ErrMsg is passed through, so an error text from the query reaches the caller
            ' unchanged.
            intRtn = m_clsSurTnk.GetTokskSurTnk(ds, "", PO_ErrMsg)
            If intRtn < 0 Then
                Exit Try
            ElseIf intRtn = 15 Then
                PO_ErrMsg = "出力するデータがありません"
                Exit Try
            End If
            m_frmSyori.CountUp(0)

            '画面の表示を更新
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If
            '一時出力用フォーマットファイル
            '形式
            'line1:一時出力用テキストフルパス
            'line2:Excel出力ファイル名フルパス
            'line3:出力項目数
            'line4:項目型情報　1:GEN,2:TEXT
            '          Ex 1  1  1  1    ※タブ区切り
            'line5:小数点以下桁数　0:小数点以下なし,1:1桁,2:2桁
            '           Ex  0  0  0  2  ※タブ区切り
            Using sw As New IO.StreamWriter(PI_FmtTxtFileNm, False, System.Text.Encoding.GetEncoding("shift_jis"))
                sw.WriteLine(gstrMyTmpDirNm & C_WK_EXP_TXTFILE_NM)
                sw.WriteLine(PI_FileNm)
                sw.WriteLine(PI_OutList.Count)
                '型情報初期化
                Dim strKata As String = ""
                Dim strSyosuKeta As String = ""
                Dim intFld As Integer
                For intFld = 0 To PI_OutList.Count - 1
                    If intFld <> 0 Then
                        strKata &= vbTab
                        strSyosuKeta &= vbTab
                    End If
                    strKata &= PI_OutList(intFld).XlsDataType
                    ' A column with zero decimal digits leaves an empty field; for columns with 0,
                    ' 2 and 0 digits the line is an empty field, a tab, 2, a tab, and another
                    ' empty field.
                    If PI_OutList(intFld).SyosuKeta = 0 Then
                        strSyosuKeta &= ""
                    Else
                        strSyosuKeta &= PI_OutList(intFld).SyosuKeta
                    End If
                Next
                sw.WriteLine(strKata)
                sw.WriteLine(strSyosuKeta)
            End Using

            ' The data file is always tab-separated and always starts with a heading line,
            ' whatever the dialog settings.
            Using sw As New IO.StreamWriter(gstrMyTmpDirNm & C_WK_EXP_TXTFILE_NM, False, System.Text.Encoding.GetEncoding("shift_jis"))
                Dim strDataRow As String = ""
                Dim ii As Integer
                Dim intFld As Integer
                '見出し
                For intFld = 0 To PI_OutList.Count - 1
                    If intFld <> 0 Then
                        strDataRow &= vbTab
                    End If
                    strDataRow &= PI_OutList(intFld).JpnColNm
                Next
                sw.WriteLine(strDataRow)
                '入力テーブル
                With ds.Tables(0)
                    m_frmSyori.SetBarValue(.Rows.Count, 0, 0)
                    Dim strColNm As String
                    Dim strColJpnNm As String
                    For ii = 0 To .Rows.Count - 1
                        strDataRow = ""
                        For intFld = 0 To PI_OutList.Count - 1
                            If intFld <> 0 Then
                                strDataRow &= vbTab
                            End If
                            strColNm = PI_OutList(intFld).SqlColNm
                            strColJpnNm = PI_OutList(intFld).JpnColNm
                            ' Numbers are formatted only when the column is General and has a
                            ' format string; with a format string of "#,##0.00", 1234.5 becomes
                            ' "1,234.50" and a null becomes "0.00".
                            If PI_OutList(intFld).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral _
                               And PI_OutList(intFld).FormatStr <> "" Then
                                '数値　（固定長フォーマット指定）
                                If Not .Rows(ii).IsNull(strColNm) Then
                                    strDataRow &= Format(.Rows(ii).Item(strColNm), PI_OutList(intFld).FormatStr)
                                Else
                                    strDataRow &= Format(0, PI_OutList(intFld).FormatStr)
                                End If
                            Else
                                If Not .Rows(ii).IsNull(strColNm) Then
                                    ' CR-LF pairs inside a text value become spaces so that each
                                    ' record stays on one line; no enclosure character is used in
                                    ' this file.
                                    strDataRow &= Replace(.Rows(ii).Item(strColNm), vbCrLf, " ")
                                Else
                                    '各項目がNullの場合は囲み文字効果を狙ってNull文字を設定する
                                    strDataRow &= ""
                                End If
                            End If
                        Next
                        sw.WriteLine(strDataRow)
                        m_frmSyori.CountUp(1)
                        '画面の表示を更新
                        Application.DoEvents()
                        ' Cancelling here leaves the Using block, which closes the writer and
                        ' leaves a partial data file; intRet stays -255, so the macro is not run.
                        If m_frmSyori.CancelClicked Then
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Try
                        End If
                    Next
                End With
            End Using
            'ファイル出力
            ds.Dispose()
            ' Cleared after disposal so that the Finally block does not dispose it a second time.
            ds = Nothing

            intRet = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString _
                         & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            ' Disposes the data set on early exits such as no data, cancel or an exception.
            If ds IsNot Nothing Then
                ds.Dispose()
                ds = Nothing
            End If
            ' Errors while closing the progress form are swallowed so that they cannot replace the
            ' result or the message.
            Try
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return intRet
    End Function

    ''' <summary>
    ''' 数量別売上単価をデータ出力(テキスト)
    ''' </summary>
    ''' <param name="PI_OutList">SELECT項目リスト</param>
    ''' <param name="PI_FileNm">出力ファイル名フルパス</param>
    ''' <param name="PI_ColTitle">カラム名出力フラグ(True:カラム名出力あり　False:カラム名出力なし)</param>
    ''' <param name="PI_Kugiri">区切り文字</param>
    ''' <param name="PI_Kakomi">囲み文字</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>=0:正常 <0:エラー</returns>
    ''' <remarks></remarks>
    Private Function MakeTxt(ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku), _
                           ByRef PI_FileNm As String, _
                           ByRef PI_ColTitle As Boolean, _
                           ByRef PI_Kugiri As String, _
                           ByRef PI_Kakomi As String, _
                           ByRef PO_ErrMsg As String) As Integer
        Dim intRtn As Integer
        Dim strSQL As String = ""
        Dim ds As DataSet = Nothing
        ' Same flow as MakeExcelWkTxt, but it writes the user's chosen file directly with the
        ' chosen delimiter and enclosure; -255 remains unless every row is written.
        Dim intRet As Integer = -255

        Try
            PO_ErrMsg = ""

            m_frmSyori = New FRM_COM09_001(Me, True, New String() _
                             {"データ取得中", "データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            SetJoken()
            'データ取得
            ds = New DataSet
            intRtn = m_clsSurTnk.GetTokskSurTnk(ds, "", PO_ErrMsg)
            If intRtn < 0 Then
                Exit Try
            ElseIf intRtn = 15 Then
                PO_ErrMsg = "出力するデータがありません"
                Exit Try
            End If
            m_frmSyori.CountUp(0)

            '画面の表示を更新
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ' Overwrites the target file in Shift_JIS.
            Using sw As New IO.StreamWriter(PI_FileNm, False, System.Text.Encoding.GetEncoding("shift_jis"))
                Dim strDataRow As String = ""
                Dim ii As Integer
                Dim intFld As Integer
                ' The heading line is separated by PI_Kugiri, the same as the data lines.
                If PI_ColTitle Then
                    '見出し
                    strDataRow = ""
                    For intFld = 0 To PI_OutList.Count - 1
                        If intFld <> 0 Then
                            strDataRow &= PI_Kugiri
                        End If
                        strDataRow &= PI_OutList(intFld).JpnColNm
                    Next
                    sw.WriteLine(strDataRow)
                End If
                '入力テーブル
                With ds.Tables(0)
                    m_frmSyori.SetBarValue(.Rows.Count, 0, 0)
                    Dim strColNm As String
                    Dim strColJpnNm As String
                    For ii = 0 To .Rows.Count - 1
                        strDataRow = ""
                        For intFld = 0 To PI_OutList.Count - 1
                            If intFld <> 0 Then
                                strDataRow &= PI_Kugiri
                            End If
                            strColNm = PI_OutList(intFld).SqlColNm
                            strColJpnNm = PI_OutList(intFld).JpnColNm
                            ' Every General column is passed through its FormatStr here, unlike
                            ' the Excel route, which also needs a non-empty format string.
                            If PI_OutList(intFld).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral Then
                                '数値
                                If Not .Rows(ii).IsNull(strColNm) Then
                                    strDataRow &= Format(.Rows(ii).Item(strColNm), PI_OutList(intFld).FormatStr)
                                Else
                                    strDataRow &= Format(0, PI_OutList(intFld).FormatStr)
                                End If
                            Else
                                If Not .Rows(ii).IsNull(strColNm) Then
                                    ' Text is trimmed, CR-LF becomes a space, and each enclosure
                                    ' character is doubled before wrapping. With a double quote as
                                    ' enclosure, the value ab"c becomes "ab""c", and a null
                                    ' becomes two enclosure characters.
                                    strDataRow &= PI_Kakomi & Replace(Replace(Trim(.Rows(ii).Item(strColNm)), vbCrLf, " "), PI_Kakomi, PI_Kakomi & PI_Kakomi) & PI_Kakomi
                                Else
                                    '各項目がNullの場合は囲み文字効果を狙ってNull文字を設定する
                                    strDataRow &= PI_Kakomi & PI_Kakomi
                                End If
                            End If
                        Next
                        sw.WriteLine(strDataRow)
                        m_frmSyori.CountUp(1)
                        '画面の表示を更新
                        Application.DoEvents()
                        ' Cancelling leaves the partial file at PI_FileNm and returns -255 with
                        ' the cancel message.
                        If m_frmSyori.CancelClicked Then
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Try
                        End If
                    Next
                End With
            End Using
            'ファイル出力
            ds.Dispose()
            ds = Nothing

            intRet = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString _
                         & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If ds IsNot Nothing Then
                ds.Dispose()
                ds = Nothing
            End If
            Try
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        ' 0 only after the last row was written; otherwise -255 with PO_ErrMsg set.
        Return intRet
    End Function

End Class
