' Validates the rows of the spdMaster grid and turns them into add, update and delete instructions
' for the database. The five check functions share one pattern: they walk every row except the
' last. New rows are tested for a code, for an existing database record and for a repeat earlier
' in the grid, and new or changed rows are tested for a name. On the first failure the grid editor
' goes to the failing cell and a message is shown. KousinTokskBnr and KousinSirskBnr read the grid
' on the UI thread through Invoke into a list of MstDef.gtypBnr instructions and pass it to a
' writer; TokskBnrWriteList applies its list in one transaction and rolls back on any failure.
' Each function returns 0 on success and -255 otherwise.
Partial Public Class FRM_M21_001
    Inherits FRM_COM01_001

    '-------------------------------------------------------------------------------
    '　クラス変数宣言
    '-------------------------------------------------------------------------------

    'SPREADのカラム位置

    '-------------------------------------------------------------------------------
    '機能　　 :入力チェック(単位)
    '返り値　 :0=OK,0以外=NG
    '機能説明 :入力チェックを行う
    '-------------------------------------------------------------------------------
    Private Function FncErrCheckTani() As Integer

        ' Rows are walked in order and the walk stops at the first problem, so one call shows at
        ' most one message. wErrRow and wErrCol stay -1 unless a cell is marked as the cause, and
        ' that is how the Finally block tells a cell error apart from a lookup failure or an
        ' exception.
        Dim wMsg As String = ""
        Dim wRet As Integer
        Dim wRow As Integer
        Dim wErrRow As Integer = -1
        Dim wErrCol As Integer = -1
        ' Receives the record returned by GetOneTani; only the return code is used here.
        Dim wTypTani As New MstDef.gtypBnr
        Dim wNewData As Boolean
        Dim wOldData As Boolean
        ' Holds the codes of new rows that already passed the database check, so the same code
        ' typed twice in the grid is caught. IndexOf compares strings exactly, so "A01" and "a01"
        ' count as different codes.
        Dim i_strCode As New List(Of String)

        ' Every early exit leaves this at -255; only finishing the loop sets it to 0.
        Dim iRtn As Integer = -255

        Try

            With spdMaster.ActiveSheet

                ' The upper bound RowCount - 2 leaves the last row unchecked. With 5 rows only
                ' rows 0 to 3 are examined, and with 0 or 1 row the loop does not run and the
                ' check passes.
                For wRow = 0 To .RowCount - 2

                    wNewData = False
                    wOldData = False

                    ' An empty tracking cell marks a row that is to be added. A filled one marks
                    ' an existing row, which the Kousin functions below turn into an update or a
                    ' delete.
                    If .Cells(wRow, m_trkCol).Text = "" Then
                        '新規追加の為、キーのチェックを行う

                        '削除指定されていない場合はチェック
                        If CBool(.Cells(wRow, m_delCol).Value) = False Then

                            ' A new row whose delete cell is true gets no checks at all, because
                            ' the Kousin functions below build no instruction for such a row.
                            wNewData = True

                            '必須項目チェック（コード）
                            If .Cells(wRow, m_cdCol).Text = "" Then
                                wMsg = "単位ｺｰﾄﾞを入力して下さい。"
                                wErrRow = wRow : wErrCol = m_cdCol
                                ' Exit Try goes to Finally with iRtn still -255. Finally then
                                ' opens the editor on this cell and shows the message.
                                Exit Try
                            End If

                            'レコードの存在チェック
                            wRet = m_clsTani.GetOneTani(.Cells(wRow, m_cdCol).Text, wTypTani, wMsg)
                            ' A negative result is a lookup failure. wErrRow is still -1, so
                            ' Finally skips the cell focus and only shows whatever text GetOneTani
                            ' left in wMsg.
                            If wRet < 0 Then Exit Try

                            ' A result of 0 is treated as the code already existing, so the new
                            ' row would clash with a stored record.
                            If wRet = 0 Then
                                wMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbNewLine &
                                       "同じｺｰﾄﾞで登録する事は出来ません。" & vbNewLine & vbNewLine &
                                       "画面に同じｺｰﾄﾞの単位が表示されていない場合は他の端末で登録された可能性があります。" & vbNewLine &
                                       "一度、画面を閉じてから再度開いてください。"
                                wErrRow = wRow : wErrCol = m_cdCol
                                Exit Try
                            End If

                            '同じコードが既に検証済みのコードの中に存在していないか
                            If i_strCode.IndexOf(.Cells(wRow, m_cdCol).Text) <> -1 Then
                                wMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbNewLine &
                                       "同じｺｰﾄﾞで登録する事は出来ません。"
                                wErrRow = wRow : wErrCol = m_cdCol
                                Exit Try
                            Else
                                ' A code is recorded only after it passes both earlier tests, so a
                                ' repeated code is reported at the later row. For example, if rows
                                ' 2 and 5 hold the same new code, the error points at row 5.
                                i_strCode.Add(.Cells(wRow, m_cdCol).Text)
                            End If

                        End If
                    Else
                        '更新対象行の場合

                        If CBool(.Cells(wRow, m_delCol).Value) = False Then
                            ' For an existing row that is not marked for deletion, validation runs
                            ' only when the change flag is exactly 1. CInt of an empty (Nothing)
                            ' cell value gives 0, so such a row is skipped.
                            If CInt(.Cells(wRow, m_chgCol).Value) = 1 Then
                                wNewData = True
                            End If
                        End If

                    End If

                    ' The name check covers both new rows and changed existing rows, because both
                    ' paths set wNewData.
                    If wNewData Or wOldData Then
                        '単位名の未入力チェック
                        If .Cells(wRow, m_nmCol).Text = "" Then
                            wMsg = "単位名を入力して下さい。"
                            wErrRow = wRow : wErrCol = m_nmCol
                            Exit Try
                        End If
                    End If

                Next

            End With

            iRtn = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ' Frame 0 of a new StackTrace is this function itself, so the exception text is
            ' followed by this class's type name and the function name.
            wMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString & vbNewLine & sf.GetMethod().Name
        Finally

            'エラーが検出された場合
            If wErrRow <> -1 And wErrCol <> -1 Then
                ' A disabled form cannot give focus to the grid. Enabled is therefore set before
                ' the grid is made active and ShowEditor is called with the failing row and
                ' column.
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(wErrRow, wErrCol)
                If wMsg <> "" Then
                    MessageBox.Show(wMsg, "補助分類登録",
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' Clearing wMsg keeps the block below from showing the same message a second
                    ' time.
                    wMsg = ""
                End If
            End If

            '例外が発生
            If wMsg <> "" Then
                ' Only text that was not tied to a cell reaches this point: a lookup failure
                ' message or an exception report.
                MessageBox.Show(wMsg, "補助分類登録",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        FncErrCheckTani = iRtn

    End Function

    '-------------------------------------------------------------------------------
    '機能　　 :入力チェック(敬称)
    '返り値　 :0=OK,0以外=NG
    '機能説明 :入力チェックを行う
    '-------------------------------------------------------------------------------
    Private Function FncErrCheckKeisyo() As Integer
        ' Follows the same row walk and Finally handling as FncErrCheckTani; only the labels in
        ' the messages and the lookup through m_clsKeisyo.GetOneKeisyo differ. A change to the row
        ' rules therefore has to be repeated in all five check functions.
        Dim wMsg As String = ""
        Dim wRet As Integer
        Dim wRow As Integer
        Dim wErrRow As Integer = -1
        Dim wErrCol As Integer = -1
        Dim wTypKeisyo As New MstDef.gtypBnr
        Dim wNewData As Boolean
        Dim wOldData As Boolean
        Dim i_strCode As New List(Of String)

        Dim iRtn As Integer = -255

        Try

            With spdMaster.ActiveSheet

                For wRow = 0 To .RowCount - 2

                    wNewData = False
                    wOldData = False

                    If .Cells(wRow, m_trkCol).Text = "" Then
                        '新規追加の為、キーのチェックを行う

                        '削除指定されていない場合はチェック
                        If CBool(.Cells(wRow, m_delCol).Value) = False Then

                            wNewData = True

                            '必須項目チェック（コード）
                            If .Cells(wRow, m_cdCol).Text = "" Then
                                wMsg = "敬称ｺｰﾄﾞを入力して下さい。"
                                wErrRow = wRow : wErrCol = m_cdCol
                                Exit Try
                            End If

                            'レコードの存在チェック
                            wRet = m_clsKeisyo.GetOneKeisyo(.Cells(wRow, m_cdCol).Text, wTypKeisyo, wMsg)
                            ' When the lookup fails and leaves wMsg empty, neither dialog in
                            ' Finally fires and the function returns -255 with no message.
                            If wRet < 0 Then Exit Try

                            ' The database clash and the in-grid duplicate are both reported on
                            ' the code cell, not on the name cell.
                            If wRet = 0 Then
                                wMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbNewLine &
                                       "同じｺｰﾄﾞで登録する事は出来ません。" & vbNewLine & vbNewLine &
                                       "画面に同じｺｰﾄﾞの敬称が表示されていない場合は他の端末で登録された可能性があります。" & vbNewLine &
                                       "一度、画面を閉じてから再度開いてください。"
                                wErrRow = wRow : wErrCol = m_cdCol
                                Exit Try
                            End If

                            '同じコードが既に検証済みのコードの中に存在していないか
                            If i_strCode.IndexOf(.Cells(wRow, m_cdCol).Text) <> -1 Then
                                wMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbNewLine &
                                       "同じｺｰﾄﾞで登録する事は出来ません。"
                                wErrRow = wRow : wErrCol = m_cdCol
                                Exit Try
                            Else
                                ' The list is local to this call, so duplicates are found only
                                ' among the rows checked in one pass.
                                i_strCode.Add(.Cells(wRow, m_cdCol).Text)
                            End If

                        End If
                    Else
                        '更新対象行の場合

                        If CBool(.Cells(wRow, m_delCol).Value) = False Then
                            ' An existing row whose name has been cleared fails only when its
                            ' change flag is 1. With a flag of 0 an empty name goes unreported.
                            If CInt(.Cells(wRow, m_chgCol).Value) = 1 Then
                                wNewData = True
                            End If
                        End If

                    End If

                    If wNewData Or wOldData Then
                        '敬称名の未入力チェック
                        If .Cells(wRow, m_nmCol).Text = "" Then
                            wMsg = "敬称名を入力して下さい。"
                            wErrRow = wRow : wErrCol = m_nmCol
                            Exit Try
                        End If
                    End If

                Next

            End With

            iRtn = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ' An exception, for example CBool or CInt failing on an unexpected cell value, is
            ' turned into a message here. Every cell marking is followed at once by Exit Try, so
            ' wErrRow is still -1 on this path and the lower dialog shows the message.
            wMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString & vbNewLine & sf.GetMethod().Name
        Finally

            'エラーが検出された場合
            If wErrRow <> -1 And wErrCol <> -1 Then
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(wErrRow, wErrCol)
                If wMsg <> "" Then
                    MessageBox.Show(wMsg, "補助分類登録",
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    wMsg = ""
                End If
            End If

            '例外が発生
            If wMsg <> "" Then
                MessageBox.Show(wMsg, "補助分類登録",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        FncErrCheckKeisyo = iRtn

    End Function

    '-------------------------------------------------------------------------------
    '機能　　 :入力チェック(見積摘要)
    '返り値　 :0=OK,0以外=NG
    '機能説明 :入力チェックを行う
    '-------------------------------------------------------------------------------
    Private Function FncErrCheckMitTekiyo() As Integer
        ' Same flow as the other check functions, with m_clsMiTeki.GetOneMitTeki as the existence
        ' lookup.
        Dim wMsg As String = ""
        Dim wRet As Integer
        Dim wRow As Integer
        Dim wErrRow As Integer = -1
        Dim wErrCol As Integer = -1
        Dim wTypMiTeki As New MstDef.gtypBnr
        Dim wNewData As Boolean
        Dim wOldData As Boolean
        Dim i_strCode As New List(Of String)

        Dim iRtn As Integer = -255

        Try

            With spdMaster.ActiveSheet

                For wRow = 0 To .RowCount - 2

                    wNewData = False
                    wOldData = False

                    If .Cells(wRow, m_trkCol).Text = "" Then
                        '新規追加の為、キーのチェックを行う

                        '削除指定されていない場合はチェック
                        If CBool(.Cells(wRow, m_delCol).Value) = False Then

                            wNewData = True

                            '必須項目チェック（コード）
                            If .Cells(wRow, m_cdCol).Text = "" Then
                                wMsg = "見積摘要ｺｰﾄﾞを入力して下さい。"
                                wErrRow = wRow : wErrCol = m_cdCol
                                Exit Try
                            End If

                            'レコードの存在チェック
                            wRet = m_clsMiTeki.GetOneMitTeki(.Cells(wRow, m_cdCol).Text, wTypMiTeki, wMsg)
                            ' Each new row not marked for deletion costs one database lookup, and
                            ' that lookup runs before the in-grid duplicate test.
                            If wRet < 0 Then Exit Try

                            If wRet = 0 Then
                                wMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbNewLine &
                                       "同じｺｰﾄﾞで登録する事は出来ません。" & vbNewLine & vbNewLine &
                                       "画面に同じｺｰﾄﾞの見積摘要が表示されていない場合は他の端末で登録された可能性があります。" & vbNewLine &
                                       "一度、画面を閉じてから再度開いてください。"
                                wErrRow = wRow : wErrCol = m_cdCol
                                Exit Try
                            End If

                            '同じコードが既に検証済みのコードの中に存在していないか
                            If i_strCode.IndexOf(.Cells(wRow, m_cdCol).Text) <> -1 Then
                                ' Example: new rows 0, 1 and 2 hold codes X, Y and X, and a fourth
                                ' row is last. If X and Y are not stored, rows 0 and 1 pass and
                                ' row 2 fails here, with the editor on row 2's code cell. Row 3 is
                                ' never looked at.
                                wMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbNewLine &
                                       "同じｺｰﾄﾞで登録する事は出来ません。"
                                wErrRow = wRow : wErrCol = m_cdCol
                                Exit Try
                            Else
                                i_strCode.Add(.Cells(wRow, m_cdCol).Text)
                            End If

                        End If
                    Else
                        '更新対象行の場合

                        If CBool(.Cells(wRow, m_delCol).Value) = False Then
                            If CInt(.Cells(wRow, m_chgCol).Value) = 1 Then
                                wNewData = True
                            End If
                        End If

                    End If

                    ' The checks stop at the first failure, so a new row with both an empty code
                    ' and an empty name reports only the code.
                    If wNewData Or wOldData Then
                        '見積摘要名の未入力チェック
                        If .Cells(wRow, m_nmCol).Text = "" Then
                            wMsg = "見積摘要名を入力して下さい。"
                            wErrRow = wRow : wErrCol = m_nmCol
                            Exit Try
                        End If
                    End If

                Next

            End With

            ' Reached only after every row up to RowCount - 2 has passed.
            iRtn = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            wMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString & vbNewLine & sf.GetMethod().Name
        Finally

            'エラーが検出された場合
            If wErrRow <> -1 And wErrCol <> -1 Then
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(wErrRow, wErrCol)
                If wMsg <> "" Then
                    MessageBox.Show(wMsg, "補助分類登録",
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    wMsg = ""
                End If
            End If

            '例外が発生
            If wMsg <> "" Then
                MessageBox.Show(wMsg, "補助分類登録",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        FncErrCheckMitTekiyo = iRtn

    End Function

    '-------------------------------------------------------------------------------
    '機能　　 :入力チェック(摘要)
    '返り値　 :0=OK,0以外=NG
    '機能説明 :入力チェックを行う
    '-------------------------------------------------------------------------------
    Private Function FncErrCheckTekiyou() As Integer
        ' Same flow as the other check functions. The lookup is m_clsTekiyou.GetOneTekiyou, and
        ' its record type is CLS_M08_Tekiyou.gtypTekiyou instead of MstDef.gtypBnr.
        Dim wMsg As String = ""
        Dim wRet As Integer
        Dim wRow As Integer
        Dim wErrRow As Integer = -1
        Dim wErrCol As Integer = -1
        Dim wTypTeki As New CLS_M08_Tekiyou.gtypTekiyou
        Dim wNewData As Boolean
        Dim wOldData As Boolean
        Dim i_strCode As New List(Of String)

        Dim iRtn As Integer = -255

        Try

            With spdMaster.ActiveSheet

                For wRow = 0 To .RowCount - 2

                    wNewData = False
                    wOldData = False

                    If .Cells(wRow, m_trkCol).Text = "" Then
                        '新規追加の為、キーのチェックを行う

                        '削除指定されていない場合はチェック
                        If CBool(.Cells(wRow, m_delCol).Value) = False Then
                            wNewData = True
                            '必須項目チェック（コード）
                            If .Cells(wRow, m_cdCol).Text = "" Then
                                wMsg = "摘要ｺｰﾄﾞを入力して下さい。"
                                wErrRow = wRow : wErrCol = m_cdCol
                                Exit Try
                            End If
                            'レコードの存在チェック
                            wRet = m_clsTekiyou.GetOneTekiyou(.Cells(wRow, m_cdCol).Text, wTypTeki, wMsg)
                            ' Any positive result lets the row go on to the duplicate test; only 0
                            ' is treated as a clash.
                            If wRet < 0 Then Exit Try
                            If wRet = 0 Then
                                wMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbNewLine &
                                       "同じｺｰﾄﾞで登録する事は出来ません。" & vbNewLine & vbNewLine &
                                       "画面に同じｺｰﾄﾞの摘要が表示されていない場合は他の端末で登録された可能性があります。" & vbNewLine &
                                       "一度、画面を閉じてから再度開いてください。"
                                wErrRow = wRow : wErrCol = m_cdCol
                                Exit Try
                            End If
                            '同じコードが既に検証済みのコードの中に存在していないか
                            If i_strCode.IndexOf(.Cells(wRow, m_cdCol).Text) <> -1 Then
                                wMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbNewLine &
                                       "同じｺｰﾄﾞで登録する事は出来ません。"
                                wErrRow = wRow : wErrCol = m_cdCol
                                Exit Try
                            Else
                                i_strCode.Add(.Cells(wRow, m_cdCol).Text)
                            End If
                        End If
                    Else
                        '更新対象行の場合
                        If CBool(.Cells(wRow, m_delCol).Value) = False Then
                            ' Existing rows skip the code, database and duplicate tests entirely,
                            ' so their code cell is not validated here.
                            If CInt(.Cells(wRow, m_chgCol).Value) = 1 Then
                                wNewData = True
                            End If
                        End If
                    End If

                    If wNewData Or wOldData Then
                        '摘要名の未入力チェック
                        If .Cells(wRow, m_nmCol).Text = "" Then
                            wMsg = "摘要名を入力して下さい。"
                            wErrRow = wRow : wErrCol = m_nmCol
                            Exit Try
                        End If
                    End If

                Next
            End With

            iRtn = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ' Every dialog in these functions uses the same fixed title, whichever master is being
            ' checked.
            wMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString & vbNewLine & sf.GetMethod().Name
        Finally

            'エラーが検出された場合
            If wErrRow <> -1 And wErrCol <> -1 Then
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(wErrRow, wErrCol)
                If wMsg <> "" Then
                    MessageBox.Show(wMsg, "補助分類登録",
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    wMsg = ""
                End If
            End If

            '例外が発生
            If wMsg <> "" Then
                MessageBox.Show(wMsg, "補助分類登録",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        FncErrCheckTekiyou = iRtn

    End Function

    '-------------------------------------------------------------------------------
    '機能　　 :入力チェック(備考)
    '返り値　 :0=OK,0以外=NG
    '機能説明 :入力チェックを行う
    '-------------------------------------------------------------------------------
    Private Function FncErrCheckBikou() As Integer
        ' Same flow as the other check functions, with m_clsBikou.GetOneBikou as the lookup and
        ' wTypBikou receiving its record.
        Dim wMsg As String = ""
        Dim wRet As Integer
        Dim wRow As Integer
        Dim wErrRow As Integer = -1
        Dim wErrCol As Integer = -1
        Dim wTypBikou As New MstDef.gtypBnr
        Dim wNewData As Boolean
        Dim wOldData As Boolean
        Dim i_strCode As New List(Of String)

        Dim iRtn As Integer = -255

        Try

            With spdMaster.ActiveSheet

                For wRow = 0 To .RowCount - 2

                    wNewData = False
                    wOldData = False

                    If .Cells(wRow, m_trkCol).Text = "" Then
                        '新規追加の為、キーのチェックを行う

                        '削除指定されていない場合はチェック
                        If CBool(.Cells(wRow, m_delCol).Value) = False Then
                            ' wNewData is set before the code tests, so a row that passes them
                            ' goes on to the name check below in the same pass.
                            wNewData = True
                            '必須項目チェック（コード）
                            If .Cells(wRow, m_cdCol).Text = "" Then
                                wMsg = "備考ｺｰﾄﾞを入力して下さい。"
                                wErrRow = wRow : wErrCol = m_cdCol
                                Exit Try
                            End If
                            'レコードの存在チェック
                            wRet = m_clsBikou.GetOneBikou(.Cells(wRow, m_cdCol).Text, wTypBikou, wMsg)
                            If wRet < 0 Then Exit Try
                            If wRet = 0 Then
                                wMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbNewLine &
                                       "同じｺｰﾄﾞで登録する事は出来ません。" & vbNewLine & vbNewLine &
                                       "画面に同じｺｰﾄﾞの備考が表示されていない場合は他の端末で登録された可能性があります。" & vbNewLine &
                                       "一度、画面を閉じてから再度開いてください。"
                                wErrRow = wRow : wErrCol = m_cdCol
                                Exit Try
                            End If
                            '同じコードが既に検証済みのコードの中に存在していないか
                            If i_strCode.IndexOf(.Cells(wRow, m_cdCol).Text) <> -1 Then
                                wMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbNewLine &
                                       "同じｺｰﾄﾞで登録する事は出来ません。"
                                wErrRow = wRow : wErrCol = m_cdCol
                                Exit Try
                            Else
                                ' A code is remembered only after it has cleared both the database
                                ' test and the grid test.
                                i_strCode.Add(.Cells(wRow, m_cdCol).Text)
                            End If
                        End If
                    Else
                        '更新対象行の場合
                        If CBool(.Cells(wRow, m_delCol).Value) = False Then
                            If CInt(.Cells(wRow, m_chgCol).Value) = 1 Then
                                wNewData = True
                            End If
                        End If
                    End If

                    If wNewData Or wOldData Then
                        '備考名の未入力チェック
                        If .Cells(wRow, m_nmCol).Text = "" Then
                            wMsg = "備考名を入力して下さい。"
                            wErrRow = wRow : wErrCol = m_nmCol
                            Exit Try
                        End If
                    End If

                Next
            End With

            iRtn = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            wMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString & vbNewLine & sf.GetMethod().Name
        Finally

            'エラーが検出された場合
            If wErrRow <> -1 And wErrCol <> -1 Then
                ' The focus handling sits in Finally, so it runs for every marked cell whichever
                ' Exit Try was taken.
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(wErrRow, wErrCol)
                If wMsg <> "" Then
                    MessageBox.Show(wMsg, "補助分類登録",
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    wMsg = ""
                End If
            End If

            '例外が発生
            If wMsg <> "" Then
                MessageBox.Show(wMsg, "補助分類登録",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        ' A caller should treat any non-zero value as a failed check; any message has already been
        ' shown by the time this returns.
        FncErrCheckBikou = iRtn

    End Function

    '-------------------------------------------------------------------------------
    '機能　　 :登録ボタン(対象分類)
    '返り値　 :0=OK,0以外=NG
    '機能説明 :
    '-------------------------------------------------------------------------------
    Private Function KousinTokskBnr(ByVal PI_Kbn As String) As Integer
        ' Builds one instruction for each grid row that needs writing and passes the list with
        ' PI_Kbn to TokskBnrWriteList. Any error text the writer returns, or an exception report,
        ' is shown in a message box here.
        Dim wMsg As String = ""
        Dim wRow As Integer
        ' Instructions are added in grid order, and TokskBnrWriteList applies them in that same
        ' order.
        Dim wTypList As New List(Of MstDef.gtypBnr)
        Dim wTyp As New MstDef.gtypBnr
        Dim iRtn As Integer = -255

        Try

            ' The grid is read inside Me.Invoke so the sheet is accessed on the form's UI thread
            ' even when this function runs on another thread. Invoke waits for the lambda to
            ' finish before the write below starts.
            Me.Invoke(New MethodInvoker(Sub()
            With spdMaster.ActiveSheet

                ' Initialize is called at the start of each row, so the instruction and fields
                ' tested below start from what it sets and not from the previous row's values.
                For wRow = 0 To .RowCount - 2

                    'オブジェクトデータの初期化
                    wTyp.Initialize()

                    ' Per row: untracked and not deleted becomes Add; untracked and deleted is
                    ' dropped; tracked and deleted becomes Del; tracked, not deleted and change
                    ' flag 1 becomes Upd. Anything else keeps the instruction left by Initialize.
                    If .Cells(wRow, m_trkCol).Text = "" Then

                        If CBool(.Cells(wRow, m_delCol).Value) = False Then
                            wTyp.KousinSiji = MstDef.defKousin.Add
                        End If

                    Else

                        ' The delete test comes first, so a tracked row that is marked for
                        ' deletion becomes Del even when its change flag is also 1.
                        If CBool(.Cells(wRow, m_delCol).Value) = True Then
                            '追加・更新が行われていて削除チェックがONの行はデータ削除
                            wTyp.KousinSiji = MstDef.defKousin.Del
                        Else
                            If CInt(.Cells(wRow, m_chgCol).Value) = 1 Then
                                '更新項目にチェックがある場合
                                wTyp.KousinSiji = MstDef.defKousin.Upd
                            End If
                        End If

                    End If

                    ' Rows still at Skip are left out. A grid with no changes therefore produces
                    ' an empty list, which TokskBnrWriteList accepts as success without opening a
                    ' transaction.
                    If wTyp.KousinSiji <> MstDef.defKousin.Skip Then

                        ' Columns 2, 3 and 8 are read by fixed index here and not through m_cdCol
                        ' or m_nmCol, so a change to the column layout must update both.
                        wTyp.CD = .Cells(wRow, 2).Text
                        wTyp.KBN = PI_Kbn

                        ' Delete instructions carry only CD and KBN. NM, MNT_YMD, INPMAN and CNTER
                        ' are filled only for adds and updates.
                        If wTyp.KousinSiji = MstDef.defKousin.Add Or
                            wTyp.KousinSiji = MstDef.defKousin.Upd Then
                            wTyp.NM = .Cells(wRow, 3).Text
                            wTyp.MNT_YMD = ""
                            wTyp.INPMAN = FK01.gstrInpMan         'ログインユーザ
                            ' CInt turns an empty (Nothing) cell value into 0. Text that is not a
                            ' number raises an exception, which ends the function through Catch
                            ' before anything is written.
                            wTyp.CNTER = CInt(.Cells(wRow, 8).Value)
                        End If

                        wTypList.Add(wTyp)

                    End If

                Next

            End With
            End Sub))

            '更新処理
            If TokskBnrWriteList(PI_Kbn, wTypList, wMsg) < 0 Then Exit Try

            ' Reached only when TokskBnrWriteList returned 0. A negative return leaves iRtn at
            ' -255 and the writer's PO_ErrMsg text in wMsg for the Finally block.
            iRtn = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            wMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString & vbNewLine & sf.GetMethod().Name
        Finally

            If wMsg <> "" Then
                ' Unlike the check functions, no cell is focused on failure; the message alone
                ' reports the problem.
                MessageBox.Show(wMsg, "補助分類登録",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        KousinTokskBnr = iRtn

    End Function

    '-------------------------------------------------------------------------------
    '機能　　 :各レコードの登録処理(対象分類)
    '返り値　 :0=OK,0以外=NG
    '機能説明 :
    '-------------------------------------------------------------------------------
    Private Function TokskBnrWriteList(ByVal PI_Kbn As String, ByRef PI_WriteData As List(Of MstDef.gtypBnr),
                            ByRef PO_ErrMsg As String) As Integer
        ' Applies the instructions inside one transaction on m_clsTkBnr._dataAccess. The first
        ' failing operation stops the loop, and Finally rolls back everything done in this call.
        ' Commit is reached only after every item has succeeded.
        Dim wLoopCt As Integer
        Dim wRet As Integer
        Dim wTyp As MstDef.gtypBnr
        ' True only between a successful BeginTrans and Commit; Finally uses it to decide whether
        ' a rollback is needed.
        Dim wTrans As Boolean
        Dim iRtn As Integer = -255

        Try

            PO_ErrMsg = ""
            ' The combo box text is read on the UI thread through Invoke and is used only in the
            ' operation log lines.
            Dim strTaisyoNm As String = CStr(Me.Invoke(New Func(Of String)(Function() cboTaisyo.Text)))

            ' A missing or empty list returns 0 before BeginTrans, so no transaction is opened or
            ' rolled back.
            If PI_WriteData Is Nothing Then     '何も処理しない場合はOKを返す
                iRtn = 0
                Exit Try
            End If
            If PI_WriteData.Count = 0 Then      '何も処理しない場合はOKを返す
                iRtn = 0
                Exit Try
            End If

            'トランザクション処理
            If m_clsTkBnr._dataAccess.BeginTrans() <> 0 Then
                ' When BeginTrans fails, wTrans is still False, so Finally does not roll back a
                ' transaction that never started.
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            wTrans = True

            With PI_WriteData

                For wLoopCt = 0 To .Count - 1
                    ' Items are applied strictly in list order. For a list of Del A then Add B,
                    ' the delete runs first, and if the add then fails the delete is rolled back
                    ' as well.
                    wTyp = .Item(wLoopCt)
                    Select Case wTyp.KousinSiji
                        Case MstDef.defKousin.Del
                            ' Each operation is logged before its database call. The log line
                            ' holds the action, the cboTaisyo text and the code.
                            FK01_WriteOpeLog("登録", "削除, 対象分類マスタ名: " & strTaisyoNm &
                             ", コード：" & wTyp.CD)
                            'データ削除
                            wRet = m_clsTkBnr.FncDelete(PI_Kbn, wTyp.CD, False, PO_ErrMsg)
                            ' A non-zero result leaves through Exit Try with iRtn at -255 and
                            ' PO_ErrMsg holding whatever the call left there; the caller displays
                            ' it.
                            If wRet <> 0 Then Exit Try
                        Case MstDef.defKousin.Add
                            FK01_WriteOpeLog("登録", "追加, 対象分類マスタ名: " & strTaisyoNm &
                             ", コード：" & wTyp.CD)
                            'データ追加
                            wRet = m_clsTkBnr.FncInsert(wTyp, False, PO_ErrMsg)
                            If wRet <> 0 Then Exit Try
                        Case MstDef.defKousin.Upd
                            FK01_WriteOpeLog("登録", "更新, 対象分類マスタ名: " & strTaisyoNm &
                             ", コード：" & wTyp.CD)
                            'データ更新
                            wRet = m_clsTkBnr.FncUpdate(wTyp, False, PO_ErrMsg)
                            If wRet <> 0 Then Exit Try
                    End Select
                Next

                ' If Commit throws, Catch fills PO_ErrMsg while wTrans is still True and iRtn is
                ' -255, so Finally issues RollBack.
                m_clsTkBnr._dataAccess.Commit()
                wTrans = False
            End With

            iRtn = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ' The exception report goes into PO_ErrMsg instead of a message box, and
            ' KousinTokskBnr displays it.
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString & vbNewLine & sf.GetMethod().Name
        Finally
            'エラー、トランザクション中の場合
            If iRtn <> 0 And wTrans = True Then
                ' Runs for every failure once the transaction is open, exceptions included. On
                ' success iRtn is 0 and nothing is rolled back.
                m_clsTkBnr._dataAccess.RollBack()
                wTrans = False
            End If
        End Try

        TokskBnrWriteList = iRtn

    End Function

    '-------------------------------------------------------------------------------
    '機能　　 :登録ボタン
    '返り値　 :0=OK,0以外=NG
    '機能説明 :
    '-------------------------------------------------------------------------------
    Private Function KousinSirskBnr(ByVal PI_Kbn As String) As Integer
        ' Builds its instruction list from the grid exactly as KousinTokskBnr does and differs
        ' only in passing the list to SirskBnrWriteList. Changes to the row rules have to be made
        ' in both functions.
        Dim wMsg As String = ""
        Dim wRow As Integer
        Dim wTypList As New List(Of MstDef.gtypBnr)
        Dim wTyp As New MstDef.gtypBnr
        Dim iRtn As Integer = -255

        Try

            ' As in KousinTokskBnr, the grid is read on the UI thread through Invoke, and the
            ' writer is called only after the lambda has finished.
            Me.Invoke(New MethodInvoker(Sub()
            With spdMaster.ActiveSheet

                For wRow = 0 To .RowCount - 2

                    'オブジェクトデータの初期化
                    wTyp.Initialize()

                    ' Example: a tracked row with delete off and change flag 1 becomes Upd, with
                    ' CD from column 2, NM from column 3 and CNTER from column 8. The same row
                    ' with delete on becomes Del with only CD and KBN set.
                    If .Cells(wRow, m_trkCol).Text = "" Then

                        If CBool(.Cells(wRow, m_delCol).Value) = False Then
                            wTyp.KousinSiji = MstDef.defKousin.Add
                        End If

                    Else

                        If CBool(.Cells(wRow, m_delCol).Value) = True Then
                            '追加・更新が行われていて削除チェックがONの行はデータ削除
                            wTyp.KousinSiji = MstDef.defKousin.Del
                        Else
                            If CInt(.Cells(wRow, m_chgCol).Value) = 1 Then
                                '更新項目にチェックがある場合
                                wTyp.KousinSiji = MstDef.defKousin.Upd
                            End If
                        End If

                    End If

                    If wTyp.KousinSiji <> MstDef.defKousin.Skip Then

                        ' PI_Kbn is stamped on every instruction, so each item carries the same
                        ' KBN value that is also passed to SirskBnrWriteList.
                        wTyp.CD = .Cells(wRow, 2).Text
                        wTyp.KBN = PI_Kbn

                        If wTyp.KousinSiji = MstDef.defKousin.Add Or
                            wTyp.KousinSiji = MstDef.defKousin.Upd Then
                            wTyp.NM = .Cells(wRow, 3).Text
                            wTyp.MNT_YMD = ""
                            ' INPMAN takes whatever FK01.gstrInpMan holds at the moment the grid
                            ' is read.
                            wTyp.INPMAN = FK01.gstrInpMan         'ログインユーザ
                            wTyp.CNTER = CInt(.Cells(wRow, 8).Value)
                        End If

                        wTypList.Add(wTyp)

                    End If

                Next

            End With
            End Sub))

            '更新処理
            If SirskBnrWriteList(PI_Kbn, wTypList, wMsg) < 0 Then Exit Try

            ' Reached only when SirskBnrWriteList did not return a negative value; a zero or
            ' positive result counts as success here.
            iRtn = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            wMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString & vbNewLine & sf.GetMethod().Name
        Finally

            ' Any text left in wMsg, from the writer or from an exception, is shown once. A
            ' failure that leaves wMsg empty returns -255 with no message.
            If wMsg <> "" Then
                MessageBox.Show(wMsg, "補助分類登録",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        KousinSirskBnr = iRtn

    End Function

End Class
