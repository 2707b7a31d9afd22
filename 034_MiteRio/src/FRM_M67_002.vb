' Lets the user set search conditions for per-currency unit prices and export the matching rows
' either to an Excel workbook built with EPPlus or to a delimited text file. One click handler
' serves both export buttons. It checks that the template file exists, fills the column list, and
' shows MasterOutputForm so the user can pick columns and a file name. It then calls
' MakeExcel_Direct or MakeTxt. Both exporters copy the form fields into the shared
' MDL_M67_Main.m_clsTukaTnk.m_Joken through SetJoken, fetch rows with GetTukaTnk, and write them
' while the progress dialog held in m_frmSyori allows cancellation.
Imports OfficeOpenXml ' EPPlusのロードが必須！
Imports System.IO
Imports System.Text

Public Class FRM_M67_002

#Region "出力列挙体定数"
    ''' <summary>
    ''' Appended directly to FK01.gstrXlsDirNm in btnExcel_Click, so the leading backslash supplies
    ''' the path separator.
    ''' </summary>
    Private Const C_LST_FMT_FILENM As String = "\FkHb_ListFmtMst.xlsm"
    Private Const C_WK_TXTFILE_NM As String = "\wk_得意先別商品単価.txt"
    Private Const C_WK_EXP_TXTFILE_NM As String = "\wk_得意先別商品単価Exp.txt"
    Private Const C_LST_EXP_MACRO_NM As String = "gSubMst_MakeExoprt"
#End Region

    ''' <summary>
    ''' Holds the result of the Type.GetType lookup in the Load handler; when it is Nothing the
    ''' Excel button is disabled, even though the Excel export itself goes through EPPlus.
    ''' </summary>
    Private m_ExcelType As System.Type = Nothing ' && V2.5 EXCEL存在チェック用

    ''' <summary>
    ''' Progress dialog shared by MakeTxt and MakeExcel_Direct; each creates it at the start and
    ''' closes it and resets it to Nothing in its Finally block.
    ''' </summary>
    Private m_frmSyori As FRM_COM09_001 = Nothing

    Private Sub FRM_M67_003_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim errMsg As String = ""
        Try
            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            ' Preview and print are hidden on this form; only the Excel and text exports are
            ' offered.
            btnPreview.Visible = False
            btnPrint.Visible = False

            ''V2.5 EXCEL存在チェック
            m_ExcelType = System.Type.GetType("Excel.Application, Excel")
            ' GetType returns Nothing when the type name cannot be resolved, which is taken to
            ' mean Excel is not available.
            If m_ExcelType Is Nothing Then
                btnExcel.Enabled = False
            End If

            ' Shift_JIS is the default, and when the encoding panel is hidden below, text output
            ' always uses Shift_JIS.
            radShift_JIS.Checked = True
            '' && V3.7
            If FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
                ' The encoding choice is only exposed when the foreign-use setting is Ari.
                lblMojiCode_Title.Visible = True
                pnlMojiCode.Visible = True
            Else
                lblMojiCode_Title.Visible = False
                pnlMojiCode.Visible = False
            End If

            Me.ActiveControl = txtTukaCd

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is this method, so the message names this class and
            ' method after the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString _
                                                 + vbCrLf + st.GetMethod().Name

        Finally
            ' The message is shown from Finally, so any failure during setup is reported without
            ' closing the form.
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "通貨別単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub FRM_M67_003_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        'キーダウン
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Escape
                e.Handled = True
                ' Escape reuses the close button handler, which ignores its arguments, so passing
                ' Nothing is harmless.
                btnOK_Click(Nothing, Nothing)
        End Select

    End Sub

#Region "閉じるボタン押下"
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
#End Region

