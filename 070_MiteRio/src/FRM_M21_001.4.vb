' Handles the Excel export and the per-row input checks for a grid maintenance form of
' classification masters: customer, supplier, product and warehouse classifications, districts,
' and lists such as units, titles and remarks. The export takes a file name and an item list from
' the current target and offers a save dialog that opens in the folder stored in the program INI
' file. It then deletes any existing file and writes the workbook from m_List. Each check function
' walks the rows of spdMaster's active sheet and decides from the m_trkCol, m_delCol and m_chgCol
' cells whether a row is new, changed or neither. A check stops at the first problem, opens the
' cell editor on that cell and shows one message.
Option Explicit On

Imports System.IO
Imports FarPoint.Win.Spread
Imports System.Collections.Generic

Partial Public Class FRM_M21_001
    Inherits FRM_COM01_001

    '-------------------------------------------------------------
    ' 定数定義
    '-------------------------------------------------------------

    '-------------------------------------------------------------
    ' 変数定義
    '-------------------------------------------------------------


    ''' <summary>
    ''' Excel作成処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()
        ' Builds the export workbook for the current target. Every early exit leaves its reason in
        ' strMsg, and the Finally block shows it once, so an empty strMsg at the end means either
        ' success or a cancelled dialog.
        Dim strMsg As String

        strMsg = ""

        Try
            'リスト&集計表模式ファイル存在チェック
            If Com05_CheckFileExist(FK01.gstrXlsDirNm & C_LST_FMT_FILENM, False) <> 0 Then
                ' A nonzero result from the existence check means the template is missing. Exit
                ' Sub inside the Try still runs Finally, which is what displays this message.
                strMsg = "テンプレートファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\" & "FkHb_ListFmtMst.xlsm)"
                Exit Sub
            End If

            '出力ファイル指定
            Dim dlgSFD As New SaveFileDialog
            ' Each case sets the suggested file name and also rebuilds m_List through
            ' CreateKoumokuList, so the list written out later belongs to the target chosen here.
            Select Case m_curTaisyo
                Case enmTaisyo.TkBnr1
                    dlgSFD.FileName = "得意先分類１"
                    Call CreateKoumokuList(enmTaisyo.TkBnr1, m_List)
                Case enmTaisyo.TkBnr2
                    dlgSFD.FileName = "得意先分類２"
                    Call CreateKoumokuList(enmTaisyo.TkBnr2, m_List)
                Case enmTaisyo.TkBnr3
                    dlgSFD.FileName = "得意先分類３"
                    Call CreateKoumokuList(enmTaisyo.TkBnr3, m_List)
                Case enmTaisyo.TkBnr4
                    dlgSFD.FileName = "得意先分類４"
                    Call CreateKoumokuList(enmTaisyo.TkBnr4, m_List)
                Case enmTaisyo.TkBnr5
                    dlgSFD.FileName = "得意先分類５"
                    Call CreateKoumokuList(enmTaisyo.TkBnr5, m_List)
                Case enmTaisyo.SkBnr1
                    dlgSFD.FileName = "仕入先分類１"
                    Call CreateKoumokuList(enmTaisyo.SkBnr1, m_List)
                Case enmTaisyo.SkBnr2
                    dlgSFD.FileName = "仕入先分類２"
                    Call CreateKoumokuList(enmTaisyo.SkBnr2, m_List)
                Case enmTaisyo.SkBnr3
                    dlgSFD.FileName = "仕入先分類３"
                    Call CreateKoumokuList(enmTaisyo.SkBnr3, m_List)
                Case enmTaisyo.SkBnr4
                    dlgSFD.FileName = "仕入先分類４"
                    Call CreateKoumokuList(enmTaisyo.SkBnr4, m_List)
                Case enmTaisyo.SkBnr5
                    dlgSFD.FileName = "仕入先分類５"
                    Call CreateKoumokuList(enmTaisyo.SkBnr5, m_List)
                Case enmTaisyo.HnBnr1
                    dlgSFD.FileName = "商品分類１"
                    Call CreateKoumokuList(enmTaisyo.HnBnr1, m_List)
                Case enmTaisyo.HnBnr2
                    dlgSFD.FileName = "商品分類２"
                    Call CreateKoumokuList(enmTaisyo.HnBnr2, m_List)
                Case enmTaisyo.HnBnr3
                    dlgSFD.FileName = "商品分類３"
                    Call CreateKoumokuList(enmTaisyo.HnBnr3, m_List)
                Case enmTaisyo.HnBnr4
                    dlgSFD.FileName = "商品分類４"
                    Call CreateKoumokuList(enmTaisyo.HnBnr4, m_List)
                Case enmTaisyo.HnBnr5
                    dlgSFD.FileName = "商品分類５"
                    Call CreateKoumokuList(enmTaisyo.HnBnr5, m_List)
                Case enmTaisyo.HnBnr6
                    dlgSFD.FileName = "商品分類６"
                    Call CreateKoumokuList(enmTaisyo.HnBnr6, m_List)
                Case enmTaisyo.Tani
                    dlgSFD.FileName = "単位"
                    Call CreateKoumokuList(enmTaisyo.Tani, m_List)
                Case enmTaisyo.Keisyo
                    dlgSFD.FileName = "敬称"
                    Call CreateKoumokuList(enmTaisyo.Keisyo, m_List)
                Case enmTaisyo.Tiku
                    dlgSFD.FileName = "地区"
                    Call CreateKoumokuList(enmTaisyo.Tiku, m_List)
                Case enmTaisyo.SoBnr
                    dlgSFD.FileName = "倉庫分類"
                    Call CreateKoumokuList(enmTaisyo.SoBnr, m_List)
                Case enmTaisyo.MitTekiyo
                    dlgSFD.FileName = "見積摘要"
                    Call CreateKoumokuList(enmTaisyo.MitTekiyo, m_List)
                Case enmTaisyo.Tekiyou
                    dlgSFD.FileName = "摘要"
                    Call CreateKoumokuList(enmTaisyo.Tekiyou, m_List)
                Case enmTaisyo.Bikou
                    dlgSFD.FileName = "備考"
                    Call CreateKoumokuList(enmTaisyo.Bikou, m_List)
            End Select
            ' The log entry is written before the dialog opens, so it is recorded even when the
            ' user cancels afterwards.
            FK01_WriteOpeLog("エクセル", "対象シート: " & dlgSFD.FileName)

            ' strPath receives the last saved full path, and strNowDir and strNowFnm receive its
            ' directory and file-name parts.
            Dim strPath As String = ""
            Dim strNowDir As String = ""
            Dim strNowFnm As String = ""
            ' The stored folder is used only when the INI read returns 0 and gives a non-empty
            ' path. Otherwise, for example when nothing has been stored under XlsPath, the dialog
            ' starts in the temporary directory.
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "XlsPath", strPath) = 0 And strPath <> "" Then
                ' A negative result from splitting the stored path also falls back to the
                ' temporary directory.
                If Com05_PathSeparate(strPath, strNowDir, strNowFnm) < 0 Then
                    strNowDir = FK01.gstrMyTmpDirNm
                End If
            Else
                strNowDir = FK01.gstrMyTmpDirNm
            End If
            ' Only the folder is restored from the INI file. The file name shown in the dialog
            ' stays the target name set in the Select Case.
            dlgSFD.InitialDirectory = strNowDir
            dlgSFD.Filter = "エクセルファイル(*.xlsx)|*.xlsx|すべてのファイル(*.*)|*.*"
            dlgSFD.FilterIndex = 1
            dlgSFD.Title = "保存先のファイルを指定してください"

            ' ダイアログを表示する
            If dlgSFD.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' The chosen full path is stored before the workbook is written, so the next
                ' export opens in this folder even if writing fails.
                Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "XlsPath", dlgSFD.FileName)
            Else
                ' Cancelling leaves strMsg empty, so no message box appears.
                Exit Sub
            End If

            '既存ファイルを削除する
            Try
                ' File.Delete does nothing for a path that does not exist, so this only fails for
                ' an existing file that cannot be removed, such as one still held open by another
                ' program.
                Call System.IO.File.Delete(dlgSFD.FileName)
            Catch ex As Exception
                strMsg = "既存ファイルの削除に失敗しました" & vbCrLf & ex.Message
                Exit Sub
            End Try

            ' The workbook is written from m_List to the chosen path. Whatever strMsg holds after
            ' this call is shown by the Finally block.
            Call MakeExcel_Direct(m_List, dlgSFD.FileName, strMsg)

        Catch ex As Exception
            ' Frame 0 of a StackTrace created here is this method, so the message ends with this
            ' form's type name and SubF10Syori.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            ' This is the single place where the export reports anything, whether a missing
            ' template, a failed delete or an exception.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' 変換処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()

    End Sub

