''' <summary>
''' Exports the warehouse-by-product master as either an Excel workbook or a delimited text file,
''' filtered by the product code range and warehouse code typed on the form. The Excel and Text
''' buttons share one click handler. It checks that the template workbook exists, fills a column
''' list and lets the MasterOutputForm dialog pick columns and the output file. It then deletes any
''' old file and branches. The Excel path writes two Shift-JIS work files with MakeExcelWkTxt and
''' then runs a macro in the template workbook, while the text path writes the final file directly
''' with MakeTxt. Both writers fetch rows through m_clsHin and drive the progress dialog held in
''' m_frmSyori, which each of them creates and closes.
''' </summary>
Public Class FRM_M53_002

    ''' <summary>
    ''' The template name is appended to FK01.gstrXlsDirNm, so it carries its own leading backslash;
    ''' the two work file names are appended to the temp folder the same way.
    ''' </summary>
    Private Const C_LST_FMT_FILENM = "\FkHb_ListFmtMst.xlsm"
    Private Const C_WK_TXTFILE_NM = "\wk_倉庫別商品登録.txt"
    Private Const C_WK_EXP_TXTFILE_NM = "\wk_倉庫別商品登録Exp.txt"
    ''' <summary>
    ''' Macro inside the template workbook that the Excel path runs after both work files are
    ''' written.
    ''' </summary>
    Private Const C_LST_EXP_MACRO_NM = "gSubMst_MakeExoprt"

    ''' <summary>
    ''' Set in the Load handler and only tested for Nothing, to decide whether the Excel button
    ''' stays enabled.
    ''' </summary>
    Private m_ExcelType As Type = Nothing
    ''' <summary>
    ''' Progress dialog owned by whichever writer is running; each writer creates it at its start
    ''' and closes and clears it in its Finally, so it is Nothing between exports.
    ''' </summary>
    Private m_frmSyori As FRM_COM09_001 = Nothing
    ''' <summary>
    ''' Created together with the form on FK01's main connection; both writers call its GetSoukoHin
    ''' to fetch the rows.
    ''' </summary>
    Private m_clsHin As New CLS_M52_Hin(FK01.gcnnMain)  'M52_HIN(倉庫別商品)用CLS

    '****************************************************************************
    '*  機能：フォームロード処理
    '*  引数：なし
    '*  戻値：なし
    '****************************************************************************
    Private Sub FRM_M53_002_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Stays empty unless the Catch fills it; the Finally shows a message only when it is
        ' non-empty.
        Dim strErrMsg As String = ""

        Try
            'ショートカットキー定義
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            'プレビュー、印刷を無効にする
            btnPreview.Visible = False
            btnPrint.Visible = False

            ' Both outputs start enabled; only the Excel one can be switched off below.
            btnExcel.Enabled = True
            btnText.Enabled = True

            'フォームロード情報属性取得（Excelがインストールされているか判定要）
            m_ExcelType = System.Type.GetType("Excel.Application, Excel")
            ' Type.GetType returns Nothing when the Excel class cannot be found, instead of throwing.
            ' Text output stays available in that case.
            If m_ExcelType Is Nothing Then
                btnExcel.Enabled = False
            End If

            'フォームコントロール初期化
            Me.ActiveControl = txtHinCdFrom  'フォーカス位置

        Catch ex As Exception
            ' Frame 0 of a stack trace taken here is this handler itself, so the message ends with
            ' this form's type and method name under the exception text; every Catch in the form
            ' builds its message this way.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "倉庫別商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    '*****************************************************************************************
    '*  機能：フォームキー処理
    '*  引数：(INP)sender       イベント発生オブジェクト
    '*        (INP)e            イベント引数
    '*  戻値：なし
    '*****************************************************************************************
    Private Sub FRM_M53_003_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Enter is intercepted only for controls whose Tag contains the marker text and is left
        ' alone for the rest; Escape is always handled and routed to the OK handler, which closes
        ' the form.
        Select Case e.KeyCode
            Case Keys.Enter
                'エンター押された時は、Tabと同じ動きに
                If InStr(CType(Me.ActiveControl.Tag, String), "Enter移動する") <> 0 Then
                    e.Handled = True
                    ' Moves forward, only to tab stops, into nested containers, wrapping past the
                    ' last control, the same as pressing Tab.
                    Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                End If
            Case Keys.Escape
                e.Handled = True
                ' Called with Nothing arguments because btnOK_Click does not read them.
                btnOK_Click(Nothing, Nothing)
        End Select

    End Sub


    '****************************************************************************
    '*  機能：フォームＯＫ処理
    '*  引数：なし
    '*  戻値：なし
    '****************************************************************************
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub


    '****************************************************************************
    '*  機能：フォームエクセル処理
    '*  引数：なし
    '*  戻値：なし
    '****************************************************************************
    Private Sub btnExcel_Click(sender As Object, e As EventArgs) Handles btnExcel.Click, btnText.Click
        Dim strErrMsg As String = ""
        ' Declared outside the Try so the Finally can dispose the dialog on every path.
        Dim frmInput As MasterOutputForm = Nothing

        Try

            'エクセルフォーマットマスターファイルチェック
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & C_LST_FMT_FILENM, False) <> 0 Then
                strErrMsg = "テンプレートファイルがありません" & vbCrLf &
                            "(" & FK01.gstrXlsDirNm & "\FkHb_ListFmtMst.xlsm" & ")"
                Exit Try
            End If

            '1.項目選択フォーム起動
            '-------------------------
            If CType(sender, Control).Name = "btnExcel" Then
                frmInput = New MasterOutputForm(MstDef.defMstOutListType.Excel, "倉庫別商品登録")
            Else
                frmInput = New MasterOutputForm(MstDef.defMstOutListType.Text, "倉庫別商品登録")
            End If
            '出力項目リスト作成
            CreateKoumokuList(frmInput.m_List)

            ' On any result other than OK the dialog is disposed and cleared here, so the Finally
            ' does not dispose it a second time and nothing is written.
            If frmInput.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                frmInput.Dispose()
                frmInput = Nothing
                Exit Try
            End If

            '既存の出力ファイル踏襲時、ファイルを削除する
            Try
                ' File.Delete does nothing when the file is absent, so only failures such as a
                ' locked file or a bad path reach the Catch; Exit Sub still runs the outer
                ' Finally, which disposes the dialog and shows this message.
                System.IO.File.Delete(frmInput.m_FileName)
            Catch ex As Exception
                strErrMsg = "既存ファイルの削除に失敗しました" & vbCrLf & ex.Message
                Exit Sub
            End Try

            '2.印刷用Excelワークファイル作成
            '-------------------------
            If CType(sender, Control).Name = "btnExcel" Then
                ' The control file always has the same name in the user's temp folder, so each run
                ' overwrites the previous one; its path is the single extra argument handed to the
                ' macro.
                Dim strFmtTxtFile As String = FK01.gstrMyTmpDirNm & C_WK_TXTFILE_NM
                If MakeExcelWkTxt(frmInput.m_SelCol, strFmtTxtFile, frmInput.m_FileName, strErrMsg) < 0 Then Exit Try

                ' strErrMsg is passed so the call can set it; on a non-zero result the Finally
                ' shows it, and this path shows no success message.
                If Com08.COM08_RunMacro(FK01.gstrXlsDirNm, C_LST_FMT_FILENM, C_LST_EXP_MACRO_NM, frmInput.m_FileName, strErrMsg, {strFmtTxtFile}) <> 0 Then Exit Try
            Else
                ' The dialog's header flag, delimiter and enclosing character pass straight
                ' through; the success message appears only when MakeTxt returns 0.
                If MakeTxt(frmInput.m_SelCol, frmInput.m_FileName, frmInput.m_ColTitle, frmInput.Delimiter, frmInput.m_Kakomi, strErrMsg) < 0 Then Exit Try
                MessageBox.Show("出力しました", "倉庫別商品登録", MessageBoxButtons.OK)
            End If


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod.ReflectedType.ToString & vbCrLf &
                        sf.GetMethod.Name
        Finally
            ' Runs on every exit, including the early Exit Sub above.
            If frmInput IsNot Nothing Then
                frmInput.Dispose()
                frmInput = Nothing
            End If
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "倉庫別商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    '*****************************************************************************
    '*  機能：出力項目リスト作成処理
    '*  引数：PO_KoumokuList (OUT)  出力項目リスト
    '*  戻値：なし
    '*****************************************************************************
    Private Sub CreateKoumokuList(ByRef PO_KoumokuList As List(Of MstDef.gtypMstListKoumoku))     '(OUT)      出力項目リスト

        ' Each block below resets this item, fills in one column and adds it; SqlColNm must match
        ' a column of the table GetSoukoHin returns, because both writers read row values by that
        ' name.
        Dim wKoumoku As New MstDef.gtypMstListKoumoku

        With PO_KoumokuList
            ' Cleared first, so calling this again does not duplicate columns.
            .Clear()

            wKoumoku.Initialize()
            wKoumoku.JpnColNm = "倉庫コード"
            wKoumoku.SqlColNm = "SOUKO_CD"
            wKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            wKoumoku.checked = False
            .Add(wKoumoku)

            wKoumoku.Initialize()
            wKoumoku.JpnColNm = "倉庫名"
            wKoumoku.SqlColNm = "SOUKO_NM"
            wKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            wKoumoku.checked = False
            .Add(wKoumoku)

            wKoumoku.Initialize()
            wKoumoku.JpnColNm = "商品コード"
            wKoumoku.SqlColNm = "HIN_CD"
            wKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            wKoumoku.checked = False
            .Add(wKoumoku)

            wKoumoku.Initialize()
            wKoumoku.JpnColNm = "商品略名"
            wKoumoku.SqlColNm = "HIN_RM"
            wKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            wKoumoku.checked = False
            .Add(wKoumoku)

            wKoumoku.Initialize()
            wKoumoku.JpnColNm = "規格・型番"
            wKoumoku.SqlColNm = "HIN_NM2"
            wKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            wKoumoku.checked = False
            .Add(wKoumoku)

            wKoumoku.Initialize()
            wKoumoku.JpnColNm = "最低在庫量"
            wKoumoku.SqlColNm = "SAITEI_ZAI"
            wKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            ' The three stock-level columns take the weight digits and format when
            ' FK01.gunyTANA_SUR_KBN is the Jur setting, and the quantity ones otherwise.
            If FK01.gunyTANA_SUR_KBN = FKDef.genmTanaSurKbn.Jur Then
                wKoumoku.SyosuKeta = FK01.gKetaJUR_SYOSU_DISP
                wKoumoku.FormatStr = FK01.gstrFmtJurSyosuDisp
            Else
                wKoumoku.SyosuKeta = FK01.gKetaSUR_SYOSU_DISP
                wKoumoku.FormatStr = FK01.gstrFmtSurSyosuDisp
            End If
            wKoumoku.checked = False
            .Add(wKoumoku)

            wKoumoku.Initialize()
            wKoumoku.JpnColNm = "適正在庫量"
            wKoumoku.SqlColNm = "TEKISEI_ZAI"
            wKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            If FK01.gunyTANA_SUR_KBN = FKDef.genmTanaSurKbn.Jur Then
                wKoumoku.SyosuKeta = FK01.gKetaJUR_SYOSU_DISP
                wKoumoku.FormatStr = FK01.gstrFmtJurSyosuDisp
            Else
                wKoumoku.SyosuKeta = FK01.gKetaSUR_SYOSU_DISP
                wKoumoku.FormatStr = FK01.gstrFmtSurSyosuDisp
            End If
            wKoumoku.checked = False
            .Add(wKoumoku)

            wKoumoku.Initialize()
            wKoumoku.JpnColNm = "最大在庫量"
            wKoumoku.SqlColNm = "SAIDAI_ZAI"
            wKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            If FK01.gunyTANA_SUR_KBN = FKDef.genmTanaSurKbn.Jur Then
                wKoumoku.SyosuKeta = FK01.gKetaJUR_SYOSU_DISP
                wKoumoku.FormatStr = FK01.gstrFmtJurSyosuDisp
            Else
                wKoumoku.SyosuKeta = FK01.gKetaSUR_SYOSU_DISP
                wKoumoku.FormatStr = FK01.gstrFmtSurSyosuDisp
            End If
            wKoumoku.checked = False
            .Add(wKoumoku)

            wKoumoku.Initialize()
            wKoumoku.JpnColNm = "開始残高日"
            wKoumoku.SqlColNm = "ST_KAZN_YMD"
            ' Kept as text, so neither writer applies a format to the date.
            wKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            wKoumoku.checked = False
            .Add(wKoumoku)

            ' The opening balance is one column either way, weight (ST_KAZN_JUR) or quantity
            ' (ST_KAZN_SUR), chosen by the same setting, so the list always has eleven entries.
            If FK01.gunyTANA_SUR_KBN = FKDef.genmTanaSurKbn.Jur Then
                wKoumoku.Initialize()
                wKoumoku.JpnColNm = "開始残高重量"
                wKoumoku.SqlColNm = "ST_KAZN_JUR"
                wKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
                wKoumoku.SyosuKeta = FK01.gKetaJUR_SYOSU_DISP
                wKoumoku.FormatStr = FK01.gstrFmtJurSyosuDisp
                wKoumoku.checked = False
                .Add(wKoumoku)
            Else
                wKoumoku.Initialize()
                wKoumoku.JpnColNm = "開始残高数量"
                wKoumoku.SqlColNm = "ST_KAZN_SUR"
                wKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
                wKoumoku.SyosuKeta = FK01.gKetaSUR_SYOSU_DISP
                wKoumoku.FormatStr = FK01.gstrFmtSurSyosuDisp
                wKoumoku.checked = False
                .Add(wKoumoku)
            End If

            wKoumoku.Initialize()
            wKoumoku.JpnColNm = "開始残高金額(税抜)"
            wKoumoku.SqlColNm = "ST_KAZN_KIN_NUKI"
            wKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            ' The amount is fixed at zero decimals with thousands separators, so 1234567 is
            ' written as 1,234,567.
            wKoumoku.SyosuKeta = 0
            wKoumoku.FormatStr = "#,##0"
            wKoumoku.checked = False
            .Add(wKoumoku)
        End With

    End Sub


    '*****************************************************************************
    '*  機能：Excel用作業TEXT作成処理
    '*  引数：PI_OutList     (IN)   出力項目リスト
    '*        PI_FmtTxtFileNm(IN)   変換TEXTファイル
    '*        PI_FileNm      (IN)   出力ファイル名
    '*        PO_ErrMsg      (OUT)  エラーメッセージ
    '*  戻値：  0             正常終了
    '*       -255             エラー・キャンセル
    '*****************************************************************************
    Private Function MakeExcelWkTxt(ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku),    '(IN)   出力項目リスト
                                    ByRef PI_FmtTxtFileNm As String,    '(IN)   変換TEXTファイル
                                    ByRef PI_FileNm As String,          '(IN)   出力ファイル名
                                    ByRef PO_ErrMsg As String           '(OUT)  エラーメッセージ
                                    ) As Integer

        Dim strBuf As String = ""
        Dim strIniHin As String = ""

        Dim dsData As DataSet = Nothing

        ' Starts as the error code and becomes 0 only at the end of the Try, so every Exit Try,
        ' cancel or exception returns -255 with PO_ErrMsg as the reason.
        Dim intResult As Integer = -255

        Try
            PO_ErrMsg = ""

            ' Two-stage progress dialog, fetch then output; it is sized with 1 before the fetch
            ' and counted up once the fetch returns.
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            '１．マスタデータ取得
            '//////////////////////////////////////////////////
            dsData = New DataSet
            Dim intDSRet As Integer
            With m_clsHin
                ' Filters by the from/to product codes and the warehouse code as typed on this
                ' form, with no checks made here.
                intDSRet = .GetSoukoHin(txtHinCdFrom.Text, txtHinCdTo.Text, txtSoukoCd.Text, dsData, strIniHin, PO_ErrMsg)
            End With
            ' A negative return leaves PO_ErrMsg as the call set it; a return of 15 is handled as
            ' no rows to output.
            Select Case intDSRet
                Case Is < 0
                    Exit Try
                Case 15
                    PO_ErrMsg = "出力するデータがありません"
                    Exit Try
            End Select
            m_frmSyori.CountUp(0)
            ' DoEvents lets the dialog process a Cancel click before the flag is read.
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            'ファイルオープン
            Using srCsv As New System.IO.StreamWriter(PI_FmtTxtFileNm, False, System.Text.Encoding.GetEncoding("shift_jis"))

                '１．ファイル行挿入
                '//////////////////////////////////////////////////
                '出力ファイル名書き込み
                srCsv.WriteLine(FK01.gstrMyTmpDirNm & C_WK_EXP_TXTFILE_NM)
                '出力書込みファイル名書き込み
                srCsv.WriteLine(PI_FileNm)
                '項目数書き込み
                srCsv.WriteLine(PI_OutList.Count)

                ' The control file so far holds three lines: the data file path, the final output
                ' path and the column count. The loop below adds two tab-separated lines with one
                ' slot per column: each XlsDataType as its numeric value, then each decimal digit
                ' count.
                Dim intF As Integer

                Dim strExcInsColumnStyle As String = ""
                Dim strExcInsColumnSuusiki As String = ""

                For intF = 0 To PI_OutList.Count - 1

                    If intF <> 0 Then
                        strExcInsColumnStyle = strExcInsColumnStyle & vbTab
                        strExcInsColumnSuusiki = strExcInsColumnSuusiki & vbTab
                    End If

                    strExcInsColumnStyle = strExcInsColumnStyle & CStr(PI_OutList(intF).XlsDataType)

                    ' A digit count of 0 leaves its slot empty; for three columns with counts 0, 2
                    ' and 0 the line is empty, tab, 2, tab, empty, still one slot per column.
                    If PI_OutList(intF).SyosuKeta = 0 Then
                        strExcInsColumnSuusiki = strExcInsColumnSuusiki & ""
                    Else
                        strExcInsColumnSuusiki = strExcInsColumnSuusiki & PI_OutList(intF).SyosuKeta
                    End If

                Next intF

                srCsv.WriteLine(strExcInsColumnStyle)
                srCsv.WriteLine(strExcInsColumnSuusiki)
            End Using

            '２．TEXT出力
            '//////////////////////////////////////////////////
            Using srCsv As New System.IO.StreamWriter(FK01.gstrMyTmpDirNm & C_WK_EXP_TXTFILE_NM, False, System.Text.Encoding.GetEncoding("shift_jis"))

                ' The data file, at the path written on the control file's first line, is
                ' tab-delimited: a header row of the Japanese column names, then one row per
                ' record.
                strBuf = ""

                '1行目：見出し出力
                Dim i As Integer, f As Integer
                For f = 0 To PI_OutList.Count - 1
                    If f <> 0 Then strBuf = strBuf & vbTab
                    strBuf = strBuf & PI_OutList(f).JpnColNm
                Next
                srCsv.WriteLine(strBuf)

                Dim dtData As DataTable = dsData.Tables(0)
                ' The progress total is reset to the row count before rows are written; a table
                ' with no rows still gets its header line.
                m_frmSyori.SetBarValue(dtData.Rows.Count, 0, 0)      '戻り値＝０件あり
                '2行目以降：データ出力
                Dim strColName As String
                For i = 0 To dtData.Rows.Count - 1
                    strBuf = ""
                    For f = 0 To PI_OutList.Count - 1
                        If f <> 0 Then strBuf = strBuf & vbTab
                        strColName = PI_OutList(f).SqlColNm
                        strIniHin = PI_OutList(f).JpnColNm
                        ' Numeric columns are formatted only when they carry a format string; a
                        ' null numeric becomes Format(0, ...), so with "#,##0" it is written as 0,
                        ' not left blank.
                        If PI_OutList(f).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral _
                            And PI_OutList(f).FormatStr <> "" Then
                            If Not dtData.Rows(i).IsNull(strColName) Then
                                strBuf = strBuf & Format(dtData.Rows(i)(strColName), PI_OutList(f).FormatStr)
                            Else
                                strBuf = strBuf & Format(0, PI_OutList(f).FormatStr)
                            End If
                        Else
                            ' Text columns, and numeric ones without a format string, are written
                            ' as they are, with CRLF pairs turned into spaces so a value cannot
                            ' split a row; nulls become empty fields.
                            If Not dtData.Rows(i).IsNull(strColName) Then
                                strBuf = strBuf & Replace(CStr(dtData.Rows(i)(strColName)), vbCrLf, " ")
                            Else
                                strBuf = strBuf & ""
                            End If
                        End If
                    Next
                    srCsv.WriteLine(strBuf)
                    ' Counts one row on the second stage, then checks Cancel; a cancel leaves the
                    ' data file with the rows written so far, closed by the Using block, and the
                    ' -255 result keeps the macro from running.
                    m_frmSyori.CountUp(1)
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked = True Then
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next i
                dtData = Nothing

            End Using
            ' Disposed here on success; the Finally repeats this only when an earlier exit left
            ' dsData set.
            dsData.Dispose()
            dsData = Nothing

            intResult = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod.ReflectedType.ToString & vbCrLf &
                        sf.GetMethod.Name
        Finally
            If dsData IsNot Nothing Then
                dsData.Dispose()
                dsData = Nothing
            End If
            ' Closing the progress dialog has its own Try with an empty Catch, so a failure there
            ' cannot replace the result or the message already set.
            Try
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
        Return intResult

    End Function

    '*****************************************************************************
    '*  機能：TEXT出力処理
    '*  引数：PI_OutList     (IN)   出力項目リスト
    '*        PI_FileNm      (IN)   出力ファイル名
    '*        PI_ColTitle    (IN)   項目名　有／無
    '*        PI_Kugiri      (IN)   区切り文字
    '*        PI_Kakomi      (IN)   囲み文字
    '*        PO_ErrMsg      (OUT)  エラーメッセージ
    '*  戻値：  0             正常終了
    '*       -255             エラー・キャンセル
    '*****************************************************************************
    Private Function MakeTxt(ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku),    '(IN)   出力項目リスト
                             ByRef PI_FileNm As String,                         '(IN)   出力ファイル名
                             ByRef PI_ColTitle As Boolean,                      '(IN)   項目名　有／無
                             ByRef PI_Kugiri As String,                         '(IN)   区切り文字
                             ByRef PI_Kakomi As String,                         '(IN)   囲み文字
                             ByRef PO_ErrMsg As String                          '(OUT)  エラーメッセージ
                             ) As Integer

        ' Same fetch, progress, cancel and 0 or -255 result as MakeExcelWkTxt, but this writes the
        ' user's file directly, using the chosen delimiter and enclosing character.
        Dim strBuf As String = ""
        Dim strIniHin As String = ""

        Dim dsData As DataSet = Nothing

        Dim intResult As Integer = -255

        Try
            PO_ErrMsg = ""

            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            '１．マスタデータ取得
            '//////////////////////////////////////////////////
            dsData = New DataSet
            Dim intDSRet As Integer
            With m_clsHin
                intDSRet = .GetSoukoHin(txtHinCdFrom.Text, txtHinCdTo.Text, txtSoukoCd.Text, dsData, strIniHin, PO_ErrMsg)
            End With
            Select Case intDSRet
                Case Is < 0
                    Exit Try
                Case 15
                    PO_ErrMsg = "出力するデータがありません"
                    Exit Try
            End Select
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            'ファイルオープン
            Using srCsv As New System.IO.StreamWriter(PI_FileNm, False, System.Text.Encoding.GetEncoding("shift_jis"))

                '１．TEXT出力
                '//////////////////////////////////////////////////
                Dim i As Integer, f As Integer

                '1行目：見出し出力
                If PI_ColTitle = True Then
                    ' The header row is written only when the dialog asked for column names; names
                    ' are joined by the delimiter but not enclosed.
                    strBuf = ""
                    For f = 0 To PI_OutList.Count - 1
                        If f <> 0 Then strBuf = strBuf & PI_Kugiri
                        strBuf = strBuf & PI_OutList(f).JpnColNm
                    Next
                    srCsv.WriteLine(strBuf)
                End If

                Dim dtData As DataTable = dsData.Tables(0)
                m_frmSyori.SetBarValue(dtData.Rows.Count, 0, 0)      '戻り値＝０件あり
                '2行目以降：データ出力
                Dim strColName As String
                For i = 0 To dtData.Rows.Count - 1
                    strBuf = ""
                    For f = 0 To PI_OutList.Count - 1
                        If f <> 0 Then strBuf = strBuf & PI_Kugiri
                        strColName = PI_OutList(f).SqlColNm
                        strIniHin = PI_OutList(f).JpnColNm
                        ' Every numeric column goes through Format here, unlike the Excel work
                        ' file, and each numeric column built by CreateKoumokuList is assigned a
                        ' format string; numeric values are never enclosed.
                        If PI_OutList(f).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral Then
                            If Not dtData.Rows(i).IsNull(strColName) Then
                                strBuf = strBuf & Format(dtData.Rows(i)(strColName), PI_OutList(f).FormatStr)
                            Else
                                strBuf = strBuf & Format(0, PI_OutList(f).FormatStr)
                            End If
                        Else
                            If Not dtData.Rows(i).IsNull(strColName) Then
                                ' Text values are trimmed, CRLF becomes a space, and each
                                ' enclosing character inside is doubled before wrapping; with a
                                ' double quote as the enclosing character, the value ab"c with a
                                ' trailing space becomes "ab""c".
                                strBuf = strBuf & PI_Kakomi & Replace(Replace(Trim(CStr(dtData.Rows(i)(strColName))), vbCrLf, " "), PI_Kakomi, PI_Kakomi & PI_Kakomi) & PI_Kakomi
                            Else
                                ' A null text value is written as two enclosing characters with
                                ' nothing between them.
                                strBuf = strBuf & PI_Kakomi & PI_Kakomi
                            End If
                        End If
                    Next
                    srCsv.WriteLine(strBuf)
                    ' Same per-row progress and cancel as the Excel work file; a cancelled run
                    ' leaves the user's file holding the rows written so far.
                    m_frmSyori.CountUp(1)
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked = True Then
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next i
                dtData = Nothing

            End Using
            dsData.Dispose()
            dsData = Nothing

            intResult = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                    sf.GetMethod.ReflectedType.ToString & vbCrLf &
                    sf.GetMethod.Name
        Finally
            ' Disposes the data set only when an early exit skipped the disposal after the loop.
            If dsData IsNot Nothing Then
                dsData.Dispose()
                dsData = Nothing
            End If
            Try
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
        Return intResult

    End Function

End Class