#Region "検索条件の設定"
    Private Sub SetJoken()
        ' Resetting the shared condition first keeps values from an earlier export from leaking
        ' into this one, because only the fields below are set.
        Call MDL_M67_Main.m_clsTukaTnk.m_Joken.Initialize()

        ' Marks the currency code as not required, so the search runs even when the currency box
        ' is left blank.
        MDL_M67_Main.m_clsTukaTnk.m_Joken.tukaCd_Hissu = False
        MDL_M67_Main.m_clsTukaTnk.m_Joken.TukaCd = Me.txtTukaCd.Text.Trim
        MDL_M67_Main.m_clsTukaTnk.m_Joken.HinCd1 = Me.txtHinCd_Fr.Text.Trim
        MDL_M67_Main.m_clsTukaTnk.m_Joken.HinCd2 = Me.txtHinCd_To.Text.Trim
        ' Ticking the box restricts the search to items flagged SiyoOn; otherwise all items are
        ' searched.
        MDL_M67_Main.m_clsTukaTnk.m_Joken.HinSiyoKbn = If(chkSiyoOn.Checked = True, defFindSiyoKbn.SiyoOn, defFindSiyoKbn.All) ' && V3.6
        MDL_M67_Main.m_clsTukaTnk.m_Joken.HinNm_Like = Me.txtHinNm_Like.Text.Trim
        MDL_M67_Main.m_clsTukaTnk.m_Joken.HinBnrCd1 = Me.txtHinBnrCd1.Text.Trim
        MDL_M67_Main.m_clsTukaTnk.m_Joken.HinBnrCd2 = Me.txtHinBnrCd2.Text.Trim
        MDL_M67_Main.m_clsTukaTnk.m_Joken.HinBnrCd3 = Me.txtHinBnrCd3.Text.Trim
        MDL_M67_Main.m_clsTukaTnk.m_Joken.HinBnrCd4 = Me.txtHinBnrCd4.Text.Trim
        MDL_M67_Main.m_clsTukaTnk.m_Joken.HinBnrCd5 = Me.txtHinBnrCd5.Text.Trim
        MDL_M67_Main.m_clsTukaTnk.m_Joken.HinBnrCd6 = Me.txtHinBnrCd6.Text.Trim

    End Sub