#Region "エラーチェック"
    ''' <summary>
    ''' 入力ｴﾗｰﾁｪｯｸ(得意先分類)
    ''' </summary>
    ''' <returns>0:入力ｵｴ     0>:ｴﾗｰ</returns>
    ''' <remarks></remarks>
    Private Function FncErrCheckTokskBnr(ByVal PI_Kbn As String) As Integer
        ' Validates the customer classification rows before saving. A new row needs a non-empty
        ' code that is not already stored for PI_Kbn and not repeated among earlier new rows, and
        ' both new and changed rows need a name. The first failure ends the scan, so at most one
        ' problem is reported per call. The result is 0 when all rows pass and -255 otherwise.
        Dim strMsg As String = ""
        Dim iRow As Integer
        Dim iRtn As Integer
        ' These stay -1 unless a problem is tied to a specific cell. Finally uses them to decide
        ' whether to move the editor onto that cell.
        Dim iErrRow As Integer = -1
        Dim iErrCol As Integer = -1
        Dim tBnr As New MstDef.gtypBnr
        Dim blnUpdatedData As Boolean
        Dim blnInsertData As Boolean
        ' Holds the codes of the new rows seen so far, in sheet order. Codes of existing rows are
        ' never added here.
        Dim allCodeList As New List(Of String)

        '正常終了
        Const PROC_NORMAL_END As Integer = 0
        'ｴﾗｰ情報なし
        Const PROC_NOT_ERRORINFO As Integer = -255

        ' Starts as the failure value. Only a scan that finishes without jumping to ExitSub sets
        ' it to 0.
        Dim iRet As Integer = PROC_NOT_ERRORINFO

        Try
            With spdMaster.ActiveSheet

                'ｼｰﾄの必須項目チェック
                For iRow = 0 To .RowCount - 2
                    ' The loop ends at RowCount - 2, so the last sheet row is never checked. For
                    ' example, with 5 rows only rows 0 to 3 are examined, and with 1 row the loop
                    ' does not run and the result is 0.
                    blnUpdatedData = False
                    blnInsertData = False

                    ' Empty text in m_trkCol marks a row as new. Any text there marks it as an
                    ' existing record.
                    If .Cells(iRow, m_trkCol).Text = "" Then
                        '追加行の場合

                        '削除チェックが外されている場合
                        If CBool(.Cells(iRow, m_delCol).Value) = False Then
                            ' CBool of an empty cell value (Nothing) gives False, so an unset
                            ' delete box counts as unchecked. A new row that is marked for
                            ' deletion skips every check.
                            blnInsertData = True

                            'コード
                            If .Cells(iRow, m_cdCol).Text = "" Then
                                strMsg = "得意先分類ｺｰﾄﾞを入力して下さい。"
                                iErrRow = iRow
                                iErrCol = m_cdCol
                                GoTo ExitSub
                            End If

                            '入力がある場合
                            'コード存在チェック
                            iRtn = m_clsTkBnr.GetOneTokskBnr(PI_Kbn, .Cells(iRow, m_cdCol).Text, tBnr, strMsg)
                            '異常終了の場合
                            If iRtn < PROC_NORMAL_END Then
                                ' A negative return is a lookup failure. Whatever the lookup left
                                ' in strMsg is then shown without focusing a cell, because iErrRow
                                ' is still -1.
                                GoTo ExitSub
                            ElseIf iRtn = PROC_NORMAL_END Then
                                '0の場合
                                '追加時は存在してはいけない
                                strMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf &
                                         "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf &
                                         vbCrLf &
                                         "画面に同じｺｰﾄﾞの得意先分類が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf &
                                         "一度、画面を閉じてから再度開いてください。"
                                ' A return of 0 means the code was found in the store. Any
                                ' positive return is treated as not found, and the row goes on to
                                ' the duplicate check.
                                iErrRow = iRow
                                iErrCol = m_cdCol
                                GoTo ExitSub
                            End If

                            'リストの中にコードが存在するかチェック
                            If allCodeList.IndexOf(.Cells(iRow, m_cdCol).Text) <> -1 Then
                                ' IndexOf compares strings exactly. Codes "01", "02", "01" flag
                                ' the third row, while "01" and "1" count as different codes.
                                strMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf &
                                         "同じｺｰﾄﾞで登録する事は出来ません。"
                                iErrRow = iRow
                                iErrCol = m_cdCol
                                GoTo ExitSub
                            End If
                            ' This is reached only after both code checks pass, so each code is
                            ' recorded once.
                            allCodeList.Add(.Cells(iRow, m_cdCol).Text)

                        End If
                    Else
                        '既存行の場合

                        '削除チェックが外されている場合
                        If CBool(.Cells(iRow, m_delCol).Value) = False Then

                            '変更チェックが入っている場合
                            If CInt(.Cells(iRow, m_chgCol).Value) = 1 Then
                                ' An existing row is checked only when it is not marked for
                                ' deletion and the change column holds 1. CInt of an empty value
                                ' gives 0, so untouched rows are skipped.
                                blnUpdatedData = True
                            End If
                        End If

                    End If

                    '追加行、変更行の場合のみ下記チェックを行う。
                    If blnInsertData = True Or blnUpdatedData = True Then
                        '名称
                        If .Cells(iRow, m_nmCol).Text = "" Then
                            ' A name is required for new and changed rows alike. A new row with an
                            ' empty code never reaches this check, because the code check jumps
                            ' out first.
                            strMsg = "得意先分類名を入力して下さい。"
                            iErrRow = iRow
                            iErrCol = m_nmCol
                            GoTo ExitSub
                        End If
                    End If

                Next
            End With

            ' This is reached only when every examined row has passed.
            iRet = PROC_NORMAL_END

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' Unexpected errors, such as a cell value that CBool or CInt cannot convert, are
            ' reported with this form's type name and method name. No cell position is set, so
            ' only the message is shown.
            strMsg = ex.Message & vbCrLf & vbCrLf _
                             & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                             & sf.GetMethod().Name

            ' Leaving the Try with GoTo still runs Finally first, and the function then returns
            ' -255.
            GoTo ExitSub

        Finally
            ' For a cell-level error, the form is re-enabled so the grid can take focus, and the
            ' editor is opened on the failing cell. The message is cleared after it is shown so
            ' the check below does not display it a second time.
            If Not iErrRow = -1 And Not iErrCol = -1 Then
                Enabled = True
                Me.ActiveControl = spdMaster
                Call ShowEditor(iErrRow, iErrCol)
                If Not strMsg = "" Then
                    MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strMsg = ""
                End If
            End If
            ' Messages without a cell position, from a failed lookup or an exception, are shown
            ' here.
            If Not strMsg = "" Then
                MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
ExitSub:
        ' Returns either 0 or -255, so the caller cannot tell a lookup failure from an input error
        ' by the value alone.
        Return iRet
    End Function

    ''' <summary>
    ''' 入力ｴﾗｰﾁｪｯｸ(仕入先分類)
    ''' </summary>
    ''' <returns>0:入力ｵｴ     0>:ｴﾗｰ</returns>
    ''' <remarks></remarks>
    Private Function FncErrCheckSirskBnr(ByVal PI_Kbn As String) As Integer
        ' Applies the same scan and rules as the customer check to supplier classifications. Codes
        ' are looked up through m_clsSkBnr.GetOneSirskBnr with PI_Kbn, and only the message texts
        ' differ.
        Dim strMsg As String = ""
        Dim iRow As Integer
        Dim iRtn As Integer
        Dim iErrRow As Integer = -1
        Dim iErrCol As Integer = -1
        Dim tBnr As New MstDef.gtypBnr
        Dim blnUpdatedData As Boolean
        Dim blnInsertData As Boolean
        Dim allCodeList As New List(Of String)

        '正常終了
        Const PROC_NORMAL_END As Integer = 0
        'ｴﾗｰ情報なし
        Const PROC_NOT_ERRORINFO As Integer = -255

        ' Every failure path, including a lookup error or an exception, keeps this -255 result.
        Dim iRet As Integer = PROC_NOT_ERRORINFO

        Try
            With spdMaster.ActiveSheet

                'ｼｰﾄの必須項目チェック
                For iRow = 0 To .RowCount - 2
                    blnUpdatedData = False
                    blnInsertData = False

                    If .Cells(iRow, m_trkCol).Text = "" Then
                        '追加行の場合

                        '削除チェックが外されている場合
                        If CBool(.Cells(iRow, m_delCol).Value) = False Then
                            blnInsertData = True

                            'コード
                            If .Cells(iRow, m_cdCol).Text = "" Then
                                strMsg = "仕入先分類ｺｰﾄﾞを入力して下さい。"
                                iErrRow = iRow
                                iErrCol = m_cdCol
                                GoTo ExitSub
                            End If

                            '入力がある場合
                            'コード存在チェック
                            iRtn = m_clsSkBnr.GetOneSirskBnr(PI_Kbn, .Cells(iRow, m_cdCol).Text, tBnr, strMsg)
                            '異常終了の場合
                            If iRtn < PROC_NORMAL_END Then
                                ' When the lookup fails, no cell is marked, so Finally shows only
                                ' the text found in strMsg.
                                GoTo ExitSub
                            ElseIf iRtn = PROC_NORMAL_END Then
                                '0の場合
                                '追加時は存在してはいけない
                                strMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf &
                                         "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf &
                                         vbCrLf &
                                         "画面に同じｺｰﾄﾞの仕入先分類が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf &
                                         "一度、画面を閉じてから再度開いてください。"
                                iErrRow = iRow
                                iErrCol = m_cdCol
                                GoTo ExitSub
                            End If

                            'リストの中にコードが存在するかチェック
                            If allCodeList.IndexOf(.Cells(iRow, m_cdCol).Text) <> -1 Then
                                ' Duplicates are detected only among new rows. A new row that
                                ' reuses an existing row's code is caught by the stored-code
                                ' lookup above instead.
                                strMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf &
                                         "同じｺｰﾄﾞで登録する事は出来ません。"
                                iErrRow = iRow
                                iErrCol = m_cdCol
                                GoTo ExitSub
                            End If
                            allCodeList.Add(.Cells(iRow, m_cdCol).Text)

                        End If
                    Else
                        '既存行の場合

                        '削除チェックが外されている場合
                        If CBool(.Cells(iRow, m_delCol).Value) = False Then

                            '変更チェックが入っている場合
                            If CInt(.Cells(iRow, m_chgCol).Value) = 1 Then
                                ' A changed row only has its name checked. Its code is not looked
                                ' up again.
                                blnUpdatedData = True
                            End If
                        End If

                    End If

                    '追加行、変更行の場合のみ下記チェックを行う。
                    If blnInsertData = True Or blnUpdatedData = True Then
                        '名称
                        If .Cells(iRow, m_nmCol).Text = "" Then
                            strMsg = "仕入先分類名を入力して下さい。"
                            iErrRow = iRow
                            iErrCol = m_nmCol
                            GoTo ExitSub
                        End If
                    End If

                Next
            End With

            ' The success value is set only after the With block completes for every row up to
            ' RowCount - 2.
            iRet = PROC_NORMAL_END

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                             & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                             & sf.GetMethod().Name

            GoTo ExitSub

        Finally
            ' The focus order is the same as in the other checks: Enabled first, then
            ' ActiveControl, then ShowEditor on the failing row and column.
            If Not iErrRow = -1 And Not iErrCol = -1 Then
                Enabled = True
                Me.ActiveControl = spdMaster
                Call ShowEditor(iErrRow, iErrCol)
                If Not strMsg = "" Then
                    MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strMsg = ""
                End If
            End If
            If Not strMsg = "" Then
                MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
