' Drives Excel through late-bound reflection to run a macro in a workbook. Shows a save dialog for
' an .xlsx path. Exports the visible sheets of a FarPoint spread to a new .xlsx file with the
' OfficeOpenXml package. The functions return C_OK on success and -255 otherwise, putting any
' message in the ByRef PO_ErrMsg. COM08_RunMacro and SetExceDirectOut end by passing a file to
' COM08_OpenFile, which opens it with the program the operating system associates with it;
' COM08_RunMacro2 follows COM08_RunMacro step for step but opens nothing afterwards.
Option Explicit On

Public Module Com08

    ''' <summary>
    ''' Each function declares its own local constant with this same name, and inside those
    ''' functions the local one takes precedence over this module-level one.
    ''' </summary>
    Private Const C_MODULE_NAME As String = "MDL_COM08"

#Disable Warning BC42105 ' 関数は値を返すことを期待していますが、すべてのコード パスは値を返しません。
#Disable Warning BC42105 ' 関数は値を返すことを期待していますが、すべてのコード パスは値を返しません。
#Disable Warning BC42105 ' 関数は値を返すことを期待していますが、すべてのコード パスは値を返しません。

    '
    '   ワークスペース管理(マクロ実行－エクセル版)
    '
    '   機能   ：指定されたエクセルファイルのマクロを実行する
    '   戻り値 ：0=正常終了、0以外=エラー、警告(呼出し元でメッセージは出力済み)
    '   備考   :amacroで書かれたマクロを実行することを想定して作成された
    '
    ' 　　　　　　VB6からの移行の際、引数のPI_DirNmが当ライブラリーに
    ' 　　　　　　読み込まれない不具合が出た場合、フォーム名とは異なる
    ' 　　　　　　変数名をつける必要性がある。
    '           ※フォーム名 frmZalZ01001 ：変数名 PI_DriNm
    '                                       PI_DirSobi
    '                       frmReport に因果関係があり   PI_DirNm
    '           ※フォーム名 frmZalZ01005 ：変数名 PI_DirCsv
    '                                       PI_DirKaisyu
    '           ※フォーム名 frmZalZ01006 ：変数名 PI_DirNm
    '                                       PI_DirSobi
    '                       frmReport に因果関係があり   PI_DirNm
    '           ※フォーム名 FRM_COM01_002 ：変数名 PI_DirSavePath
    '                       frmReport に因果関係があり   PI_DirNm

    '
    Public Function COM08_RunMacro(ByVal PI_DirNm As String, ByVal PI_FileNm As String, ByVal PI_MacroNm As String, ByVal PI_DestNm As String, ByRef PO_ErrMsg As String, ByVal ParamArray PI_Param() As String) As Integer
        ' Starts a new Excel instance, opens PI_DirNm\PI_FileNm and calls Application.Run with
        ' "file!macro" plus any PI_Param strings. It then closes the book, quits Excel and opens
        ' PI_DestNm with COM08_OpenFile. The macro's return value goes through CInt, so a
        ' non-numeric result throws and ends in the Catch.
        Const C_MODULE_NAME As String = "MDL_COM08"
        Dim objExcel As Object
        Dim objBooks As Object
        Dim objBook As Object
        Dim msg As String
        Dim Ret As Integer
        Dim MacroRet As Integer
        Dim strFileNm As String
        Dim strFullPath As String
        ' 戻り値初期化
        Ret = -255
        ' Ret keeps -255 unless every step, including the final open of PI_DestNm, succeeds; the
        ' Exit Try below leaves it at -255.
        Try
            ' エラーメッセージの初期化
            PO_ErrMsg = ""

            ' エクセルクラスの存在確認
            Dim t As Type = Type.GetType("Excel.Application, Excel")
            ' Type.GetType with an assembly-qualified name returns Nothing instead of throwing
            ' when the type cannot be resolved, so this check is what stops CreateInstance from
            ' being called with Nothing.
            If t Is Nothing Then
                PO_ErrMsg = "エクセルがインストールされていません"
                Exit Try   ' エクセルがインストールされていない場合は終了
            End If

            ' ファイルパスの組み立て
            If Microsoft.VisualBasic.Left(PI_FileNm, 1) = "\" Then
                strFileNm = Microsoft.VisualBasic.Mid(PI_FileNm, 2)
            Else
                strFileNm = PI_FileNm
            End If
            ' Adds a separator only when the folder lacks one: "C:\work" and "C:\work\" both give
            ' "C:\work\a.xlsm".
            If Microsoft.VisualBasic.Right(PI_DirNm, 1) = "\" Then
                strFullPath = PI_DirNm & strFileNm
            Else
                strFullPath = PI_DirNm & "\" & strFileNm
            End If

            ' エクセルにマクロのパスを設定
            objExcel = Activator.CreateInstance(t)
            ' Every Excel call is made through InvokeMember, so the code needs no compile-time
            ' Excel reference; Workbooks is read as a property, and Open and Run are invoked as
            ' methods.
            objBooks = objExcel.GetType().InvokeMember("Workbooks", Reflection.BindingFlags.GetProperty, Nothing, objExcel, Nothing)

            ' マクロブックを開く
            objBook = objBooks.GetType().InvokeMember("Open", Reflection.BindingFlags.InvokeMethod, Nothing, objBooks, New String() {strFullPath})

            ' マクロの実行(パラメータなし)
            If PI_Param.Length = 0 Then
                ' Run is given the macro qualified with the workbook name, for example
                ' "a.xlsm!Main", so the macro is found in the book just opened.
                msg = strFileNm & "!" & PI_MacroNm
                MacroRet = CInt(objExcel.GetType().InvokeMember("Run", System.Reflection.BindingFlags.InvokeMethod, Nothing, objExcel, New String() {msg}))
            Else
                ' One slot more than the parameter count: index 0 holds the qualified macro name
                ' and indexes 1..n hold the parameters in order. Two parameters give a
                ' three-element array passed as Run's arguments.
                Dim retParam(0 To PI_Param.Length) As String
                retParam(0) = strFileNm & "!" & PI_MacroNm
                For i As Integer = 0 To PI_Param.Length - 1
                    retParam(i + 1) = PI_Param(i)
                Next i
                MacroRet = CInt(objExcel.GetType().InvokeMember("Run", System.Reflection.BindingFlags.InvokeMethod, Nothing, objExcel, retParam))
            End If
                ' ブックを閉じる
                Try
                    ' Close and Quit each sit in their own Try so that a failing Close still lets
                    ' Quit run.
                    objBook.GetType().InvokeMember("Close", Reflection.BindingFlags.InvokeMethod, Nothing, objBook, Nothing)
                Catch ex As Exception
                ' 何もしない
                End Try

                ' エクセルを閉じる
                Try
                    objExcel.GetType().InvokeMember("Quit", Reflection.BindingFlags.InvokeMethod, Nothing, objExcel, Nothing)
                Catch ex As Exception
                    ' 何もしない
                End Try

                ' Clearing both references makes the Finally block skip a second Close and Quit on
                ' the success path. After an exception they are still set, and Finally does the
                ' cleanup.
                objBook = Nothing
                objExcel = Nothing

                ' データを開く
            COM08_OpenFile(PI_DestNm)

            ' Reached only after the process for PI_DestNm has started; if that start throws, the
            ' macro has already run but the result stays -255.
            Ret = C_OK

        Catch exp As Exception
            ' エラー処理
            Dim M As New StackTrace
            Dim F As StackFrame
            ' Frame 0 of a StackTrace created here is this function itself, so the message ends
            ' with this function's signature.
            F = M.GetFrame(0) '現在のメソッドの情報をセット
            PO_ErrMsg = exp.Message & vbCrLf & vbCrLf & F.GetMethod.ToString
        Finally
            ' ブックを閉じる
            If IsNothing(objBook) = False Then
                ' Runs only when the book is still referenced, that is after an exception between
                ' Open and the normal close above; errors are ignored so Quit still follows.
                Try
                    objBook.GetType().InvokeMember("Close", Reflection.BindingFlags.InvokeMethod, Nothing, objBook, Nothing)
                Catch ex As Exception
                    ' 何もしない
                End Try
                objBook = Nothing
            End If

            ' エクセルを閉じる
            If IsNothing(objExcel) = False Then
                ' Quits Excel whenever the instance was created but the normal path did not
                ' finish. This keeps an Excel process from outliving a failed run.
                Try
                    objExcel.GetType().InvokeMember("Quit", Reflection.BindingFlags.InvokeMethod, Nothing, objExcel, Nothing)
                Catch ex As Exception
                    ' 何もしない
                End Try
                objExcel = Nothing
            End If
        End Try

        Return Ret
    End Function


    '
    '   ワークスペース管理(マクロ実行－エクセル版)
    '
    '   機能   ：指定されたエクセルファイルのマクロを実行する
    '   戻り値 ：0=正常終了、0以外=エラー、警告(呼出し元でメッセージは出力済み)
    '   備考   :amacroで書かれたマクロを実行することを想定して作成された
    '
    Public Function COM08_RunMacro2(ByVal PI_DirNm As String, ByVal PI_FileNm As String, ByVal PI_MacroNm As String, ByVal PI_DestNm As String, ByRef PO_ErrMsg As String, ByVal ParamArray PI_Param() As String) As Integer
        ' Same steps as COM08_RunMacro, but PI_DestNm is not opened after Excel quits.
        Const C_MODULE_NAME As String = "MDL_COM08"
        Dim objExcel As Object
        Dim objBooks As Object
        Dim objBook As Object
        Dim msg As String
        Dim Ret As Integer
        Dim MacroRet As Integer
        Dim strFileNm As String
        Dim strFullPath As String
        ' 戻り値初期化
        Ret = -255
        Try
            ' エラーメッセージの初期化
            PO_ErrMsg = ""

            ' エクセルクラスの存在確認
            Dim t As Type = Type.GetType("Excel.Application, Excel")
            If t Is Nothing Then
                PO_ErrMsg = "エクセルがインストールされていません"
                Exit Try   ' エクセルがインストールされていない場合は終了
            End If

            ' ファイルパスの組み立て
            If Microsoft.VisualBasic.Left(PI_FileNm, 1) = "\" Then
                strFileNm = Microsoft.VisualBasic.Mid(PI_FileNm, 2)
            Else
                strFileNm = PI_FileNm
            End If
            If Microsoft.VisualBasic.Right(PI_DirNm, 1) = "\" Then
                strFullPath = PI_DirNm & strFileNm
            Else
                strFullPath = PI_DirNm & "\" & strFileNm
            End If

            ' エクセルにマクロのパスを設定
            objExcel = Activator.CreateInstance(t)
            objBooks = objExcel.GetType().InvokeMember("Workbooks", Reflection.BindingFlags.GetProperty, Nothing, objExcel, Nothing)

            ' マクロブックを開く
            objBook = objBooks.GetType().InvokeMember("Open", Reflection.BindingFlags.InvokeMethod, Nothing, objBooks, New String() {strFullPath})

            ' マクロの実行(パラメータなし)
            If PI_Param.Length = 0 Then
                msg = strFileNm & "!" & PI_MacroNm
                MacroRet = CInt(objExcel.GetType().InvokeMember("Run", System.Reflection.BindingFlags.InvokeMethod, Nothing, objExcel, New String() {msg}))
            Else
                Dim retParam(0 To PI_Param.Length) As String
                retParam(0) = strFileNm & "!" & PI_MacroNm
                For i As Integer = 0 To PI_Param.Length - 1
                    retParam(i + 1) = PI_Param(i)
                Next i
                MacroRet = CInt(objExcel.GetType().InvokeMember("Run", System.Reflection.BindingFlags.InvokeMethod, Nothing, objExcel, retParam))
            End If
            ' ブックを閉じる
            Try
                objBook.GetType().InvokeMember("Close", Reflection.BindingFlags.InvokeMethod, Nothing, objBook, Nothing)
            Catch ex As Exception
                ' 何もしない
            End Try

            ' エクセルを閉じる
            Try
                objExcel.GetType().InvokeMember("Quit", Reflection.BindingFlags.InvokeMethod, Nothing, objExcel, Nothing)
            Catch ex As Exception
                ' 何もしない
            End Try

            objBook = Nothing
            objExcel = Nothing

            ' Success here depends only on the macro run; Close and Quit failures above have
            ' already been swallowed.
            Ret = C_OK

        Catch exp As Exception
            ' エラー処理
            Dim M As New StackTrace
            Dim F As StackFrame
            F = M.GetFrame(0) '現在のメソッドの情報をセット
            PO_ErrMsg = exp.Message & vbCrLf & vbCrLf & F.GetMethod.ToString
        Finally
            ' ブックを閉じる
            If IsNothing(objBook) = False Then
                Try
                    objBook.GetType().InvokeMember("Close", Reflection.BindingFlags.InvokeMethod, Nothing, objBook, Nothing)
                Catch ex As Exception
                    ' 何もしない
                End Try
                objBook = Nothing
            End If

            ' エクセルを閉じる
            If IsNothing(objExcel) = False Then
                Try
                    objExcel.GetType().InvokeMember("Quit", Reflection.BindingFlags.InvokeMethod, Nothing, objExcel, Nothing)
                Catch ex As Exception
                    ' 何もしない
                End Try
                objExcel = Nothing
            End If
        End Try

        Return Ret
    End Function

    '**********************************************************************
    '
    '   ダイヤログ管理(エクセルファイルパス取得)
    '
    '   機能   ：SAV形式のファイルパスを取得する(エクセル2000)
    '   戻り値 ：  0=正常終了
    '           -255=エラー、またはファイルが選択されなかった
    '   備考   ：
    '**********************************************************************
    Public Function COM08_ShowOpenFileDialog( _
            ByVal PI_Title As String, _
            ByVal PI_InitialFileNm As String, _
            ByVal PI_InitialDir As String, _
            ByRef PO_FilePath As String, _
            ByRef PO_ErrMsg As String _
            ) As Integer

        ' Lets the user pick an .xlsx target and deletes any file already there, so the caller can
        ' write a new file at PO_FilePath.
        Const C_MODULE_NAME As String = "MDL_COM08"
        Dim Ret As Integer
        '----------------------------------------------------------------------
        '   初期処理
        '----------------------------------------------------------------------
        ' 戻り値初期化
        Ret = -255
        Try
            ' エラーメッセージの初期化
            PO_ErrMsg = ""

            ' A save dialog rather than an open dialog, so the user may type a name that does not
            ' exist yet.
            Dim SaveFD As New SaveFileDialog
            '初期表示するディレクトリ
            SaveFD.InitialDirectory = PI_InitialDir
            'エクセルファイル名作成
            SaveFD.FileName = PI_InitialFileNm
            'エクセルファイル以外選択できないよう変更
            SaveFD.Filter = "エクセルファイル(*.xlsx)|*.xlsx"

            'タイトルを設定
            If PI_Title <> "" Then
                ' An empty PI_Title falls back to the fixed prompt below.
                SaveFD.Title = PI_Title
            Else
                SaveFD.Title = "保存先のファイルを指定してください"
            End If

            ' On cancel the result is -255 with PO_ErrMsg still empty and PO_FilePath unchanged,
            ' which lets a caller tell a cancel from a failure.
            If SaveFD.ShowDialog() <> DialogResult.OK Then
                Exit Try
            End If

            PO_FilePath = SaveFD.FileName

            '既にファイルが存在するので削除
            Try
                ' File.Delete does not throw when the file is missing, so a new name passes. A
                ' file that cannot be removed, for example one that is open elsewhere, returns
                ' -255 with the reason.
                System.IO.File.Delete(PO_FilePath)
            Catch ex As Exception
                PO_ErrMsg = "既存ファイルの削除に失敗しました" & vbCrLf & ex.Message
                Return Ret
            End Try

            '戻り値設定
            Ret = C_OK

        Catch exp As Exception
            ' エラー処理
            Dim M As New StackTrace
            Dim F As StackFrame
            F = M.GetFrame(0) '現在のメソッドの情報をセット
            PO_ErrMsg = exp.Message & vbCrLf & vbCrLf & F.GetMethod.ToString
        End Try
        Return Ret
    End Function

    'エクセルデータ直接出力
    Public Function SetExceDirectOut(ByVal PI_Foam As Windows.Forms.Form, ByVal PI_Title As String, ByVal PI_Spd As FarPoint.Win.Spread.FpSpread, ByVal PI_Joken As System.Text.StringBuilder, ByRef PO_ErrMsg As String) As Integer
        ' Writes each visible sheet of PI_Spd to its own worksheet. Rows 1–3 hold the title, the
        ' PI_Joken text and the creation date. The column header rows start at row 5 and are
        ' followed by the data rows. The target path comes from a save dialog seeded with the
        ' XlsPath setting for PI_Foam, and a progress form lets the user cancel between sheets.
        Dim Result As Integer
        Dim I As Integer
        Dim FilePath As String
        ' Row 5 is the first header row; row 4 is left empty below the three title rows.
        Dim RowCnt As Integer = 5
        ' Counts hidden columns within one header row. After the header loop it narrows the merges
        ' of the three title rows.
        Dim MeYCntto As Integer = 0
        ' Numbers unnamed sheets across the whole workbook: the first unnamed visible sheet
        ' becomes Sheet1, the next Sheet2.
        Dim HdCnt As Integer = 0
        Dim SetHCnt As Integer = 0
        Dim StartTop As Integer = 0
        Dim ProgForm As FRM_COM09_001 = Nothing
        Dim CellValue As String = ""
        Dim xlBig As OfficeOpenXml.ExcelPackage = Nothing

        '----------------------------------------------------------------------
        '   初期処理
        '----------------------------------------------------------------------
        ' 戻り値初期化
        Result = -255
        Try
            Dim objCurrency As New FarPoint.Win.Spread.CellType.CurrencyCellType

            '進捗
            Dim ProgCnt As Integer = 1
            ' The progress maximum is the number of visible sheets plus one; for example, three
            ' visible sheets give 4.
            For ProgC As Integer = 0 To PI_Spd.Sheets.Count - 1
                If PI_Spd.Sheets(ProgC).Visible = True Then
                    ProgCnt += 1
                End If
            Next ProgC
            ProgForm = New FRM_COM09_001(PI_Foam, True, "データ出力中")
            '進捗状況初期化+1の数をセットする
            ProgForm.SetBarValue(ProgCnt, 0, 0)

            '保存先情報取得
            Dim SaveFD As New SaveFileDialog
            'エクセルファイル名の設定
            SaveFD.FileName = PI_Title


            Dim PI_strFrm As String = ""
            Dim PI_InitDir As String = ""
            Dim PI_InitFl As String = ""
            ' A stored path is split into folder and file name, and only the folder seeds the
            ' dialog. A missing setting or a failed split falls back to the temp folder.
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, PI_Foam.Name, "XlsPath", PI_strFrm) = C_OK And PI_strFrm <> "" Then
                ''ディレクトリ名、ファイル名に分割
                If Com05_PathSeparate(PI_strFrm, PI_InitDir, PI_InitFl) < C_OK Then
                    'エラーは無視(初期設定なし扱い)
                    PI_InitDir = FK01.gstrMyTmpDirNm
                End If
            Else
                'データがない場合
                PI_InitDir = FK01.gstrMyTmpDirNm
            End If
            SaveFD.InitialDirectory = PI_InitDir
            SaveFD.Filter = "エクセルファイル(*.xlsx)|*.xlsx|すべてのファイル(*.*)|*.*"
            SaveFD.FilterIndex = 1
            SaveFD.Title = "保存先のファイルを指定してください"

            ' On cancel the function returns -255 with no message. Finally still closes the
            ' progress form.
            If (SaveFD.ShowDialog()) = DialogResult.OK Then
                ' ファイル名の設定
                FilePath = SaveFD.FileName
            Else
                Exit Try
            End If

            'エクセルファイル一度削除
            Dim fi1 As New System.IO.FileInfo(FilePath)
            ' A fresh FileInfo is created after the delete because a FileInfo caches its state,
            ' and the package must see the file as absent.
            If fi1.Exists Then
                fi1.Delete()
                fi1 = Nothing
                fi1 = New System.IO.FileInfo(FilePath)
            End If

            'エクセルに出力
            Call Com05_IniSet(FK01.gstrMyPgIniFullPath, PI_Foam.Name, "XlsPath", FilePath)
            ' The chosen path has just been saved under XlsPath, so the next export from this form
            ' starts in that folder.
            xlBig = New OfficeOpenXml.ExcelPackage(fi1)
            Dim ws As OfficeOpenXml.ExcelWorksheet
            For I = 0 To PI_Spd.Sheets.Count - 1
                ' Hidden sheets get no worksheet, but the progress step below still runs for them.
                If PI_Spd.Sheets(I).Visible = True Then
                    'シート名が無い場合連番付与
                    If Trim(PI_Spd.Sheets(I).SheetName) = "" Then
                        HdCnt += 1
                        ws = xlBig.Workbook.Worksheets.Add("Sheet" & HdCnt)
                    Else
                        ws = xlBig.Workbook.Worksheets.Add(PI_Spd.Sheets(I).SheetName)
                    End If
                    RowCnt = 5
                    'ヘッダの分ずらす 
                    ws.View.ShowGridLines = False

                    ws.Cells("A1").Value = PI_Title
                    ws.Cells("A1").Style.Font.Size = 18
                    ws.Cells("A1").Style.HorizontalAlignment = OfficeOpenXml.Style.ExcelHorizontalAlignment.Center
                    ws.Cells("A1").Style.Font.Bold = True

                    ' The line count of the conditions text sets row 2's height: text with one
                    ' line feed counts 2 lines, giving a height of 30.
                    Dim ConCnt = PI_Joken.ToString.ToList().Where(Function(c) c.Equals(ControlChars.Lf)).Count() + 1
                    ws.Row(2).Height = 15 * ConCnt
                    ws.Cells("A2").Value = PI_Joken.ToString
                    ws.Cells("A2").Style.WrapText = True


                    ws.Cells("A3").Value = Format(Now, "yyyy/MM/dd") & "作成"

                    ws.Cells("A1:A3").Style.Font.Name = "ＭＳ Ｐゴシック"


                    'カラムヘッダの名称をセット

                    SetHCnt = 0
                    MeYCntto = 0
                    ' Each spread header row becomes one worksheet row, starting at 5. SetHCnt and
                    ' MeYCntto restart for every header row.
                    For HdRowC As Integer = 0 To PI_Spd.Sheets(I).ColumnHeader.RowCount - 1
                        SetHCnt = 0
                        MeYCntto = 0
                        ' SetHCnt is the 1-based output column and advances only on visible
                        ' columns, so hidden columns leave no gap.
                        For HdC As Integer = 0 To PI_Spd.Sheets(I).ColumnCount - 1
                            '非表示カラムの場合カウントアップ
                            If PI_Spd.Sheets(I).Columns(HdC).Visible = False Then
                                MeYCntto = MeYCntto + 1
                            Else
                                SetHCnt = SetHCnt + 1

                                Dim SetYoko As Integer = 0
                                Dim SetTate As Integer = 0


                                ' A horizontally spanned header is merged across only its visible
                                ' columns. A span of 3 with one hidden column gives SetYoko 1,
                                ' which merges two output columns.
                                If PI_Spd.Sheets(I).ColumnHeader.Cells(HdRowC, HdC).ColumnSpan <> 1 Then
                                    'まずは非表示列カウント
                                    Dim H_Aru As Integer = 0
                                    For ColC As Integer = HdC To HdC + (PI_Spd.Sheets(I).ColumnHeader.Cells(HdRowC, HdC).ColumnSpan) - 1
                                        'まずは非表示列カウント
                                        If PI_Spd.Sheets(I).Columns(ColC).Visible = False Then
                                            H_Aru = H_Aru + 1
                                        End If
                                    Next
                                    SetYoko = PI_Spd.Sheets(I).ColumnHeader.Cells(HdRowC, HdC).ColumnSpan - H_Aru - 1
                                End If


                                If PI_Spd.Sheets(I).ColumnHeader.Cells(HdRowC, HdC).RowSpan <> 1 Then
                                    ' A row span of 2 gives SetTate 1, so the merge reaches one
                                    ' row further down.
                                    SetTate = PI_Spd.Sheets(I).ColumnHeader.Cells(HdRowC, HdC).RowSpan - 1
                                End If

                                If SetYoko <> 0 Or SetTate <> 0 Then

                                    ' The merge starts at the current cell and extends SetYoko
                                    ' columns right and SetTate rows down. The styles and value
                                    ' below go to its top-left cell.
                                    ws.Cells(RowCnt, SetHCnt, RowCnt + SetTate, SetHCnt + SetYoko).Merge = True


                                End If


                                ws.Cells(RowCnt, SetHCnt).Style.HorizontalAlignment = OfficeOpenXml.Style.ExcelHorizontalAlignment.Center
                                ws.Cells(RowCnt, SetHCnt).Style.Fill.PatternType = OfficeOpenXml.Style.ExcelFillStyle.Solid
                                ws.Cells(RowCnt, SetHCnt).Style.Fill.BackgroundColor.SetColor(System.Drawing.Color.LightBlue)


                                ' An empty header cell text falls back to the column's label.
                                If PI_Spd.Sheets(I).ColumnHeader.Cells(HdRowC, HdC).Text <> "" Then
                                    ws.Cells(RowCnt, SetHCnt).Value = PI_Spd.Sheets(I).ColumnHeader.Cells(HdRowC, HdC).Text
                                Else
                                    ws.Cells(RowCnt, SetHCnt).Value = PI_Spd.Sheets(I).Columns(HdC).Label
                                End If

                                ws.Cells(RowCnt, SetHCnt).Style.VerticalAlignment = OfficeOpenXml.Style.ExcelVerticalAlignment.Center
                                ws.Cells(RowCnt, SetHCnt).Style.Font.Name = "ＭＳ Ｐゴシック"

                                ws.Cells(RowCnt, SetHCnt).Style.Border.Top.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin
                                ws.Cells(RowCnt, SetHCnt).Style.Border.Bottom.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin
                                ws.Cells(RowCnt, SetHCnt).Style.Border.Left.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin
                                ws.Cells(RowCnt, SetHCnt).Style.Border.Right.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin

                                ' The spread column width is scaled by 6.5 into an Excel width;
                                ' for example, 65 becomes 10.
                                ws.Column(SetHCnt).Width = PI_Spd.Sheets(I).Columns(HdC).Width / 6.5

                            End If
                        Next
                        'ヘッダ分ずらす
                        RowCnt = RowCnt + 1
                    Next

                    ' The first data row sits just below the header rows: with two header rows,
                    ' StartTop is 7 and spread row n goes to row 7+n.
                    StartTop = RowCnt

                    '一行目二行目三行目結合
                    ws.Cells(1, 1, 1, PI_Spd.Sheets(I).ColumnCount - MeYCntto).Merge = True
                    ws.Cells(2, 1, 2, PI_Spd.Sheets(I).ColumnCount - MeYCntto).Merge = True
                    ws.Cells(3, 1, 3, PI_Spd.Sheets(I).ColumnCount - MeYCntto).Merge = True

                    For CelC = 0 To PI_Spd.Sheets(I).RowCount - 1
                        SetHCnt = 0
                        For CelC2 = 0 To PI_Spd.Sheets(I).ColumnCount - 1
                            If PI_Spd.Sheets(I).Columns(CelC2).Visible = True Then
                                SetHCnt = SetHCnt + 1
                                ' Only center and right alignment carry over; every other spread
                                ' alignment is written as left.
                                Select Case PI_Spd.Sheets(I).Cells(CelC, CelC2).HorizontalAlignment
                                    Case FarPoint.Win.Spread.CellHorizontalAlignment.Center
                                        ws.Cells(StartTop + CelC, SetHCnt).Style.HorizontalAlignment = OfficeOpenXml.Style.ExcelHorizontalAlignment.Center
                                    Case FarPoint.Win.Spread.CellHorizontalAlignment.Right
                                        ws.Cells(StartTop + CelC, SetHCnt).Style.HorizontalAlignment = OfficeOpenXml.Style.ExcelHorizontalAlignment.Right
                                    Case Else
                                        ws.Cells(StartTop + CelC, SetHCnt).Style.HorizontalAlignment = OfficeOpenXml.Style.ExcelHorizontalAlignment.Left
                                End Select

                                CellValue = ""

                                '通貨コントロールのチェック
                                If IsNothing(PI_Spd.Sheets(I).Cells(CelC, CelC2).CellType) = False Then
                                    ' The cell type is identified by comparing its ToString text
                                    ' with the literal "CurrencyCellType". Cells with no cell
                                    ' type, or any other type, take the text branch below.
                                    CellValue = PI_Spd.Sheets(I).Cells(CelC, CelC2).CellType.ToString
                                End If

                                If CellValue = "CurrencyCellType" Then
                                    ' Decimal places are taken from the displayed text. For
                                    ' "1,234.50" the dot is at index 5, so Cif is 6 and 8−6 gives
                                    ' two zeros, for the format "#,##0.00". Text without a dot
                                    ' gives Cif 0 and the format "#,##0".
                                    Dim Cif As Integer = PI_Spd.Sheets(I).Cells(CelC, CelC2).Text.IndexOf(".") + 1

                                    If Cif < 1 Then
                                        ws.Cells(StartTop + CelC, SetHCnt).Style.Numberformat.Format = "#,##0"
                                        ' Currency cells get the underlying Value, so Excel keeps
                                        ' a number and the format above controls how it is shown.
                                        ws.Cells(StartTop + CelC, SetHCnt).Value = PI_Spd.Sheets(I).Cells(CelC, CelC2).Value
                                    Else
                                        Dim sFormat As String = "#,##0." & New String("0"c, PI_Spd.Sheets(I).Cells(CelC, CelC2).Text.Length - Cif)
                                        ws.Cells(StartTop + CelC, SetHCnt).Style.Numberformat.Format = sFormat
                                        ws.Cells(StartTop + CelC, SetHCnt).Value = PI_Spd.Sheets(I).Cells(CelC, CelC2).Value
                                    End If

                                Else
                                    ' Every other cell is written as its trimmed display text, so
                                    ' numbers shown in non-currency cells arrive as strings.
                                    ws.Cells(StartTop + CelC, SetHCnt).Value = Trim(PI_Spd.Sheets(I).Cells(CelC, CelC2).Text)
                                End If

                                ws.Cells(StartTop + CelC, SetHCnt).Style.Font.Name = "ＭＳ Ｐゴシック"

                                ws.Cells(StartTop + CelC, SetHCnt).Style.Border.Top.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin
                                ws.Cells(StartTop + CelC, SetHCnt).Style.Border.Bottom.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin
                                ws.Cells(StartTop + CelC, SetHCnt).Style.Border.Left.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin
                                ws.Cells(StartTop + CelC, SetHCnt).Style.Border.Right.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin

                            End If
                        Next

                    Next

                    'スクロール行カウント
                    ws.View.FreezePanes(StartTop, 1)

                End If
                'シートごとにカウントアップ
                ProgForm.CountUp(0)
                ' DoEvents lets the progress form repaint and handle its cancel button between
                ' sheets.
                System.Windows.Forms.Application.DoEvents()
                ' A cancel skips Save, so the workbook is never written. The result stays -255
                ' with this message, and Finally disposes the package.
                If ProgForm.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next
            ' Sheets are only written to disk here, after all of them have been built.
            xlBig.Save()

            '保存場所を開く
            COM08_OpenFile(FilePath)

            Result = C_OK

        Catch exp As Exception
            ' エラー処理
            Dim M As New StackTrace
            Dim F As StackFrame
            F = M.GetFrame(0) '現在のメソッドの情報をセット
            ' This message names the declaring class and the method, where the macro functions
            ' give the full signature.
            PO_ErrMsg = exp.Message & vbCrLf & vbCrLf & F.GetMethod.ReflectedType.ToString & vbCrLf & F.GetMethod.Name
        Finally
            '進捗クローズ
            Try
                ' Errors from closing the progress form are ignored so the package below is still
                ' disposed.
                If Not ProgForm Is Nothing Then
                    ProgForm.Close()
                    ProgForm = Nothing
                End If
            Catch ex As Exception

            End Try

            ' Disposing runs on every path, including cancel and errors, so the package's
            ' resources are released even when nothing was saved.
            If Not xlBig Is Nothing Then
                xlBig.Dispose()
                xlBig = Nothing
            End If

        End Try
        Return Result
    End Function

    ''' <summary>
    ''' 保存したファイルを関連付けられたプログラムで開く。Mono の Process.Start はファイルそのものを
    ''' 実行しようとするので、Unix では xdg-open に渡す（パスの \ は / にして）。ファイル名は UTF-8 なので、
    ''' xdg-open と開くプログラムはプログラムの Shift_JIS でなく UTF-8 のロケールで動かす。
    ''' </summary>
    Public Sub COM08_OpenFile(ByVal PI_FilePath As String)
        ' Only the Unix platform takes the xdg-open route; every other platform passes the path
        ' straight to Process.Start.
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            ' The path is wrapped in double quotes so spaces stay in one argument. UseShellExecute
            ' must be False for the environment variables set below to be used.
            Dim psi As New ProcessStartInfo("xdg-open", """" & PI_FilePath.Replace("\"c, "/"c) & """") With {.UseShellExecute = False}
            psi.EnvironmentVariables("LANG") = "C.UTF-8"
            System.Diagnostics.Process.Start(psi)
        Else
            ' The path itself is started, so its file association decides which program opens it.
            System.Diagnostics.Process.Start(PI_FilePath)
        End If
    End Sub

End Module
