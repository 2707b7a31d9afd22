' Validates and saves rows of the spdMaster sheet: duplicate checks on the department codes in
' columns 7 to 10, required-field and key checks for staff rows, and the building and writing of
' office and department change lists. The duplicate checks share the field m_targetHjo with the
' FindSameHjoIdx predicate, so each check must set it before it calls FindIndex on the list it was
' given. Each save method walks the sheet rows and turns the registration, delete and change-flag
' cells into an Add, Upd or Del instruction. It collects the resulting records and hands them to a
' write routine; JigyouWriteList wraps the office writes in one transaction. Errors are gathered
' in a message string and shown in each method's Finally block.
Imports FarPoint.Win.Spread

Partial Public Class StaffMasterForm
    Inherits FRM_COM01_001

    '///////////////////////////////////////////////////////////////////////////////////
    '// スプレッド列
    '///////////////////////////////////////////////////////////////////////////////////

    ''' <summary>
    ''' 弥生由来重複チェック
    ''' </summary>
    ''' <param name="PI_RowIdx"></param>
    ''' <param name="PI_HjoList"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ErrCheckItiranYayoiBmn(ByVal PI_RowIdx As Integer, ByRef PI_HjoList As List(Of hjoCheck)) As Integer
        ' Checks the Yayoi department code in column 7 of PI_RowIdx, first against the database
        ' and then against the other rows in PI_HjoList. Returns C_OK when there is no conflict or
        ' the user accepts it, otherwise C_ERROR. PI_HjoList is only read.
        Const THIS_METHOD_NAME As String = CLASS_NAME & "ErrCheckItiranYayoiBmn"

        Dim strErrMsg As String = ""
        Dim lngFncRtn As Integer
        Dim rowHjoName As String = ""
        Dim idx As Integer
        ' The result starts as C_ERROR, so every Exit Try taken before the last assignment in the
        ' Try block reports failure; only reaching that assignment turns it into C_OK.
        ErrCheckItiranYayoiBmn = C_ERROR

        Try

            Dim sheet As SheetView = spdMaster.ActiveSheet

            'チェック対象の部課をリストから外して、それ以外の部課で弥生部門が被っているかを確認する
            m_targetHjo = New hjoCheck()
            ' m_targetHjo is the field FindSameHjoIdx reads. It must hold this row's code and
            ' index before FindIndex runs below, and each call to any of the checks replaces it.
            m_targetHjo.hjoCd = sheet.Cells(PI_RowIdx, 7).Text
            m_targetHjo.rowIdx = PI_RowIdx

            'DB存在チェック -100で重複　0:該当なし　0以上:該当あり
            lngFncRtn = MDL_M29_Main.m_clsBk.FncCheckYayoiBmn(sheet.Cells(PI_RowIdx, m_cdCol).Text,
                                                            m_targetHjo.hjoCd,
                                                            rowHjoName,
                                                            strErrMsg)           ' 登録済みの処理
            ' -100 means the database already has this department code on another department. Yes
            ' disables the form again and goes on to C_OK; No leaves the editor open on the cell
            ' and returns C_ERROR. The sheet is not also checked on this path, so there is
            ' at most one prompt. Any other negative return ends with C_ERROR and shows
            ' whatever the callee put in strErrMsg.
            If lngFncRtn = -100 Then
                Me.Enabled = True
                Me.ActiveControl = Me.spdMaster
                '該当幅にフォーカスをあてる
                ShowEditor(PI_RowIdx, 7)
                If MessageBox.Show("弥生会計の部門「" & m_targetHjo.hjoCd & "」は他の部課「" & rowHjoName & "」で既に使用されていますがよろしいですか？", "担当者登録",
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                    Exit Try
                End If
                'いいえなら終了
                HideEditor(True)
                Me.Enabled = False

            ElseIf lngFncRtn < 0 Then
                'チェック対象外
                Exit Try
            Else

                '同じシートの中の重複をチェック
                idx = PI_HjoList.FindIndex(AddressOf FindSameHjoIdx)
                ' FindIndex returns the first entry, in list order, whose row differs from this
                ' one and whose code text equals this one's, or -1. Example: entries (row 0, "A"),
                ' (row 3, "B"), (row 5, "B") checked from row 3 holding "B" give idx 2, which
                ' points at row 5.
                If idx <> -1 Then
                    ' The prompt names the clashing row by its column 4 and column 6 text joined
                    ' with a space, so "12" and "East" give "12 East".
                    rowHjoName = sheet.Cells(PI_HjoList(idx).rowIdx, 4).Text & " " & sheet.Cells(PI_HjoList(idx).rowIdx, 6).Text

                    ' The in-sheet prompt uses the same focus steps and Yes/No handling as the
                    ' database branch, so No here also returns C_ERROR with the editor left open.
                    ' The default button is No (Button2).
                    Me.Enabled = True
                    Me.ActiveControl = Me.spdMaster
                    '該当幅にフォーカスをあてる
                    ShowEditor(PI_RowIdx, 7)
                    If MessageBox.Show("弥生会計の部門「" & m_targetHjo.hjoCd & "」は他の部課「" & rowHjoName & "」で既に使用されていますがよろしいですか？", "担当者登録",
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                        Exit Try
                    End If
                    'いいえなら終了
                    HideEditor(True)
                    Me.Enabled = False

                End If
            End If


            sheet = Nothing
            ErrCheckItiranYayoiBmn = C_OK
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message puts this class and
            ' method name under the exception text, separated by CR LF pairs.
            Dim stack As StackFrame = (New StackTrace()).GetFrame(0)
            strErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & stack.GetMethod().ReflectedType.ToString() & Chr(13) & Chr(10) & stack.GetMethod().Name
            Exit Try
        Finally
            ' The message box appears only here. It covers a message the callee put in strErrMsg
            ' on a negative return and exception text alike; a No answer leaves strErrMsg empty
            ' unless the callee set it, so no box follows the prompt then.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "担当者登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Function

    ''' <summary>
    ''' 部課由来重複チェック
    ''' </summary>
    ''' <param name="PI_RowIdx"></param>
    ''' <param name="PI_HjoList"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ErrCheckItiranBugyoBmn(ByVal PI_RowIdx As Integer, ByRef PI_HjoList As List(Of hjoCheck)) As Integer
        ' Same flow as the column 7 check, but for the code in column 8, looked up with
        ' FncCheckBugyoBmn. A database -100 prompts once and skips the sheet scan, any other
        ' negative return fails, and otherwise the other rows in PI_HjoList are scanned for the
        ' same code.
        Const THIS_METHOD_NAME As String = CLASS_NAME & "ErrCheckItiranBugyoBmn"

        Dim strErrMsg As String = ""
        Dim lngFncRtn As Integer
        Dim rowHjoName As String = ""
        Dim idx As Integer
        ErrCheckItiranBugyoBmn = C_ERROR

        Try

            Dim sheet As SheetView = spdMaster.ActiveSheet

            'チェック対象の部課をリストから外して、それ以外の部課で奉行部門が被っているかを確認する
            m_targetHjo = New hjoCheck()
            ' Column 8 is the value KousinBuka saves as BugyoDepartment when m_canUseBugyo is
            ' True.
            m_targetHjo.hjoCd = sheet.Cells(PI_RowIdx, 8).Text
            m_targetHjo.rowIdx = PI_RowIdx

            'DB存在チェック -100で重複　0:該当なし　0以上:該当あり
            lngFncRtn = MDL_M29_Main.m_clsBk.FncCheckBugyoBmn(sheet.Cells(PI_RowIdx, m_cdCol).Text,
                                                            m_targetHjo.hjoCd,
                                                            rowHjoName,
                                                            strErrMsg)           ' 登録済みの処理
            If lngFncRtn = -100 Then
                Me.Enabled = True
                Me.ActiveControl = Me.spdMaster
                '該当幅にフォーカスをあてる
                ShowEditor(PI_RowIdx, 8)
                If MessageBox.Show("奉行の部門「" & m_targetHjo.hjoCd & "」は他の部課「" & rowHjoName & "」で既に使用されていますがよろしいですか？", "担当者登録",
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                    ' No returns C_ERROR with the editor still open on column 8, so the user can
                    ' change the code in place.
                    Exit Try
                End If
                'いいえなら終了
                HideEditor(True)
                Me.Enabled = False

            ElseIf lngFncRtn < 0 Then
                'チェック対象外
                Exit Try
            Else

                '同じシートの中の重複をチェック
                idx = PI_HjoList.FindIndex(AddressOf FindSameHjoIdx)
                ' PI_HjoList is only read here. FindSameHjoIdx skips the entry whose rowIdx equals
                ' PI_RowIdx, so the row being checked never matches itself.
                If idx <> -1 Then
                    rowHjoName = sheet.Cells(PI_HjoList(idx).rowIdx, 4).Text & " " & sheet.Cells(PI_HjoList(idx).rowIdx, 6).Text

                    Me.Enabled = True
                    Me.ActiveControl = Me.spdMaster
                    '該当幅にフォーカスをあてる
                    ShowEditor(PI_RowIdx, 8)
                    If MessageBox.Show("奉行の部門「" & m_targetHjo.hjoCd & "」は他の部課「" & rowHjoName & "」で既に使用されていますがよろしいですか？", "担当者登録",
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                        Exit Try
                    End If
                    'いいえなら終了
                    HideEditor(True)
                    Me.Enabled = False

                End If
            End If


            sheet = Nothing
            ErrCheckItiranBugyoBmn = C_OK
        Catch ex As Exception
            Dim stack As StackFrame = (New StackTrace()).GetFrame(0)
            strErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & stack.GetMethod().ReflectedType.ToString() & Chr(13) & Chr(10) & stack.GetMethod().Name
            Exit Try
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "担当者登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Function

    ''' <summary>
    ''' Predicate for List.FindIndex that takes its target from m_targetHjo instead of a parameter,
    ''' so it gives meaningful results only right after one of the check methods has set that field.
    ''' Codes are compared as exact strings with the = operator, so two empty code cells count as
    ''' equal.
    ''' </summary>
    Private Function FindSameHjoIdx(ByVal item As hjoCheck) As Boolean
        Return (item.rowIdx <> m_targetHjo.rowIdx) And (item.hjoCd = m_targetHjo.hjoCd)
    End Function
    ''' <summary>
    ''' 奉行由来並行部課重複チェック
    ''' </summary>
    ''' <param name="PI_RowIdx"></param>
    ''' <param name="PI_HjoList"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ErrCheckItiranBugyoBmn_i(ByVal PI_RowIdx As Integer, ByRef PI_HjoList As List(Of hjoCheck)) As Integer
        ' Copy of the column 8 check for the code in column 9, still looked up through
        ' FncCheckBugyoBmn. KousinBuka saves column 9 as BugyoDepartment when m_canUseBugyo is
        ' False.
        Const THIS_METHOD_NAME As String = CLASS_NAME & "ErrCheckItiranBugyoBmn_i"

        Dim strErrMsg As String = ""
        Dim lngFncRtn As Integer
        Dim rowHjoName As String = ""
        Dim idx As Integer
        ErrCheckItiranBugyoBmn_i = C_ERROR

        Try

            Dim sheet As SheetView = spdMaster.ActiveSheet

            'チェック対象の部課をリストから外して、それ以外の部課で奉行部門が被っているかを確認する
            m_targetHjo = New hjoCheck()
            m_targetHjo.hjoCd = sheet.Cells(PI_RowIdx, 9).Text
            m_targetHjo.rowIdx = PI_RowIdx

            'DB存在チェック -100で重複　0:該当なし　0以上:該当あり
            lngFncRtn = MDL_M29_Main.m_clsBk.FncCheckBugyoBmn(sheet.Cells(PI_RowIdx, m_cdCol).Text,
                                                            m_targetHjo.hjoCd,
                                                            rowHjoName,
                                                            strErrMsg)           ' 登録済みの処理
            If lngFncRtn = -100 Then
                Me.Enabled = True
                Me.ActiveControl = Me.spdMaster
                '該当幅にフォーカスをあてる
                ShowEditor(PI_RowIdx, 9)
                If MessageBox.Show("奉行の部門「" & m_targetHjo.hjoCd & "」は他の部課「" & rowHjoName & "」で既に使用されていますがよろしいですか？", "担当者登録",
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                    Exit Try
                End If
                'いいえなら終了
                HideEditor(True)
                Me.Enabled = False

            ElseIf lngFncRtn < 0 Then
                'チェック対象外
                Exit Try
            Else

                '同じシートの中の重複をチェック
                idx = PI_HjoList.FindIndex(AddressOf FindSameHjoIdx)
                If idx <> -1 Then
                    rowHjoName = sheet.Cells(PI_HjoList(idx).rowIdx, 4).Text & " " & sheet.Cells(PI_HjoList(idx).rowIdx, 6).Text

                    Me.Enabled = True
                    Me.ActiveControl = Me.spdMaster
                    '該当幅にフォーカスをあてる
                    ShowEditor(PI_RowIdx, 9)
                    If MessageBox.Show("奉行の部門「" & m_targetHjo.hjoCd & "」は他の部課「" & rowHjoName & "」で既に使用されていますがよろしいですか？", "担当者登録",
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                        Exit Try
                    End If
                    'いいえなら終了
                    HideEditor(True)
                    Me.Enabled = False

                End If
            End If


            sheet = Nothing
            ErrCheckItiranBugyoBmn_i = C_OK
        Catch ex As Exception
            Dim stack As StackFrame = (New StackTrace()).GetFrame(0)
            strErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & stack.GetMethod().ReflectedType.ToString() & Chr(13) & Chr(10) & stack.GetMethod().Name
            Exit Try
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "担当者登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Function

    ''' <summary>
    ''' 大臣由来重複チェック
    ''' </summary>
    ''' <param name="PI_RowIdx"></param>
    ''' <param name="PI_HjoList"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ErrCheckItiranDaijinBmn(ByVal PI_RowIdx As Integer, ByRef PI_HjoList As List(Of hjoCheck)) As Integer
        ' Same flow for the code in column 10, checked through FncCheckDaijinBmn. KousinBuka saves
        ' column 10 as DAIJIN_BMN whatever m_canUseBugyo holds.
        Const THIS_METHOD_NAME As String = CLASS_NAME & "ErrCheckItiranDaijinBmn"

        Dim strErrMsg As String = ""
        Dim lngFncRtn As Integer
        Dim rowHjoName As String = ""
        Dim idx As Integer
        ErrCheckItiranDaijinBmn = C_ERROR

        Try

            Dim sheet As SheetView = spdMaster.ActiveSheet

            'チェック対象の部課をリストから外して、それ以外の部課で大臣部門が被っているかを確認する
            m_targetHjo = New hjoCheck()
            m_targetHjo.hjoCd = sheet.Cells(PI_RowIdx, 10).Text
            m_targetHjo.rowIdx = PI_RowIdx

            'DB存在チェック -100で重複　0:該当なし　0以上:該当あり
            lngFncRtn = MDL_M29_Main.m_clsBk.FncCheckDaijinBmn(sheet.Cells(PI_RowIdx, m_cdCol).Text,
                                                            m_targetHjo.hjoCd,
                                                            rowHjoName,
                                                            strErrMsg)           ' 登録済みの処理
            If lngFncRtn = -100 Then
                Me.Enabled = True
                Me.ActiveControl = Me.spdMaster
                '該当幅にフォーカスをあてる
                ShowEditor(PI_RowIdx, 10)
                If MessageBox.Show("大蔵大臣の部門「" & m_targetHjo.hjoCd & "」は他の部課「" & rowHjoName & "」で既に使用されていますがよろしいですか？", "担当者登録",
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                    Exit Try
                End If
                'いいえなら終了
                HideEditor(True)
                Me.Enabled = False

            ElseIf lngFncRtn < 0 Then
                'チェック対象外
                Exit Try
            Else

                '同じシートの中の重複をチェック
                idx = PI_HjoList.FindIndex(AddressOf FindSameHjoIdx)
                If idx <> -1 Then
                    rowHjoName = sheet.Cells(PI_HjoList(idx).rowIdx, 4).Text & " " & sheet.Cells(PI_HjoList(idx).rowIdx, 6).Text

                    Me.Enabled = True
                    Me.ActiveControl = Me.spdMaster
                    '該当幅にフォーカスをあてる
                    ShowEditor(PI_RowIdx, 10)
                    If MessageBox.Show("大蔵大臣の部門「" & m_targetHjo.hjoCd & "」は他の部課「" & rowHjoName & "」で既に使用されていますがよろしいですか？", "担当者登録",
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                        Exit Try
                    End If
                    'いいえなら終了
                    HideEditor(True)
                    Me.Enabled = False

                End If
            End If


            sheet = Nothing
            ErrCheckItiranDaijinBmn = C_OK
        Catch ex As Exception
            Dim stack As StackFrame = (New StackTrace()).GetFrame(0)
            strErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & stack.GetMethod().ReflectedType.ToString() & Chr(13) & Chr(10) & stack.GetMethod().Name
            Exit Try
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "担当者登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Function

    ''' <summary>
    ''' 担当者の入力内容をチェックする
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncErrCheckTanto() As Integer
        ' Validates staff rows before saving and stops at the first problem, remembering its row
        ' and column in errRow and errCol so Finally can open the editor there.
        Const THIS_METHOD_NAME As String = CLASS_NAME & "FncErrCheckTanto"

        Dim strErrMsg As String = ""
        Dim lngFncRtn As Integer
        Dim errRow As Integer
        Dim errCol As Integer
        Dim rec As CLS_M29_Tanto.gtypTanto
        ' -1 means no cell is tied to the message; Finally uses this to decide between showing the
        ' message at a cell or on its own.
        errRow = -1
        errCol = -1
        rec = New CLS_M29_Tanto.gtypTanto

        Dim flgWriteAdd As Boolean
        Dim flgWriteUpd As Boolean
        ' Holds the codes of new, non-deleted rows already checked, in row order, for the in-sheet
        ' duplicate check.
        Dim ItiranCds As New List(Of String)

        FncErrCheckTanto = C_ERROR

        Try

            'モードに応じて処理をかえる
            'ADD  既存データが有った場合は無視
            'MOD  １、無かった場合はエラー　２、２回以上キーで引っかかる場合（重複レコードがあるとき）はエラー　３、一度の更新で洗い替え
            'DEL  配送マスタとのリレーションチェックはDAO側で行う

            Dim sheet As SheetView = spdMaster.ActiveSheet
            ' The loop stops at RowCount - 2, so the last sheet row is never checked. With one row
            ' or none, nothing is checked and the function returns C_OK.
            For i As Integer = 0 To sheet.RowCount - 2
                '更新ありのデータを対象にする
                flgWriteAdd = False
                flgWriteUpd = False
                'データが空で新規データの場合
                If sheet.Cells(i, m_trkCol).Text = "" Then
                    If CBool(sheet.Cells(i, m_delCol).Value) = False Then 'データ削除フラグ
                        flgWriteAdd = True
                        'キー、登録者、登録日、を確認
                        If sheet.Cells(i, m_cdCol).Text = "" Then
                            strErrMsg = "担当者ｺｰﾄﾞを入力して下さい。"
                            errRow = i
                            errCol = m_cdCol
                            Exit Try
                        Else

                            'キーチェック
                            lngFncRtn = MDL_M29_Main.m_clsTn.GetOneTanto(sheet.Cells(i, m_cdCol).Text, rec, strErrMsg, MstDef.defFindSiyoKbn.All)
                            ' A negative result is a lookup failure whose text is already in
                            ' strErrMsg and is shown without a cell. 0 is treated as the code
                            ' being found, which is an error. Any other value lets the row
                            ' continue.
                            If lngFncRtn < 0 Then
                                Exit Try
                            ElseIf lngFncRtn = 0 Then
                                strErrMsg = "指定されたｺｰﾄﾞは既に登録されています。" & Chr(13) & Chr(10) & "同じｺｰﾄﾞで登録する事は出来ません。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                                            & "画面に同じｺｰﾄﾞの担当者が表示されていない場合は他の端末で登録された可能性があります。" & Chr(13) & Chr(10) _
                                            & "一度、画面を閉じてから再度開いてください。"
                                errRow = i
                                errCol = m_cdCol
                                Exit Try
                            End If
                            '重複チェック
                            If ItiranCds.IndexOf(sheet.Cells(i, m_cdCol).Text) <> -1 Then
                                strErrMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & Chr(13) & Chr(10) & "同じｺｰﾄﾞで登録する事は出来ません。"
                                errRow = i
                                errCol = m_cdCol
                                Exit Try
                            End If
                            ' The code is recorded only after both checks pass, so a later new row
                            ' with the same text fails at IndexOf. New rows coded "A", "B", "A"
                            ' stop at the third, with errRow 2.
                            ItiranCds.Add(sheet.Cells(i, m_cdCol).Text)
                        End If
                    End If
                ElseIf CBool(sheet.Cells(i, m_delCol).Value) = False AndAlso CInt(sheet.Cells(i, m_chgCol).Value) = 1 Then
                    ' Saved rows that are not deleted and have change flag 1 get the same
                    ' required-field checks as new rows, but no key or duplicate check. CInt of an
                    ' empty flag cell is 0, which skips the row.
                    flgWriteAdd = True
                End If

                'データ更新処理時
                If flgWriteAdd = True Or flgWriteUpd = True Then
                    '部課コードを確認
                    If sheet.Cells(i, 2).Text = "" Then
                        ' Column 2, m_nmCol and m_rmCol must be non-empty on every new or changed
                        ' row. They are checked in that order, so only the first empty one is
                        ' reported.
                        strErrMsg = "部課コードを指定してください"
                        errRow = i
                        errCol = 2
                        Exit Try
                    End If
                    '担当者名を確認
                    If sheet.Cells(i, m_nmCol).Text = "" Then
                        strErrMsg = "担当者名を入力して下さい。"
                        errRow = i
                        errCol = m_nmCol
                        Exit Try
                    End If

                    '担当者略名を確認
                    If sheet.Cells(i, m_rmCol).Text = "" Then
                        strErrMsg = "担当者略名を入力して下さい。"
                        errRow = i
                        errCol = m_rmCol
                        Exit Try
                    End If
                End If
            Next

            sheet = Nothing
            FncErrCheckTanto = C_OK
        Catch ex As Exception
            Dim stack As StackFrame = (New StackTrace()).GetFrame(0)
            strErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & stack.GetMethod().ReflectedType.ToString() & Chr(13) & Chr(10) & stack.GetMethod().Name
            Exit Try
        Finally
            ' When a cell is known, the form is enabled, the spread made active and its editor
            ' opened on that cell before the message appears. Clearing strErrMsg afterwards keeps
            ' the second block from showing the same text again. Messages with no cell, such as a
            ' failed lookup or an exception, reach the second block.
            If errRow <> -1 And errCol <> -1 Then
                Me.Enabled = True
                Me.ActiveControl = Me.spdMaster
                '該当幅にフォーカスをあてる
                ShowEditor(errRow, errCol)
                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, "担当者登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strErrMsg = ""
                End If
            End If
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "担当者登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' 事業所を更新する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function KousinJigyou() As Integer
        ' Turns the office rows into OfficeRecord instructions, writes them through
        ' JigyouWriteList and then reloads _officeCombo through FK04. Returns C_ERROR if the write
        ' fails or anything throws.
        Const THIS_METHOD_NAME As String = CLASS_NAME & "KousinJigyou"

        Dim strErrMsg As String = ""
        Dim i As Integer 'カウンタ
        Dim oneWrite As New List(Of OfficeRepository.OfficeRecord)
        Dim oneRec As OfficeRepository.OfficeRecord
        oneRec = New OfficeRepository.OfficeRecord

        KousinJigyou = C_ERROR

        Try

            'モードに応じて処理をかえる
            'ADD  既存データが有った場合は無視
            'MOD  １、無かった場合はエラー　２、２回以上キーで引っかかる場合（重複レコードがあるとき）はエラー　３、一度の更新で洗い替え
            'DEL  配送マスタとのリレーションチェックはDAO側で行う

            Dim sheet As SheetView = spdMaster.ActiveSheet
            ' The last sheet row is skipped, as in FncErrCheckTanto.
            For i = 0 To sheet.RowCount - 2
                ' oneRec is reset with Initialize for each row. The row is queued only if one of
                ' the branches below sets a nonzero KousinSiji.
                oneRec.Initialize()
                '更新ありのデータを対象にする
                '  データ有　削除なし　変更あり　→　修正
                '  データ有　削除あり　　　　　　→　削除
                '  データ無　　　　　　　　　　　→　追加

                'データが空で新規データの場合
                If sheet.Cells(i, m_trkCol).Text = "" Then
                    ' Cases: registration cell empty and delete unticked gives Add. Empty and
                    ' ticked gives nothing, so a new row deleted before saving never reaches the
                    ' database. Filled and ticked gives Del. Filled, unticked with change flag 1
                    ' gives Upd. Filled with flag 0 gives nothing. Delete wins over the change
                    ' flag.
                    If CBool(sheet.Cells(i, m_delCol).Value) = False Then 'データ削除フラグ
                        oneRec.KousinSiji = MstDef.defKousin.Add
                    End If
                Else                    'データが空でなく、既存データの場合
                    If CBool(sheet.Cells(i, m_delCol).Value) = True Then 'データ削除フラグ
                        oneRec.KousinSiji = MstDef.defKousin.Del
                    ElseIf CInt(sheet.Cells(i, m_chgCol).Value) = 1 Then 'チェックフラグ立ってる場合
                        oneRec.KousinSiji = MstDef.defKousin.Upd
                    End If
                End If

                If oneRec.KousinSiji <> 0 Then

                    ' The column 2 code is the key for every instruction. A Del record carries
                    ' only this, while Add and Upd also copy columns 3 to 7 and the account codes
                    ' in columns 8, 10, 12 and 14.
                    oneRec.Code = sheet.Cells(i, 2).Text

                    If oneRec.KousinSiji = MstDef.defKousin.Add Or oneRec.KousinSiji = MstDef.defKousin.Upd Then
                        oneRec.Name = sheet.Cells(i, 3).Text
                        oneRec.Remark = sheet.Cells(i, 4).Text
                        oneRec.PRINT_MOJI1 = sheet.Cells(i, 5).Text
                        oneRec.PRINT_MOJI2 = sheet.Cells(i, 6).Text
                        oneRec.PRINT_MOJI3 = sheet.Cells(i, 7).Text
                        oneRec.AccountCode1 = sheet.Cells(i, 8).Text
                        oneRec.AccountCode2 = sheet.Cells(i, 10).Text
                        oneRec.AccountCode3 = sheet.Cells(i, 12).Text
                        oneRec.AccountCode4 = sheet.Cells(i, 14).Text
                        ' UpdatedDate is sent empty and INPMAN is taken from FK01.gstrInpMan.
                        oneRec.UpdatedDate = ""
                        oneRec.INPMAN = FK01.gstrInpMan
                        If oneRec.KousinSiji = MstDef.defKousin.Upd Then
                            ' Only updates carry the counter from column 19; CInt turns an empty
                            ' cell into 0.
                            oneRec.CNTER = CInt(sheet.Cells(i, 19).Value)
                        End If
                    End If

                    oneWrite.Add(oneRec)
                End If
            Next

            sheet = Nothing

            ' If the write fails, its message is already in strErrMsg for Finally to show, and the
            ' combo is not reloaded.
            If JigyouWriteList(oneWrite, strErrMsg) < 0 Then
                Exit Try
            End If

            ' The reload's own result is not tested. Any message it leaves in strErrMsg is still
            ' shown by Finally, while KousinJigyou returns C_OK.
            Call FK04.FK04_SetCombo_Jigyou(False, strErrMsg, Me._officeCombo)

            KousinJigyou = C_OK
        Catch ex As Exception
            Dim stack As StackFrame = (New StackTrace()).GetFrame(0)
            strErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & stack.GetMethod().ReflectedType.ToString() & Chr(13) & Chr(10) & stack.GetMethod().Name
            Exit Try
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "担当者登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' 事業所をデータベースに書き込む
    ''' </summary>
    ''' <param name="PI_WriteData">書き込むデータ</param>
    ''' <param name="PO_ErrMsg">エラーMSG</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function JigyouWriteList(ByRef PI_WriteData As List(Of OfficeRepository.OfficeRecord), ByRef PO_ErrMsg As String) As Integer
        ' Applies each instruction in PI_WriteData inside one transaction on m_clsJg.Db. It
        ' commits only after all of them succeed and rolls back on the first failure or exception,
        ' with PO_ErrMsg carrying the reason.
        Const THIS_METHOD_NAME As String = CLASS_NAME & "JigyouWriteList"

        Dim intFncRtn As Integer
        Dim R As Integer
        Dim WriteData As OfficeRepository.OfficeRecord
        Dim TransFlg As Boolean

        JigyouWriteList = C_ERROR

        Try

            PO_ErrMsg = ""


            ' Nothing or an empty list counts as success and opens no transaction.
            If PI_WriteData Is Nothing Then
                JigyouWriteList = C_OK
                Exit Try
            ElseIf PI_WriteData.Count = 0 Then
                JigyouWriteList = C_OK
                Exit Try
            End If
            'トランザクション
            If MDL_M29_Main.m_clsJg.Db.BeginTrans <> C_OK Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            ' TransFlg records that a transaction is open, so Finally rolls back only when
            ' BeginTrans succeeded and Commit has not run.
            TransFlg = True

            For R = 0 To PI_WriteData.Count - 1
                WriteData = PI_WriteData(R)

                ' Entries whose KousinSiji is not Del, Add or Upd match no Case and are passed
                ' over. Each case writes the operation log line first and then calls the
                ' repository; any result other than C_OK leaves with C_ERROR.
                Select Case WriteData.KousinSiji
                    Case MstDef.defKousin.Del
                        FK01.FK01_WriteOpeLog("登録", "削除, 事業所：" & WriteData.Code & " " & WriteData.Name)
                        intFncRtn = MDL_M29_Main.m_clsJg.FncDelete(WriteData.Code, False, PO_ErrMsg)
                        If intFncRtn <> C_OK Then Exit Try

                    Case MstDef.defKousin.Add
                        FK01.FK01_WriteOpeLog("登録", "追加, 事業所：" & WriteData.Code & " " & WriteData.Name)

                        intFncRtn = MDL_M29_Main.m_clsJg.FncInsert(WriteData, False, PO_ErrMsg)
                        If intFncRtn <> C_OK Then Exit Try

                    Case MstDef.defKousin.Upd
                        FK01.FK01_WriteOpeLog("登録", "更新, 事業所：" & WriteData.Code & " " & WriteData.Name)

                        intFncRtn = MDL_M29_Main.m_clsJg.FncUpdate(WriteData, False, PO_ErrMsg)

                        If intFncRtn <> C_OK Then Exit Try
                End Select

            Next

            Call MDL_M29_Main.m_clsJg.Db.Commit()
            TransFlg = False

            JigyouWriteList = C_OK
        Catch ex As Exception
            Dim stack As StackFrame = (New StackTrace()).GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & stack.GetMethod().ReflectedType.ToString() & Chr(13) & Chr(10) & stack.GetMethod().Name
            Exit Try
        Finally
            ' The return value is still C_ERROR on every early exit, which together with TransFlg
            ' decides the rollback. With three records where the second FncInsert fails, the first
            ' write is rolled back and the third never runs.
            If JigyouWriteList <> C_OK And TransFlg = True Then
                Call MDL_M29_Main.m_clsJg.Db.RollBack()
                TransFlg = False
            End If
        End Try
    End Function

    ''' <summary>
    ''' 部課を更新する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function KousinBuka() As Integer
        ' Builds department records from the sheet with the same Add, Upd and Del rules as
        ' KousinJigyou and hands them to BukaWriteList. Unlike the office save, nothing is
        ' reloaded afterwards.
        Const THIS_METHOD_NAME As String = CLASS_NAME & "KousinBuka"

        Dim strErrMsg As String = ""
        Dim i As Integer 'カウンタ
        Dim oneWrite As New List(Of CLS_M28_Buka.gtypBuka)
        Dim oneRec As CLS_M28_Buka.gtypBuka
        oneRec = New CLS_M28_Buka.gtypBuka

        KousinBuka = C_ERROR

        Try

            'モードに応じて処理をかえる
            'ADD  既存データが有った場合は無視
            'MOD  １、無かった場合はエラー　２、２回以上キーで引っかかる場合（重複レコードがあるとき）はエラー　３、一度の更新で洗い替え
            'DEL  配送マスタとのリレーションチェックはDAO側で行う

            Dim sheet As SheetView = spdMaster.ActiveSheet
            For i = 0 To sheet.RowCount - 2
                oneRec.Initialize()
                '更新ありのデータを対象にする
                '  データ有　削除なし　変更あり　→　修正
                '  データ有　削除あり　　　　　　→　削除
                '  データ無　　　　　　　　　　　→　追加

                'データが空で新規データの場合
                If sheet.Cells(i, m_trkCol).Text = "" Then
                    If CBool(sheet.Cells(i, m_delCol).Value) = False Then 'データ削除フラグ
                        oneRec.KousinSiji = MstDef.defKousin.Add
                    End If
                Else                    'データが空でなく、既存データの場合
                    If CBool(sheet.Cells(i, m_delCol).Value) = True Then 'データ削除フラグ
                        oneRec.KousinSiji = MstDef.defKousin.Del
                    ElseIf CInt(sheet.Cells(i, m_chgCol).Value) = 1 Then 'チェックフラグ立ってる場合
                        oneRec.KousinSiji = MstDef.defKousin.Upd
                    End If
                End If

                If oneRec.KousinSiji <> 0 Then

                    ' The department code comes from column 4, and it is the only field a Del
                    ' record carries.
                    oneRec.Code = sheet.Cells(i, 4).Text

                    If oneRec.KousinSiji = MstDef.defKousin.Add Or oneRec.KousinSiji = MstDef.defKousin.Upd Then
                        oneRec.Name = sheet.Cells(i, 5).Text
                        oneRec.Remark = sheet.Cells(i, 6).Text
                        ' Department sheet layout as read here: column 2 is the business code, 5
                        ' the name, 6 the remark, 7 to 10 the codes checked by the ErrCheckItiran
                        ' methods, and 14 the counter.
                        oneRec.BusinessCode = sheet.Cells(i, 2).Text
                        oneRec.YayoiDepartment = sheet.Cells(i, 7).Text
                        ' m_canUseBugyo picks which of columns 8 and 9 is saved as
                        ' BugyoDepartment, and the other column is not stored.
                        ' ErrCheckItiranBugyoBmn checks column 8 and ErrCheckItiranBugyoBmn_i
                        ' checks column 9.
                        If MDL_M29_Main.m_canUseBugyo Then
                            oneRec.BugyoDepartment = sheet.Cells(i, 8).Text
                        Else
                            oneRec.BugyoDepartment = sheet.Cells(i, 9).Text
                        End If
                        oneRec.DAIJIN_BMN = sheet.Cells(i, 10).Text
                        oneRec.RegisteredDate = ""
                        oneRec.UpdatedDate = ""
                        oneRec.INPMAN = FK01.gstrInpMan
                        If oneRec.KousinSiji = MstDef.defKousin.Upd Then
                            ' The counter from column 14 goes only into updates; CInt turns an
                            ' empty cell into 0.
                            oneRec.CNTER = CInt(sheet.Cells(i, 14).Value)
                        End If
                    End If

                    oneWrite.Add(oneRec)
                End If
            Next

            sheet = Nothing

            ' A failed write leaves its message in strErrMsg for Finally to show, and the result
            ' stays C_ERROR.
            If BukaWriteList(oneWrite, strErrMsg) < 0 Then
                Exit Try
            End If

            KousinBuka = C_OK
        Catch ex As Exception
            Dim stack As StackFrame = (New StackTrace()).GetFrame(0)
            strErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & stack.GetMethod().ReflectedType.ToString() & Chr(13) & Chr(10) & stack.GetMethod().Name
            Exit Try
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "担当者登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

End Class
