' Reads and writes export settings in C15_UNYO, where each row is identified by company code,
' program id and UNYO_KEY. ReadMeisaiExpJoken loads the Exp rows for the owning program, and
' WriteMeisaiExpZenkai updates or inserts the four last-used values. DeleteExportJokenFromDB
' clears one mode's rows. SaveExportJokenToDB stores one condition under a numbered prefix: it
' takes an update lock, writes the name, then calls SaveExportJoken_SelCol and
' SaveExportJoken_Sort in that order. Every function returns 0 on success or -255 with text in
' PO_ErrMsg.
Partial Public Module FK12

    ''' <summary>
    ''' 運用定義マスタより条件群を取得
    ''' </summary>
    ''' <param name="PO_ds">運用定義マスタのレコード</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=OK,-255=NG</returns>
    Public Function ReadMeisaiExpJoken(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim SQLSb As New System.Text.StringBuilder()

        ' RtnCode is set to 0 only after every step succeeds, so any jump to exit_function or any
        ' caught exception returns -255.
        Dim RtnCode As Integer = -255

        Try
            PO_ErrMsg = ""

            SQLSb.Append("SELECT ")
            SQLSb.Append(" UNYO_KEY, KEY_NM, UNYO_VAL, ")
            SQLSb.Append(" BIKOU_1, BIKOU_2, BIKOU_3 ")
            SQLSb.Append("FROM C15_UNYO ")
            SQLSb.Append("WHERE")
            ' In LIKE the underscore matches any single character, so this matches every key that
            ' starts with "Exp" followed by at least one more character, including all Exp_Edit
            ' and Exp_Pivt rows.
            SQLSb.Append(" UNYO_KEY LIKE 'Exp_%' AND ")
            SQLSb.Append(" PG_ID ='" & gstrFK12_OwnerPgid & "' AND ")
            SQLSb.Append(" KAISYA_CD ='" & gstrKaiCd & "' ")

            ' A negative result from ExecuteAdapter is treated as failure; PO_ds then holds
            ' whatever the adapter left in it.
            If gcnnMain.ExecuteAdapter(SQLSb.ToString(), PO_ds, "") < 0 Then
                PO_ErrMsg = "ｴｸｽﾎﾟｰﾄの保存条件の読み込みに失敗しました"
                GoTo exit_function
            End If

            RtnCode = 0

        Catch ex As Exception
            ' The message combines the exception text with the declaring type and name of the
            ' current method, both taken from the top stack frame.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

exit_function:
        Return RtnCode

    End Function

    ''' <summary>
    ''' 前回選択条件を保存
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=OK,-255=NG</returns>
    Public Function WriteMeisaiExpZenkai(ByRef PO_ErrMsg As String) As Integer

        Dim RtnCode As Integer = -255
        Dim rc As Com01Def.Com01Err
        Dim SQLSb As New System.Text.StringBuilder()
        Dim lngRecCnt As Integer
        Dim i As Integer
        Dim strKeyNmA As String
        Dim strKeyNmB As String
        Dim strValue As String

        Try
            PO_ErrMsg = ""

            ' Only cases 0 to 3 assign values, and Case Else leaves the loop when i reaches 4, so
            ' exactly four keys are written in this order. A new key needs its own case.
            For i = 0 To 100
                Select Case i
                    Case 0
                        strKeyNmA = "Exp_Edit_ZenkaiJokenIdx"
                        strKeyNmB = "編集加工用前回選択条件番号"
                        ' The Integer index converts implicitly to text, so a stored index of 3 is
                        ' written as "3".
                        strValue = gstrFK12_ZenkaiJokenEdit
                    Case 1
                        strKeyNmA = "Exp_Pivt_ZenkaiJokenIdx"
                        strKeyNmB = "ピボットテーブル用前回選択条件番号"
                        strValue = gstrFK12_ZenkaiJokenPivt
                    Case 2
                        strKeyNmA = "Exp_Edit_ZenkaiFile"
                        strKeyNmB = "編集加工用前回出力ファイルパス"
                        strValue = gstrFK12_ZenkaiFileEdit
                    Case 3
                        strKeyNmA = "Exp_Pivt_ZenkaiFile"
                        strKeyNmB = "ピボットテーブル用前回出力ファイルパス"
                        strValue = gstrFK12_ZenkaiFilePivt
                    Case Else
                        Exit For
                End Select

                ' The builder is emptied on each pass so that each key gets its own statement.
                SQLSb.Length = 0
                SQLSb.Append("UPDATE C15_UNYO SET ")
                ' Single quotes are doubled to keep the literal intact, and the N prefix keeps
                ' non-ASCII file paths as Unicode.
                SQLSb.Append(" UNYO_VAL = N'" & Replace(strValue, "'", "''") & "', ")
                SQLSb.Append(" MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "', ")
                SQLSb.Append(" INPMAN = '" & gstrInpMan & "', ")
                SQLSb.Append(" CNTER = (CNTER+1)  ")
                SQLSb.Append("WHERE")
                SQLSb.Append(" UNYO_KEY = '" & strKeyNmA & "' AND ")
                SQLSb.Append(" PG_ID = '" & gstrFK12_OwnerPgid & "' AND ")
                SQLSb.Append(" KAISYA_CD = '" & gstrKaiCd & "' ")

                ' This is an update-then-insert. If the UPDATE runs without error but reports any
                ' row count other than 1 (for example 0 when the key is new), an INSERT adds the
                ' row.
                rc = gcnnMain.RunSql(SQLSb.ToString(), lngRecCnt)
                If rc = Com01Def.Com01Err.Ok And lngRecCnt <> 1 Then
                    SQLSb.Length = 0
                    SQLSb.Append("INSERT INTO C15_UNYO (")
                    SQLSb.Append(" KAISYA_CD, PG_ID, ")
                    SQLSb.Append(" UNYO_KEY, ")
                    SQLSb.Append(" UNYO_VAL, ")
                    SQLSb.Append(" TRK_YMD, ")
                    SQLSb.Append(" MNT_YMD, ")
                    SQLSb.Append(" INPMAN ")
                    SQLSb.Append(") VALUES (")
                    SQLSb.Append(" '" & gstrKaiCd & "', '" & gstrFK12_OwnerPgid & "', ")
                    SQLSb.Append(" '" & strKeyNmA & "', ")
                    SQLSb.Append(" N'" & Replace(strValue, "'", "''") & "', ")
                    SQLSb.Append(" '" & gcnnMain.GetSvrTime(False) & "', ")
                    SQLSb.Append(" '" & gcnnMain.GetSvrTime(False) & "', ")
                    SQLSb.Append(" '" & gstrInpMan & "') ")
                    rc = gcnnMain.RunSql(SQLSb.ToString(), lngRecCnt)
                    ' An insert failure stops the loop, so keys already written in earlier passes
                    ' stay changed.
                    If rc < 0 Then
                        PO_ErrMsg = "ｴｸｽﾎﾟｰﾄの保存条件の追加に失敗しました(" & strKeyNmB & ")"
                        GoTo exit_function
                    End If

                ElseIf rc < 0 Then
                    PO_ErrMsg = "ｴｸｽﾎﾟｰﾄの保存条件の更新に失敗しました(" & strKeyNmB & ")"
                    GoTo exit_function

                End If
            Next

            RtnCode = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

exit_function:
        Return RtnCode

    End Function

    ''' <summary>
    ''' 条件データを削除
    ''' </summary>
    ''' <param name="PI_EditOrPivt">0=編集加工 1=ピボットテーブル</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=OK,-255=NG</returns>
    Public Function DeleteExportJokenFromDB(ByVal PI_EditOrPivt As Integer, ByRef PO_ErrMsg As String) As Integer

        Dim RtnCode As Integer = -255
        Dim sb As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""

            sb.Append("DELETE FROM C15_UNYO WHERE ")
            ' 0 selects the edit rows and any other value selects the pivot rows. Because the
            ' underscore in LIKE matches any character, numbered keys such as Exp_Edit3_SelCol
            ' also match.
            If PI_EditOrPivt = 0 Then
                sb.Append(" UNYO_KEY LIKE 'Exp_Edit_%' AND ")
            Else
                sb.Append(" UNYO_KEY LIKE 'Exp_Pivt_%' AND ")
            End If
            ' The program id is the fixed 'LS03', the same one that SaveExportJokenToDB and its
            ' helpers write with.
            sb.Append(" PG_ID = 'LS03' AND ")
            sb.Append(" KAISYA_CD = '" & gstrKaiCd & "' ")

            ' RunSql must return exactly 0; any other value counts as failure.
            If gcnnMain.RunSql(sb.ToString) <> 0 Then
                PO_ErrMsg = "条件の削除に失敗しました。"
                GoTo exit_function
            End If

            RtnCode = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

exit_function:
        Return RtnCode

    End Function

    ''' <summary>
    ''' ＤＢへ条件を保存
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=OK,-255=NG</returns>
    Public Function SaveExportJokenToDB(ByVal PI_HozonNo As Integer, _
                                        ByVal PI_EditOrPivt As Integer, _
                                        ByRef PI_Joken As gtypExpJoken, _
                                        ByRef PO_ErrMsg As String) As Integer

        Dim RtnCode As Integer = -255
        Dim sb As New System.Text.StringBuilder
        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""
            Dim strPrefix As String
            ' The prefix is built from the mode and the save number. For example, save number 3 in
            ' mode 0 gives "Exp_Edit3_", so the keys become Exp_Edit3_JokenNm, Exp_Edit3_SelCol
            ' and Exp_Edit3_Sort.
            If PI_EditOrPivt = 0 Then
                strPrefix = GC_PREFIX_EDIT & PI_HozonNo & "_"
            Else
                strPrefix = GC_PREFIX_PIVT & PI_HozonNo & "_"
            End If

            '更新ロック
            sb.Append("SELECT * FROM C15_UNYO WITH (UPDLOCK) WHERE ")
            ' The rows are read only to take update locks on this company's LS03 rows; the DataSet
            ' is discarded immediately afterwards.
            sb.Append(" PG_ID = 'LS03' AND ")
            sb.Append(" KAISYA_CD = '" & gstrKaiCd & "' ")
            ds = New DataSet()
            If gcnnMain.ExecuteAdapter(sb.ToString, ds, "") < 0 Then
                PO_ErrMsg = "運用設定マスタのロックに失敗しました。"
                GoTo exit_function
            End If
            ds.Dispose()
            ds = Nothing


            '保存番号用条件名をセーブ
            If FK01.FK01_WriteUnyoInfo("LS03", gstrInpMan, strPrefix & "JokenNm", PI_Joken.JkNm, PO_ErrMsg, True, True, "", "", "", "") < 0 Then
                GoTo exit_function
            End If

            '選択列をセーブ
            If SaveExportJoken_SelCol(strPrefix, PI_Joken, PO_ErrMsg) < 0 Then
                GoTo exit_function
            End If
            'ソートをセーブ
            If SaveExportJoken_Sort(strPrefix, PI_Joken, PO_ErrMsg) < 0 Then
                GoTo exit_function
            End If

            RtnCode = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

exit_function:
        Return RtnCode

    End Function

    ''' <summary>
    ''' ＤＢへＳＱＬ選択条件列を保存
    ''' </summary>
    ''' <param name="PI_Prefix">条件番号を表すPrefix</param>
    ''' <param name="PI_Joken">条件を格納した構造体</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=OK,-255=NG</returns>
    Public Function SaveExportJoken_SelCol(ByVal PI_Prefix As String, _
                                           ByRef PI_Joken As gtypExpJoken, _
                                           ByRef PO_ErrMsg As String) As Integer

        Dim RtnCode As Integer = -255
        Dim SQLSb As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""

            Dim SelColSb As New System.Text.StringBuilder
            Dim lngSqlLen As Integer
            Dim charSql(254) As Char
            Dim charFmt(254) As Char
            Dim charOrd(254) As Char
            Dim charSaveColNm(254) As Char

            SelColSb.Append(PI_Joken.JkColNm)
            lngSqlLen = Com06.GetByteLength(SelColSb.ToString)

            'INSERT ON C15_UNYO
            SQLSb.Length = 0
            SQLSb.Append("INSERT INTO C15_UNYO ")
            SQLSb.Append("(")
            SQLSb.Append(" KAISYA_CD, PG_ID, ")
            SQLSb.Append(" UNYO_KEY, ")
            SQLSb.Append(" KEY_NM, ")
            SQLSb.Append(" UNYO_VAL, ")
            SQLSb.Append(" BIKOU_1, ")
            SQLSb.Append(" BIKOU_2, ")
            SQLSb.Append(" BIKOU_3, ")
            SQLSb.Append(" TRK_YMD, ")
            SQLSb.Append(" MNT_YMD, ")
            SQLSb.Append(" INPMAN ")
            SQLSb.Append(") VALUES ( ")
            SQLSb.Append("'" & gstrKaiCd & "', 'LS03', ")
            ' UNYO_KEY is the prefix plus "SelCol" and KEY_NM is the prefix plus the Japanese
            ' label. The three BIKOU columns are stored empty.
            SQLSb.Append("'" & Replace(PI_Prefix, "'", "''") & "SelCol', ")
            SQLSb.Append("'" & Replace(PI_Prefix, "'", "''") & "選択列', ")
            SQLSb.Append("N'" & Replace(SelColSb.ToString.Substring(0, lngSqlLen), "'", "''") & "' , ")
            SQLSb.Append("'' , ")
            SQLSb.Append("'' , ")
            SQLSb.Append("'' , ")
            ' TRK_YMD and MNT_YMD both take the current server time, so a new row starts with
            ' equal creation and update stamps.
            SQLSb.Append("'" & gcnnMain.GetSvrTime(False) & "', ")
            SQLSb.Append("'" & gcnnMain.GetSvrTime(False) & "', ")
            SQLSb.Append("'" & gstrInpMan & "' ")
            SQLSb.Append(")")
            If gcnnMain.RunSql(SQLSb.ToString) <> 0 Then
                PO_ErrMsg = "運用設定マスタの追加に失敗しました。"
                GoTo exit_function
            End If

            RtnCode = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

exit_function:
        Return RtnCode

    End Function

    ''' <summary>
    ''' ＤＢへ指定ソート列を保存
    ''' </summary>
    ''' <param name="PI_Prefix">条件番号を表すPrefix</param>
    ''' <param name="PI_Joken">条件を格納した構造体</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=OK,-255=NG</returns>
    Public Function SaveExportJoken_Sort(ByVal PI_Prefix As String, _
                                         ByRef PI_Joken As gtypExpJoken, _
                                         ByRef PO_ErrMsg As String) As Integer

        Dim RtnCode As Integer = -255
        Dim SQLSb As New System.Text.StringBuilder

        Try

            'INSERT ON C15_UNYO
            SQLSb.Length = 0
            ' These are plain INSERTs, so rows already stored under the same key are not replaced
            ' by this function.
            SQLSb.Append("INSERT INTO C15_UNYO ")
            SQLSb.Append("(")
            SQLSb.Append(" KAISYA_CD, PG_ID, ")
            SQLSb.Append(" UNYO_KEY, ")
            SQLSb.Append(" KEY_NM, ")
            SQLSb.Append(" UNYO_VAL, ")
            SQLSb.Append(" BIKOU_1, ")
            SQLSb.Append(" BIKOU_2, ")
            SQLSb.Append(" TRK_YMD, ")
            SQLSb.Append(" MNT_YMD, ")
            SQLSb.Append(" INPMAN ")
            SQLSb.Append(") VALUES ( ")
            SQLSb.Append("'" & gstrKaiCd & "', 'LS03', ")
            SQLSb.Append("'" & Replace(PI_Prefix, "'", "''") & "Sort', ")
            SQLSb.Append("'" & Replace(PI_Prefix, "'", "''") & "ソート', ")
            ' Each sort level is stored as "type,column": level 0 goes to UNYO_VAL, level 1 to
            ' BIKOU_1 and level 2 to BIKOU_2. After Initialize every level reads "0,". Both arrays
            ' need at least three elements; otherwise the exception is caught and -255 is
            ' returned.
            SQLSb.Append(" N'" & Replace(PI_Joken.Sort_Type(0), "'", "''") & "," & Replace(PI_Joken.Sort_ColNm(0), "'", "''") & "', ")
            SQLSb.Append(" '" & Replace(PI_Joken.Sort_Type(1), "'", "''") & "," & Replace(PI_Joken.Sort_ColNm(1), "'", "''") & "', ")
            SQLSb.Append(" '" & Replace(PI_Joken.Sort_Type(2), "'", "''") & "," & Replace(PI_Joken.Sort_ColNm(2), "'", "''") & "', ")
            SQLSb.Append("'" & gcnnMain.GetSvrTime(False) & "', ")
            SQLSb.Append("'" & gcnnMain.GetSvrTime(False) & "', ")
            SQLSb.Append("'" & gstrInpMan & "' ")
            SQLSb.Append(")")
            ' A RunSql result other than 0 is failure, and the error text is set for the caller.
            If gcnnMain.RunSql(SQLSb.ToString) <> 0 Then
                PO_ErrMsg = "運用設定マスタの追加に失敗しました。"
                GoTo exit_function
            End If

            RtnCode = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

exit_function:
        Return RtnCode

    End Function

End Module
