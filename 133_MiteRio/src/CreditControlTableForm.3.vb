' Exports the credit control table to Excel (F11) and restores or saves the form's settings.
' SubF11Syori takes a save path that the program ini remembers, validates the header and output
' inputs, and fills _dataSet through GetYosinData. It then builds the report with SetReport,
' writes the workbook through the preview form, runs a conversion macro on that file and opens it.
' InitDisplay runs the startup steps in a fixed order: register the program, initialize the menu
' database, restore the window, the search conditions, the buttons and the printer. SaveIniData
' writes the checkbox and combo choices as "0"/"1" values, which ClearKijituForm reads back on the
' next start.
Imports System.Globalization
Imports MiteRio.LU52_Const

Partial Public Class CreditControlTableForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' 出力処理 (F11)
    ''' </summary>
    ''' <remarks>
    ''' 機能：エクセル出力ボタン押下時の処理
    ''' 
    '''   引数：なし
    ''' 戻り値：なし
    ''' </remarks>
    Protected Overrides Sub SubF11Syori()

        ' The progress form is declared outside the Try so that the Finally block can close it on
        ' any early exit or exception. Each normal path sets it to Nothing after disposing it, so
        ' Finally does not close it a second time.
        Dim writeForm As FRM_COM09_001 = Nothing
        Dim MyIniData As Hashtable = LU52_Const.MyIniData

        Dim intRtn As Integer = 0
        Dim strMsg As String = ""
        Dim WorkXlsOutPath As String = ""        'エクセル出力先
        Dim WorkXlsOutDir As String = ""        'エクセル出力先
        Dim WorkXlsOutFileNm As String = ""        'エクセル出力ファイル名
        ' Row counter passed by the caller into GetYosinData and SetReport; it is reset to zero
        ' between the two calls.
        Dim nCnt As Integer = 0

        Try
            '保存先のフォルダとファイル名を指定する
            Dim strXlsOutFullPath As String = ""        'エクセル出力フルパス
            ' The saved path is used only when the ini read returns 0 and the value is non-empty;
            ' otherwise the dialog starts in the temp directory with the fixed workbook name.
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "XlsPath", WorkXlsOutPath) = 0 And
                    WorkXlsOutPath <> "" Then
                strXlsOutFullPath = WorkXlsOutPath
                ' Splits the saved full path into a folder and a file name to give the dialog its
                ' starting point; a negative return means the split failed.
                Dim intSepRtn As Integer = Com05_PathSeparate(strXlsOutFullPath, WorkXlsOutDir, WorkXlsOutFileNm)
                ' The suggested name is reset to the fixed workbook name even when the split
                ' succeeds, so only the folder is taken from the saved path.
                WorkXlsOutFileNm = "与信管理表.xlsx"                        '既定ファイル名
                If intSepRtn < 0 Then
                    WorkXlsOutDir = FK01.gstrMyTmpDirNm         '失敗時TEMP
                    WorkXlsOutFileNm = "与信管理表.xlsx"                        '失敗時既定ファイル名
                End If
            Else
                strXlsOutFullPath = FK01.gstrMyTmpDirNm & "\与信管理表.xlsx"               'TEMP
                WorkXlsOutDir = FK01.gstrMyTmpDirNm                         'TEMP
                WorkXlsOutFileNm = "与信管理表.xlsx"                    '既定ファイル名
            End If

            ' strXlsOutFullPath receives the user's choice. A negative return ends the command,
            ' and the Finally block still runs to restore the cursor and the form state.
            If COM08_ShowOpenFileDialog("保存先のファイルを指定してください", WorkXlsOutFileNm, WorkXlsOutDir, strXlsOutFullPath, strMsg) < 0 Then
                '保存先が指定できなかった場合は、コマンドを終了する
                Exit Sub
            End If
            ' The chosen path is stored before any validation, so it is remembered even when the
            ' output later stops.
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "XlsPath", strXlsOutFullPath)                           'ini書き込み

            Me.Cursor = Cursors.WaitCursor                            'マウスカーソルを「砂時計」にする

            '進捗バーの表示
            writeForm = New FRM_COM09_001(Me, True, New String() {LU52_Const.CSTR_COM09_001_GETDATA_TITLE, LU52_Const.CSTR_COM09_001_SETDATA_TITLE})
            writeForm.TopMost = True
            ' Disabling the form blocks input while output runs. The Finally block re-enables it
            ' on every exit, including the validation and data failures below.
            Me.Enabled = False

            'ログ出力
            FK01.FK01_WriteOpeLog("エクセル", Me.cboSyutuType.Text & ", 伝票日付: " & Me.txtDenDay.Text & "以前, 手形期日: " & Me.txtTegDay.Text & "以降")

            'エラーチェック
            If ChkHeaderInput() = False Then
                'エラーがあった場合
                Exit Sub
            End If

            '入力チェック
            If ChkOutputInput() = False Then
                '入力チェックエラーの場合、処理終了
                Exit Sub
            End If

            'エクセルデータ取得
            If GetYosinData(writeForm, nCnt) = False Then
                'データ取得に失敗した場合終了
                Exit Sub
            End If

            ' An empty result shows an information message and stops before any workbook is
            ' written.
            If _dataSet.Tables(0).Rows.Count = 0 Then
                MessageBox.Show(LU52_Const.ERROR_GETDATA, LU52_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' The stored count is the number of data rows plus two; for example, 10 fetched rows
            ' give 12.
            Me.MyXlsDataMaxCnt = _dataSet.Tables(0).Rows.Count + 2

            MyBase.Cursor = Cursors.Default
            Me.MyPrintInfo = GetOutputInfo()
            ' intRtn is still 0 at this point, so the output name comes from the first row of the
            ' print info table.
            Me.MyOutputName = Me.MyPrintInfo.Rows(intRtn).Item("PrintKind").ToString

            '出力文言の編集
            nCnt = 0
            ' nCnt is reset just before this call, so SetReport starts from zero rather than from
            ' the value GetYosinData left in it.
            If Not SetReport(writeForm, _dataSet, nCnt) Then
                '設定に失敗した場合終了
                Exit Sub
            End If

            ' The first progress form is closed before the preview step, and the reference is set
            ' to Nothing so Finally skips it.
            With writeForm
                .Close()
                .Dispose()
            End With
            writeForm.TopMost = False
            writeForm = Nothing


            Me.Cursor = Cursors.WaitCursor
            '出力
            Call FK01.FK01_FncToTopGamen(MyBase.Handle, "")

            '(2)印刷プレビューを表示する
            Using frmPreview As New FRM_COM01_Preview("与信管理表", strXlsOutFullPath, "")
                ' The preview form is built with the output path and given the document from
                ' XlsxReport1 before ExcelOutDirect is called; the Using block disposes it
                ' afterwards.
                frmPreview.SetDocument(XlsxReport1.GetDocument("与信管理表"))               '実帳票の実行
                frmPreview.ExcelOutDirect()
            End Using

            '(4)Excel出力：画面をフロント化
            Call FK01.FK01_FncToTopGamen(MyBase.Handle, "")

            'エクセル出力の変換マクロ実行
            writeForm = New FRM_COM09_001(Me, True, New String() {"エクセル編集中"})
            writeForm.SetBarValue(1, 0, 0)

            ' The macro receives the written workbook path plus the page row count and the page
            ' start row constants, all as strings. A non-zero return shows strMsg and stops
            ' without opening the file, and Finally closes the second progress form.
            If Com08.COM08_RunMacro2(FK01.gstrXlsDirNm, C_XLS_CONVERT_FILENM, C_XLS_CONVERT_MACRONM, strXlsOutFullPath, strMsg _
                    , New String() {strXlsOutFullPath, CStr(LU52_Const.CINT_PAGE_ROW), CStr(LU52_Const.CINT_PAGE_START_ROW)}) <> 0 Then
                MessageBox.Show(strMsg, LU52_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            writeForm.CountUp(0)

            Call FK01.FK01_FncToTopGamen(MyBase.Handle, strMsg)

            writeForm.Close()
            writeForm.Dispose()
            writeForm = Nothing

            'Excel変換が完了したら、出力したファイルを開く
            COM08_OpenFile(strXlsOutFullPath)
        Catch ex As Exception
            ' GetFrame(1) takes the frame of this method's caller (frame 0 is this method) and
            ' passes it to SetExceptionMsg together with the exception.
            Dim st As StackFrame = New StackTrace().GetFrame(1)
            Call SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Warning, st)
        Finally
            If Not writeForm Is Nothing Then
                writeForm.Close()
                writeForm.Dispose()
                writeForm = Nothing
            End If
            ' The fetched data and the print info are cleared after every run, successful or not,
            ' so the next F11 starts empty.
            _dataSet.Clear()
            Me.MyPrintInfo = Nothing
            Me.Cursor = Cursors.Default
            Me.Enabled = True
        End Try

    End Sub
    ''' <summary>
    ''' 初期表示
    ''' </summary>
    ''' <remarks>機能：画面項目を初期化する</remarks>
    Private Function InitDisplay() As Boolean

        Dim intRtn As Integer = 0
        Dim strMsg As String = String.Empty
        Try
            'プログラムＩＤの記録と二重起動チェック 
            intRtn = FK01.FK01_UpdateActivePG(MDL_LU52_Main.ProgramId, Me.Handle, strMsg)
            ' A result below CINT_RET_EXIST ends startup with False and shows no message; values
            ' at or above it continue.
            If intRtn < LU52_Const.CINT_RET_EXIST Then
                Return False
            End If

            'メニューＤＢの初期化及びバージョンチェック
            intRtn = FK01.FK01_Initialize(True, strMsg)
            ' Initialization must return exactly CINT_RET_EXIST. Any other value shows the
            ' returned message and fails startup.
            If Not intRtn.Equals(LU52_Const.CINT_RET_EXIST) Then
                MessageBox.Show(strMsg, LU52_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            'パラメータがある場合、値をセットする
            If MDL_LU52_Main.PgParam.Length > 2 Then
                ' The window handle is read only when more than two parameters were passed and
                ' that slot is not Nothing. CInt throws on a non-numeric value, and the Catch
                ' below reports it.
                If Not MDL_LU52_Main.PgParam(LU52_Const.CINT_PARAM_WIN_HANDLE) Is Nothing Then
                    LU52_Const.MyWinHandle = CInt(MDL_LU52_Main.PgParam(LU52_Const.CINT_PARAM_WIN_HANDLE))
                End If
            End If

            '画面位置とサイズを復元する
            Call InitFormInfo()

            '入力フォームのクリア
            Call ClearKijituForm()

            'ボタン状態のクリア
            Call ClearButton()

            'プリンタ関連の処理
            Call ClearPrinter()

        Catch ex As Exception
            ' Exceptions from any step, including the restore calls, are reported here, and
            ' execution still reaches Return True.
            Dim st As StackFrame = New StackTrace().GetFrame(1)
            Call SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, st)
        End Try

        Return True

    End Function
    ''' <summary>
    ''' プリンタ
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ClearPrinter()

        Dim strPrinter As String = ""
        'プリンター関連
        Try
            Dim myPrinter As String = ""

            Dim strNo2w As String = ""
            ' The printer entry from the fixed section is used only when the read returns 0 and
            ' the value is non-empty; it is trimmed before the check.
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, CSTR_INI_KEY_SECTION_FIXED, LU52_Const.CSTR_INI_PRINTER_YOSIN, strPrinter) = 0 And
                    strPrinter <> "" Then
                strNo2w = Trim(strPrinter)
            End If
            ' A non-empty result here is selected in the combo below; an empty result makes the
            ' code fall back to the printer name held in myPrinter after FK04_GetPrinter.
            Dim strWanPrinter As String = Com02_CheckWanPrinter(strNo2w, "", False)

            ' myPrinter is passed to FK04_GetPrinter, and its value afterwards is the fallback
            ' selection; each returned name is appended to the combo.
            Dim strPrinters() As String = FK04_GetPrinter(myPrinter)
            For ii As Integer = 0 To strPrinters.Length - 1
                Me.cboPrinter.Items.Add(strPrinters(ii))
            Next

            If strWanPrinter <> "" Then
                FK04_GetComboSelectIndex(Me.cboPrinter, strWanPrinter, True, 0, 1)
            Else
                FK04_GetComboSelectIndex(Me.cboPrinter, myPrinter, True, 0, 1)
                ' If neither name matched an item, the first printer is selected, so a non-empty
                ' list always ends with a selection in this branch.
                If Me.cboPrinter.SelectedIndex = -1 And _
                   Me.cboPrinter.Items.Count > 0 Then
                    Me.cboPrinter.SelectedIndex = 0
                End If
            End If
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(1)
            Call SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, st)
        End Try

    End Sub
    Private Sub ClearKijituForm()
        Dim MyIniData As Hashtable = LU52_Const.MyIniData
        Dim MyOutputJyoken As Hashtable = LU52_Const.MyOutputJyoken

        Try
            ' Invariant culture keeps the Gregorian calendar whatever the user's culture. "yyy"
            ' prints at least three year digits, so a four-digit year gives an eight-digit
            ' year-month-day string.
            Me.txtDenDay.Text = Now.ToString("yyyMMdd", DateTimeFormatInfo.InvariantInfo)
            Me.txtTegDay.Text = Now.ToString("yyyMMdd", DateTimeFormatInfo.InvariantInfo)
            ' Each search condition label and code comes from MyOutputJyoken. A missing key makes
            ' Item return Nothing and ToString throw; the Catch reports it, and the fields after
            ' it stay unset.
            Me.lblTokuKbn1Nm.Text = MyOutputJyoken.Item(LU52_Const.CSTR_SERCH_TOKUKBN1_NM).ToString()
            Me.txtTokskKbn1.Text = MyOutputJyoken.Item(LU52_Const.CSTR_SERCH_TOKUKBN1_CD).ToString()
            Me.lblTokuKbn2Nm.Text = MyOutputJyoken.Item(LU52_Const.CSTR_SERCH_TOKUKBN2_NM).ToString()
            Me.txtTokskKbn2.Text = MyOutputJyoken.Item(LU52_Const.CSTR_SERCH_TOKUKBN2_CD).ToString()
            Me.lblTokuKbn3Nm.Text = MyOutputJyoken.Item(LU52_Const.CSTR_SERCH_TOKUKBN3_NM).ToString()
            Me.txtTokskKbn3.Text = MyOutputJyoken.Item(LU52_Const.CSTR_SERCH_TOKUKBN3_CD).ToString()
            Me.lblTokuKbn4Nm.Text = MyOutputJyoken.Item(LU52_Const.CSTR_SERCH_TOKUKBN4_NM).ToString()
            Me.txtTokskKbn4.Text = MyOutputJyoken.Item(LU52_Const.CSTR_SERCH_TOKUKBN4_CD).ToString()
            Me.lblTokuKbn5Nm.Text = MyOutputJyoken.Item(LU52_Const.CSTR_SERCH_TOKUKBN5_NM).ToString()
            Me.txtTokskKbn5.Text = MyOutputJyoken.Item(LU52_Const.CSTR_SERCH_TOKUKBN5_CD).ToString()
            ' Ini flags are compared with "1"; any other stored value, including "0", leaves the
            ' box unchecked.
            If MyIniData.Item(LU52_Const.CSTR_INI_KEY_YOSIN_ZERO).ToString = "1" Then
                Me.ChkYosin_Zero.Checked = True
            Else
                Me.ChkYosin_Zero.Checked = False
            End If
            If MyIniData.Item(LU52_Const.CSTR_INI_KEY_SAIKEN_ZERO).ToString = "1" Then
                Me.ChkSai_Zero.Checked = True
            Else
                Me.ChkSai_Zero.Checked = False
            End If
            If MyIniData.Item(LU52_Const.CSTR_INI_KEY_IKKATUZEI).ToString = "1" Then
                ' The tax combo is restored by index, while SaveIniData stores the selected item's
                ' Tag. The round trip holds only if the item at index 1 has Tag "1" and index 0
                ' has Tag "0".
                Me.cboZeiSyutuHou.SelectedIndex = 1
            Else
                Me.cboZeiSyutuHou.SelectedIndex = 0
            End If

            ' Only "0" and "1" set the output type; any other stored value leaves the combo's
            ' current selection unchanged.
            If MyIniData.Item(LU52_Const.CSTR_INI_KEY_SYUTUTYPE).ToString = "0" Then
                Me.cboSyutuType.SelectedIndex = 0
            ElseIf MyIniData.Item(LU52_Const.CSTR_INI_KEY_SYUTUTYPE).ToString = "1" Then
                Me.cboSyutuType.SelectedIndex = 1
            End If

            If MyIniData.Item(LU52_Const.CSTR_INI_KEY_PREVIEW).ToString.Equals("1") Then
                Me.chkPrintPrev.Checked = True
            Else
                Me.chkPrintPrev.Checked = False
            End If

            'MyXlsDataMaxCnt 、　MyOutputName クリア
            Me.MyXlsDataMaxCnt = 0
            ' Clears the row limit and the output name that SubF11Syori sets during an output run.
            Me.MyOutputName = ""
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(1)
            Call SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, st)
        End Try

    End Sub
    ''' <summary>
    ''' 操作ボタンクリア
    ''' </summary>
    ''' <remarks>機能：操作ボタンのクリア</remarks>
    Private Sub ClearButton()

        ' Only F10, F11 and F12 are left usable; F5 to F9 are marked out of use.
        Try
            '■操作ボタン設定
            '使用するものだけ有効なものを設定(他のファンクションでは無効にしておく)
            Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)   '決定
            Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)   'データ
            Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)   '削除
            Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)   'PDF印刷
            Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)   '実行
            Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.CanUse)   '編集
            Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.CanUse)   '出力
            Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F12, FRM_COM01_001.SyoriBtnState.CanUse)   '終了

            Return
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(1)
            Call SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, st)
        End Try

    End Sub
    ''' <summary>
    ''' 前回値の復元
    ''' </summary>
    ''' <remarks>機能：前回値の復元を行う</remarks>
    Private Sub InitFormInfo()

        Dim iRet As Integer = 0
        Dim strBuf As String = ""

        Try
            'フォームの状態を取得する
            iRet = Com05_IniGet(MDL_LU52_Main.IniFilePath, LU52_Const.CSTR_INI_KEY_SECTION_FRM, LU52_Const.CSTR_INI_KEY_FORM_STATE, strBuf)
            ' Form state 2 maximizes the window, and state 1 restores nothing. Any other number
            ' restores width, height, top and left, each only when its read returns CINT_RET_EXIST
            ' with a non-empty value. A non-numeric state makes CDbl throw, which the Catch
            ' reports.
            If iRet.Equals(LU52_Const.CINT_RET_EXIST) AndAlso Not strBuf.Equals(String.Empty) Then
                If CDbl(strBuf).Equals(2) Then
                    'フォームの状態が[最大化]だった場合
                    Me.WindowState = FormWindowState.Maximized
                Else
                    If Not CDbl(strBuf).Equals(1) Then
                        'フォームの状態が[通常]だった場合
                        'フォームの幅を取得する
                        iRet = Com05_IniGet(MDL_LU52_Main.IniFilePath, LU52_Const.CSTR_INI_KEY_SECTION_FRM, LU52_Const.CSTR_INI_KEY_FORM_WIDTH, strBuf)
                        If iRet.Equals(LU52_Const.CINT_RET_EXIST) AndAlso Not strBuf.Equals(String.Empty) Then
                            Me.Width = CInt(strBuf)
                        End If
                        'フォームの高さを取得する
                        iRet = Com05_IniGet(MDL_LU52_Main.IniFilePath, LU52_Const.CSTR_INI_KEY_SECTION_FRM, LU52_Const.CSTR_INI_KEY_FORM_HIGHT, strBuf)
                        If iRet.Equals(LU52_Const.CINT_RET_EXIST) AndAlso Not strBuf.Equals(String.Empty) Then
                            Me.Height = CInt(strBuf)
                        End If
                        'フォームの位置（上）を取得する
                        iRet = Com05_IniGet(MDL_LU52_Main.IniFilePath, LU52_Const.CSTR_INI_KEY_SECTION_FRM, LU52_Const.CSTR_INI_KEY_LOCATION_TOP, strBuf)
                        If iRet.Equals(LU52_Const.CINT_RET_EXIST) AndAlso Not strBuf.Equals(String.Empty) Then
                            Me.Top = CInt(strBuf)
                        End If
                        'フォームの位置（左）を取得する
                        iRet = Com05_IniGet(MDL_LU52_Main.IniFilePath, LU52_Const.CSTR_INI_KEY_SECTION_FRM, LU52_Const.CSTR_INI_KEY_LOCATION_LEFT, strBuf)
                        If iRet.Equals(LU52_Const.CINT_RET_EXIST) AndAlso Not strBuf.Equals(String.Empty) Then
                            Me.Left = CInt(strBuf)
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(1)
            Call SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, st)
        End Try

    End Sub
    ''' <summary>
    ''' 終了処理
    ''' </summary>
    ''' <remarks>機能：終了処理</remarks>
    Private Function SaveIniData() As Boolean

        Try


            ' Each checkbox is saved as "1" or "0", the same values ClearKijituForm compares
            ' against on startup.
            If Me.chkPrintPrev.Checked.Equals(True) Then
                Com05_IniSet(MDL_LU52_Main.IniFilePath, LU52_Const.CSTR_INI_KEY_SECTION_FIXED, LU52_Const.CSTR_INI_KEY_PREVIEW, "1")
            Else
                Com05_IniSet(MDL_LU52_Main.IniFilePath, LU52_Const.CSTR_INI_KEY_SECTION_FIXED, LU52_Const.CSTR_INI_KEY_PREVIEW, "0")
            End If
            If Me.ChkYosin_Zero.Checked Then
                Com05_IniSet(MDL_LU52_Main.IniFilePath, LU52_Const.CSTR_INI_KEY_SECTION_FIXED, LU52_Const.CSTR_INI_KEY_YOSIN_ZERO, "1")
            Else
                Com05_IniSet(MDL_LU52_Main.IniFilePath, LU52_Const.CSTR_INI_KEY_SECTION_FIXED, LU52_Const.CSTR_INI_KEY_YOSIN_ZERO, "0")
            End If
            If Me.ChkSai_Zero.Checked Then
                Com05_IniSet(MDL_LU52_Main.IniFilePath, LU52_Const.CSTR_INI_KEY_SECTION_FIXED, LU52_Const.CSTR_INI_KEY_SAIKEN_ZERO, "1")
            Else
                Com05_IniSet(MDL_LU52_Main.IniFilePath, LU52_Const.CSTR_INI_KEY_SECTION_FIXED, LU52_Const.CSTR_INI_KEY_SAIKEN_ZERO, "0")
            End If
            ' The value is read from the selected item's Tag. If no item is selected this line
            ' throws, and the values written above stay in the ini.
            If Me.cboZeiSyutuHou.SelectedItem.Tag.ToString = "1" Then
                '一括税抜計算で出力
                Com05_IniSet(MDL_LU52_Main.IniFilePath, LU52_Const.CSTR_INI_KEY_SECTION_FIXED, LU52_Const.CSTR_INI_KEY_IKKATUZEI, "1")
            Else
                '個別税抜計算で出力
                Com05_IniSet(MDL_LU52_Main.IniFilePath, LU52_Const.CSTR_INI_KEY_SECTION_FIXED, LU52_Const.CSTR_INI_KEY_IKKATUZEI, "0")
            End If

            ' The output type is written only for Tag "0" or "1"; any other tag leaves the
            ' previous ini value unchanged.
            If Me.cboSyutuType.SelectedItem.Tag.ToString = "0" Then
                '得意先別に出力
                Com05_IniSet(MDL_LU52_Main.IniFilePath, LU52_Const.CSTR_INI_KEY_SECTION_FIXED, LU52_Const.CSTR_INI_KEY_SYUTUTYPE, "0")
            ElseIf Me.cboSyutuType.SelectedItem.Tag.ToString = "1" Then
                '明細別に出力
                Com05_IniSet(MDL_LU52_Main.IniFilePath, LU52_Const.CSTR_INI_KEY_SECTION_FIXED, LU52_Const.CSTR_INI_KEY_SYUTUTYPE, "1")
            End If

            Return True

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(1)
            Call SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, st)
        End Try
        ' Reached only after an exception that has already been reported, so the function returns
        ' True on both paths.
        Return True

    End Function
End Class
