' Exports payee balance records for a range of supplier codes to either an Excel workbook or a
' delimited text file. Each record holds the code, a short name, and the dates and amounts for
' accounts-payable, prepaid and payment balances. Both output buttons share one click handler. It
' checks that the template file exists, builds the column list, lets MasterOutputForm pick the
' columns, file name and text options, deletes any existing file, and then hands off to
' MakeExcel_Direct or MakeTxt. Those two writers fetch rows with the same GetSihskZan call,
' choosing the row set from the checkbox, and report progress and cancels through the shared form
' m_frmSyori. The load, click and writer routines turn an exception into a message string
' (exception text plus the current class and method name), which is shown or returned rather than
' rethrown.
Imports FarPoint.Win.SpreadJ
Public Class FRM_M64_002
    ''' <summary>
    ''' Template workbook name, appended to gstrXlsDirNm. Both export paths stop with a message when
    ''' this file is not found.
    ''' </summary>
    Private Const C_LST_FMT_FILENM As String = "\FkHb_ListFmtMst.xlsm"         '一覧表
    Private Const C_WK_TXTFILE_NM As String = "\wk_支払先残高登録.txt"    'テキスト専用のファイル名(P2T)
    Private Const C_WK_EXP_TXTFILE_NM As String = "\wk_支払先残高登録Exp.txt"    'テキスト専用のファイル名(P2T)
    Private Const C_LST_EXP_MACRO_NM As String = "gSubMst_MakeExoprt"  '一覧表マクロ(P2E)

    ''' <summary>
    ''' Set at load. When it is Nothing the Excel button stays disabled, so MakeExcel_Direct can
    ''' only be reached when this lookup succeeds.
    ''' </summary>
    Private m_ExcelType As Type = Nothing

    ''' <summary>
    ''' Progress and cancel form shared by MakeTxt and MakeExcel_Direct. Each writer creates it at
    ''' the start and closes and clears it in its Finally block.
    ''' </summary>
    Private m_frmSyori As FRM_COM09_001 = Nothing

#Region "フォームロード"
    Private Sub FRM_M64_002_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim strErrMsg As String = ""

        Try

            SetShortcuts(Me, GcShortcut1, Nothing, True)

            '不要なボタンを隠す
            btnPreview.Visible = False       'プレビュー
            btnPrint.Visible = False         '印刷

            btnExcel.Enabled = True
            btnText.Enabled = True

            'Excelがインストールされているか確認(エクセル出力・テキスト出力後に開くため)
            m_ExcelType = Type.GetType("Excel.Application, Excel")

            If m_ExcelType Is Nothing Then
                'Excel無し→エクセル出力は不可
                btnExcel.Enabled = False
            End If

            ' Shift_JIS is the default. MakeTxt writes Shift_JIS when this button is checked and
            ' UTF-8 otherwise, so when the panel is hidden below, text exports stay in Shift_JIS.
            radShift_JIS.Checked = True

            If gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
                '外国語利用がある場合は表示する
                lblMojiCode_Title.Visible = True
                pnlMojiCode.Visible = True
            Else
                lblMojiCode_Title.Visible = False
                pnlMojiCode.Visible = False
            End If

            '仕入先CD(from)にカーソルを合わせる
            Me.ActiveControl = txtSirskCdFrom

        Catch ex As Exception
            ' GetFrame(0) is the frame of the running method itself, so the message names this
            ' form class and the load routine. The same pattern in the other routines names each
            ' of them in turn.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf +
                        sf.GetMethod.ReflectedType.ToString + vbCrLf +
                        sf.GetMethod.Name
        Finally
            ' Reporting from Finally gives one place that shows a failure from any step above.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "支払先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "キー動作(Load)"
    Private Sub FRM_M64_003_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter
                '----------------------------------------
                ' [Enter]キー→フォーカス移動
                '----------------------------------------
                If InStr(Me.ActiveControl.Tag, "Enter移動する") <> 0 Then
                    e.Handled = True
                    ' Moves forward through tab-stop controls, including nested ones, and wraps
                    ' from the last control back to the first.
                    Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                End If
            Case Keys.Escape
                '----------------------------------------
                ' [Esc]キー→閉じる
                '----------------------------------------
                e.Handled = True
                ' Esc closes the form the same way as the end button. Nothing is passed because
                ' btnOK_Click ignores its arguments.
                btnOK_Click(Nothing, Nothing)
        End Select
    End Sub