ExitSub:
        ' A return of 0 here means every new or changed supplier classification row passed.
        Return iRet
    End Function

    ''' <summary>
    ''' 入力ｴﾗｰﾁｪｯｸ(商品分類)
    ''' </summary>
    ''' <returns>0:入力ｵｴ     0>:ｴﾗｰ</returns>
    ''' <remarks></remarks>
    Private Function FncErrCheckHinBnr(ByVal PI_Kbn As String) As Integer
        ' Product classification version of the same check. Codes are looked up through
        ' m_clsHnBnr.GetOneHinBnr with PI_Kbn.
        Dim strMsg As String = ""
        Dim iRow As Integer
        Dim iRtn As Integer
        Dim iErrRow As Integer = -1
        Dim iErrCol As Integer = -1
        Dim tBnr As New MstDef.gtypBnr
        Dim blnUpdatedData As Boolean
        Dim blnInsertData As Boolean
        Dim allCodeList As New List(Of String)

        '正常終了
        Const PROC_NORMAL_END As Integer = 0
        'ｴﾗｰ情報なし
        Const PROC_NOT_ERRORINFO As Integer = -255

        Dim iRet As Integer = PROC_NOT_ERRORINFO

        Try
            With spdMaster.ActiveSheet

                'ｼｰﾄの必須項目チェック
                For iRow = 0 To .RowCount - 2
                    ' Both flags are reset for each row, so one row's state cannot trigger the
                    ' name check on the next row.
                    blnUpdatedData = False
                    blnInsertData = False

                    If .Cells(iRow, m_trkCol).Text = "" Then
                        '追加行の場合

                        '削除チェックが外されている場合
                        If CBool(.Cells(iRow, m_delCol).Value) = False Then
                            ' For example, a new row with an empty code and name and no delete
                            ' mark fails here at the code column. Such a row has to be filled in
                            ' or marked for deletion before the check can pass.
                            blnInsertData = True

                            'コード
                            If .Cells(iRow, m_cdCol).Text = "" Then
                                strMsg = "商品分類ｺｰﾄﾞを入力して下さい。"
                                iErrRow = iRow
                                iErrCol = m_cdCol
                                GoTo ExitSub
                            End If

                            '入力がある場合
                            'コード存在チェック
                            iRtn = m_clsHnBnr.GetOneHinBnr(PI_Kbn, .Cells(iRow, m_cdCol).Text, tBnr, strMsg)
                            '異常終了の場合
                            If iRtn < PROC_NORMAL_END Then
                                ' On a lookup failure the row position stays -1, so the grid keeps
                                ' its current cell and only the message appears.
                                GoTo ExitSub
                            ElseIf iRtn = PROC_NORMAL_END Then
                                '0の場合
                                '追加時は存在してはいけない
                                strMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf &
                                         "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf &
                                         vbCrLf &
                                         "画面に同じｺｰﾄﾞの商品分類が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf &
                                         "一度、画面を閉じてから再度開いてください。"
                                iErrRow = iRow
                                iErrCol = m_cdCol
                                GoTo ExitSub
                            End If

                            'リストの中にコードが存在するかチェック
                            If allCodeList.IndexOf(.Cells(iRow, m_cdCol).Text) <> -1 Then
                                strMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf &
                                         "同じｺｰﾄﾞで登録する事は出来ません。"
                                iErrRow = iRow
                                iErrCol = m_cdCol
                                GoTo ExitSub
                            End If
                            ' The list grows only with new, non-deleted rows that passed both code
                            ' checks, so it holds no duplicates.
                            allCodeList.Add(.Cells(iRow, m_cdCol).Text)

                        End If
                    Else
                        '既存行の場合

                        '削除チェックが外されている場合
                        If CBool(.Cells(iRow, m_delCol).Value) = False Then

                            '変更チェックが入っている場合
                            If CInt(.Cells(iRow, m_chgCol).Value) = 1 Then
                                blnUpdatedData = True
                            End If
                        End If

                    End If

                    '追加行、変更行の場合のみ下記チェックを行う。
                    If blnInsertData = True Or blnUpdatedData = True Then
                        '名称
                        If .Cells(iRow, m_nmCol).Text = "" Then
                            strMsg = "商品分類名を入力して下さい。"
                            iErrRow = iRow
                            iErrCol = m_nmCol
                            GoTo ExitSub
                        End If
                    End If

                Next
            End With

            ' The success value is set only when the loop finishes without any GoTo.
            iRet = PROC_NORMAL_END

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                             & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                             & sf.GetMethod().Name

            GoTo ExitSub

        Finally
            ' A failing cell is identified only when both the row and the column were set together
            ' at an error site.
            If Not iErrRow = -1 And Not iErrCol = -1 Then
                Enabled = True
                Me.ActiveControl = spdMaster
                Call ShowEditor(iErrRow, iErrCol)
                If Not strMsg = "" Then
                    MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strMsg = ""
                End If
            End If
            If Not strMsg = "" Then
                MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
ExitSub:
        ' A return of 0 means all product classification rows passed, and -255 means the scan
        ' stopped at the first problem.
        Return iRet
    End Function

    ''' <summary>
    ''' 入力ｴﾗｰﾁｪｯｸ(倉庫分類)
    ''' </summary>
    ''' <returns>0:入力ｵｴ     0>:ｴﾗｰ</returns>
    ''' <remarks></remarks>
    Private Function FncErrCheckSoukoBnr() As Integer
        ' Warehouse classification check. Unlike the three checks above, it takes no PI_Kbn and
        ' looks codes up through m_clsSoBnr.GetOneSoukoBnr by code alone.
        Dim strMsg As String = ""
        Dim iRow As Integer
        Dim iRtn As Integer
        Dim iErrRow As Integer = -1
        Dim iErrCol As Integer = -1
        ' tBnr only receives the record the lookup finds. Its contents are never read in this
        ' method.
        Dim tBnr As New MstDef.gtypBnr
        Dim blnUpdatedData As Boolean
        Dim blnInsertData As Boolean
        Dim allCodeList As New List(Of String)

        '正常終了
        Const PROC_NORMAL_END As Integer = 0
        'ｴﾗｰ情報なし
        Const PROC_NOT_ERRORINFO As Integer = -255

        Dim iRet As Integer = PROC_NOT_ERRORINFO

        Try
            With spdMaster.ActiveSheet

                'ｼｰﾄの必須項目チェック
                For iRow = 0 To .RowCount - 2
                    blnUpdatedData = False
                    blnInsertData = False

                    If .Cells(iRow, m_trkCol).Text = "" Then
                        '追加行の場合

                        '削除チェックが外されている場合
                        If CBool(.Cells(iRow, m_delCol).Value) = False Then
                            blnInsertData = True

                            'コード
                            If .Cells(iRow, m_cdCol).Text = "" Then
                                strMsg = "倉庫分類ｺｰﾄﾞを入力して下さい。"
                                iErrRow = iRow
                                iErrCol = m_cdCol
                                GoTo ExitSub
                            End If

                            '入力がある場合
                            'コード存在チェック
                            iRtn = m_clsSoBnr.GetOneSoukoBnr(.Cells(iRow, m_cdCol).Text, tBnr, strMsg)
                            '異常終了の場合
                            If iRtn < PROC_NORMAL_END Then
                                ' A negative lookup result ends the scan with -255 and no cell
                                ' position.
                                GoTo ExitSub
                            ElseIf iRtn = PROC_NORMAL_END Then
                                '0の場合
                                '追加時は存在してはいけない
                                strMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf &
                                         "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf &
                                         vbCrLf &
                                         "画面に同じｺｰﾄﾞの倉庫分類が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf &
                                         "一度、画面を閉じてから再度開いてください。"
                                iErrRow = iRow
                                iErrCol = m_cdCol
                                GoTo ExitSub
                            End If

                            'リストの中にコードが存在するかチェック
                            If allCodeList.IndexOf(.Cells(iRow, m_cdCol).Text) <> -1 Then
                                strMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf &
                                         "同じｺｰﾄﾞで登録する事は出来ません。"
                                iErrRow = iRow
                                iErrCol = m_cdCol
                                GoTo ExitSub
                            End If
                            ' Recording the code only after it passes lets a later new row with
                            ' the same code be flagged.
                            allCodeList.Add(.Cells(iRow, m_cdCol).Text)

                        End If
                    Else
                        '既存行の場合

                        '削除チェックが外されている場合
                        If CBool(.Cells(iRow, m_delCol).Value) = False Then

                            '変更チェックが入っている場合
                            If CInt(.Cells(iRow, m_chgCol).Value) = 1 Then
                                blnUpdatedData = True
                            End If
                        End If

                    End If

                    '追加行、変更行の場合のみ下記チェックを行う。
                    If blnInsertData = True Or blnUpdatedData = True Then
                        '名称
                        If .Cells(iRow, m_nmCol).Text = "" Then
                            strMsg = "倉庫分類名を入力して下さい。"
                            iErrRow = iRow
                            iErrCol = m_nmCol
                            GoTo ExitSub
                        End If
                    End If

                Next
            End With

            ' A return of 0 means every examined warehouse classification row passed.
            iRet = PROC_NORMAL_END

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                             & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                             & sf.GetMethod().Name

            GoTo ExitSub

        Finally
            ' When a cell-level problem was found, the grid takes focus and the editor opens on
            ' the failing cell before the message is shown.
            If Not iErrRow = -1 And Not iErrCol = -1 Then
                Enabled = True
                Me.ActiveControl = spdMaster
                Call ShowEditor(iErrRow, iErrCol)
                If Not strMsg = "" Then
                    MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strMsg = ""
                End If
            End If
            If Not strMsg = "" Then
                MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
