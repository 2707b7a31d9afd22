' Validates the edited rows of the account sheet and then writes them out. FncErrCheck walks the
' rows and sorts each one into new, changed or deleted using the tracking, delete-mark and change
' columns. For new or changed rows it checks required fields, checks that a code is not already
' stored or repeated by an earlier row, and checks the transfer-requester and consignor field
' groups. As it goes it collects each row's sub-account code, and the per-software checks compare
' the current row's code with the database and with earlier collected rows, asking the user to
' confirm reuse. The shared field m_targetHjo carries the code being compared into the
' FindSameHjoIdx predicate, so it must be set before each search. KousinKoza repeats the same row
' classification to build add, update and delete records and passes them all to KozaWriteList in
' one call.
#Region "Option & Import"
Option Explicit On
Option Strict On


#End Region

Partial Public Class FRM_M24_001
    Inherits FRM_COM01_001

#Region "Const & Enum"

#End Region

#Region "Structure"

#End Region

#Region "Variables"

#End Region

#Region "Methods"
    ''' <summary>
    ''' 口座情報のエラーチェック（スプレッド上）
    ''' </summary>
    ''' <returns>
    ''' 0:正常
    ''' 0以外:エラー 
    ''' </returns>
    Private Function FncErrCheck() As Integer

        Dim strMsg As String = ""
        Dim intRet As Integer
        Dim i As Integer

        ' These stay at -1 unless a check fails on a specific cell. When both are set, the Finally
        ' block opens the editor on that cell before it shows the message.
        Dim errRow As Integer = -1
        Dim errCol As Integer = -1

        Dim wkKoza As CLS_M24_Koza.gtypKoza = New CLS_M24_Koza.gtypKoza

        Dim blnChekc As Boolean
        Dim blnChekc2 As Boolean

        ' Holds the codes of new rows seen so far, so a code that repeats an earlier new row can
        ' be rejected. Saved rows are never added here.
        Dim wkCodeList As New List(Of String)

        ' Holds the sub-account entries of new and changed rows, up to and including the current
        ' row, in row order. The per-software checks search it for an earlier row that uses the
        ' same code.
        Dim wkHjoList As New List(Of hjoCheck)

        ' Any Exit Function below leaves this at -255, so the caller sees non-zero for every
        ' failure. That includes the user answering No in a sub-account confirmation.
        FncErrCheck = -255

        Try
            With spdMaster.ActiveSheet

                ' The last sheet row is never checked. With RowCount 5, the loop covers rows 0 to
                ' 3.
                For i = 0 To .RowCount - 2

                    blnChekc = False
                    blnChekc2 = False

                    ' A blank tracking cell marks a row that has not been saved yet. Only such
                    ' rows get the code checks, while saved rows are checked only when their
                    ' change column holds 1.
                    If .Cells(i, m_trkCol).Text = "" Then
                        '追加行の場合
                        If CBool(.Cells(i, m_delCol).Value) = False Then
                            '削除マークは付いていない
                            blnChekc = True

                            'コードの入力チェック
                            If .Cells(i, m_cdCol).Text = "" Then
                                strMsg = "口座ｺｰﾄﾞを入力して下さい。"

                                errRow = i
                                errCol = m_cdCol
                                ' Leaving here skips all remaining rows. The Finally block then
                                ' shows strMsg with the editor on errRow and errCol.
                                Exit Function
                            End If

                            'コードの存在チェック（既存チェック）
                            intRet = m_clsKoza.GetOneKoza(.Cells(i, m_cdCol).Text, wkKoza, strMsg)
                            ' A negative result is a lookup failure. The strMsg filled by
                            ' GetOneKoza is shown by the Finally block without moving to a cell,
                            ' because errRow is still -1.
                            If intRet < 0 Then
                                Exit Function
                            End If
                            ' Zero means the lookup found the code, so this new row would
                            ' duplicate a stored account. Any positive result lets the row
                            ' continue.
                            If intRet = 0 Then
                                strMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf & _
                                         "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf & _
                                         "画面に同じｺｰﾄﾞの口座が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf & _
                                         "一度、画面を閉じてから再度開いてください。"

                                errRow = i
                                errCol = m_cdCol

                                Exit Function
                            End If

                            '同じコードが前に指定されていないか確認
                            If wkCodeList.IndexOf(.Cells(i, m_cdCol).Text) <> -1 Then
                                strMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf & _
                                         "同じｺｰﾄﾞで登録する事は出来ません。"

                                errRow = i
                                errCol = m_cdCol

                                Exit Function
                            End If

                            ' The code is recorded only after the row passes, so the test above
                            ' compares against earlier new rows only. With codes A, B, A on three
                            ' new rows, the third row fails.
                            wkCodeList.Add(.Cells(i, m_cdCol).Text)

                            '会計ソフトの補助科目使用フラグが立っている場合
                            '選択されている補助科目を保持
                            If (m_canUseYayoi Or m_canUseBugyo Or m_canUseBugyo_i Or m_canUseDaijin) = True Then
                                Dim wkHjo As New hjoCheck
                                ' Only one code is kept per row. It comes from the first enabled
                                ' software in the order Yayoi, Bugyo, Bugyo_i, Daijin. The checks
                                ' below use the listed rows and read each row's column for their software.
                                If m_canUseYayoi = True Then
                                    wkHjo.hjoCd = .Cells(i, 16).Text
                                ElseIf m_canUseBugyo = True Then
                                    wkHjo.hjoCd = .Cells(i, 17).Text
                                ElseIf m_canUseBugyo_i = True Then
                                    wkHjo.hjoCd = .Cells(i, 18).Text
                                ElseIf m_canUseDaijin = True Then
                                    wkHjo.hjoCd = .Cells(i, 19).Text
                                End If
                                ' The row index lets HjoListForCol re-read other software columns
                                ' for the same rows. It also lets FindSameHjoIdx skip the row's
                                ' own entry.
                                wkHjo.rowIdx = i
                                wkHjoList.Add(wkHjo)
                            End If

                        End If

                    Else
                        '追加行では無い場合

                        If CBool(.Cells(i, m_delCol).Value) = False Then
                            '削除マークは付いていない
                            If CInt(.Cells(i, m_chgCol).Value) = 1 Then
                                ' Saved rows that are marked deleted, or whose change column is
                                ' not 1, skip every check below.
                                blnChekc = True

                                '会計ソフトの補助科目使用フラグが立っている場合
                                '選択されている補助科目を保持
                                If (m_canUseYayoi Or m_canUseBugyo Or m_canUseBugyo_i Or m_canUseDaijin) = True Then
                                    Dim wkHjo As New hjoCheck
                                    If m_canUseYayoi = True Then
                                        wkHjo.hjoCd = .Cells(i, 16).Text
                                    ElseIf m_canUseBugyo = True Then
                                        wkHjo.hjoCd = .Cells(i, 17).Text
                                    ElseIf m_canUseBugyo_i = True Then
                                        wkHjo.hjoCd = .Cells(i, 18).Text
                                    ElseIf m_canUseDaijin = True Then
                                        wkHjo.hjoCd = .Cells(i, 19).Text
                                    End If
                                    wkHjo.rowIdx = i
                                    wkHjoList.Add(wkHjo)
                                End If

                            End If
                        End If

                    End If

                    ' New and changed rows both reach the checks below. At this point the current
                    ' row is already in wkHjoList, and FindSameHjoIdx skips it by row index.
                    If (blnChekc = True) Or (blnChekc2 = True) Then
                        '新規行である、または変更行である

                        '入力チェック
                        If .Cells(i, m_nmCol).Text = "" Then

                            strMsg = "口座名を入力して下さい。"

                            errRow = i
                            errCol = m_nmCol

                            Exit Function
                        End If

                        ' Each software check runs only when the row has a non-blank code in that
                        ' software's column. A blank code is not validated here.
                        If (m_canUseYayoi = True) And (Trim(.Cells(i, 16).Text) <> "") Then
                            '会計ソフト使用フラグが立っていれば補助科目は必須
                            intRet = ErrCheckItiranYayoiHjo(i, wkHjoList)

                            If intRet < 0 Then
                                Exit Function
                            End If
                        End If

                        ' Bugyo reads column 17, Bugyo_i column 18 and Daijin column 19. Each test
                        ' is independent, so a row can go through several checks when more than
                        ' one software is enabled.
                        If (m_canUseBugyo = True) And (Trim(.Cells(i, 17).Text) <> "") Then
                            '会計ソフト使用フラグが立っていれば補助科目は必須
                            intRet = ErrCheckItiranBugyoHjo(i, wkHjoList)

                            If intRet < 0 Then
                                Exit Function
                            End If
                        End If

                        If (m_canUseBugyo_i = True) And (Trim(.Cells(i, 18).Text) <> "") Then
                            '会計ソフト使用フラグが立っていれば補助科目は必須
                            intRet = ErrCheckItiranBugyoHjo_i(i, wkHjoList)

                            If intRet < 0 Then
                                Exit Function
                            End If
                        End If

                        If (m_canUseDaijin = True) And (Trim(.Cells(i, 19).Text) <> "") Then
                            '会計ソフト使用フラグが立っていれば補助科目は必須
                            intRet = ErrCheckItiranDaijinHjo(i, wkHjoList)

                            If intRet < 0 Then
                                Exit Function
                            End If
                        End If

                        '振込依頼人コードを入力している場合、振込依頼人コード、銀行コード、支店コード・・・を全て入力
                        '銀行コード～口座カナ名義まで入力有り。
                        If .Cells(i, 12).Text.Trim <> "" Then
                            ' Any text in column 12 makes columns 4, 5 and 7 to 11 required.
                            ' Column 6 is not tested, and whichever cell is blank, the editor
                            ' opens on column 4.
                            If .Cells(i, 4).Text.Trim = "" Or .Cells(i, 5).Text.Trim = "" Or .Cells(i, 7).Text.Trim = "" Or .Cells(i, 8).Text.Trim = "" Or .Cells(i, 9).Text.Trim = "" _
                            Or .Cells(i, 10).Text.Trim = "" Or .Cells(i, 11).Text.Trim = "" Then
                                strMsg = "振込依頼人ｺｰﾄﾞを入力している場合、は、銀行ｺｰﾄﾞ～口座カナ名義の全てに入力が必要です"
                                errRow = i
                                errCol = 4
                                Exit Function
                            End If
                        End If

                        '委託者コード、委託者名、振替依頼ファイル名を入力している場合、
                        '銀行コード～口座カナ名義まで入力有り。委託者コード、委託者名、振替依頼ファイル名もすべて入力
                        If .Cells(i, 13).Text.Trim <> "" OrElse .Cells(i, 14).Text.Trim <> "" OrElse .Cells(i, 15).Text.Trim <> "" Then
                            ' Entering any one of columns 13 to 15 makes all three required,
                            ' together with columns 4, 5 and 7 to 11. For example, a row with only
                            ' column 14 filled fails because 13 and 15 are blank.
                            If .Cells(i, 4).Text.Trim = "" OrElse .Cells(i, 5).Text.Trim = "" OrElse .Cells(i, 7).Text.Trim = "" OrElse .Cells(i, 8).Text.Trim = "" OrElse .Cells(i, 9).Text.Trim = "" _
                            OrElse .Cells(i, 10).Text.Trim = "" OrElse .Cells(i, 11).Text.Trim = "" OrElse .Cells(i, 13).Text.Trim = "" OrElse .Cells(i, 14).Text.Trim = "" OrElse .Cells(i, 15).Text.Trim = "" Then
                                strMsg = "委託者ｺｰﾄﾞ、委託者名、振替依頼ファイル名を入力している場合、銀行ｺｰﾄﾞ～口座カナ名義および委託者ｺｰﾄﾞ、委託者名、振替依頼ファイル名の全てに入力が必要です"
                                errRow = i
                                errCol = 4
                                Exit Function
                            End If
                        End If

                    End If

                Next

            End With

            '正常終了
            FncErrCheck = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message adds this class and
            ' function name after the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' Enabling the form, focusing the sheet and opening the editor puts the user on the
            ' failing cell. strMsg is cleared after showing it so the test below does not show it
            ' a second time.
            If (errRow <> -1) And (errCol <> -1) Then
                Me.Enabled = True
                spdMaster.Focus()
                ShowEditor(errRow, errCol)
                If strMsg <> "" Then
                    MessageBox.Show(strMsg, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strMsg = ""
                End If
            End If
            ' This shows messages that have no cell attached, such as exceptions or a failed
            ' database lookup.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If
        End Try

    End Function

    ''' <summary>
    ''' 会計ソフトが補助科目使用の場合の一覧上でのチェック.弥生の補助科目使用は必須
    ''' </summary>
    ''' <param name="PI_RowIdx">チェックする口座リストの行インデックス値</param>
    ''' <param name="PI_HjoList">選択補助科目情報リスト</param>
    ''' <returns>
    ''' 0:正常
    ''' 0以外:エラー 
    ''' </returns>
    Private Function ErrCheckItiranYayoiHjo(ByVal PI_RowIdx As Integer, ByRef PI_HjoList As List(Of hjoCheck)) As Integer

        Dim strMsg As String = ""
        Dim intRet As Integer
        Dim wkStr As String = ""
        Dim dupliIdx As Integer

        ' The result stays -255 on a database error, an exception, or a No answer. Only reaching
        ' the end of the Try block gives 0.
        ErrCheckItiranYayoiHjo = -255

        Try
            With spdMaster.ActiveSheet
                ' m_targetHjo must be set before FindIndex runs, because FindSameHjoIdx reads this
                ' field instead of taking a parameter.
                m_targetHjo = New hjoCheck
                m_targetHjo.hjoCd = .Cells(PI_RowIdx, 16).Text
                m_targetHjo.rowIdx = PI_RowIdx

                '選択した補助科目がDBに存在するかと、他で使用されていないかどうか
                '   以下の処理で削除フラグが立っている口座の使用している補助科目の存在はOKに
                intRet = m_clsKoza.FncCheckYayoiHjo(.Cells(PI_RowIdx, m_cdCol).Text, _
                                                    m_targetHjo.hjoCd, _
                                                    wkStr, _
                                                    strMsg)
                ' -100 means the database reports the code as used by another account, whose name
                ' comes back in wkStr. Any other negative value is an error, and strMsg holds its
                ' text for the Finally block.
                If intRet = -100 Then
                    '選択補助科目が他で使用されている

                    Me.Enabled = True
                    ' The form is enabled only while the editor and the question are shown. It is
                    ' disabled again once the user accepts, and checking then continues.
                    Me.ActiveControl = spdMaster
                    '以下の行にセルが存在していなくても問題無い...
                    ShowEditor(PI_RowIdx, 16)
                    ' Button2 makes No the default answer. Answering No returns -255, which makes
                    ' FncErrCheck stop at this row.
                    If MessageBox.Show("弥生補助「" & m_targetHjo.hjoCd & "」は他の口座「" & wkStr & "」で既に使用されていますがよろしいですか？",
                                       "口座登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                        Exit Function
                    End If
                    HideEditor(True)
                    Me.Enabled = False

                ElseIf intRet < 0 Then
                    Exit Function
                Else

                    '　⇒　他の行と使用補助科目のチェック
                    '　⇒　他の行が使用している場合は確認メッセージを表示
                    dupliIdx = PI_HjoList.FindIndex(AddressOf FindSameHjoIdx)
                    ' The list can be searched as collected because this check runs only when
                    ' Yayoi is enabled, and then every entry's code was read from column 16. The
                    ' list holds only rows up to the current one, so only earlier rows can match.
                    ' For example, rows 0 and 2 both holding 100 pass at row 0 and ask the
                    ' question at row 2.
                    If dupliIdx <> -1 Then
                        '使用中の行が見つかった！！
                        wkStr = .Cells(PI_HjoList(dupliIdx).rowIdx, 2).Text & " " & .Cells(PI_HjoList(dupliIdx).rowIdx, 3).Text

                        Me.Enabled = True
                        Me.ActiveControl = spdMaster
                        ShowEditor(PI_RowIdx, 16)
                        If MessageBox.Show("弥生補助「" & m_targetHjo.hjoCd & "」は他の口座「" & wkStr & "」で既に使用されていますがよろしいですか？",
                                           "口座登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                            Exit Function
                        End If
                        HideEditor(True)
                        Me.Enabled = False
                    End If
                End If

            End With

            '正常終了
            ErrCheckItiranYayoiHjo = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function


    ''' <summary>
    ''' 会計ソフトが補助科目使用の場合の一覧上でのチェック.奉行の補助科目使用は必須
    ''' </summary>
    ''' <param name="PI_RowIdx">チェックする口座リストの行インデックス値</param>
    ''' <param name="PI_HjoList">選択補助科目情報リスト</param>
    ''' <returns>
    ''' 0:正常
    ''' 0以外:エラー 
    ''' </returns>
    Private Function ErrCheckItiranBugyoHjo(ByVal PI_RowIdx As Integer, ByRef PI_HjoList As List(Of hjoCheck)) As Integer

        Dim strMsg As String = ""
        Dim intRet As Integer
        Dim wkStr As String = ""
        Dim dupliIdx As Integer

        ' This follows the same result rules as the Yayoi check: -255 unless the end of the Try
        ' block is reached.
        ErrCheckItiranBugyoHjo = -255

        Try
            With spdMaster.ActiveSheet
                m_targetHjo = New hjoCheck
                ' The Bugyo code is read from column 17, and the editor and question below point
                ' at that column.
                m_targetHjo.hjoCd = .Cells(PI_RowIdx, 17).Text
                m_targetHjo.rowIdx = PI_RowIdx

                '選択した補助科目がDBに存在するかと、他で使用されていないかどうか
                '   以下の処理で削除フラグが立っている口座の使用している補助科目の存在はOKに
                intRet = m_clsKoza.FncCheckBugyoHjo(.Cells(PI_RowIdx, m_cdCol).Text, _
                                                    m_targetHjo.hjoCd, _
                                                    wkStr, _
                                                    strMsg)
                ' -100 from FncCheckBugyoHjo triggers a confirmation. Other negative values end
                ' the check with the database message.
                If intRet = -100 Then
                    '選択補助科目が他で使用されている

                    Me.Enabled = True
                    Me.ActiveControl = spdMaster
                    '以下の行にセルが存在していなくても問題無い...
                    ShowEditor(PI_RowIdx, 17)
                    If MessageBox.Show("奉行補助「" & m_targetHjo.hjoCd & "」は他の口座「" & wkStr & "」で既に使用されていますがよろしいですか？",
                                       "口座登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                        Exit Function
                    End If
                    HideEditor(True)
                    Me.Enabled = False

                ElseIf intRet < 0 Then
                    Exit Function
                Else

                    '　⇒　他の行と使用補助科目のチェック
                    '　⇒　他の行が使用している場合は確認メッセージを表示
                    dupliIdx = HjoListForCol(PI_HjoList, 17).FindIndex(AddressOf FindSameHjoIdx)
                    ' HjoListForCol rebuilds the list from column 17 with the same rows in the
                    ' same order. That means dupliIdx is also a valid index into PI_HjoList when
                    ' the matching row's columns 2 and 3 are read below.
                    If dupliIdx <> -1 Then
                        '使用中の行が見つかった！！
                        wkStr = .Cells(PI_HjoList(dupliIdx).rowIdx, 2).Text & " " & .Cells(PI_HjoList(dupliIdx).rowIdx, 3).Text

                        Me.Enabled = True
                        Me.ActiveControl = spdMaster
                        ShowEditor(PI_RowIdx, 17)
                        If MessageBox.Show("奉行補助「" & m_targetHjo.hjoCd & "」は他の口座「" & wkStr & "」で既に使用されていますがよろしいですか？",
                                           "口座登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                            Exit Function
                        End If
                        HideEditor(True)
                        Me.Enabled = False
                    End If
                End If

            End With

            '正常終了
            ErrCheckItiranBugyoHjo = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' 会計ソフトが補助科目使用の場合の一覧上でのチェック.奉行iの補助科目使用は必須
    ''' </summary>
    ''' <param name="PI_RowIdx">チェックする口座リストの行インデックス値</param>
    ''' <param name="PI_HjoList">選択補助科目情報リスト</param>
    ''' <returns>
    ''' 0:正常
    ''' 0以外:エラー 
    ''' </returns>
    Private Function ErrCheckItiranBugyoHjo_i(ByVal PI_RowIdx As Integer, ByRef PI_HjoList As List(Of hjoCheck)) As Integer

        Dim strMsg As String = ""
        Dim intRet As Integer
        Dim wkStr As String = ""
        Dim dupliIdx As Integer

        ErrCheckItiranBugyoHjo_i = -255

        Try
            With spdMaster.ActiveSheet
                m_targetHjo = New hjoCheck
                ' Column 18 is used here, while the database test below is the same
                ' FncCheckBugyoHjo call that the Bugyo check makes.
                m_targetHjo.hjoCd = .Cells(PI_RowIdx, 18).Text
                m_targetHjo.rowIdx = PI_RowIdx

                '選択した補助科目がDBに存在するかと、他で使用されていないかどうか
                '   以下の処理で削除フラグが立っている口座の使用している補助科目の存在はOKに
                intRet = m_clsKoza.FncCheckBugyoHjo(.Cells(PI_RowIdx, m_cdCol).Text, _
                                                    m_targetHjo.hjoCd, _
                                                    wkStr, _
                                                    strMsg)
                If intRet = -100 Then
                    '選択補助科目が他で使用されている

                    Me.Enabled = True
                    Me.ActiveControl = spdMaster
                    '以下の行にセルが存在していなくても問題無い...
                    ShowEditor(PI_RowIdx, 18)
                    If MessageBox.Show("奉行補助「" & m_targetHjo.hjoCd & "」は他の口座「" & wkStr & "」で既に使用されていますがよろしいですか？",
                                       "口座登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                        Exit Function
                    End If
                    HideEditor(True)
                    Me.Enabled = False

                ElseIf intRet < 0 Then
                    Exit Function
                Else

                    '　⇒　他の行と使用補助科目のチェック
                    '　⇒　他の行が使用している場合は確認メッセージを表示
                    dupliIdx = HjoListForCol(PI_HjoList, 18).FindIndex(AddressOf FindSameHjoIdx)
                    ' The search runs on a copy rebuilt from column 18, so a match means an
                    ' earlier row holds the same text in column 18, whatever software filled the
                    ' collected codes.
                    If dupliIdx <> -1 Then
                        '使用中の行が見つかった！！
                        wkStr = .Cells(PI_HjoList(dupliIdx).rowIdx, 2).Text & " " & .Cells(PI_HjoList(dupliIdx).rowIdx, 3).Text

                        Me.Enabled = True
                        Me.ActiveControl = spdMaster
                        ShowEditor(PI_RowIdx, 18)
                        If MessageBox.Show("奉行補助「" & m_targetHjo.hjoCd & "」は他の口座「" & wkStr & "」で既に使用されていますがよろしいですか？",
                                           "口座登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                            Exit Function
                        End If
                        HideEditor(True)
                        Me.Enabled = False
                    End If
                End If

            End With

            '正常終了
            ErrCheckItiranBugyoHjo_i = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' 会計ソフトが補助科目使用の場合の一覧上でのチェック.大蔵大臣システムの補助科目使用は必須
    ''' </summary>
    ''' <param name="PI_RowIdx">チェックする口座リストの行インデックス値</param>
    ''' <param name="PI_HjoList">選択補助科目情報リスト</param>
    ''' <returns>
    ''' 0:正常
    ''' 0以外:エラー 
    ''' </returns>
    Private Function ErrCheckItiranDaijinHjo(ByVal PI_RowIdx As Integer, ByRef PI_HjoList As List(Of hjoCheck)) As Integer

        Dim strMsg As String = ""
        Dim intRet As Integer
        Dim wkStr As String = ""
        Dim dupliIdx As Integer

        ErrCheckItiranDaijinHjo = -255

        Try
            With spdMaster.ActiveSheet
                m_targetHjo = New hjoCheck
                ' Column 19 holds the Daijin code, and the database test uses FncCheckDaijinHjo.
                m_targetHjo.hjoCd = .Cells(PI_RowIdx, 19).Text
                m_targetHjo.rowIdx = PI_RowIdx

                '選択した補助科目がDBに存在するかと、他で使用されていないかどうか
                '   以下の処理で削除フラグが立っている口座の使用している補助科目の存在はOKに
                intRet = m_clsKoza.FncCheckDaijinHjo(.Cells(PI_RowIdx, m_cdCol).Text, _
                                                     m_targetHjo.hjoCd, _
                                                     wkStr, _
                                                     strMsg)
                ' As in the other checks, -100 asks the user and any other negative value ends the
                ' check with strMsg shown.
                If intRet = -100 Then
                    '選択補助科目が他で使用されている

                    Me.Enabled = True
                    Me.ActiveControl = spdMaster
                    '以下の行にセルが存在していなくても問題無い...
                    ShowEditor(PI_RowIdx, 19)
                    If MessageBox.Show("大蔵大臣補助「" & m_targetHjo.hjoCd & "」は他の口座「" & wkStr & "」で既に使用されていますがよろしいですか？",
                                       "口座登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                        Exit Function
                    End If
                    HideEditor(True)
                    Me.Enabled = False

                ElseIf intRet < 0 Then
                    Exit Function
                Else

                    '　⇒　他の行と使用補助科目のチェック
                    '　⇒　他の行が使用している場合は確認メッセージを表示
                    dupliIdx = HjoListForCol(PI_HjoList, 19).FindIndex(AddressOf FindSameHjoIdx)
                    ' The search runs on a copy rebuilt from column 19. Its index maps back to
                    ' PI_HjoList for the row used in the message.
                    If dupliIdx <> -1 Then
                        '使用中の行が見つかった！！
                        wkStr = .Cells(PI_HjoList(dupliIdx).rowIdx, 2).Text & " " & .Cells(PI_HjoList(dupliIdx).rowIdx, 3).Text

                        Me.Enabled = True
                        Me.ActiveControl = spdMaster
                        ShowEditor(PI_RowIdx, 19)
                        If MessageBox.Show("大蔵大臣補助「" & m_targetHjo.hjoCd & "」は他の口座「" & wkStr & "」で既に使用されていますがよろしいですか？",
                                           "口座登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                            Exit Function
                        End If
                        HideEditor(True)
                        Me.Enabled = False
                    End If
                End If

            End With

            '正常終了
            ErrCheckItiranDaijinHjo = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' 同じ補助科目を使用している他の行を検索
    ''' </summary>
    Private Function FindSameHjoIdx(ByVal item As hjoCheck) As Boolean
        ' This matches another row holding exactly the same code text, with no trimming. Rows are
        ' compared by index, so the target row never matches its own entry.
        Return (item.rowIdx <> m_targetHjo.rowIdx) And (item.hjoCd = m_targetHjo.hjoCd)
    End Function

    ''' <summary>
    ''' 選択補助科目情報リストの各行について、指定列の補助科目を持つリストを作成（順序は同じ）
    ''' </summary>
    Private Function HjoListForCol(ByVal PI_HjoList As List(Of hjoCheck), ByVal PI_Col As Integer) As List(Of hjoCheck)
        ' Only the code changes, read from column PI_Col of the same row. Each rowIdx and the
        ' order are kept, so an index found in the result points to the same row in the input
        ' list.
        Dim wkList As New List(Of hjoCheck)
        For Each item As hjoCheck In PI_HjoList
            Dim wkHjo As New hjoCheck
            wkHjo.hjoCd = spdMaster.ActiveSheet.Cells(item.rowIdx, PI_Col).Text
            wkHjo.rowIdx = item.rowIdx
            wkList.Add(wkHjo)
        Next
        Return wkList
    End Function

    ''' <summary>
    ''' 口座情報の更新（スプレッド上）
    ''' </summary>
    ''' <returns>
    ''' 0:正常
    ''' 0以外:エラー 
    ''' </returns>
    Private Function KousinKoza() As Integer
        Dim strMsg As String = ""
        Dim i As Integer

        Dim wkKouzaList As List(Of CLS_M24_Koza.gtypKoza) = New List(Of CLS_M24_Koza.gtypKoza)
        Dim wkKoza As CLS_M24_Koza.gtypKoza = New CLS_M24_Koza.gtypKoza

        ' The result stays -255 on an exception or a failed write. It becomes 0 only after
        ' KozaWriteList succeeds.
        KousinKoza = -255

        Try
            With spdMaster.ActiveSheet

                ' This uses the same row range as FncErrCheck, so only rows that passed those
                ' checks are written.
                For i = 0 To .RowCount - 2

                    wkKoza.Initialize()

                    ' New rows without a delete mark become Add. Saved rows become Del when
                    ' marked, or Upd when their change column is 1.
                    If .Cells(i, m_trkCol).Text = "" Then
                        '追加行の場合
                        If CBool(.Cells(i, m_delCol).Value) = False Then
                            '削除マークは付いていない
                            wkKoza.KousinSiji = MstDef.defKousin.Add
                        End If
                    Else
                        '追加行では無い場合

                        If CBool(.Cells(i, m_delCol).Value) = True Then
                            '削除マークは付いている
                            wkKoza.KousinSiji = MstDef.defKousin.Del
                        Else
                            If CInt(.Cells(i, m_chgCol).Value) = 1 Then
                                '追加行ではない場合で変更されている
                                wkKoza.KousinSiji = MstDef.defKousin.Upd
                            End If
                        End If
                    End If

                    ' A row is written only when KousinSiji is non-zero after the branches above.
                    ' New rows marked deleted have no branch that sets it.
                    If CInt(wkKoza.KousinSiji) <> 0 Then

                        ' A delete record carries only the code. Adds and updates also copy the
                        ' other columns, except column 7.
                        wkKoza.CD = .Cells(i, 2).Text

                        If (wkKoza.KousinSiji = MstDef.defKousin.Add) Or (wkKoza.KousinSiji = MstDef.defKousin.Upd) Then
                            wkKoza.NM = .Cells(i, 3).Text
                            wkKoza.BANK_CD = .Cells(i, 4).Text
                            wkKoza.SITEN_CD = .Cells(i, 5).Text
                            ' Columns 6 and 20 are cast from cell values to their enums, while the
                            ' rest are taken as cell text.
                            wkKoza.KOZA_SYU = CType(.Cells(i, 6).Value, FKDef.genmKozaSyu)
                            wkKoza.KOZA_NO = .Cells(i, 8).Text
                            wkKoza.BANK_KM = .Cells(i, 9).Text
                            wkKoza.SITEN_KM = .Cells(i, 10).Text
                            wkKoza.KANAMEIGI = .Cells(i, 11).Text
                            wkKoza.FB_IRAI_CD = .Cells(i, 12).Text
                            wkKoza.ITAKU_CD = .Cells(i, 13).Text
                            wkKoza.ITAKU_NM = .Cells(i, 14).Text
                            wkKoza.HIKI_FILE_NM = .Cells(i, 15).Text
                            wkKoza.YAYOI_HJO = .Cells(i, 16).Text
                            ' Only one Bugyo field is stored: column 17 when m_canUseBugyo is set,
                            ' otherwise column 18.
                            If m_canUseBugyo = True Then
                                wkKoza.BUGYO_HJO = .Cells(i, 17).Text
                            Else
                                wkKoza.BUGYO_HJO = .Cells(i, 18).Text
                            End If
                            wkKoza.DAIJIN_HJO = .Cells(i, 19).Text
                            wkKoza.SIYO_KBN = CType(.Cells(i, 20).Value, FKDef.genmSiyoKbn)
                            ' The maintenance date is left empty, the input user comes from
                            ' FK01.gstrInpMan, and CNTER carries the column 25 value back with the
                            ' record.
                            wkKoza.MNT_YMD = ""
                            wkKoza.INPMAN = FK01.gstrInpMan
                            wkKoza.CNTER = CInt(.Cells(i, 25).Value)
                        End If

                        wkKouzaList.Add(wkKoza)

                    End If

                Next

            End With

            ' All collected rows go to KozaWriteList in one call after the loop. A negative result
            ' leaves -255 and shows the strMsg returned by the write.
            If KozaWriteList(wkKouzaList, strMsg) < 0 Then
                Exit Function
            End If

            KousinKoza = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

#End Region

End Class