#End Region

#Region "終了ボタン押下"
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
#End Region

#Region "エクセル・テキスト出力"
    ''' <summary>
    ''' The sender's Name decides between Excel and text at two points below, so renaming either
    ''' button changes which path runs.
    ''' </summary>
    Private Sub btnExcel_Click(sender As Object, e As EventArgs) Handles btnExcel.Click, btnText.Click
        Dim strErrMsg As String = ""
        Dim frmFk09_001 As MasterOutputForm = Nothing

        Try
            '一覧表テンプレートファイルの存在チェック-------------------------
            If Com05.Com05_CheckFileExist(gstrXlsDirNm & C_LST_FMT_FILENM, False) <> 0 Then
                strErrMsg = "テンプレートファイルがありません" & vbCrLf & _
                            "(" & gstrXlsDirNm & "\FkHb_ListFmtMst.xlsm" & ")"
                Exit Try
            End If
            '----------------------------------------------------------------

            'どの出力するボタンを押したか？にて、読み込み時に使用するクラスを変更--
            If DirectCast(sender, Control).Name = "btnExcel" Then
                'ボタンがエクセルボタンなら
                '一覧項目画面クラスを作成
                frmFk09_001 = New MasterOutputForm(MstDef.defMstOutListType.Excel, "支払先残高登録")
            Else
                'ボタンがテキストボタンなら
                '一覧項目画面クラスを作成
                frmFk09_001 = New MasterOutputForm(MstDef.defMstOutListType.Text, "支払先残高登録")
            End If
            '----------------------------------------------------------------

            'リスト項目クラスに項目を追加
            CreateKoumokuList(frmFk09_001.m_List)

            ' The column list is filled before the dialog opens. The dialog supplies the chosen
            ' columns (m_SelCol), the file name and the text options, and any result other than OK
            ' ends the export silently.
            If frmFk09_001.ShowDialog() <> DialogResult.OK Then
                frmFk09_001.Dispose()
                frmFk09_001 = Nothing
                Exit Try
            End If

            '既存ファイルの削除(上書き確認済み)------------------------------------
            Try
                ' If the delete fails, the message is set and the code leaves through Exit Sub.
                ' The outer Finally still runs, so the dialog is disposed and the message is
                ' shown.
                IO.File.Delete(frmFk09_001.m_FileName)      '存在しない場合、エラーにはならない
            Catch exw As Exception
                strErrMsg = "既存ファイルの削除に失敗しました" + vbCrLf + _
                            exw.Message
                Exit Sub
            End Try

            '選択したメニューによる出力処理分岐-------------------------
            If DirectCast(sender, Control).Name = "btnExcel" Then
                'エクセルボタン押下なら
                FK01_WriteOpeLog("エクセル", "支払先コード: " & txtSirskCdFrom.Text & " ～ " &
                                                             txtSirskCdTo.Text)
                ' A negative result means MakeExcel_Direct has already put its reason, including a
                ' cancel, into strErrMsg for Finally to show. On success the workbook has been
                ' opened, so no completion box follows.
                If MakeExcel_Direct(frmFk09_001.m_SelCol, frmFk09_001.m_FileName, strErrMsg) < 0 Then
                    Exit Try
                End If

            Else
                'テキストボタン押下なら
                FK01_WriteOpeLog("エクセル", "支払先コード: " & txtSirskCdFrom.Text & " ～ " &
                                                             txtSirskCdTo.Text)
                ' Only the columns chosen in the dialog are passed, in the dialog's order,
                ' together with the header flag, delimiter and enclosure character.
                If MakeTxt(frmFk09_001.m_SelCol, frmFk09_001.m_FileName, frmFk09_001.m_ColTitle,
                           frmFk09_001.Delimiter, frmFk09_001.m_Kakomi, strErrMsg) < 0 Then
                    Exit Try
                End If

                ' Shown only when MakeTxt returns 0. A cancel or error instead reaches Finally
                ' with strErrMsg set.
                MessageBox.Show("出力しました", "支払先残高登録", MessageBoxButtons.OK)
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf +
                        sf.GetMethod.ReflectedType.ToString + vbCrLf +
                        sf.GetMethod.Name
        Finally
            ' Disposes the dialog on every path that reaches here with it still set. The
            ' cancelled-dialog path has already cleared it.
            If frmFk09_001 IsNot Nothing Then
                frmFk09_001.Dispose()
                frmFk09_001 = Nothing
            End If
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "支払先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#Region "エクセル・テキスト出力・リスト項目作成"
    ''' <summary>
    ''' Rebuilds the full list of exportable columns in a fixed order. SqlColNm must match the
    ''' column names in the DataSet filled by GetSihskZan. JpnColNm serves both as header text and
    ''' as the key both writers use to recognise date columns. Eight columns are added, or nine when
    ''' the unpaid option is on.
    ''' </summary>
    Private Sub CreateKoumokuList(ByRef PO_KoumokuList As List(Of MstDef.gtypMstListKoumoku))
        Dim Koumoku As New MstDef.gtypMstListKoumoku

        With PO_KoumokuList

            ' Clearing first keeps repeated exports from piling up duplicate entries.
            .Clear()

            '支払先ｺｰﾄﾞ
            Koumoku.Initialize()
            ' Each column starts from the Initialize call just above, so settings such as
            ' FormatStr from an earlier column do not carry over.
            Koumoku.JpnColNm = "支払先コード"
            Koumoku.SqlColNm = "SIRSK_CD"
            ' Codes, names and dates are xlText. MakeExcel_Direct gives these columns the text
            ' format "@", and MakeTxt wraps their values in the enclosure character.
            Koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            Koumoku.checked = False
            .Add(Koumoku)

            '支払先略名
            Koumoku.Initialize()
            Koumoku.JpnColNm = "支払先略名"
            Koumoku.SqlColNm = "SIRSK_RM"
            Koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            Koumoku.checked = False
            .Add(Koumoku)

            '買掛残高年月日
            Koumoku.Initialize()
            Koumoku.JpnColNm = "買掛残高日"
            Koumoku.SqlColNm = "ST_KAZN_YMD"
            Koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            Koumoku.checked = False
            .Add(Koumoku)

            '買掛残高金額
            Koumoku.Initialize()
            Koumoku.JpnColNm = "買掛残高"
            Koumoku.SqlColNm = "ST_KAZN_KIN"
            ' Amount columns are xlGeneral with "#,##0". MakeTxt writes 1234567 as 1,234,567 with
            ' no enclosure, while MakeExcel_Direct stores the number and applies this as the
            ' column format.
            Koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            Koumoku.SyosuKeta = 0
            Koumoku.FormatStr = "#,##0"
            Koumoku.checked = False
            .Add(Koumoku)

            ' The unpaid balance column exists only when the unpaid option is enabled. When
            ' present, it sits between the accounts-payable and prepaid columns.
            If gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                '未払残高金額
                Koumoku.Initialize()
                Koumoku.JpnColNm = "未払残高"
                Koumoku.SqlColNm = "ST_MIZN_KIN"
                Koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
                Koumoku.SyosuKeta = 0
                Koumoku.FormatStr = "#,##0"
                Koumoku.checked = False
                .Add(Koumoku)
            End If

            '前払残高年月日
            Koumoku.Initialize()
            Koumoku.JpnColNm = "前払残高日"
            Koumoku.SqlColNm = "ST_MAZN_YMD"
            Koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            Koumoku.checked = False
            .Add(Koumoku)

            '前払残高金額
            Koumoku.Initialize()
            Koumoku.JpnColNm = "前払残高"
            Koumoku.SqlColNm = "ST_MAZN_KIN"
            Koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            Koumoku.SyosuKeta = 0
            Koumoku.FormatStr = "#,##0"
            Koumoku.checked = False
            .Add(Koumoku)

            '支払残高年月日
            Koumoku.Initialize()
            Koumoku.JpnColNm = "支払残高日"
            Koumoku.SqlColNm = "ST_SHZN_YMD"
            Koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            Koumoku.checked = False
            .Add(Koumoku)

            '支払残高金額
            Koumoku.Initialize()
            Koumoku.JpnColNm = "支払残高"
            Koumoku.SqlColNm = "ST_SHZN_KIN"
            Koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            Koumoku.SyosuKeta = 0
            Koumoku.FormatStr = "#,##0"
            Koumoku.checked = False
            .Add(Koumoku)

        End With

    End Sub

