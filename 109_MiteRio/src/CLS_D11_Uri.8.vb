' Writes sales-posting rows: it inserts, updates and deletes order-shipment history rows in
' D08_JYU_SYUKKA, and it inserts the sales header row in D11_URI_HD. Each routine builds a literal
' SQL string with its values concatenated in, passes it to m_Com01.RunSql, and maps the returned
' Com01Err code to a Japanese message in the ByRef PO_ErrMsg. Each returns 0 only on the Ok path
' and -255 otherwise. Exceptions are caught and turned into message text, so callers must test the
' return value instead of relying on exceptions. The header insert also derives the total amount
' and line count from the header's Bd detail list.
Option Strict Off
Option Explicit On
Imports System.Environment
Imports System.Data.SqlClient
Imports System.Text

Partial Public Class CLS_D11_Uri

    ''' <summary>
    ''' 受注出荷履歴テーブル追加(売上計上用)
    ''' </summary>
    ''' <param name="PI_KaisyaCd">(I  )会社コード</param>
    ''' <param name="PI_JDataNo">(I  )受注データNo</param>
    ''' <param name="PI_JyuNo">(I  )受注伝票No</param> 
    ''' <param name="PI_JMeiSeq">(I  )受注明細SEQ</param> 
    ''' <param name="PI_SyukkaNo">(I  )出荷伝票No</param> 
    ''' <param name="PI_UriDataNo">(I  )売上データNo</param> 
    ''' <param name="PI_UriMeiSeq">(I  )売上明細SEQ</param> 
    ''' <param name="PI_UriSur">(I  )売上数量</param> 
    ''' <param name="PI_UriJur">(I  )売上重量</param> 
    ''' <param name="PI_UriKin">(I  )売上金額</param> 
    ''' <param name="PI_MntYmd">(I  )最終メンテナンス日</param> 
    ''' <param name="PO_ErrMsg">(  O)エラーメッセージ</param> 
    ''' <returns>= 0 : 正常
    ''' 　　　　＜ 0 : エラー</returns>
    Private Function Insert_D08_JYU_SYUKKA(ByVal PI_KaisyaCd As String, ByVal PI_JDataNo As Integer, ByVal PI_JyuNo As String,
                                ByVal PI_JMeiSeq As Integer, ByVal PI_SyukkaNo As Integer, ByVal PI_UriDataNo As Integer,
                                ByVal PI_UriMeiSeq As Integer, ByVal PI_UriSur As Decimal, ByVal PI_UriJur As Decimal, ByVal PI_UriKin As Decimal, ByVal PI_MntYmd As String,
                                 ByRef PO_ErrMsg As String
                                ) As Integer
        Const THIS_METHOD_NAME As String = "Insert_D08_JYU_SYUKKA"
        Dim iRtn As Integer
        Dim iRecCnt As Integer
        Dim intErr As Com01Def.Com01Err
        Dim Sql As String

        ' Only the success branch overwrites this value, so a caught exception and every non-Ok
        ' error code both return -255; callers should treat any non-zero result as failure.
        iRtn = -255 'デフォルトはシステムエラー

        Try

            ' Cleared first so that a successful call hands back an empty message, while every
            ' failure path fills it.
            PO_ErrMsg = ""

            Sql = ""
            Sql = Sql & "INSERT INTO D08_JYU_SYUKKA ("
            Sql = Sql & " KAISYA_CD, "
            Sql = Sql & " JDATA_NO, "
            Sql = Sql & " JYU_NO, "
            Sql = Sql & " JMEI_SEQ, "
            Sql = Sql & " SYUKKA_NO, "
            Sql = Sql & " URI_DATA_NO, "
            Sql = Sql & " MEI_SEQ, "
            Sql = Sql & " URI_SUR, "
            Sql = Sql & " URI_JUR, "
            Sql = Sql & " URI_KIN, "
            Sql = Sql & " TRK_YMD, "
            Sql = Sql & " MNT_YMD, "
            Sql = Sql & " CHG_YMD, "
            Sql = Sql & " INPMAN "
            Sql = Sql & ") VALUES ("
            ' Text values are wrapped in single quotes, with embedded quotes doubled. Integer and
            ' Decimal values are concatenated bare, so they rely on VB's default string conversion
            ' of the number.
            Sql = Sql & " '" & Replace(PI_KaisyaCd, "'", "''") & "', "
            Sql = Sql & " " & PI_JDataNo & ", "
            ' The order slip number is trimmed and then left-padded with spaces to 9 characters
            ' before quoting, e.g. "12345" becomes "    12345". Insert_D11_URI_HD formats JYU_NO
            ' the same way, so both tables store the same padded form.
            Sql = Sql & " '" & Com06.Com06_ForSql(PI_JyuNo.Trim.PadLeft(9), False) & "', "
            Sql = Sql & " " & PI_JMeiSeq & ", "
            Sql = Sql & " " & PI_SyukkaNo & ", "
            Sql = Sql & " " & PI_UriDataNo & ", "
            Sql = Sql & " " & PI_UriMeiSeq & ", "
            Sql = Sql & " " & PI_UriSur & ", "
            Sql = Sql & " " & PI_UriJur & ", "
            Sql = Sql & " " & PI_UriKin & ", "
            ' The same PI_MntYmd fills TRK_YMD, MNT_YMD and CHG_YMD, so a new history row starts
            ' with its registration, maintenance and change dates all equal.
            Sql = Sql & " '" & Replace(PI_MntYmd, "'", "''") & "', "
            Sql = Sql & " '" & Replace(PI_MntYmd, "'", "''") & "', "
            Sql = Sql & " '" & Replace(PI_MntYmd, "'", "''") & "', "
            ' The input operator comes from the global FK01.gstrInpMan and not from a parameter.
            ' CNTER is not in the column list, so this insert leaves that column to the table
            ' definition.
            Sql = Sql & " '" & Replace(FK01.gstrInpMan, "'", "''") & "' "
            Sql = Sql & ")"

            '追加実行
            iRecCnt = 0
            ' The insert result is judged only by the Com01Err code; the row count returned in
            ' iRecCnt is not checked here.
            intErr = m_Com01.RunSql(Sql, iRecCnt)

            ' A duplicate key is tested before the lock and generic cases so that the user gets
            ' the specific "same primary key already registered" message.
            If intErr = Com01Def.Com01Err.PrKeyErr Then
                '追加実行が主キー重複によるエラーの場合

                PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf
                ' The suffix names the data number, order line SEQ and shipment number, so the
                ' user can identify which history row collided.
                PO_ErrMsg = PO_ErrMsg & "(受注出荷履歴　データNo[" & PI_JDataNo & "]　受注明細SEQ[" & PI_JMeiSeq & "]　出荷No[" & PI_SyukkaNo & "])"

            ElseIf intErr = Com01Def.Com01Err.LockErr Then
                '追加実行がロックエラーの場合

                PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf
                ' A lock error gets its own message saying another or the same terminal is
                ' processing; the return value stays -255.
                PO_ErrMsg = PO_ErrMsg & "(受注出荷履歴　データNo[" & PI_JDataNo & "]　受注明細SEQ[" & PI_JMeiSeq & "]　出荷No[" & PI_SyukkaNo & "])"

            ElseIf intErr <> Com01Def.Com01Err.Ok Then
                '追加実行がエラーの場合

                PO_ErrMsg = "受注出荷履歴の追加に失敗しました。" & vbCrLf
                ' Every other non-Ok code falls here with the generic insert-failed message.
                PO_ErrMsg = PO_ErrMsg & "(受注出荷履歴　データNo[" & PI_JDataNo & "]　受注明細SEQ[" & PI_JMeiSeq & "]　出荷No[" & PI_SyukkaNo & "])"

            Else
                '追加成功

                iRtn = 0
            End If

        Catch ex As Exception
            ' Frame 0 of a StackTrace created here is this method, so the message ends with the
            ' class name and this method's name after the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try

        ' Returns 0 only when RunSql reported Ok; every other path returns -255.
        Return iRtn
    End Function
    ''' <summary>
    ''' 受注出荷履歴テーブル更新(売上計上用)
    ''' </summary>
    ''' <param name="PI_KaisyaCd">(I  )会社コード</param>
    ''' <param name="PI_UriDataNo">(I  )売上データNo</param> 
    ''' <param name="PI_UriMeiSeq">(I  )売上明細SEQ</param> 
    ''' <param name="PI_UriSur">(I  )売上数量</param> 
    ''' <param name="PI_UriJur">(I  )売上重量</param> 
    ''' <param name="PI_UriKin">(I  )売上金額</param> 
    ''' <param name="PI_MntYmd">(I  )最終メンテナンス日</param> 
    ''' <param name="PO_ErrMsg">(  O)エラーメッセージ</param> 
    ''' <returns>= 0 : 正常
    ''' 　　　　＜ 0 : エラー</returns>
    Private Function Update_D08_JYU_SYUKKA(ByVal PI_KaisyaCd As String, ByVal PI_UriDataNo As Integer, ByVal PI_UriMeiSeq As Integer,
                                            ByVal PI_UriSur As Decimal, ByVal PI_UriJur As Decimal, ByVal PI_UriKin As Decimal, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "Update_D08_JYU_SYUKKA"
        Dim iRtn As Integer
        Dim iRecCnt As Integer
        Dim intErr As Com01Def.Com01Err
        Dim Sql As String

        iRtn = -255 'デフォルトはシステムエラー

        Try
            PO_ErrMsg = ""

            Sql = ""
            ' Rows are matched by sales data number, sales line SEQ and company code, not by the
            ' order keys used on insert. Only the three sales figures and the audit columns
            ' change, and TRK_YMD keeps its original value.
            Sql = Sql & "UPDATE D08_JYU_SYUKKA "
            Sql = Sql & "SET "
            Sql = Sql & " URI_SUR = " & PI_UriSur & ", "
            Sql = Sql & " URI_JUR = " & PI_UriJur & ", "
            Sql = Sql & " URI_KIN = " & PI_UriKin & ", "
            Sql = Sql & " MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', "
            Sql = Sql & " CHG_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', "
            Sql = Sql & " INPMAN = '" & Replace(FK01.gstrInpMan, "'", "''") & "', "
            ' The counter is incremented inside the SQL, so each successful update adds exactly
            ' one to the stored value, whatever value the caller last read.
            Sql = Sql & " CNTER = CNTER + 1 "
            Sql = Sql & "WHERE "
            Sql = Sql & " URI_DATA_NO = " & PI_UriDataNo & " AND "
            Sql = Sql & " MEI_SEQ = " & PI_UriMeiSeq & " AND "
            Sql = Sql & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            '更新実行
            intErr = m_Com01.RunSql(Sql, iRecCnt)

            ' No duplicate-key branch exists here, so any PrKeyErr from an update falls into the
            ' generic failure message below.
            If intErr = Com01Def.Com01Err.LockErr Then
                '更新実行がロックエラーの場合

                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf
                PO_ErrMsg = PO_ErrMsg & "(受注出荷履歴　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "])"

            ElseIf intErr <> Com01Def.Com01Err.Ok Then
                '更新実行がエラーの場合

                PO_ErrMsg = "受注出荷履歴の更新に失敗しました。" & vbCrLf
                PO_ErrMsg = PO_ErrMsg & "(受注出荷履歴　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "])"

            Else
                ' An Ok result that touched no rows is still treated as failure: it returns -255
                ' with the "no data to update" message. A count of 1 or more counts as success, so
                ' several matching rows would all be updated.
                If iRecCnt = 0 Then
                    '更新対象データなし

                    PO_ErrMsg = "更新データがありませんでした。" & vbCrLf
                    PO_ErrMsg = PO_ErrMsg & "(受注出荷履歴　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "])"
                Else
                    '更新成功

                    iRtn = 0
                End If
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try

        Return iRtn
    End Function

    ''' <summary>
    ''' 受注出荷履歴テーブル削除(売上計上用)
    ''' </summary>
    ''' <param name="PI_KaisyaCd">(I  )会社コード</param>
    ''' <param name="PI_UriDataNo">(I  )売上データNo</param> 
    ''' <param name="PO_ErrMsg">(  O)エラーメッセージ</param> 
    ''' <returns>= 0 : 正常
    ''' 　　　　＜ 0 : エラー</returns>
    Private Function Delete_D08_JYU_SYUKKA(ByVal PI_KaisyaCd As String, ByVal PI_UriDataNo As Integer,
                                           ByRef PO_ErrMsg As String, Optional ByVal PI_UriMeiSeq As Integer = -1) As Integer
        ' Passing PI_UriMeiSeq leaves it at its default of -1, which deletes every history row of
        ' the sales data number. For example, (cd, 100, msg) removes all rows with URI_DATA_NO
        ' 100, while (cd, 100, msg, 3) removes only MEI_SEQ 3.
        Const THIS_METHOD_NAME As String = "Delete_D08_JYU_SYUKKA"
        Dim iRtn As Integer
        Dim iRecCnt As Integer
        Dim intErr As Com01Def.Com01Err
        Dim Sql As String

        iRtn = -255 'デフォルトはシステムエラー

        Try
            PO_ErrMsg = ""

            Sql = ""
            Sql = Sql & "DELETE FROM D08_JYU_SYUKKA "
            Sql = Sql & "WHERE "
            Sql = Sql & " URI_DATA_NO = " & PI_UriDataNo & " AND "
            ' The MEI_SEQ condition is added only for a real SEQ, and it ends with AND so that the
            ' company-code condition still follows it.
            If PI_UriMeiSeq <> -1 Then
                Sql = Sql & " MEI_SEQ = " & PI_UriMeiSeq & " AND "
            End If
            Sql = Sql & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            '削除実行
            iRecCnt = 0
            ' Unlike Update_D08_JYU_SYUKKA, a delete that matches zero rows still returns 0, so it
            ' is safe to call when no history exists.
            intErr = m_Com01.RunSql(Sql, iRecCnt)

            If intErr = Com01Def.Com01Err.LockErr Then
                '削除実行がロックエラーの場合

                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                ' The message shows the specific SEQ, or 全て when the whole sales data number was
                ' targeted, matching the condition built above.
                If PI_UriMeiSeq <> -1 Then
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(受注出荷履歴　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "])"

                Else
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(受注出荷履歴　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[全て])"
                End If

            ElseIf intErr <> Com01Def.Com01Err.Ok Then
                '削除実行がエラーの場合

                PO_ErrMsg = "受注出荷履歴の更新に失敗しました。"
                ' This uses the same SEQ or 全て suffix rule as the lock case, for any other non-Ok
                ' code.
                If PI_UriMeiSeq <> -1 Then
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(受注出荷履歴　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "])"
                Else
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(受注出荷履歴　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[全て])"
                End If

            Else
                '削除成功

                iRtn = 0
            End If

        Catch ex As Exception
            ' The declaring class and this method's name are appended to the exception message, as
            ' in the other routines.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try

        Return iRtn
    End Function

    ''' <summary>
    ''' Inserts one sales header row from PI_HdStruct, which is only read here. On success it also
    ''' returns a display message carrying the slip number DEN_NO in PO_DenNoMsg.
    ''' </summary>
    Public Function Insert_D11_URI_HD(ByRef PI_HdStruct As gtypUriHd, ByVal PI_MntYmd As String,
                          ByRef PO_DenNoMsg As String, ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "Insert_D11_HATTYU_HD"
        Dim iRtn As Integer
        Dim iRecCnt As Integer
        Dim intErr As Com01Def.Com01Err
        Dim sbSql As StringBuilder

        sbSql = New StringBuilder()
        iRtn = -255 'デフォルトはシステムエラー

        Try
            PO_ErrMsg = ""
            ' Both output messages are cleared, so PO_DenNoMsg stays empty on every failure path.
            PO_DenNoMsg = ""
            sbSql.Length = 0

            ' AppendLine puts a line break after each fragment. Whitespace does not matter in SQL,
            ' but the values appended later must follow the column list in exactly this order.
            sbSql.AppendLine("INSERT INTO D11_URI_HD (")
            sbSql.AppendLine(" KAISYA_CD, ")
            sbSql.AppendLine(" DATA_NO, ")
            sbSql.AppendLine(" SETL_YMD, ")
            sbSql.AppendLine(" MON_SIMYMD, ")
            sbSql.AppendLine(" DEN_YMD, ")
            sbSql.AppendLine(" HAIT_YMD, ")
            sbSql.AppendLine(" TIKU_CD, ")
            sbSql.AppendLine(" DEN_NO, ")
            sbSql.AppendLine(" SEQSK_CD, ")
            sbSql.AppendLine(" TOKSK_CD, ")
            sbSql.AppendLine(" TOKSK_NM1, ")
            sbSql.AppendLine(" TOKSK_NM2, ")
            sbSql.AppendLine(" GOTANTOU, ")
            sbSql.AppendLine(" GENKAKE_FL, ")
            sbSql.AppendLine(" TAX_PROC_FL, ")
            sbSql.AppendLine(" JDATA_NO, ")
            sbSql.AppendLine(" JYU_NO, ")
            sbSql.AppendLine(" TOKSK_TNO, ")
            sbSql.AppendLine(" TAN_CD, ")
            sbSql.AppendLine(" BUKA_CD, ")
            sbSql.AppendLine(" JIGYOU_CD, ")
            sbSql.AppendLine(" KENMEI, ")
            sbSql.AppendLine(" NOUNYU_CD, ")
            sbSql.AppendLine(" NOUNYU_NM1, ")
            sbSql.AppendLine(" NOUNYU_NM2, ")
            sbSql.AppendLine(" POST_NO, ")
            sbSql.AppendLine(" ADR1, ")
            sbSql.AppendLine(" ADR2, ")
            sbSql.AppendLine(" ADR3, ")
            sbSql.AppendLine(" ADR4, ")
            sbSql.AppendLine(" TELNO, ")
            sbSql.AppendLine(" FAXNO, ")
            sbSql.AppendLine(" NOUNYU_GOTANTOU, ")
            sbSql.AppendLine(" SIME_YMD, ")
            sbSql.AppendLine(" KEIJO_FL, ")
            sbSql.AppendLine(" TEKI_CD, ")
            sbSql.AppendLine(" TEKI_NM1, ")
            sbSql.AppendLine(" TEKI_NM2, ")
            sbSql.AppendLine(" TUKA_CD, ")
            sbSql.AppendLine(" RATE, ")
            sbSql.AppendLine(" SHIP_VIA, ")
            sbSql.AppendLine(" VESSEL_NAME_TITLE, ")
            sbSql.AppendLine(" VESSEL_NAME, ")
            sbSql.AppendLine(" HAIFU_SUMI_FL, ")
            sbSql.AppendLine(" MEMO, ")
            sbSql.AppendLine(" CHECK_FL, ")
            sbSql.AppendLine(" DEN_FL, ")
            sbSql.AppendLine(" PACKLIST_FL, ")
            sbSql.AppendLine(" INVOICE_FL, ")
            sbSql.AppendLine(" TENSO_FL, ")
            sbSql.AppendLine(" SEIQ_FL, ")
            sbSql.AppendLine(" IMPORT_FL, ")
            sbSql.AppendLine(" TOTAL_KIN, ")
            sbSql.AppendLine(" LINE_CNT, ")
            sbSql.AppendLine(" MNT_PG_ID, ")
            sbSql.AppendLine(" MNT_PC_NM, ")
            sbSql.AppendLine(" TRK_YMD, ")
            sbSql.AppendLine(" MNT_YMD, ")
            sbSql.AppendLine(" CHG_YMD, ")
            sbSql.AppendLine(" INPMAN, ")
            sbSql.AppendLine(" CNTER ")
            sbSql.AppendLine(") VALUES (")
            ' Code and date columns are quoted with doubled single quotes, while name, address and
            ' memo columns use N'' Unicode literals passed through Com06.Com06_ForSql.
            sbSql.AppendLine(" '" & Replace(PI_HdStruct.KAISYA_CD, "'", "''") & "', ")
            sbSql.AppendLine(" " & PI_HdStruct.DATA_NO & ", ")
            sbSql.AppendLine(" '" & Replace(PI_HdStruct.SETL_YMD, "'", "''") & "', ")
            sbSql.AppendLine(" '" & Replace(PI_HdStruct.MON_SIMYMD, "'", "''") & "', ")
            sbSql.AppendLine(" '" & Replace(PI_HdStruct.DEN_YMD, "'", "''") & "', ")
            sbSql.AppendLine(" '" & Replace(PI_HdStruct.HAIT_YMD, "'", "''") & "', ")
            sbSql.AppendLine(" '" & Replace(PI_HdStruct.TIKU_CD, "'", "''") & "', ")
            sbSql.AppendLine(" " & PI_HdStruct.DEN_NO & ", ")
            sbSql.AppendLine(" '" & Replace(PI_HdStruct.SEQSK_CD, "'", "''") & "', ")
            sbSql.AppendLine(" '" & Replace(PI_HdStruct.TOKSK_CD, "'", "''") & "', ")
            sbSql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.TOKSK_NM1, False) & "', ")
            sbSql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.TOKSK_NM2, False) & "', ")
            sbSql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.GOTANTOU, False) & "', ")
            ' Flags and numeric fields are concatenated unquoted, like the numbers in the history
            ' routines.
            sbSql.AppendLine(" " & PI_HdStruct.GENKAKE_FL & ", ")
            sbSql.AppendLine(" " & PI_HdStruct.TAX_PROC_FL & ", ")
            sbSql.AppendLine(" " & PI_HdStruct.JDATA_NO & ", ")
            sbSql.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.JYU_NO.Trim.PadLeft(9), False) & "', ")
            sbSql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.TOKSK_TNO, False) & "', ")
            sbSql.AppendLine(" '" & Replace(PI_HdStruct.TAN_CD, "'", "''") & "', ")
            sbSql.AppendLine(" '" & Replace(PI_HdStruct.BUKA_CD, "'", "''") & "', ")
            sbSql.AppendLine(" '" & Replace(PI_HdStruct.JIGYOU_CD, "'", "''") & "', ")
            sbSql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.KENMEI, False) & "', ")
            sbSql.AppendLine(" '" & Replace(PI_HdStruct.NOUNYU_CD, "'", "''") & "', ")
            sbSql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.NOUNYU_NM1, False) & "', ")
            sbSql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.NOUNYU_NM2, False) & "', ")
            sbSql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.POST_NO, False) & "', ")
            sbSql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.ADR1, False) & "', ")
            sbSql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.ADR2, False) & "', ")
            sbSql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.ADR3, False) & "', ")
            sbSql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.ADR4, False) & "', ")
            sbSql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.TELNO, False) & "', ")
            sbSql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.FAXNO, False) & "', ")
            sbSql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.NOUNYU_GOTANTOU, False) & "', ")
            sbSql.AppendLine(" '" & Replace(PI_HdStruct.SIME_YMD, "'", "''") & "', ")
            sbSql.AppendLine(" " & PI_HdStruct.KEIJO_FL & ", ")
            sbSql.AppendLine(" '" & Replace(PI_HdStruct.TEKI_CD, "'", "''") & "', ")
            sbSql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.TEKI_NM1, False) & "', ")
            sbSql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.TEKI_NM2, False) & "', ")
            sbSql.AppendLine(" '" & Replace(PI_HdStruct.TUKA_CD, "'", "''") & "', ")
            sbSql.AppendLine(" " & PI_HdStruct.RATE & ", ")
            sbSql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.SHIP_VIA, False) & "', ")
            sbSql.AppendLine(" N'" & Replace(PI_HdStruct.VESSEL_NAME_TITLE, "'", "''") & "', ")
            sbSql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.VESSEL_NAME, False) & "', ")
            sbSql.AppendLine(" " & PI_HdStruct.HAIFU_SUMI_FL & ", ")
            sbSql.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.MEMO, False) & "', ")
            sbSql.AppendLine(" " & PI_HdStruct.CHECK_FL & ", ")
            sbSql.AppendLine(" " & PI_HdStruct.DEN_FL & ", ")
            sbSql.AppendLine(" " & PI_HdStruct.PACKLIST_FL & ", ")
            sbSql.AppendLine(" " & PI_HdStruct.INVOICE_FL & ", ")
            sbSql.AppendLine(" " & PI_HdStruct.TENSO_FL & ", ")
            sbSql.AppendLine(" " & PI_HdStruct.SEIQ_FL & ", ")
            sbSql.AppendLine(" " & PI_HdStruct.IMPORT_FL & ", ")

            ' TOTAL_KIN and LINE_CNT are not read from the header structure; they are recalculated
            ' here from the detail lines.
            Dim iTotalZeroHu As Decimal = 0
            Dim siLINE_CNT As Integer = 0
            Dim ii As Integer

            For ii = 0 To PI_HdStruct.Bd.Count - 1

                ' Only detail lines marked Add or Upd take part, so lines with any other
                ' KousinSiji value are ignored entirely.
                If PI_HdStruct.Bd(ii).KousinSiji = enmKouSiji.Add Or PI_HdStruct.Bd(ii).KousinSiji = enmKouSiji.Upd Then

                    If Not PI_HdStruct.Bd(ii).DelChk Then
                        ' Each kept, non-deleted line adds its ZEIOFF plus IKKATUZEI. For example,
                        ' lines of 1000+80 and 500+40 give a total of 1620.
                        iTotalZeroHu = iTotalZeroHu + (PI_HdStruct.Bd(ii).ZEIOFF + PI_HdStruct.Bd(ii).IKKATUZEI)
                    End If

                    If Not PI_HdStruct.Bd(ii).DelChk Then
                        ' Lines with DENKU_CD "991" or "992" always count toward LINE_CNT. Any
                        ' other line counts only when its LINE_NO is below
                        ' FK01.gunyNEBIKI_LAST_LINE_NO. With a threshold of 90, for example,
                        ' ordinary lines numbered 1, 2 and 95 give a count of 2.
                        If PI_HdStruct.Bd(ii).DENKU_CD = "991" _
                           Or PI_HdStruct.Bd(ii).DENKU_CD = "992" Then
                            siLINE_CNT = siLINE_CNT + 1
                        Else
                            If PI_HdStruct.Bd(ii).LINE_NO < FK01.gunyNEBIKI_LAST_LINE_NO Then
                                siLINE_CNT = siLINE_CNT + 1
                            End If
                        End If
                    End If

                End If

            Next


            ' The two derived values go into the TOTAL_KIN and LINE_CNT positions, which come
            ' straight after IMPORT_FL in the column list.
            sbSql.AppendLine(" " & iTotalZeroHu & ", ")
            sbSql.AppendLine(" " & siLINE_CNT & ", ")
            ' MNT_PG_ID is the running program's ID. MNT_PC_NM takes the terminal name from
            ' FK01.
            sbSql.AppendLine(" '" & Com06.Com06_ForSql(FK01.gstrPgID) & "', ")
            sbSql.AppendLine(" N'" & Replace(FK01.gstrTanmatuName, "'", "''") & "', ")
            ' As in the history insert, one PI_MntYmd fills the registration, maintenance and
            ' change dates.
            sbSql.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")
            sbSql.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")
            sbSql.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")
            ' The operator here comes from the header structure, while the D08 history routines
            ' take it from FK01.gstrInpMan.
            sbSql.AppendLine(" '" & Replace(PI_HdStruct.INPMAN, "'", "''") & "', ")
            ' A new header row always starts with CNTER at 0.
            sbSql.AppendLine(" " & 0 & " ")
            sbSql.AppendLine(") ")

            '追加実行
            iRecCnt = 0
            ' As with the history insert, only the error code is checked and the affected-row
            ' count is not.
            intErr = m_Com01.RunSql(sbSql.ToString, iRecCnt)

            ' The error mapping matches the history insert, but the message suffix identifies the
            ' header only by its DATA_NO.
            If intErr = Com01Def.Com01Err.PrKeyErr Then
                '追加実行が主キー重複によるエラーの場合

                PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf
                PO_ErrMsg = PO_ErrMsg & "(売上データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"

            ElseIf intErr = Com01Def.Com01Err.LockErr Then
                '追加実行がロックエラーの場合

                PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf
                PO_ErrMsg = PO_ErrMsg & "(売上データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"

            ElseIf intErr <> Com01Def.Com01Err.Ok Then
                '追加実行がエラーの場合

                PO_ErrMsg = "売上データヘッダの追加に失敗しました。" & vbCrLf
                PO_ErrMsg = PO_ErrMsg & "(売上データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
            Else

                '追加成功
                PO_DenNoMsg = "登録した伝票Noは" & vbCrLf & "[" & PI_HdStruct.DEN_NO & "]です。"

                ' Success is the only path that sets 0 and fills PO_DenNoMsg with the registered
                ' slip number.
                iRtn = 0
            End If

        Catch ex As Exception
            ' Any exception, including one from reading the Bd list or a field of the structure,
            ' ends here with the class and method name appended to the message.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try

        ' Returns 0 on success and -255 on every failure.
        Return iRtn
    End Function
End Class