#End Region
#Region "エクセル出力をクリック"
    ' V6.0.0 不要変数を削除
    Private Sub btnExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExcel.Click, btnText.Click
        ' Every early Exit Sub leaves its message here, and the Finally block displays it, so
        ' failures need no separate MessageBox call.
        Dim errMsg As String = ""
        Dim selForm As MasterOutputForm = Nothing

        Try
            ' A nonzero result means the template is missing; the export stops before any dialog
            ' is shown.
            If Com05_CheckFileExist(FK01.gstrXlsDirNm & C_LST_FMT_FILENM, False) <> 0 Then
                errMsg = "テンプレートファイルがありません" & vbCrLf _
                            & "(" & FK01.gstrXlsDirNm & "\FkHb_ListFmtMst.xlsm)"
                Exit Sub
            End If

            ' The button is told apart by control name; DirectCast requires the sender to be a
            ' Control, which holds for the two button events this handler serves.
            If DirectCast(sender, Control).Name = "btnExcel" Then
                selForm = New MasterOutputForm(defMstOutListType.Excel _
                                        , "通貨別単価")
            Else
                selForm = New MasterOutputForm(defMstOutListType.Text _
                                        , "通貨別単価")
            End If

            ' The dialog's column list must be filled before ShowDialog so the user can choose
            ' from it.
            Call CreateKoumokuList(selForm.m_List)
            ' Any result other than OK counts as a cancel; the dialog is disposed and nothing is
            ' written.
            If selForm.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                selForm.Dispose()
                selForm = Nothing
                Exit Sub
            End If
            Try
                ' File.Delete does not throw when the file is absent, so an exception here usually
                ' means the file is locked or not writable, and the export is abandoned.
                System.IO.File.Delete(selForm.m_FileName)
            Catch ex As Exception
                errMsg = "既存ファイルの削除に失敗しました" + vbCrLf + ex.Message
                Exit Sub
            End Try

            'ex start

            If DirectCast(sender, Control).Name = "btnExcel" Then
                'ログ出力
                FK01_WriteOpeLog("エクセル", "通貨コード: " & txtTukaCd.Text)

                ' A negative return leaves its reason in errMsg for the Finally block; on success
                ' no message box is shown.
                If MakeExcel_Direct(selForm.m_SelCol, selForm.m_FileName, errMsg) < 0 Then
                    Exit Sub
                End If

            Else
                'ログ出力
                FK01_WriteOpeLog("テキスト", "通貨コード: " & txtTukaCd.Text)
                ' && V8.0 't挿入
                If MakeTxt(selForm.m_SelCol, selForm.m_FileName, selForm.m_ColTitle, selForm.Delimiter, selForm.m_Kakomi, errMsg) < 0 Then
                    Exit Sub
                Else
                    ' Only the text path confirms completion with a message.
                    MessageBox.Show("出力しました", "通貨別単価登録", MessageBoxButtons.OK)
                End If
            End If
            'ex End

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString _
                                                 + vbCrLf + st.GetMethod().Name
        Finally
            ' Disposes the output dialog on every path, including the early exits above.
            If selForm Is Nothing = False Then
                selForm.Dispose()
                selForm = Nothing
            End If
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "通貨別単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ' 出力項目を作成する
    Private Sub CreateKoumokuList(ByRef PO_KoumokuList As List(Of gtypMstListKoumoku))
        ' One variable is reset with Initialize before each entry, so no settings carry over from
        ' the previous column.
        Dim KoumokuLine As gtypMstListKoumoku
        KoumokuLine = New gtypMstListKoumoku
        With PO_KoumokuList
            ' The list is cleared first; the order of the Add calls below sets the column order
            ' offered to the user.
            .Clear()

            KoumokuLine.Initialize()
            KoumokuLine.JpnColNm = "通貨コード"
            KoumokuLine.SqlColNm = "TUKA_CD"
            KoumokuLine.XlsDataType = defMstListExcelFormat.xlText
            KoumokuLine.checked = False
            .Add(KoumokuLine)

            KoumokuLine.Initialize()
            KoumokuLine.JpnColNm = "商品コード"
            KoumokuLine.SqlColNm = "HIN_CD"
            KoumokuLine.XlsDataType = defMstListExcelFormat.xlText
            KoumokuLine.checked = False
            .Add(KoumokuLine)

            KoumokuLine.Initialize()
            KoumokuLine.JpnColNm = "品名"
            KoumokuLine.SqlColNm = "HIN_NM"
            KoumokuLine.XlsDataType = defMstListExcelFormat.xlText
            KoumokuLine.checked = False
            .Add(KoumokuLine)

            KoumokuLine.Initialize()
            ' The caption for the second name column comes from the configured
            ' FK01.gstrKIKAKU_TITLE rather than a fixed string.
            KoumokuLine.JpnColNm = FK01.gstrKIKAKU_TITLE
            KoumokuLine.SqlColNm = "HIN_NM2"
            KoumokuLine.XlsDataType = defMstListExcelFormat.xlText
            KoumokuLine.checked = False
            .Add(KoumokuLine)

            ' && V5.0 小数点桁数設定機能追加 CLS_M67_TukaTnk.vb
            KoumokuLine.Initialize()
            KoumokuLine.JpnColNm = "数量売上単価"
            KoumokuLine.SqlColNm = "URI_SUR_TNK"
            ' xlGeneral together with FormatStr marks a numeric column; both exporters treat such
            ' columns as numbers and every other column as text.
            KoumokuLine.XlsDataType = defMstListExcelFormat.xlGeneral
            KoumokuLine.SyosuKeta = 4
            ' Four decimal places with grouping, for example 1234.5 is written as 1,234.5000 in
            ' the text export; SyosuKeta matches the four places.
            KoumokuLine.FormatStr = "#,##0.0000"
            KoumokuLine.checked = False
            .Add(KoumokuLine)

            KoumokuLine.Initialize()
            KoumokuLine.JpnColNm = "重量売上単価"
            KoumokuLine.SqlColNm = "URI_JUR_TNK"
            KoumokuLine.XlsDataType = defMstListExcelFormat.xlGeneral
            KoumokuLine.SyosuKeta = 4
            KoumokuLine.FormatStr = "#,##0.0000"
            KoumokuLine.checked = False
            .Add(KoumokuLine)

            KoumokuLine.Initialize()
            KoumokuLine.JpnColNm = "ｹｰｽ売上単価"
            KoumokuLine.SqlColNm = "URI_CASE_TNK"
            KoumokuLine.XlsDataType = defMstListExcelFormat.xlGeneral
            KoumokuLine.SyosuKeta = 4
            KoumokuLine.FormatStr = "#,##0.0000"
            KoumokuLine.checked = False
            .Add(KoumokuLine)

            KoumokuLine.Initialize()
            KoumokuLine.JpnColNm = "数量仕入単価"
            KoumokuLine.SqlColNm = "SIR_SUR_TNK"
            KoumokuLine.XlsDataType = defMstListExcelFormat.xlGeneral
            KoumokuLine.SyosuKeta = 4
            KoumokuLine.FormatStr = "#,##0.0000"
            KoumokuLine.checked = False
            .Add(KoumokuLine)

            KoumokuLine.Initialize()
            KoumokuLine.JpnColNm = "重量仕入単価"
            KoumokuLine.SqlColNm = "SIR_JUR_TNK"
            KoumokuLine.XlsDataType = defMstListExcelFormat.xlGeneral
            KoumokuLine.SyosuKeta = 4
            KoumokuLine.FormatStr = "#,##0.0000"
            KoumokuLine.checked = False
            .Add(KoumokuLine)

        End With
    End Sub
    ''' <summary>
    ''' Returns 0 on success and -255 on any failure or cancel, with the reason left in PO_ErrMsg.
    ''' PI_OutList is the column set the user selected, written in list order.
    ''' </summary>
    Private Function MakeTxt(ByRef PI_OutList As List(Of gtypMstListKoumoku) _
                            , ByRef PI_FileNm As String _
                            , ByRef PI_ColTitle As Boolean _
                            , ByRef PI_Kugiri As String _
                            , ByRef PI_Kakomi As String _
                            , ByRef PO_ErrMsg As String) As Integer

        Dim retI As Integer
        Dim wkLine As String = ""
        Dim SelDs As DataSet = Nothing
        Dim i As Integer
        Dim j As Integer
        ' Stays at -255 unless every step below completes, so any Exit Try or exception yields a
        ' failure result.
        Dim iRet As Integer = -255        '//V1.8 VSNetコンバート対応

        Try
            PO_ErrMsg = ""

            Dim enc As Encoding
            ' The two captions are the two stages; stage 0 is advanced once after fetching and
            ' stage 1 once per written row.
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            Call SetJoken()
            SelDs = New DataSet
            ' A negative result is an error whose message GetTukaTnk has already placed in
            ' PO_ErrMsg; 15 is treated as no matching data.
            retI = MDL_M67_Main.m_clsTukaTnk.GetTukaTnk(SelDs, "", PO_ErrMsg)
            If retI < 0 Then
                Exit Try
            Else
                '' && V3.5
                If retI = 15 Then
                    PO_ErrMsg = "出力するデータがありません"
                    Exit Try
                End If
            End If

            m_frmSyori.CountUp(0)
            Application.DoEvents()
            ' Cancel is checked once after the fetch and again after every row.
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ' && V3.7
            If radShift_JIS.Checked = True Then
                enc = System.Text.Encoding.GetEncoding("shift_jis")
            Else
                enc = System.Text.Encoding.GetEncoding("utf-8")
            End If

            ' False means an existing file is overwritten rather than appended to.
            Using SW As New StreamWriter(PI_FileNm, False, enc)
                ' The title row joins the Japanese column names with the delimiter and never wraps
                ' them in the enclosure character.
                If PI_ColTitle Then
                    wkLine = ""
                    For j = 0 To PI_OutList.Count - 1
                        If j <> 0 Then
                            wkLine = wkLine & PI_Kugiri
                        End If
                        wkLine = wkLine & PI_OutList(j).JpnColNm
                    Next
                    SW.WriteLine(wkLine) 'タイトル行
                End If

                With SelDs.Tables(0)
                    Dim fldNm As String
                    Dim fldJpnNm As String

                    m_frmSyori.SetBarValue(.Rows.Count, 0, 0)
                    For i = 0 To .Rows.Count - 1
                        wkLine = ""
                        For j = 0 To PI_OutList.Count - 1
                            If j <> 0 Then
                                wkLine = wkLine & PI_Kugiri
                            End If
                            fldNm = PI_OutList(j).SqlColNm
                            fldJpnNm = PI_OutList(j).JpnColNm
                            ' Numeric columns are written unquoted through their format string; a
                            ' null becomes a formatted zero, for example 0.0000.
                            If PI_OutList(j).XlsDataType = defMstListExcelFormat.xlGeneral Then
                                If .Rows(i).IsNull(fldNm) = False Then
                                    ' && V5.0 小数点対応 CLS_G10_BuiText.vb
                                    wkLine = wkLine & Format(.Rows(i).Item(fldNm), PI_OutList(j).FormatStr)
                                Else
                                    wkLine = wkLine & Format(0, PI_OutList(j).FormatStr)
                                End If
                            Else
                                If .Rows(i).IsNull(fldNm) = False Then
                                    ' Text is trimmed, CRLF becomes a space, and any enclosure
                                    ' character inside is doubled; with a double quote as
                                    ' enclosure, A"B is written as "A""B".
                                    wkLine = wkLine & PI_Kakomi & Replace(Replace(Trim(CStr(.Rows(i).Item(fldNm))), vbCrLf, " "), PI_Kakomi, PI_Kakomi & PI_Kakomi) & PI_Kakomi
                                Else
                                    ' A null text value becomes an empty enclosed field, such as
                                    ' "", so the column count stays the same on every line.
                                    wkLine = wkLine & PI_Kakomi & PI_Kakomi
                                End If
                            End If
                        Next
                        SW.WriteLine(wkLine)
                        m_frmSyori.CountUp(1)
                        Application.DoEvents()
                        ' Cancelling mid-way leaves the Using block, which closes the file with
                        ' the lines written so far, and the result stays -255.
                        If m_frmSyori.CancelClicked = True Then
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Try
                        End If
                    Next

                End With

            End Using

            ' Set to Nothing after disposal so the Finally block does not dispose it a second
            ' time.
            SelDs.Dispose()
            SelDs = Nothing

            iRet = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString _
                                                 + vbCrLf + st.GetMethod().Name

        Finally
            If SelDs Is Nothing = False Then '//V1.8 VSNetコンバート対応
                SelDs.Dispose()
                SelDs = Nothing
            End If

            ' Errors while closing the progress dialog are swallowed so they cannot replace the
            ' message already in PO_ErrMsg.
            Try
                If m_frmSyori Is Nothing = False Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
        Return iRet
    End Function