#End Region

    ''' <summary>
    ''' Returns 0 on success and -255 on error or cancel, with PO_ErrMsg set; the header and the
    ''' data rows are both joined with PI_Kugiri.
    ''' </summary>
    Private Function MakeTxt(ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku), _
                             ByRef PI_FileNm As String, _
                             ByRef PI_ColTitle As Boolean, _
                             ByRef PI_Kugiri As String, _
                             ByRef PI_Kakomi As String, _
                             ByRef PO_ErrMsg As String) As Integer
        ' Holds one output line at a time: the header first, then one line per data row.
        Dim strData As String = ""
        Dim dsData As DataSet = Nothing
        ' Becomes 0 only after every row is written, so a cancel or an exception returns -255.
        Dim ret As Integer = -255

        Try
            PO_ErrMsg = ""

            '進行状況フォームを表示
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", _
                                                      "データ出力中"})
            'フォームの[×ボタン]無効　[処理中止]有効
            m_frmSyori.SetBarValue(1, 0, 0)

            'データ取得--------------------------
            dsData = New DataSet

            ' When checked, only suppliers that are not currently payees are fetched (OnlySirsk);
            ' otherwise the OnlySihsk set is fetched.
            If Not chkSirskNomi.Checked Then    '②以外（通常）
                ' Both branches pass the same code range and an empty string; only the row-set
                ' selector differs.
                m_clsSirsk.GetSihskZan(txtSirskCdFrom.Text, txtSirskCdTo.Text, _
                                        CLS_M42_Sirsk.enmSirskType.OnlySihsk, _
                                        dsData, "", PO_ErrMsg)
            Else    '現在支払先ではない仕入先の残高のみ表示
                m_clsSirsk.GetSihskZan(txtSirskCdFrom.Text, txtSirskCdTo.Text, _
                                        CLS_M42_Sirsk.enmSirskType.OnlySirsk, _
                                        dsData, "", PO_ErrMsg)
            End If

            ' Advances the fetch step. DoEvents lets the progress form handle a click on its
            ' cancel button before the flag is read.
            m_frmSyori.CountUp(0)       'ステータスバーの更新
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If
            '------------------------------------

            '出力ファイル作成--------------------
            Dim Enc As System.Text.Encoding
            If radShift_JIS.Checked Then
                Enc = System.Text.Encoding.GetEncoding("shift_jis")
            Else
                Enc = System.Text.Encoding.GetEncoding("utf-8")
            End If

            ' With append set to False, any existing file is truncated. Leaving the Using through
            ' Exit Try on a cancel still closes the writer, so a cancelled run leaves a file with
            ' the header and the rows written so far.
            Using SW As New IO.StreamWriter(PI_FileNm, False, Enc)

                Dim i As Integer, j As Integer
                Dim strSqlColNm As String
                Dim strJpnColNm As String

                '列項目名の書き込み(タイトル)----------------------
                If PI_ColTitle = True Then
                    strData = ""
                    For j = 0 To PI_OutList.Count - 1
                        If j <> 0 Then strData = strData & PI_Kugiri
                        ' Header names are enclosed and joined the same way as text values. For
                        ' example, with a tab delimiter and a '"' enclosure the header begins
                        ' "支払先コード"<tab>"支払先略名".
                        strData = strData & PI_Kakomi & PI_OutList(j).JpnColNm & PI_Kakomi
                    Next j
                    SW.WriteLine(strData)
                End If
                '-------------------------------------------------

                With dsData.Tables(0)

                    ' Gives the progress form the row count before the per-row CountUp(1) calls
                    ' below.
                    m_frmSyori.SetBarValue(.Rows.Count, 0, 0)

                    For i = 0 To .Rows.Count - 1
                        strData = ""

                        For j = 0 To PI_OutList.Count - 1
                            If j <> 0 Then strData = strData & PI_Kugiri
                            strSqlColNm = PI_OutList(j).SqlColNm            'データのカラム名（SQL文のAS句名）
                            strJpnColNm = PI_OutList(j).JpnColNm            'データの列見出し名
                            Select Case strJpnColNm
                                ' Date columns are recognised by header text, not by data type, so
                                ' renaming one of these JpnColNm values in CreateKoumokuList would
                                ' send it to the text branch. A null date reaches Com06_99toDD as
                                ' an empty string, because DBNull.ToString returns "".
                                Case "買掛残高日", "前払残高日", "支払残高日"
                                    '日付をYYYY/MM/DD形式に編集して格納
                                    strData = strData & PI_Kakomi & Com06_99toDD(.Rows(i).Item(strSqlColNm).ToString) & PI_Kakomi
                                Case Else
                                    ' Numbers go through Format with the column's FormatStr and
                                    ' are never enclosed. A null amount is written as Format(0,
                                    ' "#,##0"), which gives "0".
                                    If PI_OutList(j).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral Then
                                        'データ型が数値型の場合
                                        If .Rows(i).IsNull(strSqlColNm) = False Then
                                            strData = strData & Format(.Rows(i).Item(strSqlColNm), PI_OutList(j).FormatStr)
                                        Else
                                            strData = strData & Format(0, PI_OutList(j).FormatStr)
                                        End If
                                    Else
                                        'データ型が数値以外の場合
                                        If .Rows(i).IsNull(strSqlColNm) = False Then
                                            ' Text is trimmed, each CRLF becomes a space so a
                                            ' value cannot break the line, and every enclosure
                                            ' character is doubled before the value is wrapped.
                                            ' With a '"' enclosure, A"B becomes "A""B". A null is
                                            ' written as an empty enclosed field.
                                            strData = strData & PI_Kakomi & Replace(Replace(Trim(.Rows(i).Item(strSqlColNm)), vbCrLf, " "), PI_Kakomi, PI_Kakomi & PI_Kakomi) & PI_Kakomi
                                        Else
                                            strData = strData & PI_Kakomi & PI_Kakomi
                                        End If
                                    End If
                            End Select
                        Next
                        ' For example, with columns code, name and accounts-payable balance, a tab
                        ' delimiter and a '"' enclosure, the row ("0001", "ABC ", 1234) is written
                        ' as "0001"<tab>"ABC"<tab>1,234.
                        SW.WriteLine(strData)
                        m_frmSyori.CountUp(1)   'ステータスバーの更新
                        Application.DoEvents()
                        ' Cancel is checked after each written row, so at most one further row is
                        ' written after the click.
                        If m_frmSyori.CancelClicked Then
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Try
                        End If
                    Next i
                End With

            End Using

            dsData.Dispose()
            dsData = Nothing

            ' Reached only after all rows are written and the writer is closed.
            ret = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf +
                        sf.GetMethod.ReflectedType.ToString + vbCrLf +
                        sf.GetMethod.Name
        Finally
            If dsData IsNot Nothing Then
                dsData.Dispose()
                dsData = Nothing
            End If

            ' Closing is wrapped on its own so that a failure here cannot replace the return value
            ' or the message.
            Try
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' エクセルファイルへの書き込み処理
    ''' </summary>
    ''' <param name="PI_OutList">リスト項目クラス</param>
    ''' <param name="PI_FileNm">出力ファイル名</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:=正常終了、0以外：エラー</returns>
    ''' <remarks>
    ''' 1行目に列の見出し名を書き込み<br/>
    ''' 2行目以降にSELECT文で取得した結果を書き込み
    ''' </remarks>
    Private Function MakeExcel_Direct(ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku), _
                                      ByRef PI_FileNm As String, _
                                      ByRef PO_ErrMsg As String) As Integer
        ' Result of GetSihskZan. A negative value ends the run with whatever message the fetch
        ' left in PO_ErrMsg; the value 15 is reported below as no data to output.
        Dim retData As Integer
        Dim dsData As DataSet = Nothing
        Dim iRow As Integer
        Dim ret As Integer = -255
        Dim expPk As OfficeOpenXml.ExcelPackage = Nothing

        Try
            PO_ErrMsg = ""

            '進行状況フォームを表示
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", _
                                                      "データ出力中"})
            'フォームの[×ボタン]無効　[処理中止]有効
            m_frmSyori.SetBarValue(1, 0, 0)

            'データ取得--------------------------
            dsData = New DataSet
            ' Select Case True runs the first Case whose expression is True, so this is the same
            ' checkbox test as the If in MakeTxt.
            Select Case True
                Case Not chkSirskNomi.Checked    '②以外（通常）
                    retData = m_clsSirsk.GetSihskZan(txtSirskCdFrom.Text, txtSirskCdTo.Text, _
                                           CLS_M42_Sirsk.enmSirskType.OnlySihsk, _
                                           dsData, "", PO_ErrMsg)
                Case Else    '現在支払先ではない仕入先の残高のみ表示
                    retData = m_clsSirsk.GetSihskZan(txtSirskCdFrom.Text, txtSirskCdTo.Text, _
                                           CLS_M42_Sirsk.enmSirskType.OnlySirsk, _
                                           dsData, "", PO_ErrMsg)
            End Select
            If retData < 0 Then
                Exit Try
            ElseIf retData = 15 Then
                PO_ErrMsg = "出力するデータがありません"
                Exit Try
            End If

            m_frmSyori.CountUp(0)       'ステータスバーの更新
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If
            '------------------------------------

            '出力ファイル作成--------------------
            Dim fInfo As New System.IO.FileInfo(PI_FileNm)
            ' The file is deleted again even though the click handler already did so. A fresh
            ' FileInfo is created because FileInfo caches its Exists state.
            If fInfo.Exists = True Then
                fInfo.Delete()
                fInfo = New System.IO.FileInfo(PI_FileNm)
            End If

            ' The workbook content reaches the path only through Save below, and every early exit
            ' skips Save.
            expPk = New OfficeOpenXml.ExcelPackage(fInfo)
            Dim sheet1 As OfficeOpenXml.ExcelWorksheet = expPk.Workbook.Worksheets.Add("Sheet1")
            iRow = 1

            Dim row As DataRow
            Dim i As Integer, j As Integer
            Dim strSqlColNm As String
            Dim strJpnColNm As String

            '列項目名の書き込み(タイトル)----------------------
            For j = 0 To PI_OutList.Count - 1
                ' Row 1 holds the headers. Styles are set on whole columns, so they also govern
                ' the data rows: xlGeneral columns with a format string get that format, and all
                ' other columns get "@", Excel's text format.
                sheet1.Cells(iRow, j + 1).Value = PI_OutList(j).JpnColNm
                sheet1.Column(j + 1).Style.Font.Name = "Meiryo UI"
                If PI_OutList(j).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral AndAlso
                    PI_OutList(j).FormatStr <> "" Then
                    sheet1.Column(j + 1).Style.Numberformat.Format = PI_OutList(j).FormatStr
                Else
                    sheet1.Column(j + 1).Style.Numberformat.Format = "@"
                End If
            Next j
            ' Data starts at sheet row 2, so DataTable row i lands on sheet row i + 2.
            iRow += 1       '項目見出し行
            '-------------------------------------------------

            With dsData.Tables(0)

                For i = 0 To .Rows.Count - 1
                    row = .Rows(i)      'データ行

                    'Excelに出力-----------------------------------------
                    For j = 0 To PI_OutList.Count - 1
                        strSqlColNm = PI_OutList(j).SqlColNm            'データのカラム名（SQL文のAS句名）
                        strJpnColNm = PI_OutList(j).JpnColNm            'データの列見出し名
                        Select Case strJpnColNm
                            ' The date string from Com06_99toDD is written into a "@" column, so
                            ' Excel keeps it as text.
                            Case "買掛残高日", "前払残高日", "支払残高日"
                                '日付をYYYY/MM/DD形式に編集して格納
                                sheet1.Cells(iRow, j + 1).Value = Com06_99toDD(row(strSqlColNm).ToString)
                            Case Else
                                ' Same test as in the header loop, but with And instead of
                                ' AndAlso. Both operands are Boolean, so the result is the same.
                                If PI_OutList(j).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral And _
                                        PI_OutList(j).FormatStr <> "" Then
                                    'データ型が数値型の場合
                                    If row.IsNull(strSqlColNm) = False Then
                                        ' CDec stores a real number, so the "#,##0" column format
                                        ' displays 1234567 as 1,234,567 while the cell keeps
                                        ' 1234567. Null amounts are written as 0. A non-numeric
                                        ' value makes CDec throw, and the Catch below turns that
                                        ' into PO_ErrMsg.
                                        sheet1.Cells(iRow, j + 1).Value = CDec(row(strSqlColNm))
                                    Else
                                        sheet1.Cells(iRow, j + 1).Value = 0
                                    End If
                                Else
                                    'データ型が数値以外の場合
                                    If row.IsNull(strSqlColNm) = False Then
                                        ' Unlike the text file, no enclosure doubling is done
                                        ' here. The value is still trimmed and each CRLF becomes a
                                        ' space.
                                        sheet1.Cells(iRow, j + 1).Value = Replace(CStr(row(strSqlColNm)).Trim, vbCrLf, " ")
                                    Else
                                        sheet1.Cells(iRow, j + 1).Value = ""
                                    End If
                                End If
                        End Select
                    Next j
                    '----------------------------------------------------
                    iRow += 1       'データの行数
                    m_frmSyori.CountUp(1)       'ステータスバーの更新
                    Application.DoEvents()
                    ' A cancel exits before AutoFit and Save, so the workbook is not saved and the
                    ' method returns -255.
                    If m_frmSyori.CancelClicked Then
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next i
            End With

            '列幅を自動調整する
            sheet1.Cells.AutoFitColumns()

            ' After the save, COM08_OpenFile opens the file for the user, which is why the click
            ' handler shows no completion message for Excel.
            expPk.Save()

            COM08_OpenFile(PI_FileNm)

            dsData.Dispose()
            dsData = Nothing

            ret = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf +
                        sf.GetMethod.ReflectedType.ToString + vbCrLf +
                        sf.GetMethod.Name
        Finally
            If dsData IsNot Nothing Then
                dsData.Dispose()
                dsData = Nothing
            End If
            ' The package is disposed on every path: success, cancel or error.
            If expPk IsNot Nothing Then
                expPk.Dispose()
                expPk = Nothing
            End If

            Try
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

        Return ret
    End Function

#End Region

End Class
