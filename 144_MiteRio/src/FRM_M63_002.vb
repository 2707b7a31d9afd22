' Exports billing-party balance data as an Excel workbook or a delimited text file. The data
' covers the customer code, short name, and three balance dates and amounts, for the code range
' typed into the form. On load the form decides which buttons and options are available. Both
' export buttons run btnExcel_Click, which checks the template file, builds the column list with
' CreateKoumokuList and lets MasterOutputForm collect the chosen columns and file settings. It
' then deletes any existing target file and calls MakeExcel_Direct or MakeTxt. Both writers fetch
' rows through m_clsToksk.GetSeqskZan, share the progress form in m_frmSyori, and return 0 on
' success or -255 with a message in PO_ErrMsg.
Option Explicit On
Public Class FRM_M63_002
    Private Const C_LST_FMT_FILENM As String = "\FkHb_ListFmtMst.xlsm"
    Private Const C_WK_TXTFILE_NM As String = "\wk_請求先残高登録.txt"
    Private Const C_WK_EXP_TXTFILE_NM As String = "\wk_請求先残高登録Exp.txt"
    Private Const C_LST_EXP_MACRO_NM As String = "gSubMst_MakeExoprt"

    ''' <summary>
    ''' Set once at load; when the Excel application type cannot be resolved it stays Nothing and
    ''' the Excel button is disabled.
    ''' </summary>
    Private m_ExcelType As Type = Nothing
    ''' <summary>
    ''' Progress dialog created at the start of MakeTxt and MakeExcel_Direct and closed and cleared
    ''' in each one's Finally block.
    ''' </summary>
    Private m_frmSyori As FRM_COM09_001 = Nothing

    Private Sub FRM_M63_002_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim wkMsgErr As String = ""
        Try
            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            btnPreview.Visible = False
            btnPrint.Visible = False

            ' Type.GetType with a type name returns Nothing rather than throwing when the type
            ' cannot be loaded, so the check below is how a missing Excel installation is
            ' detected.
            m_ExcelType = Type.GetType("Excel.Application, Excel")
            If m_ExcelType Is Nothing Then
                btnExcel.Enabled = False
            End If

            radShift_JIS.Checked = True
            ' The character-code choice is only shown under this setting; otherwise Shift_JIS
            ' stays checked and every text export is written in Shift_JIS.
            If gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
                lblMojiCode_Title.Visible = True
                pnlMojiCode.Visible = True
            Else
                lblMojiCode_Title.Visible = False
                pnlMojiCode.Visible = False
            End If

            Me.ActiveControl = txtSeqskCdFrom

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this handler, so the message names this form class
            ' and method after the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wkMsgErr = ex.Message & vbCrLf & vbCrLf &
                       sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                       sf.GetMethod().Name
        Finally
            ' All errors surface here, after the Try, so the form still opens with whatever was
            ' set up before the failure.
            If wkMsgErr <> "" Then
                MessageBox.Show(wkMsgErr, "請求先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    '   キー操作の処理
    Private Sub FRM_M63_003_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' InStr returns the 1-based position or 0, which converts to True or False; only
                ' controls whose Tag contains this marker move focus on Enter, so others keep
                ' their normal Enter behaviour.
                If InStr(Me.ActiveControl.Tag, "Enter移動する", CompareMethod.Binary) Then
                    e.Handled = True
                    Call Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                End If
            Case Keys.Escape
                ' Escape is consumed and closes the form through the OK button's handler, which
                ' ignores its arguments, so Nothing is passed for both.
                e.Handled = True
                Call btnOK_Click(Nothing, Nothing)

        End Select
    End Sub
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shared by the Excel and text buttons; the sender's Name decides the output type here and
    ''' again below, so any control not named btnExcel takes the text path.
    ''' </summary>
    Private Sub btnExcel_Click(sender As Object, e As EventArgs) Handles btnExcel.Click, btnText.Click
        Dim wkMsgErr As String = ""
        Dim frm As MasterOutputForm = Nothing
        Dim wkResult As Integer
        Try
            '設定名の入ったExcelファイルをオープンする

            If Com05.Com05_CheckFileExist(gstrXlsDirNm & C_LST_FMT_FILENM, False) <> 0 Then
                ' Any nonzero result from Com05_CheckFileExist is treated as the template being
                ' absent; the message is shown by the Finally block.
                wkMsgErr = "テンプレートファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\FkHb_ListFmtMst.xlsm" & ")"
                Exit Try
            End If

            If CType(sender, Control).Name = "btnExcel" Then
                frm = New MasterOutputForm(defMstOutListType.Excel, "請求先残高登録")
            Else
                frm = New MasterOutputForm(defMstOutListType.Text, "請求先残高登録")
            End If
            ' Fills the dialog's m_List with the available columns; after OK, m_SelCol holds the
            ' columns the user chose and is what the writers receive.
            Call CreateKoumokuList(frm.m_List)

            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                Try
                    ' File.Delete does not fail when the file is absent, so only a locked or
                    ' protected file reaches the handler below.
                    System.IO.File.Delete(frm.m_FileName)

                Catch ex As Exception
                    wkMsgErr = "既存ファイルの削除に失敗しました" & vbCrLf & ex.Message
                    ' Exit Sub still runs the outer Finally, so the dialog is disposed and this
                    ' message is shown.
                    Exit Sub
                End Try

                If CType(sender, Control).Name = "btnExcel" Then
                    '操作履歴
                    FK01_WriteOpeLog("エクセル", "請求先コード: " & txtSeqskCdFrom.Text & " ～ " & txtSeqskCdTo.Text)
                    ' No completion message follows on this path because MakeExcel_Direct opens
                    ' the saved workbook itself.
                    wkResult = MakeExcel_Direct(frm.m_SelCol, frm.m_FileName, wkMsgErr)
                    If wkResult < 0 Then
                        Exit Try         'エラー
                    End If
                Else
                    'テキスト
                    '操作履歴
                    FK01_WriteOpeLog("テキスト", "請求先コード: " & txtSeqskCdFrom.Text & " ～ " & txtSeqskCdTo.Text)
                    ' The delimiter and enclosing character come from the dialog; the encoding is
                    ' read from the form's radio buttons inside MakeTxt.
                    wkResult = MakeTxt(frm.m_SelCol, frm.m_FileName, frm.m_ColTitle, frm.Delimiter, frm.m_Kakomi, wkMsgErr)
                    If wkResult < 0 Then
                        Exit Try         'エラー
                    End If
                    Call MessageBox.Show("出力しました", "請求先残高登録", MessageBoxButtons.OK)
                End If
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            wkMsgErr = ex.Message & vbCrLf & vbCrLf &
                       sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                       sf.GetMethod().Name
        Finally
            ' Disposing here covers every exit: success, an error result, an exception or the
            ' early Exit Sub.
            If frm IsNot Nothing Then
                frm.Dispose()
                frm = Nothing
            End If
            If wkMsgErr <> "" Then
                MessageBox.Show(wkMsgErr, "請求先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the list from empty with eight columns in output order, all unchecked. The writers
    ''' recognise the three date columns by the Japanese names set here, so renaming them changes
    ''' how those values are written.
    ''' </summary>
    Private Sub CreateKoumokuList(ByRef PO_KoumokuList As List(Of gtypMstListKoumoku))
        Dim wkKoumoku As New gtypMstListKoumoku
        With PO_KoumokuList
            .Clear()
            ' The same work item is reused for every column, so it is reset before each one to
            ' keep no field from the previous column.
            wkKoumoku.Initialize()
            wkKoumoku.JpnColNm = "得意先コード"                  'なしの項目
            wkKoumoku.SqlColNm = "TOKSK_CD"
            wkKoumoku.XlsDataType = defMstListExcelFormat.xlText
            wkKoumoku.checked = False
            .Add(wkKoumoku)

            wkKoumoku.Initialize()
            wkKoumoku.JpnColNm = "得意先略名"               'なしの項目
            wkKoumoku.SqlColNm = "TOKSK_RM"
            wkKoumoku.XlsDataType = defMstListExcelFormat.xlText
            wkKoumoku.checked = False
            .Add(wkKoumoku)

            wkKoumoku.Initialize()
            wkKoumoku.JpnColNm = "売掛残高日"                  'なしの項目
            wkKoumoku.SqlColNm = "ST_URZN_YMD"
            wkKoumoku.XlsDataType = defMstListExcelFormat.xlText
            wkKoumoku.checked = False
            .Add(wkKoumoku)

            wkKoumoku.Initialize()
            wkKoumoku.JpnColNm = "売掛残高"                  'なしの項目
            wkKoumoku.SqlColNm = "ST_URZN_KIN"
            ' xlGeneral with "#,##0" makes the writers treat the amount as a number; for example,
            ' 1234567 is written as 1,234,567 in text, and in Excel it is stored as a decimal
            ' shown with that format.
            wkKoumoku.XlsDataType = defMstListExcelFormat.xlGeneral     '小数点なし
            wkKoumoku.SyosuKeta = 0
            wkKoumoku.FormatStr = "#,##0"
            wkKoumoku.checked = False
            .Add(wkKoumoku)

            wkKoumoku.Initialize()
            wkKoumoku.JpnColNm = "前受残高日"                  'なしの項目
            wkKoumoku.SqlColNm = "ST_MAZN_YMD"
            wkKoumoku.XlsDataType = defMstListExcelFormat.xlText
            wkKoumoku.checked = False
            .Add(wkKoumoku)

            wkKoumoku.Initialize()
            wkKoumoku.JpnColNm = "前受残高"                  'なしの項目
            wkKoumoku.SqlColNm = "ST_MAZN_KIN"
            wkKoumoku.XlsDataType = defMstListExcelFormat.xlGeneral     '小数点なし
            wkKoumoku.SyosuKeta = 0
            wkKoumoku.FormatStr = "#,##0"
            wkKoumoku.checked = False
            .Add(wkKoumoku)

            wkKoumoku.Initialize()
            wkKoumoku.JpnColNm = "請求残高日"                  'なしの項目
            wkKoumoku.SqlColNm = "ST_SEZN_YMD"
            wkKoumoku.XlsDataType = defMstListExcelFormat.xlText
            wkKoumoku.checked = False
            .Add(wkKoumoku)

            wkKoumoku.Initialize()
            wkKoumoku.JpnColNm = "請求残高"                  'なしの項目
            wkKoumoku.SqlColNm = "ST_SEZN_KIN"
            wkKoumoku.XlsDataType = defMstListExcelFormat.xlGeneral     '小数点なし
            wkKoumoku.SyosuKeta = 0
            wkKoumoku.FormatStr = "#,##0"
            wkKoumoku.checked = False
            .Add(wkKoumoku)

        End With

    End Sub
    '----------------------------------------------------------------------------------
    '機能：    テキストファイル作成
    'PI_XXX    :パラメータ 
    '返送値    :0=正常、0以外=異常
    '備考：
    '----------------------------------------------------------------------------------
    Private Function MakeTxt(ByRef PI_OutList As List(Of gtypMstListKoumoku), ByRef PI_FileNm As String,
                             ByRef PI_ColTitle As Boolean, ByRef PI_Kugiri As String, ByRef PI_Kakomi As String, ByRef PO_ErrMsg As String) As Integer
        Dim wOut As String = ""
        Dim myDs As DataSet = Nothing
        Dim wkZandNum As Integer
        ' Stays -255 unless the run reaches the end of the Try, so no data, a fetch error,
        ' cancellation and exceptions all return a negative result.
        Dim wkResult As Integer = -255
        Try
            PO_ErrMsg = ""
            ' The two labels are the progress stages: fetching the data, then writing it.
            m_frmSyori = New FRM_COM09_001(Me, True,                                '処理中画面
                                            {"データ取得中", "データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            'Dataset初期化
            myDs = New DataSet

            'データセット取得
            If chkTokskNomi.Checked = False Then
                ' With the checkbox set, OnlyToksk is used instead so only customers that are
                ' no longer billing parties are listed.
                wkZandNum = m_clsToksk.GetSeqskZan(txtSeqskCdFrom.Text, txtSeqskCdTo.Text, CLS_M32_Toksk.enmTokskType.OnlySeqsk, _
                                                   myDs, "", PO_ErrMsg)
            Else
                ' The checkbox only changes the enmTokskType passed; the code range, dataset and
                ' message arguments are the same in both calls.
                wkZandNum = m_clsToksk.GetSeqskZan(txtSeqskCdFrom.Text, txtSeqskCdTo.Text, CLS_M32_Toksk.enmTokskType.OnlyToksk, _
                                                   myDs, "", PO_ErrMsg)
            End If

            ' A negative count ends the export. A count of 15 is reported as having no data to
            ' output.
            If wkZandNum < 0 Then                       'エラー
                Exit Try
            ElseIf wkZandNum = 15 Then
                'データなし
                PO_ErrMsg = "出力するデータがありません"
                Exit Try
            End If

            '処理バー表示（カウントアップ）
            m_frmSyori.CountUp(0)
            'フォームのコントロールの描画ができるようにする
            Application.DoEvents()
            'Cancelボタンが押されたか調べる
            'Cancelボタンを押されたとき
            If m_frmSyori.CancelClicked Then
                ' DoEvents above lets the progress form handle a pending Cancel click before this
                ' check.
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If
            Dim wEnc As System.Text.Encoding
            ' Shift_JIS unless the other radio button is chosen, in which case UTF-8 is used.
            If radShift_JIS.Checked Then
                wEnc = System.Text.Encoding.GetEncoding("shift_jis")
            Else
                wEnc = System.Text.Encoding.GetEncoding("utf-8")
            End If

            ' False overwrites rather than appends; leaving the Using block by any route closes
            ' the writer.
            Using sw As New System.IO.StreamWriter(PI_FileNm, False, wEnc)
                ' The header row joins the Japanese column names with the delimiter and does not
                ' wrap them in the enclosing character.
                If PI_ColTitle Then
                    '項目名出力（１行目）
                    wOut = ""
                    For j As Integer = 0 To PI_OutList.Count - 1
                        If j <> 0 Then
                            wOut = wOut & PI_Kugiri
                        End If
                        wOut = wOut & PI_OutList(j).JpnColNm
                    Next
                    sw.WriteLine(wOut)
                End If

                Dim tbl As DataTable
                ' Only the first table is read, and its column names must match each SqlColNm or
                ' the Item lookup throws.
                tbl = myDs.Tables(0)
                m_frmSyori.SetBarValue(tbl.Rows.Count, 0, 0)
                Dim wkCol1 As String
                Dim wkColNm As String
                For i As Integer = 0 To tbl.Rows.Count - 1
                    wOut = ""
                    For j As Integer = 0 To PI_OutList.Count - 1
                        If j <> 0 Then
                            wOut = wOut & PI_Kugiri
                        End If
                        wkCol1 = PI_OutList(j).SqlColNm
                        wkColNm = PI_OutList(j).JpnColNm
                        ' Date columns are recognised by their Japanese heading, converted by
                        ' Com06_99toDD and enclosed without doubling any enclosing characters
                        ' inside.
                        If wkColNm = "売掛残高日" OrElse wkColNm = "前受残高日" OrElse wkColNm = "請求残高日" Then
                            wOut = wOut & PI_Kakomi & Com06_99toDD(tbl.Rows(i).Item(wkCol1).ToString) & PI_Kakomi
                        Else
                            ' Numeric columns are never enclosed; a null amount is written as
                            ' Format(0, "#,##0"), that is "0".
                            If PI_OutList(j).XlsDataType = defMstListExcelFormat.xlGeneral Then
                                If tbl.Rows(i).IsNull(wkCol1) = False Then
                                    wOut = wOut & Format(tbl.Rows(i).Item(wkCol1), PI_OutList(j).FormatStr)
                                Else
                                    wOut = wOut & Format(0, PI_OutList(j).FormatStr)
                                End If
                            Else
                                ' Text values are trimmed, line breaks become spaces so each
                                ' record stays on one line, and embedded enclosing characters are
                                ' doubled; with " as the enclosing character, A"B becomes "A""B".
                                ' A null value becomes an empty enclosed field.
                                If tbl.Rows(i).IsNull(wkCol1) = False Then
                                    wOut = wOut & PI_Kakomi &
                                        Replace(Replace(Trim(tbl.Rows(i).Item(wkCol1)), vbNewLine, " "), PI_Kakomi, PI_Kakomi & PI_Kakomi) & PI_Kakomi
                                Else
                                    wOut = wOut & PI_Kakomi & PI_Kakomi
                                End If
                            End If
                        End If
                    Next
                    sw.WriteLine(wOut)

                    '処理バー表示（カウントアップ）
                    m_frmSyori.CountUp(1)
                    'フォームのコントロールの描画ができるようにする
                    Application.DoEvents()
                    'Cancelボタンが押されたか調べる
                    'Cancelボタンを押されたとき
                    If m_frmSyori.CancelClicked Then
                        ' Leaving here exits the Using block, so the rows written so far stay in
                        ' the file while the result remains -255.
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next
                tbl = Nothing
            End Using

            myDs.Dispose()                  '後始末
            myDs = Nothing

            ' Reached only after every row is written without cancellation.
            wkResult = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                      sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                      sf.GetMethod().Name
        Finally
            If myDs IsNot Nothing Then
                myDs.Dispose()              'Dataset削除
                myDs = Nothing
            End If
            ' Closing the progress form is wrapped separately so a failure there cannot escape the
            ' Finally block and replace the result or the error message.
            Try
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

        End Try
        Return wkResult
    End Function
    '----------------------------------------------------------------------------------
    '機能：    エクセルに直接書き込み
    'PI_XXX    :パラメータ 
    'PO_ErrMsg :エラーのときのエラーメッセージ
    '備考：
    '----------------------------------------------------------------------------------
    Private Function MakeExcel_Direct(ByRef PI_OutList As List(Of gtypMstListKoumoku), ByRef PI_FileNm As String, ByRef PO_ErrMsg As String) As Integer
        Dim myDs As DataSet = Nothing
        Dim wRow As Integer
        ' Same convention as MakeTxt: -255 unless the workbook is saved and opened without error.
        Dim wkResult As Integer = -255
        Dim epExcel As OfficeOpenXml.ExcelPackage = Nothing
        Dim epWorkSheet As OfficeOpenXml.ExcelWorksheet
        Dim wkZandNum As Integer
        Try
            PO_ErrMsg = ""
            m_frmSyori = New FRM_COM09_001(Me, True,                                '処理中画面
                                            {"データ取得中", "データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            'Dataset初期化
            myDs = New DataSet

            'データセット取得                   
            If chkTokskNomi.Checked = False Then
                wkZandNum = m_clsToksk.GetSeqskZan(txtSeqskCdFrom.Text, txtSeqskCdTo.Text, CLS_M32_Toksk.enmTokskType.OnlySeqsk,
                                                   myDs, "", PO_ErrMsg)
            Else
                wkZandNum = m_clsToksk.GetSeqskZan(txtSeqskCdFrom.Text, txtSeqskCdTo.Text, CLS_M32_Toksk.enmTokskType.OnlyToksk,
                                                   myDs, "", PO_ErrMsg)
            End If
            If wkZandNum < 0 Then                       'エラー
                Exit Try
            ElseIf wkZandNum = 15 Then
                'データなし
                PO_ErrMsg = "出力するデータがありません"
                Exit Try
            End If

            '処理バー表示（カウントアップ）
            m_frmSyori.CountUp(0)
            'フォームのコントロールの描画ができるようにする
            Application.DoEvents()
            'Cancelボタンが押されたか調べる
            'Cancelボタンを押されたとき
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            Dim fi As System.IO.FileInfo
            fi = New System.IO.FileInfo(PI_FileNm)
            ' An ExcelPackage built on an existing file loads that workbook, so the file is
            ' removed first; FileInfo caches its Exists state, so it is recreated after the
            ' delete.
            If fi.Exists Then
                fi.Delete()
                fi = New System.IO.FileInfo(PI_FileNm)
            End If

            epExcel = New OfficeOpenXml.ExcelPackage(fi)
            With epExcel
                ' Row 1 holds the headings; each column's font and number format are set here, for
                ' all of its rows.
                epWorkSheet = .Workbook.Worksheets.Add("Sheet1")
                wRow = 1
                For i As Integer = 0 To PI_OutList.Count - 1
                    epWorkSheet.Cells(wRow, i + 1).Value = PI_OutList(i).JpnColNm
                    epWorkSheet.Column(i + 1).Style.Font.Name = "Meiryo UI"
                    ' A column gets its numeric format only when it is xlGeneral and has a format
                    ' string; all other columns, including the dates, get the text format "@".
                    If PI_OutList(i).XlsDataType = defMstListExcelFormat.xlGeneral AndAlso
                        PI_OutList(i).FormatStr <> "" Then
                        epWorkSheet.Column(i + 1).Style.Numberformat.Format = PI_OutList(i).FormatStr
                    Else
                        epWorkSheet.Column(i + 1).Style.Numberformat.Format = "@"     'テキストの表示形式
                    End If
                Next
                wRow = wRow + 1

                Dim myRow As DataRow
                Dim wkCol1 As String
                Dim wkColNm As String

                ' Data starts at row 2, one worksheet row per row of the first table.
                For i As Integer = 0 To myDs.Tables(0).Rows.Count - 1
                    myRow = myDs.Tables(0).Rows(i)
                    For j As Integer = 0 To PI_OutList.Count - 1
                        wkCol1 = PI_OutList(j).SqlColNm
                        wkColNm = PI_OutList(j).JpnColNm
                        If wkColNm = "売掛残高日" OrElse wkColNm = "前受残高日" OrElse wkColNm = "請求残高日" Then
                            ' Dates are written as the strings returned by Com06_99toDD, so the
                            ' column's text format keeps them as entered.
                            epWorkSheet.Cells(wRow, j + 1).Value = Com06_99toDD(myRow(wkCol1).ToString)
                        Else
                            If PI_OutList(j).XlsDataType = defMstListExcelFormat.xlGeneral And PI_OutList(j).FormatStr <> "" Then
                                If myRow.IsNull(wkCol1) = False Then
                                    ' CDec stores a real number so the column's "#,##0" format
                                    ' applies; a value that cannot be converted throws and is
                                    ' reported by the Catch. A null amount is written as 0.
                                    epWorkSheet.Cells(wRow, j + 1).Value = CDec(myRow(wkCol1))
                                Else
                                    epWorkSheet.Cells(wRow, j + 1).Value = 0
                                End If
                            Else
                                If myRow.IsNull(wkCol1) = False Then
                                    ' Text is trimmed and line breaks are replaced with spaces;
                                    ' Excel cells need no enclosing character, so none is added.
                                    epWorkSheet.Cells(wRow, j + 1).Value =
                                        Replace(CStr(myRow(wkCol1)).Trim, vbNewLine, " ")
                                Else
                                    epWorkSheet.Cells(wRow, j + 1).Value = ""
                                End If
                            End If
                        End If
                    Next
                    wRow = wRow + 1
                    '処理バー表示（カウントアップ）
                    m_frmSyori.CountUp(1)
                    'フォームのコントロールの描画ができるようにする
                    Application.DoEvents()
                    'Cancelボタンが押されたか調べる
                    'Cancelボタンを押されたとき
                    If m_frmSyori.CancelClicked Then
                        ' Cancelling exits before Save, so no workbook is written, and the package
                        ' is disposed unsaved in the Finally block.
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next
                'Autofit
                epWorkSheet.Cells.AutoFitColumns()
                'ファイル保存
                .Save()
            End With
            'エクセル起動
            COM08_OpenFile(PI_FileNm)
            ' The file is opened before the result becomes 0, so an error while opening it returns
            ' -255 even though the workbook was saved.
            myDs.Dispose()                  '後始末
            myDs = Nothing
            wkResult = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                            sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                            sf.GetMethod().Name
        Finally
            If myDs IsNot Nothing Then
                myDs.Dispose()              'Dataset削除
                myDs = Nothing
            End If
            ' The package is disposed on every exit, whether or not it was saved.
            If epExcel IsNot Nothing Then
                epExcel.Dispose()
                epExcel = Nothing
            End If
            ' Wrapped for the same reason as in MakeTxt, so a close failure cannot mask the result
            ' or PO_ErrMsg.
            Try
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

        End Try
        Return wkResult
    End Function
End Class