#Region "エクセル出力(OpenXML直接)"  ' V6.0.0 (クリア版)
    ''' <summary>
    ''' OpenXmlを使用した直接出力（通貨単価）
    ''' </summary>
    Private Function MakeExcel_Direct(ByRef PI_OutList As List(Of gtypMstListKoumoku) _
                        , ByRef PI_FileNm As String _
                        , ByRef PO_ErrMsg As String) As Integer

        Dim retI As Integer
        Dim SelDs As DataSet = Nothing
        Dim rwCnt As Integer
        ' Like MakeTxt, this returns 0 only when the workbook has been saved, and -255 otherwise.
        Dim res As Integer = -255        '//V1.8 VSNetコンバート対応
        Dim XlXP As OfficeOpenXml.ExcelPackage = Nothing

        Try
            PO_ErrMsg = ""

            ' Uses the same two-stage progress dialog and cancel checks as MakeTxt.
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            Call SetJoken()
            SelDs = New DataSet
            retI = MDL_M67_Main.m_clsTukaTnk.GetTukaTnk(SelDs, "", PO_ErrMsg)
            If retI < 0 Then
                Exit Try
            Else
                If retI = 15 Then
                    PO_ErrMsg = "出力するデータがありません"
                    Exit Try
                End If
            End If

            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ' OpenXML 用 *************************************************
            Dim XlFI As System.IO.FileInfo = New System.IO.FileInfo(PI_FileNm)
            ' The old file is removed so EPPlus creates a new package instead of opening an
            ' existing workbook. A new FileInfo is made because the old instance keeps its earlier
            ' Exists state.
            If XlFI.Exists Then
                XlFI.Delete()
                XlFI = New System.IO.FileInfo(PI_FileNm)
            End If
            XlXP = New ExcelPackage(XlFI)
            ' Row 1 holds the headers; each column gets its font and number format here, so the
            ' data rows inherit them.
            Dim XlWS As ExcelWorksheet = XlXP.Workbook.Worksheets.Add("Sheet1")
            rwCnt = 1
            For i As Integer = 0 To PI_OutList.Count - 1
                XlWS.Cells(rwCnt, (i + 1)).Value = PI_OutList(i).JpnColNm
                XlWS.Column(i + 1).Style.Font.Name = "Meiryo UI"
                ' 表示形式設定 V6.3.9
                If PI_OutList(i).XlsDataType = defMstListExcelFormat.xlGeneral AndAlso PI_OutList(i).FormatStr <> "" Then
                    ' 数値で"#,##0.00" 等の形式がある時
                    XlWS.Column(i + 1).Style.Numberformat.Format = PI_OutList(i).FormatStr
                Else
                    ' 文字列又は表示形式却下の時
                    XlWS.Column(i + 1).Style.Numberformat.Format = "@"
                End If
            Next
            ' Data starts on row 2, directly under the header row.
            rwCnt += 1

            For LoopCnt As Integer = 0 To SelDs.Tables(0).Rows.Count - 1
                Dim row As DataRow = SelDs.Tables(0).Rows(LoopCnt)
                For i As Integer = 0 To PI_OutList.Count - 1
                    Dim fldNm As String = PI_OutList(i).SqlColNm
                    Dim fldJpnNm As String = PI_OutList(i).JpnColNm
                    ' This uses the same numeric test as the header loop, so a number is written
                    ' only to a column that already has a numeric format.
                    If PI_OutList(i).XlsDataType = defMstListExcelFormat.xlGeneral And PI_OutList(i).FormatStr <> "" Then
                        If row.IsNull(fldNm) = False Then
                            ' CDec stores a real number rather than text, so the column format
                            ' applies; a null is written as 0.
                            XlWS.Cells(rwCnt, (i + 1)).Value = CDec(row(fldNm))
                        Else
                            XlWS.Cells(rwCnt, (i + 1)).Value = 0
                        End If
                    Else
                        If row.IsNull(fldNm) = False Then
                            ' Text cells get the same trim and CRLF replacement as the text
                            ' export, but no enclosure or doubling.
                            XlWS.Cells(rwCnt, (i + 1)).Value =
                                   Replace(CStr(row(fldNm)).Trim(), vbCrLf, " ")
                        Else
                            XlWS.Cells(rwCnt, (i + 1)).Value = ""
                        End If
                    End If
                Next
                rwCnt += 1
                m_frmSyori.CountUp(1)
                Application.DoEvents()
                ' Cancelling here skips Save, so with the old file already deleted, no workbook is
                ' left on disk, and the package is disposed in Finally.
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            ' AutoFit runs after all rows are filled so widths reflect the data as well as the
            ' headers.
            XlWS.Cells.AutoFitColumns() ' 自動幅
            XlXP.Save()
            ' The saved path is handed to COM08_OpenFile only after Save has succeeded.
            COM08_OpenFile(PI_FileNm)
            ' OpenXML 用　ここまで *************************************************
            SelDs.Dispose()
            SelDs = Nothing

            res = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString _
                                                 + vbCrLf + st.GetMethod().Name

        Finally
            If SelDs Is Nothing = False Then '//V1.8 VSNetコンバート対応
                SelDs.Dispose()
                SelDs = Nothing
            End If

            Try
                If m_frmSyori Is Nothing = False Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            ' The package is disposed on every path, including cancel and exceptions, which
            ' releases the target file.
            If XlXP Is Nothing = False Then
                XlXP.Dispose()
                XlXP = Nothing
            End If
        End Try
        Return res
    End Function

#End Region

#End Region

End Class