ExitSub:
        Return iRet
    End Function

    ''' <summary>
    ''' 入力ｴﾗｰﾁｪｯｸ(地区)
    ''' </summary>
    ''' <returns>0:入力ｵｴ     0>:ｴﾗｰ</returns>
    ''' <remarks></remarks>
    Private Function FncErrCheckTiku() As Integer
        ' District version of the check. Codes are looked up through m_clsTiku.GetOneTiku by code
        ' alone, and the messages name the district code and district name.
        Dim strMsg As String = ""
        Dim iRow As Integer
        Dim iRtn As Integer
        Dim iErrRow As Integer = -1
        Dim iErrCol As Integer = -1
        Dim tBnr As New MstDef.gtypBnr
        Dim blnUpdatedData As Boolean
        Dim blnInsertData As Boolean
        Dim allCodeList As New List(Of String)

        '正常終了
        Const PROC_NORMAL_END As Integer = 0
        'ｴﾗｰ情報なし
        Const PROC_NOT_ERRORINFO As Integer = -255

        Dim iRet As Integer = PROC_NOT_ERRORINFO

        Try
            With spdMaster.ActiveSheet

                'ｼｰﾄの必須項目チェック
                For iRow = 0 To .RowCount - 2
                    ' The per-row flags start false, so rows that are neither new nor changed skip
                    ' the name check.
                    blnUpdatedData = False
                    blnInsertData = False

                    If .Cells(iRow, m_trkCol).Text = "" Then
                        '追加行の場合

                        '削除チェックが外されている場合
                        If CBool(.Cells(iRow, m_delCol).Value) = False Then
                            blnInsertData = True

                            'コード
                            If .Cells(iRow, m_cdCol).Text = "" Then
                                ' A new, non-deleted row must have a district code before any
                                ' lookup is attempted.
                                strMsg = "地区ｺｰﾄﾞを入力して下さい。"
                                iErrRow = iRow
                                iErrCol = m_cdCol
                                GoTo ExitSub
                            End If

                            '入力がある場合
                            'コード存在チェック
                            iRtn = m_clsTiku.GetOneTiku(.Cells(iRow, m_cdCol).Text, tBnr, strMsg)
                            '異常終了の場合
                            If iRtn < PROC_NORMAL_END Then
                                ' A negative lookup result ends the scan without marking a cell.
                                GoTo ExitSub
                            ElseIf iRtn = PROC_NORMAL_END Then
                                '0の場合
                                '追加時は存在してはいけない
                                strMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf &
                                         "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf &
                                         vbCrLf &
                                         "画面に同じｺｰﾄﾞの地区が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf &
                                         "一度、画面を閉じてから再度開いてください。"
                                iErrRow = iRow
                                iErrCol = m_cdCol
                                GoTo ExitSub
                            End If

                            'リストの中にコードが存在するかチェック
                            If allCodeList.IndexOf(.Cells(iRow, m_cdCol).Text) <> -1 Then
                                strMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf &
                                         "同じｺｰﾄﾞで登録する事は出来ません。"
                                iErrRow = iRow
                                iErrCol = m_cdCol
                                GoTo ExitSub
                            End If
                            allCodeList.Add(.Cells(iRow, m_cdCol).Text)

                        End If
                    Else
                        '既存行の場合

                        '削除チェックが外されている場合
                        If CBool(.Cells(iRow, m_delCol).Value) = False Then

                            '変更チェックが入っている場合
                            If CInt(.Cells(iRow, m_chgCol).Value) = 1 Then
                                blnUpdatedData = True
                            End If
                        End If

                    End If

                    '追加行、変更行の場合のみ下記チェックを行う。
                    If blnInsertData = True Or blnUpdatedData = True Then
                        '名称
                        If .Cells(iRow, m_nmCol).Text = "" Then
                            ' A changed district with an empty name fails here, even though its
                            ' code is not rechecked.
                            strMsg = "地区名を入力して下さい。"
                            iErrRow = iRow
                            iErrCol = m_nmCol
                            GoTo ExitSub
                        End If
                    End If

                Next
            End With

            ' This is reached only when every examined district row has passed.
            iRet = PROC_NORMAL_END

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                             & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                             & sf.GetMethod().Name

            GoTo ExitSub

        Finally
            ' The editor opens on the failing cell before the message appears, so the user sees
            ' the message with that cell active.
            If Not iErrRow = -1 And Not iErrCol = -1 Then
                Enabled = True
                Me.ActiveControl = spdMaster
                Call ShowEditor(iErrRow, iErrCol)
                If Not strMsg = "" Then
                    MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strMsg = ""
                End If
            End If
            ' Messages without a cell position are shown here, once.
            If Not strMsg = "" Then
                MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
ExitSub:
        ' Returns 0 when the district rows are valid and -255 for any failure.
        Return iRet
    End Function


#End Region

End Class
