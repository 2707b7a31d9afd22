' Imports opening stock from a tab-separated Shift-JIS text file into the stock table, checking
' each row against the warehouse and product masters first. Load restores the last file path and
' the header-skip flag from the ini file and fills the ListView with the five required columns and
' their ranges; FormClosing writes both settings back and disposes the master datasets. The OK
' button or F5 checks that the file exists, then ZaikoKaisiImport loads both masters with
' case-sensitive primary keys, reads the file line by line, strips quotes and hands the fields to
' ErrCheck, which validates them and fills one DataRow. The first bad line stops the import before
' anything is written, and only when every line passes is the whole table written in one call. A
' progress form is polled for cancel after each line, and ErrCheck relies on the masters and their
' keys being set up first.
Option Strict On
Option Explicit On

Imports GrapeCity.Win.Editors
Imports System.IO

Public Class StockImportForm

#Region "フィールド"
    Private m_ExcelType As Type = Nothing            ' Excel.Application型
    ''' <summary>
    ''' Product master loaded by ZaikoKaisiImport and keyed on HIN_CD so ErrCheck can look codes up
    ''' with Rows.Find; disposed in FormClosing.
    ''' </summary>
    Private m_hinDs As DataSet
    ''' <summary>
    ''' Warehouse master loaded by ZaikoKaisiImport and keyed on SOUKO_CD for the same Rows.Find
    ''' lookup; disposed in FormClosing.
    ''' </summary>
    Private m_soukoDs As DataSet
    ''' <summary>
    ''' Exists only while ZaikoKaisiImport runs: its CancelClicked is polled after each line, and it
    ''' is closed and cleared in that method's Finally.
    ''' </summary>
    Private m_frmSyori As FRM_COM09_001 = Nothing   ' プログレスバー表示中画面
#End Region

#Region "FRM_F02_003_Load フォームロード"
    Private Sub FRM_F02_003_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strErrMsg As String = ""
        Dim strValue As String = ""
        Try

            Call CtlDef.SetShortcuts(Me, Me.GcShortcut1, New String() {"txtFilePath"}, True)

            '// 前回終了時のパスをセットする
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "FilePath", strValue) = 0 And strValue <> "" Then
                Me.txtFilePath.Text = strValue
            Else
                Me.txtFilePath.Text = ""
            End If

            ' FormClosing stores "1" or "0"; any other value, or a failed read, leaves the box
            ' unchecked. When it is checked the import treats the first file line as a header and
            ' skips it.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "From2", strValue) = 0 And strValue = "1" Then
                Me.chkFrom2.Checked = True
            Else
                Me.chkFrom2.Checked = False
            End If
            Dim newitem As New ListViewItem(New String() {"あああ", "iiii"}, -1)

            ' クリア
            Me.ListView1.Items.Clear()

            '項目設定
            Dim itemList As New ListViewItem(New String() {"倉庫コード", "○", "登録済みの倉庫コードを指定してください"}, -1)
            ' Each row is static help text: column name, required mark and allowed range. The
            ' ranges repeat the limits checked in ErrCheck, so change both together.
            ListView1.Items.Add(itemList)

            itemList = New ListViewItem(New String() {"商品コード", "○", "登録済みの商品コードを指定してください"}, -1)
            ListView1.Items.Add(itemList)
            ' The concatenation renders as "-9999999～9999999 の範囲で指定してください".
            itemList = New ListViewItem(New String() {"開始数量", "○", CDec(-9999999) & "～" & CDec(9999999) & " の範囲で指定してください"}, -1)
            ListView1.Items.Add(itemList)
            itemList = New ListViewItem(New String() {"開始重量", "○", CDec(-9999999) & "～" & CDec(9999999) & " の範囲で指定してください"}, -1)
            ListView1.Items.Add(itemList)
            itemList = New ListViewItem(New String() {"開始金額", "○", CDec(-99999999999) & "～" & CDec(99999999999) & " の範囲で指定してください"}, -1)
            ListView1.Items.Add(itemList)
        Catch ex As Exception
            ' GetFrame(0) is the frame of this method itself, so the message names this form and
            ' the current method rather than the line that threw.
            Dim st As New System.Diagnostics.StackTrace()
            '         フレーム インデックスの指定
            '         0 を指定すると GetFrame() メソッドを呼び出している行   
            '         大きな値を指定すると、結果は呼び出し履歴を遡る   
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message _
                & vbCrLf & vbCrLf _
                & sf.GetMethod().ReflectedType.ToString _
                & vbCrLf _
                & sf.GetMethod().Name
        Finally
            ' Every error path ends here, so one MessageBox covers both early exits and
            ' exceptions.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "開始在庫登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "FRM_F02_003_FormClosing フォームクロージング"
    ''' <summary>
    ''' フォームクロージング
    ''' </summary>
    ''' <param name="sender">呼び出し元オブジェクト</param>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Private Sub FRM_F02_003_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Settings are saved however the form closes, including the close after a successful
        ' import.
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "FilePath", Me.txtFilePath.Text)
        If Me.chkFrom2.Checked = True Then
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "From2", "1")
        Else
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "From2", "0")
        End If

        Try
            ' Each dispose has its own Try, so a failure on one still lets the other run; errors
            ' are ignored.
            If Not m_hinDs Is Nothing Then
                m_hinDs.Dispose()
                m_hinDs = Nothing
            End If
        Catch ex As Exception

        End Try

        Try
            If Not m_soukoDs Is Nothing Then
                m_soukoDs.Dispose()
                m_soukoDs = Nothing
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region


