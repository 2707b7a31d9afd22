' Handles part of the purchase detail report form: it keeps the product code range ordered, swaps
' in a condition chosen from a dialog, writes a report dataset to an Excel sheet, and stores grid
' column widths in an INI file. Choosing a condition in the dialog saves the current widths,
' clears the grid, resets the mode to Init and then loads the chosen condition. Every method
' except the export reports its own errors in a message box. The export instead returns an error
' code with a message and always closes the shared m_frmSyori progress form.
Option Explicit On
Option Strict On

Imports System.Windows.Forms.Control
Imports System.Reflection
Imports GrapeCity.Win.Editors

Partial Public Class PurchaseDetailForm
    Inherits FRM_COM01_001

    '共通項目

    Private Sub txtHinCdFr_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHinCdFr.Validated

        'ToolTipは設定しておく
        ToolTip1.SetToolTip(txtHinCdFr, txtHinCdFr.Text & " " & txtHinCdFr.m_Rm)

        '入力チェックで引っかからないように♪
        If Trim(txtHinCdTo.Text) < Trim(txtHinCdFr.Text) Then
            ' The trimmed codes are compared as strings, so a blank To (for example From "A100",
            ' To "") is raised to match From. To then also shows From's tooltip text, since both
            ' now hold the same code.
            txtHinCdTo.Text = txtHinCdFr.Text
            ToolTip1.SetToolTip(txtHinCdTo, txtHinCdFr.Text & " " & txtHinCdFr.m_Rm)
        End If
    End Sub

    Private Sub txtHinCdTo_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHinCdTo.Validated

        'ToolTipは設定しておく
        ToolTip1.SetToolTip(txtHinCdTo, txtHinCdTo.Text & " " & txtHinCdTo.m_Rm)
    End Sub


    '条件の選択が変わった時
    Private Sub cboJoken_DropDownOpening(ByVal sender As System.Object, ByVal e As DropDownOpeningEventArgs) Handles cboJoken.DropDownOpening

        Dim strMsg As String = ""

        Dim MdlFRM_FK12_002 As FRM_FK12_002 = Nothing

        Try

            'ドロップダウンさせない
            e.Cancel = True

            ' e.Cancel stops the combo's own list from opening, and this dialog is used instead.
            ' On OK, widths are saved while the grid is still visible, before the rows are cleared
            ' and the new condition is loaded.
            MdlFRM_FK12_002 = New FRM_FK12_002(cboJoken.Text, m_defaultJoken)

            '共通選択画面を開く
            If MdlFRM_FK12_002.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                '列幅を保存
                If spdMain.Visible Then Call SaveColumnWidth()
                '行クリア
                spdMain.ActiveSheet.RowCount = 0
                '初期状態に戻す
                Call SubChangeMode(MyMode.Init)
                '選択した条件名を表示する
                Call JokenSelectChanged(MdlFRM_FK12_002.m_SelectedNm)
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' The text is the exception message plus the type and name of the current method
            ' (frame 0). It is shown only after the dialog has been disposed.
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If Not MdlFRM_FK12_002 Is Nothing Then
                MdlFRM_FK12_002.Dispose()
                MdlFRM_FK12_002 = Nothing
            End If
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    '条件が選択された時に呼ぶ、現在の条件名を表示し、処理をこの中で呼び出す
    '---------------------------------------------------------------------
    Private Sub JokenSelectChanged(ByVal PI_JokenNm As String)

        Dim strWkMsg As String = ""

        Try
            cboJoken.Items.Clear()
            ' The combo is rebuilt to hold only the chosen name, so SelectedIndex 0 is always that
            ' name.
            cboJoken.AddList(PI_JokenNm, "")
            cboJoken.SelectedIndex = 0

            If FK12_Joken.CheckIsDefaultJoken(cboJoken.SelectedItem.Text, m_defaultJoken) Then
                ' A negative result leaves the Try before SetCtrlFromJoken, and strWkMsg is shown
                ' in Finally.
                If CellDefinitions.SetDefaultJoken(cboJoken.SelectedItem.Text, strWkMsg) < 0 Then Exit Try
            Else
                '新しい条件を読み込む
                If CellDefinitions.SetUserJoken(cboJoken.SelectedItem.Text, strWkMsg) < 0 Then
                    ' If a user condition fails to load, the method runs again with the first
                    ' default condition. The failure message is still shown by this call's
                    ' Finally.
                    Call JokenSelectChanged(m_defaultJoken(0))
                    Exit Try
                End If
            End If

            'コントロールに設定
            Call SetCtrlFromJoken()

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strWkMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If strWkMsg <> "" Then
                MessageBox.Show(strWkMsg, "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Enum MyMode
        InitErr = 0
        Init = 1
        Hyoji = 2
    End Enum

    '　特定のメソッドでしか使えない型の定義
    '---------------------------------------------------------------------------------
    Public Structure KeiStruct
        Dim Jur As Decimal
        Dim Sur As Decimal
        Dim Kin As Decimal
        Dim GaiKin As Decimal
        Dim HaifuKin As Decimal
        Dim MikesiKin As Decimal

        Sub Initialize()

            ' Assigning Nothing to a Decimal sets it to 0, so every total starts from zero.
            Jur = Nothing
            Sur = Nothing
            Kin = Nothing
            GaiKin = Nothing
            HaifuKin = Nothing
            MikesiKin = Nothing

        End Sub


    End Structure

    '　特定のプロシージャからだけ呼ばれる定数の定義（Const）
    '--------------------------------------------------------------------
    Public Enum enmGokei
        KeyKeiFl
        Key1Cd
        Key1Rm
        Key2Cd
        Key2Rm
        Key3Cd
        Key3Rm
        Sur
        Kin
        ''' <summary>
        ''' ListEnd equals the number of entries before it (9 here).
        ''' </summary>
        ListEnd
    End Enum

    Public Enum enmGokei_Nuki
        KeyKeiFl
        Key1Cd
        Key1Rm
        Key2Cd
        Key2Rm
        Key3Cd
        Key3Rm
        Sur
        Kin
        Zei
        ''' <summary>
        ''' Zei adds one column compared with enmGokei, so ListEnd is 10.
        ''' </summary>
        ListEnd
    End Enum

    Public Enum enmSht
        Hyo
        Sum
        Sum_Nuki
    End Enum

    '****************************************************************************
    'プロシージャ機能：データセットの内容をExcelファイルに書き込む
    'パラメータ  :【I/ O】引数名　―  意味
    '    【 I 】PI_ds As DataSet　　　　 -    書込み元データセット
    '    【 I 】PI_FileNm As String　　　-    Excel出力ファイル名
    '    【 O 】PO_ErrMsg As String　　　-    エラーメッセージ
    '  【関 数 値】０ : 正常終了
    '  　　　　　　 ０以外:  エラー 
    '****************************************************************************
    Private Function Export_ExcelDirect( _
                  ByRef PI_ds As DataSet, _
                  ByRef PI_FileNm As String, _
                  ByRef PO_ErrMsg As String) As Integer
        ' The result stays -255 unless the save and open both finish. This covers the exception
        ' and cancel paths.
        Export_ExcelDirect = -255
        Dim xlsexcel As OfficeOpenXml.ExcelPackage = Nothing
        Try
            PO_ErrMsg = ""

            '出力ファイルが存在する場合削除し再作成
            Dim fiDatafile As New IO.FileInfo(PI_FileNm)
            If fiDatafile.Exists = True Then
                fiDatafile.Delete()
                ' A new FileInfo is made because the old object still reports the deleted file as
                ' existing.
                fiDatafile = New IO.FileInfo(PI_FileNm)
            End If

            m_frmSyori.SetBarValue(PI_ds.Tables(0).Rows.Count, 0, 0)

            xlsexcel = New OfficeOpenXml.ExcelPackage(fiDatafile)
            Dim xlssheet As OfficeOpenXml.ExcelWorksheet = xlsexcel.Workbook.Worksheets.Add("Sheet1")

            Dim xRow As Integer
            Dim xColName As Integer
            Dim irow As Integer
            Dim iCol As Integer = 0

            xRow = 1
            '項目名を書き込む
            For iCol = 0 To UBound(gusrFK12_ColSelect)
                ' Row 1 holds the headers. Each column's number format is set for the whole column
                ' here, before any data rows are written.
                xlssheet.Cells(xRow, iCol + 1).Value = gusrFK12_ColSelect(iCol).JpnColNm

                'フォーマットの指定
                Select Case gusrFK12_ColSelect(iCol).XlsDataType
                    Case enmExpExcelFormat.xlGeneral
                        If gusrFK12_ColSelect(iCol).SyosuKeta = 0 Then
                            xlssheet.Column(iCol + 1).Style.Numberformat.Format = "#,##0"
                        Else
                            ' For example, SyosuKeta 2 gives "#,##0.00".
                            xlssheet.Column(iCol + 1).Style.Numberformat.Format = "#,##0." & New String("0"c, gusrFK12_ColSelect(iCol).SyosuKeta)
                        End If
                    Case Else
                        ' Non-numeric columns get the text format "@".
                        xlssheet.Column(iCol + 1).Style.Numberformat.Format = "@"
                End Select

            Next
            xRow = xRow + 1

            For irow = 0 To PI_ds.Tables(0).Rows.Count - 1
                Dim Row As DataRow = PI_ds.Tables(0).Rows(irow)
                For iCol = 0 To UBound(gusrFK12_ColSelect)
                    ' Dataset columns are offset by two, so sheet column 1 (iCol 0) reads dataset
                    ' column 2, and dataset columns 0 and 1 are never written.
                    xColName = iCol + 2
                    '数値の場合はそのまま書き込む
                    If gusrFK12_ColSelect(iCol).XlsDataType = enmExpExcelFormat.xlGeneral And gusrFK12_ColSelect(iCol).FormatStr <> "" Then
                        ' Values are written as raw numbers only if the column is xlGeneral and
                        ' has a FormatStr. A null number is written as 0.
                        If Not Row.IsNull(xColName) Then
                            xlssheet.Cells(xRow, iCol + 1).Value = Row.Item(xColName)
                        Else
                            xlssheet.Cells(xRow, iCol + 1).Value = 0
                        End If
                    Else
                        If Not Row.IsNull(xColName) Then
                            Dim strWork As String
                            ' All other values are written as strings, with CRLF replaced by a
                            ' space. Null values leave the cell empty.
                            strWork = Replace(CType(Row.Item(xColName), String), vbCrLf, " ")
                            '日付や99を日付型にする
                            Select Case gusrFK12_ColSelect(iCol).XlsDataType
                                Case enmExpExcelFormat.xlYm, _
                                     enmExpExcelFormat.xlYmd
                                    xlssheet.Cells(xRow, iCol + 1).Value = Com06_DayFmt(strWork)
                                Case enmExpExcelFormat.xl99ToDD
                                    '詰める必要性は無い。
                                    xlssheet.Cells(xRow, iCol + 1).Value = Com06_DayFmt(Com06_99toDD(strWork))
                                Case Else
                                    xlssheet.Cells(xRow, iCol + 1).Value = strWork
                            End Select
                        End If
                    End If
                Next
                xRow = xRow + 1

                '帳票出力件数
                m_frmSyori.CountUp(1)
                ' DoEvents lets the progress form repaint and handle a cancel click before the
                ' next row.
                Call System.Windows.Forms.Application.DoEvents()

                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    ' On cancel, the package is disposed without Save, and the result stays -255
                    ' with the stop message.
                    Exit Function
                End If

            Next

            '書式設定
            xlssheet.Cells.AutoFitColumns()

            'EXCEL出力
            xlsexcel.Save()

            ' The file is opened only after it has been saved.
            COM08_OpenFile(PI_FileNm)


            Export_ExcelDirect = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
            Exit Function
        Finally
            If Not xlsexcel Is Nothing Then
                xlsexcel.Dispose()
                xlsexcel = Nothing
            End If
            Try
                ' m_frmSyori is closed and cleared on every exit, so a caller must set it up
                ' before each export. Errors from Close are ignored.
                If Not m_frmSyori Is Nothing Then
                    Call m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
                ' Do Nothing
            End Try
        End Try
    End Function

    '************************************************************************************
    '   機能：列幅を保存する
    '   　　　表示中でないタイミングでも呼ばれるので注意
    '   引数：なし
    '   戻値：なし
    '************************************************************************************
    Private Sub SaveColumnWidth()

        Dim strMsg As String = ""

        Try
            strMsg = ""

            '概略の時は、保存しない
            If m_Joken.SyukeiGokei = CellDefinitions.SummaryMode.gokei OrElse m_Joken.SyukeiGokei = CellDefinitions.SummaryMode.gokei_zei Then
                ' The summary modes gokei and gokei_zei skip saving. Finally still runs, but
                ' strMsg is empty, so nothing is shown.
                Exit Sub
            End If

            '列幅を保存する
            Dim I As Integer
            For I = 1 To spdMain.ActiveSheet.ColumnCount - 1
                ' Grid column 0 is skipped and the keys start at 0, so grid column 1 is stored
                ' under key "0". The section name includes the current condition's name, so each
                ' condition keeps its own widths.
                Com05_IniSet(gstrMyPgIniFullPath, "仕入明細表_" & m_Joken.JokenNm & "_幅", CStr(I - 1), spdMain.ActiveSheet.Columns(I).Width.ToString)
            Next

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

End Class
