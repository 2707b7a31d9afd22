' Builds the unit-price export for one customer and a product code range, as either a delimited
' text file or an Excel workbook. The load handler prepares the controls. The shared export
' handler then checks for the template file, lets MasterOutputForm pick columns, file name and
' text options from the list CreateKoumokuList supplies, deletes any old file, and passes control
' to MakeTxt or MakeExcel_Direct. Both writers call SetJoken to copy the form values into the
' shared MDL_M54_Main.m_clsTokTnk filter before GetTokskTnk fills a DataSet, then walk the rows
' while a progress dialog held in m_frmSyori allows cancelling. Failures come back as a negative
' return code plus a message string, which the caller shows.
Option Explicit On

Imports System.IO
Imports System.Text

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win
Imports GrapeCity.Spreadsheet.Data

Imports System.IO.File
Imports OfficeOpenXml
Imports OfficeOpenXml.Style

''' <summary>
''' 印刷・出力設定
''' </summary>
Public Class FRM_M54_002

#Region "変数定義"
    '----------------------------------------------------------------
    '   エクセル出力関連
    '   ●拡張子
    Private Const C_LST_FMT_FILENM As String = "\FkHb_ListFmtMst.xlsm"
    '   ●テキスト出力関連
    Private Const C_WK_TXTFILE_NM As String = "\wk_得意先別商品単価.txt"
    '   ●テキスト逆出力関連
    Private Const C_WK_EXP_TXTFILE_NM As String = "\wk_得意先別商品単価Exp.txt"
    '   ●エクセルマクロ名
    Private Const C_LST_EXP_MACRO_NM As String = "gSubMst_MakeExoprt"

    ''' <summary>
    ''' Holds the type looked up on load; only its Nothing test is used, to decide whether the Excel
    ''' button stays enabled.
    ''' </summary>
    Private m_ExcelType As Type = Nothing
    ''' <summary>
    ''' Progress dialog used by MakeTxt and MakeExcel_Direct; each creates it at the start, then
    ''' closes it and resets it to Nothing in its Finally block.
    ''' </summary>
    Private m_frmSyori As FRM_COM09_001 = Nothing '進捗状況ダイアログ
#End Region

#Region "画面イベント処理"

    '************************************************************************************************
    '*  機能：フォーム起動時の処理
    '*  引数：
    '*      なし
    '************************************************************************************************
    Private Sub FRM_M54_003_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' Any exception during setup becomes this message and is shown once in Finally, so the
        ' form still opens after a setup failure.
        Dim strErrInfo As String = ""

        Try

            'コントロールのキーイベント設定
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            'プレビュー・印刷の非表示
            btnPreview.Visible = False
            btnPrint.Visible = False

            'Excelの存在確認
            m_ExcelType = Type.GetType("Excel.Application, Excel")
            ' Excel output is offered only when the Excel class can be found. The workbook
            ' itself is written by EPPlus, and the file is opened once it has been saved.
            If m_ExcelType Is Nothing Then
                btnExcel.Enabled = False
            End If

            '商品(From)
            txtCd1.Text = ""
            ' Each product code box starts empty, and CdCheck is called after clearing so the
            ' control re-evaluates the empty value.
            txtCd1.CdCheck()

            '商品(To)
            txtCd2.Text = ""
            txtCd2.CdCheck()

            '文字コードラジオボタンのデフォルト（シフトJIS）
            radShift_JIS.Checked = True

            '外貨利用区分の設定
            If FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
                ' The encoding choice is shown only when foreign-currency use is allowed;
                ' otherwise the hidden Shift_JIS default set above stays in effect for text
                ' output.
                lblMojiCode_Title.Visible = True
                pnlMojiCode.Visible = True
            Else
                lblMojiCode_Title.Visible = False
                pnlMojiCode.Visible = False
            End If

            '開始項目
            Me.ActiveControl = txtCd1

        Catch ex As Exception
            ' GetFrame(0) of a fresh StackTrace is the current method, so the message names this
            ' class and handler; each Catch below repeats this pattern.
            Dim s As StackFrame = New StackTrace().GetFrame(0)
            strErrInfo = ex.Message & vbNewLine & vbNewLine & s.GetMethod().ReflectedType.ToString & vbNewLine & s.GetMethod().Name
        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
    '************************************************************************************************
    '*  機能：KeyDown処理
    '*  引数：
    '*      なし
    '************************************************************************************************
    Private Sub FRM_M54_003_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        ' Escape acts like the close button; marking the key handled keeps it from being processed
        ' further.
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                btnOK_Click(Nothing, Nothing)
        End Select

    End Sub

    '************************************************************************************************
    '*  機能：閉じる処理
    '*  引数：
    '*      なし
    '************************************************************************************************
    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    '************************************************************************************************
    '*  機能：クラスの絞込みパラメータにフォームの値を設定する
    '*  引数：
    '*      なし
    '************************************************************************************************
    Private Sub SetJoken()

        ' Copies the screen values into the filter of the shared price object, which GetTokskTnk
        ' reads, so both writers call this just before querying; Initialize clears earlier values
        ' first. The price type combo maps index 0 to "P", 1 to "C", and any other index,
        ' including -1 when nothing is selected, to "K".
        With MDL_M54_Main.m_clsTokTnk

            .m_Joken.Initialize()

            .m_Joken.TokskCd = txtTokskCd.Text
            .m_Joken.HinCd1 = txtCd1.Text
            .m_Joken.HinCd2 = txtCd2.Text
            'ALLCHECKは削除  20240527
            .m_Joken.AllHin = False
            .m_Joken.UseKakeRate = chkUseKakeRate.Checked

            '並び順は商品コードのみ
            .m_Joken.Junjo = 0

            '単価区分
            If cboTnkFl.SelectedIndex = 0 Then
                ' "標準"
                .m_Joken.TankaFl = "P"
            ElseIf cboTnkFl.SelectedIndex = 1 Then
                ' "特価"
                .m_Joken.TankaFl = "C"
            Else
                ' "個別"
                .m_Joken.TankaFl = "K"
            End If

        End With

    End Sub

#End Region

#Region "エクセル出力処理"

    '************************************************************************************************
    '*  機能：エクセル出力処理
    '*  引数：
    '*      なし
    '*
    '*  戻り：
    '*      なし
    '************************************************************************************************
    Private Sub btnExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
                                                                Handles btnExcel.Click, btnText.Click

        ' Collects the message from every step, including the writers' PO_ErrMsg; Finally shows it
        ' once, so each Exit Sub below still reports its reason.
        Dim strErrInfo As String = ""       'エラー情報

        Dim myForm As MasterOutputForm = Nothing

        Try

            'テンプレートの設定を確認する
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & C_LST_FMT_FILENM, False) <> 0 Then
                ' The template is only checked for existence here; neither writer below opens it.
                strErrInfo = "テンプレートファイルがありません" & vbNewLine & "(" & FK01.gstrXlsDirNm & "\FkHb_ListFmtMst.xlsm)"
                Exit Sub
            End If

            'ファイル指定の
            If DirectCast(sender, System.Windows.Forms.Control).Name = "btnExcel" Then
                ' One handler serves both buttons; the sender's control name picks the dialog mode
                ' here and the writer further down, so renaming either button changes the branch.
                myForm = New MasterOutputForm(MstDef.defMstOutListType.Excel, "得意先別商品単価")
            Else
                myForm = New MasterOutputForm(MstDef.defMstOutListType.Text, "得意先別商品単価")
            End If

            '出力項目定義呼び出し
            CreateKoumokuList(myForm.m_List)

            ' Cancelling the dialog ends quietly: strErrInfo is still empty, so Finally shows
            ' nothing.
            If myForm.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                myForm.Dispose()
                myForm = Nothing
                Exit Sub
            End If

            Try
                ' File.Delete does not throw when the file is absent, so this fails only when an
                ' existing file cannot be removed, for example while it is open in another
                ' program; the export then stops before anything is written.
                System.IO.File.Delete(myForm.m_FileName)
            Catch ex As Exception
                strErrInfo = "既存ファイルの削除に失敗しました" & vbNewLine & ex.Message
                Exit Sub
            End Try

            If DirectCast(sender, System.Windows.Forms.Control).Name = "btnExcel" Then

                ' The operation log records the output kind and customer code before the file is
                ' built, so the entry exists even if the export later fails or is cancelled.
                FK01.FK01_WriteOpeLog("エクセル", "得意先コード: " & txtTokskCd.Text)

                '帳票スプレッド作成
                If MakeExcel_Direct(myForm.m_SelCol, myForm.m_FileName, strErrInfo) < 0 Then
                    ' A negative result means the writer already put its reason into strErrInfo;
                    ' on success the Excel path shows no message because MakeExcel_Direct opens
                    ' the saved file.
                    Exit Sub
                End If

            Else

                FK01.FK01_WriteOpeLog("テキスト", "得意先コード: " & txtTokskCd.Text)

                'Text作成
                If MakeTxt(myForm.m_SelCol, myForm.m_FileName, myForm.m_ColTitle, myForm.Delimiter, myForm.m_Kakomi, strErrInfo) < 0 Then
                    Exit Sub
                End If

                ' Only the text path confirms completion with a message box.
                MessageBox.Show("出力しました", "得意先別商品単価登録", MessageBoxButtons.OK)

            End If

        Catch ex As Exception
            Dim s As StackFrame = New StackTrace().GetFrame(0)
            strErrInfo = ex.Message & vbNewLine & vbNewLine & s.GetMethod().ReflectedType.ToString & vbNewLine & s.GetMethod().Name
        Finally
            ' Disposes the dialog on every exit after it was created; the cancel branch above
            ' already set it to Nothing, so it is not disposed twice.
            If Not myForm Is Nothing Then
                myForm.Dispose()
                myForm = Nothing
            End If
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try


    End Sub


    '************************************************************************************************
    '*  機能：リスト項目を作成する
    '*  引数：
    '*      なし
    '*
    '*  戻り：
    '*      なし
    '************************************************************************************************
    Private Sub CreateKoumokuList(ByRef PO_KoumokuList As List(Of MstDef.gtypMstListKoumoku))

        ' One variable is reset with Initialize and filled before each Add, so values from the
        ' previous entry do not carry over into fields left unset.
        Dim typField As New MstDef.gtypMstListKoumoku

        With PO_KoumokuList
            ' The list is cleared first, and the Add order below is the column order of both the
            ' text file and the worksheet.
            .Clear()

            typField.Initialize()
            typField.JpnColNm = "得意先コード"
            typField.SqlColNm = "TOKSK_CD"
            typField.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typField.checked = False
            .Add(typField)

            typField.Initialize()
            typField.JpnColNm = "得意先略名"
            typField.SqlColNm = "TOKSK_RM"
            typField.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typField.checked = False
            .Add(typField)


            typField.Initialize()
            typField.JpnColNm = "商品コード"
            typField.SqlColNm = "HIN_CD"
            typField.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typField.checked = False
            .Add(typField)

            typField.Initialize()
            typField.JpnColNm = "商品略名"
            typField.SqlColNm = "HIN_RM"
            typField.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typField.checked = False
            .Add(typField)

            typField.Initialize()
            ' This column's title comes from the global gstrKIKAKU_TITLE rather than a fixed
            ' label.
            typField.JpnColNm = gstrKIKAKU_TITLE
            typField.SqlColNm = "HIN_NM2"
            typField.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typField.checked = False
            .Add(typField)

            typField.Initialize()
            typField.JpnColNm = "課税区分売上"
            typField.SqlColNm = "KAZEI_URIRM"
            typField.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typField.checked = False
            .Add(typField)

            typField.Initialize()
            typField.JpnColNm = "商品分類１名"
            typField.SqlColNm = "HIN_BNR_NM1"
            typField.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typField.checked = False
            .Add(typField)

            ' The currency column is offered only when foreign-currency use is allowed, so the
            ' column count differs between setups.
            If gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
                typField.Initialize()
                typField.JpnColNm = "通貨"
                typField.SqlColNm = "TUKA_CD"
                typField.XlsDataType = MstDef.defMstListExcelFormat.xlText
                typField.checked = False
                .Add(typField)
            End If

            ' No XlsDataType is set for the rate, so it keeps whatever value Initialize gives it,
            ' and both writers format it by that value.
            typField.Initialize()
            typField.JpnColNm = "掛率"
            typField.SqlColNm = "KAKE_RATE"
            typField.checked = False
            .Add(typField)

            ' The two price columns are numeric: the writers print them with the shared unit-price
            ' display format instead of enclosing them as text.
            typField.Initialize()
            typField.JpnColNm = "単価(税抜)"
            typField.SqlColNm = "URI_TNK_NUKI_Tok"
            typField.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typField.SyosuKeta = FK01.gKetaTANKA_SYOSU_DISP
            typField.FormatStr = FK01.gstrFmtTankaSyosuDisp
            typField.checked = False
            .Add(typField)

            typField.Initialize()
            typField.JpnColNm = "単価(税込)"
            typField.SqlColNm = "URI_TNK_KOMI_Tok"
            typField.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typField.SyosuKeta = FK01.gKetaTANKA_SYOSU_DISP
            typField.FormatStr = FK01.gstrFmtTankaSyosuDisp
            typField.checked = False
            .Add(typField)

        End With

    End Sub

    '************************************************************************************************
    '*  機能：Textを作成する。
    '*  引数：
    '*      I PI_OutList:帳票出力対象のフィールド名
    '*      I PI_FileNm:帳票テンプレートフルパス
    '*      I PI_ColTitle:タイトル行出力するかのフラグ
    '*      I PI_Kugiri:区切り文字
    '*      I PI_Kakomi:囲い文字
    '*      O PO_ErrMsg:エラーメッセージ
    '*
    '*  戻り：0   :正常
    '*        0以外:異常終了
    '************************************************************************************************
    Private Function MakeTxt(ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku), _
                             ByRef PI_FileNm As String, _
                             ByRef PI_ColTitle As Boolean, _
                             ByRef PI_Kugiri As String, _
                             ByRef PI_Kakomi As String, _
                             ByRef PO_ErrMsg As String) As Integer

        Dim strWkList As String = ""
        Dim strSql As String = ""

        Dim ds As DataSet = Nothing
        Dim DT As DataTable

        'リターン値の設定
        Dim rtn As Integer = -255

        Dim iRow As Integer
        Dim iCol As Integer
        Dim strField As String
        Dim strJpnColNm As String

        Try

            ' Cleared first so the caller sees an empty message on success.
            PO_ErrMsg = ""

            '進捗バー
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ出力中"})
            ' Two-phase progress dialog: the first phase is a single step for the query, and the
            ' bar is resized to the row count further down.
            m_frmSyori.SetBarValue(1, 0, 0)

            '条件クラスに値設定
            SetJoken()

            ds = New DataSet

            Dim iResult As Integer
            ' Fills ds using the filter set just above, passing PO_ErrMsg through; a negative
            ' result is an error, and 15 is treated as no matching rows.
            iResult = MDL_M54_Main.m_clsTokTnk.GetTokskTnk(ds, strSql, PO_ErrMsg)
            ' Every early Return gives -255 from rtn, which becomes 0 only after the whole file is
            ' written.
            If iResult < 0 Then Return rtn 'エラー終了
            If iResult = 15 Then
                PO_ErrMsg = "出力するデータがありません"
                Return rtn
            End If

            m_frmSyori.CountUp(0) '進捗バー
            ' DoEvents lets the dialog repaint and register a click on its cancel button, which is
            ' checked right after.
            Application.DoEvents()

            '中止ボタンが押されたか？
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Return rtn
            End If

            'FileStream はdisposeされる
            Dim enc As Encoding
            ' When the encoding panel is hidden, the Shift_JIS default from the load handler stays
            ' selected.
            If radShift_JIS.Checked = True Then
                enc = Encoding.GetEncoding("shift_jis")
            Else
                enc = Encoding.GetEncoding("utf-8")
            End If
            ' Append is False, so an existing file is overwritten; leaving the Using block,
            ' including by a cancel Return, closes the writer.
            Using sr As New StreamWriter(PI_FileNm, False, enc)

                'タイトル行の設定
                If PI_ColTitle = True Then
                    ' Example title row: with delimiter "," and a double quote as enclosure,
                    ' titles A and B give "A","B".
                    strWkList = ""
                    For iCol = 0 To PI_OutList.Count - 1
                        ' The title row uses the same delimiter and enclosure as the data rows.
                        If iCol <> 0 Then strWkList = strWkList & PI_Kugiri
                        strWkList = strWkList & PI_Kakomi & PI_OutList(iCol).JpnColNm & PI_Kakomi
                    Next

                    'タイトルの設定
                    sr.WriteLine(strWkList)
                End If

                ' Only the first table of the DataSet is read.
                DT = ds.Tables(0)

                '2010.07.22   プログレスバーは"各明細ごと増分"に変更
                m_frmSyori.SetBarValue(DT.Rows.Count, 0, 0)

                For iRow = 0 To DT.Rows.Count - 1

                    strWkList = ""

                    'データの設定
                    For iCol = 0 To PI_OutList.Count - 1

                        ' The delimiter goes before every field except the first, so no trailing
                        ' delimiter is written.
                        If iCol <> 0 Then strWkList = strWkList & PI_Kugiri

                        strField = PI_OutList(iCol).SqlColNm
                        strJpnColNm = PI_OutList(iCol).JpnColNm

                        ' Numeric columns are written with Format and never enclosed; a null value
                        ' prints as a formatted zero rather than an empty field.
                        If PI_OutList(iCol).XlsDataType = defMstListExcelFormat.xlGeneral Then
                            If Not DT.Rows(iRow).IsNull(strField) Then
                                strWkList = strWkList & Format(DT.Rows(iRow).Item(strField), PI_OutList(iCol).FormatStr)
                            Else
                                strWkList = strWkList & Format(0, PI_OutList(iCol).FormatStr)
                            End If
                        Else
                            If Not DT.Rows(iRow).IsNull(strField) Then
                                ' Text values are trimmed, each CR+LF pair becomes a space so a
                                ' record stays on one line, and the enclosure character inside the
                                ' value is doubled; with a double quote as enclosure, a value A"B
                                ' followed by spaces is written as "A""B".
                                strWkList = strWkList & PI_Kakomi & Strings.Replace(Strings.Replace(Trim(DT.Rows(iRow).Item(strField)), vbNewLine, " "), PI_Kakomi, PI_Kakomi & PI_Kakomi) & PI_Kakomi
                            Else
                                ' A null text value becomes an empty enclosed field, that is, two
                                ' enclosure characters.
                                strWkList = strWkList & PI_Kakomi & PI_Kakomi
                            End If
                        End If

                    Next
                    sr.WriteLine(strWkList)

                    '2010.07.22   プログレスバーは"各明細ごと増分"に変更
                    m_frmSyori.CountUp(1) '進捗バー
                    Application.DoEvents()

                    '中止ボタンが押されたか？
                    If m_frmSyori.CancelClicked = True Then
                        PO_ErrMsg = "処理を中止しました。"
                        ' Cancelling mid-loop returns -255; the rows already written remain in the
                        ' file when Using closes it.
                        Return rtn
                    End If

                Next
                DT = Nothing
            End Using
            ds.Dispose()
            ds = Nothing

            '戻り値の設定
            rtn = 0

        Catch ex As Exception
            Dim s As StackFrame = New StackTrace().GetFrame(0)
            ' PO_ErrMsg carries the exception text and method name back, and rtn stays -255.
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & s.GetMethod().ReflectedType.ToString & vbNewLine & s.GetMethod().Name
        Finally
            ' Runs on every exit, including the early Returns, so the DataSet and progress dialog
            ' are released whatever happened.
            If Not ds Is Nothing Then
                ds.Dispose()
                ds = Nothing
            End If
            ' Errors while closing the dialog are ignored so they cannot replace the message from
            ' the actual failure.
            Try
                If Not m_frmSyori Is Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return rtn

    End Function

    '************************************************************************************************
    '*  機能：Excelシートを作成する。スプレッドにはデータを設定しない
    '*
    '*  引数：
    '*      I        PI_OutList :帳票出力対象のフィールド名
    '*      I        PI_FileNm  :帳票テンプレートフルパス
    '*          O    PO_ErrMsg  :エラーメッセージ
    '*
    '*  戻り：0   :正常
    '*        0以外:異常終了
    '************************************************************************************************
    Private Function MakeExcel_Direct(ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku), ByRef PI_FileNm As String, ByRef PO_ErrMsg As String) As Integer


#Region "変数設定"

        Dim strWkList As String = ""
        Dim strSql As String = ""

        Dim ds As DataSet = Nothing

        Dim iRow As Integer
        Dim xlIndex As Integer
        ' Declared outside the Try so Finally can dispose it on every path.
        Dim package As ExcelPackage = Nothing

        'リターン値の設定
        Dim rtn As Integer = -255

#End Region

        Try

            PO_ErrMsg = ""

            '進捗バー
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            '条件クラスに値設定
            SetJoken()

            ds = New DataSet

            Dim iResult As Integer
            ' Same query and result codes as in MakeTxt: negative means error, 15 means no rows.
            iResult = MDL_M54_Main.m_clsTokTnk.GetTokskTnk(ds, strSql, PO_ErrMsg)
            If iResult < 0 Then Return rtn 'エラー終了
            If iResult = 15 Then
                PO_ErrMsg = "出力するデータがありません"
                Return rtn
            End If

            m_frmSyori.CountUp(0) '進捗バー
            Application.DoEvents()

            '中止ボタンが押されたか？
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Return rtn
            End If


#Region "エクセルファイル作成"

            ' A new FileInfo is created after deleting because FileInfo caches Exists; with a
            ' fresh instance, EPPlus starts an empty workbook instead of loading the old file's
            ' contents.
            Dim myFile As New FileInfo(PI_FileNm)
            If myFile.Exists Then
                myFile.Delete()
                '中身が消えない対策
                myFile = New FileInfo(PI_FileNm)
            End If

#End Region

#Region "エクセルにデータを書き込む"

            ' The package exists only in memory until Save, so a cancel or error before that
            ' leaves no new file on disk.
            package = New ExcelPackage(myFile)

            'EPPlusによるデータ出力

            Dim sheet As ExcelWorksheet = package.Workbook.Worksheets.Add("Sheet1")
            ' EPPlus rows and columns are 1-based, so row 1 holds the titles and list index i goes
            ' to column i + 1.
            Dim xlrow As Integer = 1

            'ヘッダー書き込み(行1)
            For xlIndex = 0 To PI_OutList.Count - 1
                sheet.Cells(xlrow, xlIndex + 1).Value = PI_OutList(xlIndex).JpnColNm
                'EXCELｼｰﾄ全体でのﾌｫｰﾄ設定
                sheet.Column(xlIndex + 1).Style.Font.Name = "Meiryo UI"

                ' Each column's format is set once for the whole column: numeric columns with a
                ' format string get it, and everything else gets "@" so codes such as 00123 keep
                ' their leading zeros.
                If PI_OutList(xlIndex).XlsDataType = defMstListExcelFormat.xlGeneral _
                    AndAlso PI_OutList(xlIndex).FormatStr <> "" Then
                    sheet.Column(xlIndex + 1).Style.Numberformat.Format = PI_OutList(xlIndex).FormatStr
                Else
                    sheet.Column(xlIndex + 1).Style.Numberformat.Format = "@"
                End If

            Next
            xlrow = xlrow + 1

            '明細書き込み(行2～)
            For iRow = 0 To ds.Tables(0).Rows.Count - 1
                Dim row As DataRow = ds.Tables(0).Rows(iRow)
                For xlIndex = 0 To PI_OutList.Count - 1
                    Dim strField As String = PI_OutList(xlIndex).SqlColNm
                    Dim strJpnColNm As String = PI_OutList(xlIndex).JpnColNm
                    ' A column counts as numeric only with type xlGeneral and a non-empty format,
                    ' the same test as in the header loop, so cell values match their column
                    ' format.
                    If PI_OutList(xlIndex).XlsDataType = defMstListExcelFormat.xlGeneral And PI_OutList(xlIndex).FormatStr <> "" Then
                        If Not row.IsNull(strField) Then
                            ' CDec stores a real number so Excel applies the column format; a
                            ' value that cannot convert throws and ends the export through Catch.
                            sheet.Cells(xlrow, xlIndex + 1).Value = CDec(row(strField))
                        Else
                            sheet.Cells(xlrow, xlIndex + 1).Value = 0
                        End If
                    Else
                        If Not row.IsNull(strField) Then
                            ' Text is trimmed and CR+LF replaced by a space, as in the text
                            ' export, but cells need no enclosure or quote doubling.
                            sheet.Cells(xlrow, xlIndex + 1).Value = Strings.Replace(CStr(row(strField)).Trim(), vbNewLine, " ")
                        Else
                            sheet.Cells(xlrow, xlIndex + 1).Value = ""
                        End If
                    End If
                Next
                ' Example: the first data row (iRow 0) lands on sheet row 2, and the tenth on row
                ' 11.
                xlrow = xlrow + 1

                m_frmSyori.CountUp(1) '進捗バー
                Application.DoEvents()

                '中止ボタンが押されたか？
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    ' Returning here skips Save, so the cancelled workbook is never written.
                    Return rtn
                End If

            Next

            ' Autofit runs once after all rows are in, so widths follow the longest value in each
            ' column; the file is opened for viewing only after Save succeeds.
            sheet.Cells.AutoFitColumns()

            'エクセルデータ保存
            package.Save()

            '確認用にExcelを起動する
            COM08_OpenFile(PI_FileNm)

            ' Disposed and set to Nothing here so Finally does not repeat it.
            ds.Dispose()
            ds = Nothing

            '戻り値の設定
            rtn = 0

#End Region

        Catch ex As Exception
            Dim s As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & s.GetMethod().ReflectedType.ToString & vbNewLine & s.GetMethod().Name

        Finally
            ' The package is disposed on every path; disposing does not save, so only the Save
            ' call above writes the file.
            If Not package Is Nothing Then
                package.Dispose()
                package = Nothing
            End If
            If Not ds Is Nothing Then
                ds.Dispose()
                ds = Nothing
            End If
            Try
                If Not m_frmSyori Is Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        ' Returns 0 only when the workbook was saved and opened; otherwise -255 with PO_ErrMsg
        ' set.
        Return rtn

    End Function

#End Region

End Class