#Region "FRM_F02_003_KeyDown キーダウン"
    ''' <summary>
    ''' キーダウン
    ''' </summary>
    ''' <param name="sender">呼び出し元オブジェクト</param>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Private Sub FRM_F02_003_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' Escape closes and F5 runs the import, just as the buttons do; the handlers get Nothing
        ' arguments because neither one reads them.
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                btnCancel_Click(Nothing, Nothing)
            Case Keys.F5
                e.Handled = True
                btnOK_Click(Nothing, Nothing)
            Case Keys.Enter
                Dim sCtlName As String = Me.ActiveControl.Name
                Select Case sCtlName
                    Case "txtFilePath"
                        e.Handled = True
                        ' In the path box, Enter opens the browse dialog when the box is blank and
                        ' otherwise moves focus to the header checkbox.
                        If CStr(Trim(Me.txtFilePath.Text)) = CStr("") Then
                            Call btnSansyo_Click(Nothing, Nothing)
                        Else
                            Me.ActiveControl = chkFrom2
                        End If
                    Case Else
                End Select
            Case Else
        End Select
    End Sub
#End Region

#Region "btnCancel_Click キャンセルボタンクリック"
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Call Me.Close()
    End Sub
#End Region

#Region "btnOK_Click 実行ボタンクリック"
    ''' <summary>
    ''' 実行ボタンクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim strErrMsg As String = ""
        Try

            ' The trimmed path is written back so the existence check and the import both use the
            ' text the user sees.
            Me.txtFilePath.Text = Trim(Me.txtFilePath.Text)

            'ファイル存在チェック
            If Com05.Com05_CheckFileExist(Me.txtFilePath.Text, False) <> 0 Then
                strErrMsg = "指定されたファイルがありません"
                ' Focus returns to the path box so the user can correct it.
                Me.ActiveControl = Me.txtFilePath
                Exit Try
            End If

            '取込処理部
            If ZaikoKaisiImport(Me.txtFilePath.Text, strErrMsg) < 0 Then
                ' A negative result keeps the form open, and Finally shows the message
                ' ZaikoKaisiImport set; a cancel also ends here with its own message.
                Exit Try
            End If

            ' The form closes only on success, which fires FormClosing and saves the path.
            Me.Close()
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            '         フレーム インデックスの指定
            '         0 を指定すると GetFrame() メソッドを呼び出している行   
            '         大きな値を指定すると、結果は呼び出し履歴を遡る   
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message _
                & vbCrLf & vbCrLf _
                & sf.GetMethod().ReflectedType.ToString _
                & vbCrLf _
                & sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "開始在庫登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "ZaikoKaisiImport 開始在庫インポート"
    ''' <summary>
    ''' 開始在庫インポート
    ''' </summary>
    ''' <param name="PI_FilePath">ファイルパス</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常 負:異常</returns>
    ''' <remarks></remarks>
    Private Function ZaikoKaisiImport(ByVal PI_FilePath As String _
                                          , ByRef PO_ErrMsg As String) As Integer
        Dim rr As System.IO.StreamReader = Nothing
        Dim cnt As Integer
        Dim strLine As String
        Dim wk As String()
        ' Starts at -255 so every Exit Try returns failure; only the end of the success path sets
        ' 0.
        Dim RetCode As Integer = -255

        Try
            PO_ErrMsg = ""

            m_frmSyori = New FRM_COM09_001(Me, True, {"インポート処理中"})

            m_frmSyori.SetBarValue(10000, 0, 0)
            m_frmSyori.CountUp(0)
            ' DoEvents lets the progress form process a cancel click before the flag is read.
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '商品情報を読み込む
            m_hinDs = New DataSet
            If StockDataAccess.Read_M52_HIN(m_hinDs, PO_ErrMsg) < 0 Then
                Exit Try
            End If
            ' CaseSensitive makes Find match exactly, so "a01" does not find "A01". The primary
            ' key is needed by Rows.Find in ErrCheck, and a duplicate HIN_CD would make setting it
            ' throw into the Catch below.
            m_hinDs.Tables(0).CaseSensitive = True
            m_hinDs.Tables(0).PrimaryKey = New DataColumn() {m_hinDs.Tables(0).Columns("HIN_CD")}

            '倉庫情報を読み込む
            m_soukoDs = New DataSet
            If StockDataAccess.Read_M50_SOUKO(m_soukoDs, PO_ErrMsg) < 0 Then
                Exit Try
            End If
            m_soukoDs.Tables(0).CaseSensitive = True
            m_soukoDs.Tables(0).PrimaryKey = New DataColumn() {m_soukoDs.Tables(0).Columns("SOUKO_CD")}

            ' Holds only validated rows; ErrCheck fills these five columns by name.
            Dim dt As New DataTable
            '取込み後データテーブル
            dt.Columns.Add("SOUKO_CD", GetType(String))
            dt.Columns.Add("HIN_CD", GetType(String))
            dt.Columns.Add("SUR", GetType(Decimal))
            dt.Columns.Add("JUR", GetType(Decimal))
            dt.Columns.Add("ZEIOFF", GetType(Decimal))

            ' The path comes from the text box, which btnOK_Click has trimmed and checked.
            rr = New System.IO.StreamReader(Me.txtFilePath.Text, System.Text.Encoding.GetEncoding("shift_jis"))

            '//読み込んで出力
            cnt = 0
            Do Until rr.EndOfStream = True


                ' A row is made for every line, the skipped header included, but it is added only
                ' after ErrCheck passes.
                Dim dr As DataRow = dt.NewRow

                strLine = rr.ReadLine()
                cnt += 1
                ' cnt counts every line read, the header included. Blank lines are not skipped: an
                ' empty line splits into one field and fails the field-count check.
                If Not (cnt = 1 And Me.chkFrom2.Checked = True) Then
                    ' Plain tab split with no quote handling, so a tab inside quotes still splits
                    ' the field.
                    wk = Split(strLine, vbTab)

                    ' Removes at most one leading and one trailing quote, e.g. "A01" becomes A01
                    ' and ""A"" becomes "A".
                    For ii = 0 To wk.Length - 1
                        If wk(ii).StartsWith("""") Then
                            wk(ii) = wk(ii).Substring(1)
                        End If
                        If wk(ii).EndsWith("""") Then
                            wk(ii) = wk(ii).Substring(0, wk(ii).Length - 1)
                        End If
                    Next

                    If ErrCheck(wk, dr, PO_ErrMsg) < 0 Then
                        PO_ErrMsg = CStr(cnt) & "行目 " & PO_ErrMsg
                        Exit Try
                    End If

                    dt.Rows.Add(dr)
                End If

                m_frmSyori.CountUp(0)
                ' A cancel here discards every parsed row, because nothing is written until the
                ' loop ends.
                Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Loop

            rr.Close()
            ' Set to Nothing so Finally does not close the reader a second time.
            rr = Nothing

            '月計在庫ファイルに一括書込み
            If StockDataAccess.Write_R31_SOUKO_HIN(dt, PO_ErrMsg) < 0 Then
                ' All rows are handed over in one call; on failure the message comes from
                ' Write_R31_SOUKO_HIN.
                Exit Try
            End If

            m_frmSyori.SetBarValue(10000, 0, 10000)

            If Me.chkFrom2.Checked = True Then
                ' The header is left out of the count: 11 lines with chkFrom2 checked reports 10
                ' rows.
                MessageBox.Show(CStr(cnt - 1) & "行　インポートしました", "開始在庫登録", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show(CStr(cnt) & "行　インポートしました", "開始在庫登録", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            RetCode = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            '         フレーム インデックスの指定
            '         0 を指定すると GetFrame() メソッドを呼び出している行   
            '         大きな値を指定すると、結果は呼び出し履歴を遡る   
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message _
                & vbCrLf & vbCrLf _
                & sf.GetMethod().ReflectedType.ToString _
                & vbCrLf _
                & sf.GetMethod().Name
        Finally

            ' Closes the reader when an early exit left it open, and closes the progress form on
            ' every path, success or not.
            Try
                If Not rr Is Nothing Then
                    rr.Close()
                    rr = Nothing
                End If
            Catch ex As Exception

            End Try

            Try
                If Not m_frmSyori Is Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If

            Catch ex As Exception

            End Try
        End Try
ExitProc:
        ZaikoKaisiImport = RetCode

    End Function
#End Region

#Region "ErrCheck エラーチェック"
    ''' <summary>
    ''' エラーチェック
    ''' </summary>
    ''' <param name="PI_OneLine">item(0)から行データ()入れてください</param>
    ''' <param name="PO_dr">データロウ ADDはしないこと</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常 負:異常</returns>
    ''' <remarks></remarks>
    Private Function ErrCheck(ByRef PI_OneLine() As String _
                           , ByRef PO_dr As DataRow _
                           , ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 on any early exit; only a full pass over all five fields sets 0.
        Dim RetCode As Integer = -255

        Dim wkS As String
        Dim wkD As Decimal

        Try
            PO_ErrMsg = ""

            ' UBound below 4 means fewer than five fields; fields after the fifth are ignored.
            If UBound(PI_OneLine) < 4 Then
                PO_ErrMsg = "ファイルの項目数が足りません"
                Exit Try
            End If

            For ii = 0 To 4
                ' Each field is trimmed before it is checked. The fields are checked in order, so
                ' only the first failure is reported and PO_dr may be partly filled, which is why
                ' the caller adds it only on success.
                wkS = Trim(PI_OneLine(ii))

                Select Case ii
                    Case 0 '倉庫コード
                        'チェック
                        If m_soukoDs.Tables(0).Rows.Find(wkS) Is Nothing Then
                            ' Find uses the SOUKO_CD key set in ZaikoKaisiImport; without that key
                            ' it throws, and the Catch turns the exception into the message.
                            PO_ErrMsg = "倉庫コード[" & wkS & "]は登録されていません"
                            Exit Try
                        End If

                        PO_dr("SOUKO_CD") = wkS

                    Case 1 '商品コード
                        '商品マスタから情報取得可能かどうか
                        Dim drH As DataRow = m_hinDs.Tables(0).Rows.Find(wkS)
                        If m_hinDs.Tables(0).Rows.Find(wkS) Is Nothing Then
                            PO_ErrMsg = "商品コード[" & wkS & "]は登録されていません"
                            Exit Try
                        End If
                        '在庫管理要否が不要の商品は期首処理は行わない
                        If CInt(drH.Item("ZAIKO_YOUHI")) = 0 Then
                            PO_ErrMsg = "商品コード[" & wkS & "]は在庫管理要否が「不要」に設定されているため、インポートできません "
                            Exit Try
                        End If
                        'LOT区分がLOT商品なら期首処理は行わない
                        If CInt(drH.Item("LOT_FL")) = 1 Then
                            PO_ErrMsg = "商品コード[" & wkS & "]はLOT区分が「LOT商品」に設定されているため、インポートできません "
                            Exit Try
                        End If

                        PO_dr("HIN_CD") = wkS
                    Case 2 '数量
                        wkD = 0
                        ' Decimal.TryParse uses NumberStyles.Number with the current culture, so
                        ' "1,234.5" is accepted as 1234.5 and "abc" is rejected.
                        If Decimal.TryParse(wkS, wkD) = False Then
                            PO_ErrMsg = "開始数量が数値ではありません"
                            Exit Try
                        End If
                        ' The bounds are inclusive: 9999999 passes and 10000000 fails.
                        If wkD < -9999999 Or wkD > 9999999 Then
                            PO_ErrMsg = "開始数量が" & CDec(-9999999) & "～" & CDec(9999999) & " の範囲外です"
                            Exit Try
                        End If
                        PO_dr("SUR") = wkD
                    Case 3
                        wkD = 0
                        If Decimal.TryParse(wkS, wkD) = False Then
                            PO_ErrMsg = "開始重量が数値ではありません"
                            Exit Try
                        End If
                        ' Weight uses the same ±9999999 range as quantity.
                        If wkD < -9999999 Or wkD > 9999999 Then
                            PO_ErrMsg = "開始重量が" & CDec(-9999999) & "～" & CDec(9999999) & "の範囲外です"
                            Exit Try
                        End If
                        PO_dr("JUR") = wkD
                    Case 4
                        wkD = 0
                        If Decimal.TryParse(wkS, wkD) = False Then
                            PO_ErrMsg = "開始金額が数値ではありません"
                            Exit Try
                        End If
                        ' Amount allows up to 11 digits either side of zero, matching the help
                        ' text in the ListView.
                        If wkD < -99999999999 Or wkD > 99999999999 Then
                            PO_ErrMsg = "開始金額が" & CDec(-99999999999) & "～" & CDec(99999999999) & " の範囲外です"
                            Exit Try
                        End If
                        PO_dr("ZEIOFF") = wkD

                End Select
            Next

            RetCode = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            '         フレーム インデックスの指定
            '         0 を指定すると GetFrame() メソッドを呼び出している行   
            '         大きな値を指定すると、結果は呼び出し履歴を遡る   
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message _
                & vbCrLf & vbCrLf _
                & sf.GetMethod().ReflectedType.ToString _
                & vbCrLf _
                & sf.GetMethod().Name
        Finally

        End Try
ExitProc:
        ErrCheck = RetCode

    End Function
#End Region

#Region "btnSansyo_Click 参照ボタンクリック"
    ''' <summary>
    ''' 参照ボタンクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSansyo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSansyo.Click
        Dim strPath As String = ""
        Dim strFileNm As String = ""

        ' The two outputs become the dialog's starting folder and file name, so the dialog opens
        ' on the current path.
        Call Com05.Com05_PathSeparate(Trim(Me.txtFilePath.Text), strPath, strFileNm)
        '出力先のInitialDirectoryプロパティとFileNameプロパティを設定
        Me.FileDialog.FileName = strFileNm
        'InitialDirectoryプロパティに指定しないと、
        '「開く」ダイアログボックスのカレントディレクトリが変わってしまう
        If strPath <> "" Then
            Me.FileDialog.InitialDirectory = strPath
        Else
            ' With no folder in the box, the dialog starts in the shared temp directory.
            Me.FileDialog.InitialDirectory = FK01.gstrMyTmpDirNm
        End If
        Me.FileDialog.Filter = "テキストファイル(*.txt)|*.txt|すべてのファイル(*.*)|*.*"
        Me.FileDialog.FilterIndex = 1
        Me.FileDialog.Title = "インポートファイルを選択してください"
        ' RestoreDirectory puts the process current directory back after the dialog closes.
        Me.FileDialog.RestoreDirectory = True


        ' A cancelled dialog leaves the text box unchanged.
        If Me.FileDialog.ShowDialog() = DialogResult.OK Then
            Me.txtFilePath.Text = Me.FileDialog.FileName
        End If

    End Sub
#End Region

End Class
