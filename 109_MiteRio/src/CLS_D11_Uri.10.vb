' Builds and runs the SQL for sales slips, which have one header row in D11_URI_HD and body lines
' in D12_URI_BD. The methods rewrite one body line, delete one or all body lines, and copy a
' slip's current header row and all its body rows into DR11_URI_HD_LOG and DR12_URI_BD_LOG. Each
' method assembles its statement as text, passes string values through Com06.Com06_ForSql, runs it
' through the shared m_Com01.RunSql, and maps the returned Com01Err to 0 or -255 with a message in
' PO_ErrMsg. The log inserts read the live rows with INSERT ... SELECT, so they capture the
' earlier state only when called before the update or delete of that slip. After Delete_D12_URI_BD
' has removed all lines, they find no body lines to copy.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Math
Imports CASTCommon
Imports JBCommon
Imports System.Text

Partial Public Class CLS_D11_Uri

    ''' <summary>
    ''' 売上ボディデータ更新
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">データ№</param>
    ''' <param name="PI_BdStruct">売上データボディ構造体</param>
    ''' <param name="PI_MntYmd">更新日付</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:処理成功 0以外:エラー発生</returns>
    ''' <remarks>売上ボディデータを更新します。</remarks>
    Public Function Update_D12_URI_BD(ByVal PI_KaisyaCd As String, _
                                      ByVal PI_DataNo As Integer, _
                                      ByRef PI_BdStruct As gtypUriBd, _
                                      ByVal PI_MntYmd As String, _
                                      ByRef PO_ErrMsg As String) As Integer

        ' RunSql fills this with the number of rows the UPDATE touched. Only the OK branch reads
        ' it, and there 0 means no row matched the three key columns.
        Dim intCnt As Integer
        ' Holds the outcome of RunSql. The Select Case below turns each value into a return code
        ' and, on failure, a message.
        Dim udtRtnCd As Com01Def.Com01Err
        Dim udtSb As New StringBuilder

        ' -255 is the result for every failure, including an exception. Only the success branches
        ' replace it with 0.
        Update_D12_URI_BD = -255

        Try

            ' Cleared first, so a successful call hands back an empty message whatever the
            ' variable held before.
            PO_ErrMsg = ""
            udtSb.Length = 0

            '売上データテーブル更新SQL作成
            udtSb.AppendLine("UPDATE D12_URI_BD SET ")
            ' Numeric fields are turned into text by the & operator and placed unquoted. Text
            ' fields go through Com06.Com06_ForSql and are wrapped in single quotes, and some of
            ' them also get the N prefix.
            udtSb.AppendLine(" LINE_NO = " & PI_BdStruct.LINE_NO & ", ")
            udtSb.AppendLine(" DENKU_CD = '" & Com06.Com06_ForSql(PI_BdStruct.DENKU_CD, False) & "', ")
            udtSb.AppendLine(" JDATA_NO = " & PI_BdStruct.JDATA_NO & ", ")
            ' The order number is trimmed and then right-aligned to 9 characters, so "123" is
            ' stored as six spaces followed by "123". PadLeft never shortens a value, so one
            ' longer than 9 characters is stored at full length.
            udtSb.AppendLine(" JYU_NO = '" & Com06.Com06_ForSql(PI_BdStruct.JYU_NO.Trim().PadLeft(9), False) & "', ")
            udtSb.AppendLine(" JMEI_SEQ = " & PI_BdStruct.JMEI_SEQ & ", ")
            udtSb.AppendLine(" SOUKO_CD = '" & Com06.Com06_ForSql(PI_BdStruct.SOUKO_CD, False) & "', ")
            udtSb.AppendLine(" HIN_CD = '" & Com06.Com06_ForSql(PI_BdStruct.HIN_CD, False) & "', ")
            udtSb.AppendLine(" LOT_RENBAN = " & PI_BdStruct.LOT_RENBAN & ", ")
            udtSb.AppendLine(" LOT_NO = '" & Com06.Com06_ForSql(PI_BdStruct.LOT_NO, False) & "', ")
            udtSb.AppendLine(" SELL_BY_YMD = '" & Com06.Com06_ForSql(PI_BdStruct.SELL_BY_YMD, False) & "', ")
            ' The N'' literals mark these text values as national character (Unicode) strings.
            ' Dropping the N could lose characters outside the database code page.
            udtSb.AppendLine(" HIN_NM1 = N'" & Com06.Com06_ForSql(PI_BdStruct.HIN_NM1, False) & "', ")
            udtSb.AppendLine(" KIKAKU = N'" & Com06.Com06_ForSql(PI_BdStruct.KIKAKU, False) & "', ")
            udtSb.AppendLine(" HIN_SYU_CD = '" & Com06.Com06_ForSql(PI_BdStruct.HIN_SYU_CD, False) & "', ")
            udtSb.AppendLine(" KAZEI_CD = '" & Com06.Com06_ForSql(PI_BdStruct.KAZEI_CD, False) & "', ")
            udtSb.AppendLine(" ZEIRIT = " & PI_BdStruct.ZEIRIT & ", ")
            udtSb.AppendLine(" TANKA_FL = '" & Com06.Com06_ForSql(PI_BdStruct.TANKA_FL, False) & "', ")
            udtSb.AppendLine(" G_TANKA_FL = '" & Com06.Com06_ForSql(PI_BdStruct.G_TANKA_FL, False) & "', ")
            udtSb.AppendLine(" IRI_SUR = " & PI_BdStruct.IRI_SUR & ", ")
            udtSb.AppendLine(" CASE_SUR = " & PI_BdStruct.CASE_SUR & ", ")
            udtSb.AppendLine(" TANI_JUR = " & PI_BdStruct.TANI_JUR & ", ")
            udtSb.AppendLine(" SUR = " & PI_BdStruct.SUR & ", ")
            udtSb.AppendLine(" TANI_NM = N'" & Com06.Com06_ForSql(PI_BdStruct.TANI_NM, False) & "', ")
            '版修正に伴うロジック対処
            If PI_BdStruct.JUR <= 9999999 Then
                ' JUR is written only when it is at most 9999999. 9999999 is stored as is, while
                ' 10000000 takes the Else branch and stores 0. Negative values pass the test
                ' unchanged, and no other numeric column gets such a check here.
                udtSb.AppendLine(" JUR = " & PI_BdStruct.JUR & ", ")
            Else
                udtSb.AppendLine(" JUR = 0, ")
            End If
            udtSb.AppendLine(" TANKA = " & PI_BdStruct.TANKA & ", ")
            udtSb.AppendLine(" KIN = " & PI_BdStruct.KIN & ", ")
            udtSb.AppendLine(" ZEIOFF = " & PI_BdStruct.ZEIOFF & ", ")
            udtSb.AppendLine(" ZEI = " & PI_BdStruct.ZEI & ", ")
            udtSb.AppendLine(" IKKATUZEI = " & PI_BdStruct.IKKATUZEI & ", ")
            udtSb.AppendLine(" GENTANKA = " & PI_BdStruct.GENTANKA & ", ")
            udtSb.AppendLine(" GEN_ZEIOFF = " & PI_BdStruct.GEN_ZEIOFF & ", ")
            udtSb.AppendLine(" GEN_ZEIOFF_MOTO = " & PI_BdStruct.GEN_ZEIOFF_MOTO & ", ")
            udtSb.AppendLine(" HAIFU_KIN = " & PI_BdStruct.HAIFU_KIN & ", ")
            udtSb.AppendLine(" GAI_TANKA = " & PI_BdStruct.GAI_TANKA & ", ")
            udtSb.AppendLine(" GAI_KIN = " & PI_BdStruct.GAI_KIN & ", ")
            udtSb.AppendLine(" BIKOU = N'" & Com06.Com06_ForSql(PI_BdStruct.BIKOU, False) & "', ")
            udtSb.AppendLine(" BIKOU2 = N'" & Com06.Com06_ForSql(PI_BdStruct.BIKOU2, False) & "', ")
            udtSb.AppendLine(" CHECK_MK = " & PI_BdStruct.CHECK_MK & ", ")
            udtSb.AppendLine(" UGSF_FL = " & PI_BdStruct.UGSF_FL & ", ")
            ' Both date columns get the same value from PI_MntYmd. The date stored in the
            ' structure is not used.
            udtSb.AppendLine(" MNT_YMD = '" & Com06.Com06_ForSql(PI_MntYmd, False) & "', ")
            udtSb.AppendLine(" CHG_YMD = '" & Com06.Com06_ForSql(PI_MntYmd, False) & "', ")
            ' INPMAN here comes from the structure the caller filled. The log methods below
            ' instead use FK01.gstrInpMan when logging a delete.
            udtSb.AppendLine(" INPMAN = '" & Com06.Com06_ForSql(PI_BdStruct.INPMAN, False) & "', ")
            ' The counter is raised by the database, not taken from the structure, so each
            ' successful update adds exactly one to the stored value.
            udtSb.AppendLine(" CNTER = (CNTER + 1) ")
            ' DATA_NO comes from PI_DataNo, while MEI_SEQ comes from the structure, so the caller
            ' must make both refer to the same slip line.
            udtSb.AppendLine("WHERE ")
            ' MEI_SEQ is matched in the WHERE clause but never assigned in SET, so this statement
            ' cannot move a line to another sequence number.
            udtSb.AppendLine(" DATA_NO = " & PI_DataNo & " AND ")
            udtSb.AppendLine(" MEI_SEQ = " & PI_BdStruct.MEI_SEQ & " AND ")
            ' KAISYA_CD is the last condition and has no trailing AND. When conditions are
            ' reordered, only the final one may drop the AND.
            udtSb.AppendLine(" KAISYA_CD = '" & Com06.Com06_ForSql(PI_KaisyaCd, False) & "' ")

            'SQL実行
            udtRtnCd = m_Com01.RunSql(udtSb.ToString, intCnt)

            ' Only OK with a nonzero count returns 0. Every other path leaves the -255 set at the
            ' start.
            Select Case udtRtnCd
                Case Com01Def.Com01Err.OK
                    ' A run that succeeds but touches no row counts as not found. The function
                    ' then exits with -255 and the message names the data number and line
                    ' sequence.
                    If intCnt = 0 Then
                        PO_ErrMsg = "更新データがありませんでした。" & vbNewLine & _
                                    "(売上データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                        Exit Function
                    Else
                        ' Any nonzero count returns 0. The key normally picks one line, but
                        ' several matching rows would also count as success.
                        Return 0
                    End If
                ' Lock conflicts get their own message, saying that this or another terminal is
                ' processing the data. The result stays -255.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbNewLine & _
                                "(売上データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Function

                ' Every other code falls here with a generic failure message, including PrKeyErr,
                ' which this method does not single out.
                Case Else
                    PO_ErrMsg = "売上データボディの更新に失敗しました。" & vbNewLine & _
                                "(売上データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Function
            End Select

        Catch exExcept As Exception
            Dim st As New StackTrace()
            ' Frame 0 is the method running now, so the message names this class and method after
            ' the exception text.
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = exExcept.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString & vbNewLine & sf.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' 売上データボディの行削除
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">データ№</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PI_MeiSeq">明細ＳＥＱ(省略可)</param>
    ''' <returns>0:処理成功 0以外:処理失敗</returns>
    Public Function Delete_D12_URI_BD(ByVal PI_KaisyaCd As String, _
                                      ByVal PI_DataNo As Integer, _
                                      ByRef PO_ErrMsg As String, _
                                      Optional ByVal PI_MeiSeq As Integer = -1) As Integer

        ' Built by plain string concatenation rather than a StringBuilder, so the statement has no
        ' line breaks.
        Dim strSql As String
        Dim udtRtnCd As Com01Def.Com01Err

        ' -255 is the result for every failure, including an exception. Only the OK branch returns
        ' 0.
        Delete_D12_URI_BD = -255

        Try

            PO_ErrMsg = ""
            strSql = ""

            ' With PI_MeiSeq left at its default of -1, the statement removes every line of the
            ' slip. Passing 3 for slip 100 gives WHERE DATA_NO = 100 AND MEI_SEQ = 3 AND KAISYA_CD
            ' = '...', which removes one line.
            strSql = strSql & "DELETE FROM D12_URI_BD "
            strSql = strSql & "WHERE "
            ' The optional MEI_SEQ condition ends in AND, so the KAISYA_CD condition must stay
            ' last to close the clause.
            strSql = strSql & " DATA_NO = " & PI_DataNo & " AND "

            '明細SEQ省略でない場合
            If PI_MeiSeq <> -1 Then
                ' -1 is the marker for an omitted sequence. Passing -1 therefore always deletes
                ' all lines, never a line whose MEI_SEQ is -1.
                strSql = strSql & " MEI_SEQ = " & PI_MeiSeq & " AND "
            End If

            strSql = strSql & " KAISYA_CD = '" & Com06.Com06_ForSql(PI_KaisyaCd, False) & "' "

            'SQL実行
            udtRtnCd = m_Com01.RunSql(strSql, 0)

            ' The affected row count is not checked, so deleting lines that do not exist still
            ' returns 0.
            Select Case udtRtnCd
                Case Com01Def.Com01Err.OK
                    Return 0
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    ' The message tail names the line sequence when one was given, and [全て]
                    ' ("all") when the whole slip was targeted. This matches the WHERE clause
                    ' built above.
                    If PI_MeiSeq <> -1 Then
                        PO_ErrMsg = PO_ErrMsg & vbNewLine & _
                                    "(売上データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_MeiSeq & "])"
                    Else
                        PO_ErrMsg = PO_ErrMsg & vbNewLine & _
                                    "(売上データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て])"
                    End If
                    Exit Function
                ' Any code other than OK or LockErr, PrKeyErr included, gets the generic failure
                ' message and keeps -255.
                Case Else
                    PO_ErrMsg = "売上データボディの更新に失敗しました。"
                    If PI_MeiSeq <> -1 Then
                        PO_ErrMsg = PO_ErrMsg & vbNewLine & _
                                    "(売上データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_MeiSeq & "])"
                    Else
                        PO_ErrMsg = PO_ErrMsg & vbNewLine & _
                                    "(売上データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て])"
                    End If
                    Exit Function
            End Select

        Catch exExcept As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' Same message layout as the update method: the exception text, a blank line, the
            ' class, then the method name.
            PO_ErrMsg = exExcept.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString & vbNewLine & sf.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' 売上ヘッダーログテーブル追加
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">データ№</param>
    ''' <param name="PI_LogKbn">ログ区分</param>
    ''' <param name="PI_MntYmd">更新日時</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了 0以外:異常終了</returns>
    ''' <remarks>売上情報の更新前に、変更前情報をログテーブルに登録します。</remarks>
    Public Function Insert_DR11_URI_HD_LOG(ByVal PI_KaisyaCd As String,
                                           ByVal PI_DataNo As Integer,
                                           ByVal PI_LogKbn As FKDef.genmLogKbn,
                                           ByVal PI_MntYmd As String,
                                           ByRef PO_ErrMsg As String) As Integer

        ' The Select Case near the end maps this to the return code, with PrKeyErr and LockErr
        ' getting their own messages.
        Dim udtRtnCd As Com01Def.Com01Err
        Dim udtSb As New StringBuilder

        ' -255 is the result for every failure, including an exception. Only the OK branch returns
        ' 0.
        Insert_DR11_URI_HD_LOG = -255

        Try

            PO_ErrMsg = ""
            udtSb.Length = 0

            '売上ヘッダログ登録SQL
            udtSb.AppendLine("INSERT INTO DR11_URI_HD_LOG (")
            udtSb.AppendLine(" KAISYA_CD, ")
            udtSb.AppendLine(" DATA_NO, ")
            udtSb.AppendLine(" SETL_YMD, ")
            udtSb.AppendLine(" MON_SIMYMD, ")
            udtSb.AppendLine(" DEN_YMD, ")                                                  '(2014/08/04)
            udtSb.AppendLine(" HAIT_YMD, ")
            udtSb.AppendLine(" TIKU_CD, ")
            udtSb.AppendLine(" DEN_NO, ")
            udtSb.AppendLine(" SEQSK_CD, ")
            udtSb.AppendLine(" TOKSK_CD, ")
            udtSb.AppendLine(" TOKSK_NM1, ")
            udtSb.AppendLine(" TOKSK_NM2, ")
            udtSb.AppendLine(" GOTANTOU, ")
            udtSb.AppendLine(" GENKAKE_FL, ")
            udtSb.AppendLine(" TAX_PROC_FL, ")
            udtSb.AppendLine(" JDATA_NO, ")
            udtSb.AppendLine(" JYU_NO, ")
            udtSb.AppendLine(" TOKSK_TNO, ")
            udtSb.AppendLine(" TAN_CD, ")
            udtSb.AppendLine(" BUKA_CD, ")
            udtSb.AppendLine(" JIGYOU_CD, ")
            udtSb.AppendLine(" KENMEI, ")
            udtSb.AppendLine(" NOUNYU_CD, ")
            udtSb.AppendLine(" NOUNYU_NM1, ")
            udtSb.AppendLine(" NOUNYU_NM2, ")
            udtSb.AppendLine(" POST_NO, ")
            udtSb.AppendLine(" ADR1, ")
            udtSb.AppendLine(" ADR2, ")
            udtSb.AppendLine(" ADR3, ")
            udtSb.AppendLine(" ADR4, ")
            udtSb.AppendLine(" TELNO, ")
            udtSb.AppendLine(" FAXNO, ")
            udtSb.AppendLine(" NOUNYU_GOTANTOU, ")
            udtSb.AppendLine(" SIME_YMD, ")
            udtSb.AppendLine(" KEIJO_FL, ")
            udtSb.AppendLine(" TEKI_CD, ")
            udtSb.AppendLine(" TEKI_NM1, ")
            udtSb.AppendLine(" TEKI_NM2, ")
            udtSb.AppendLine(" TUKA_CD, ")
            udtSb.AppendLine(" RATE, ")
            udtSb.AppendLine(" SHIP_VIA, ")
            udtSb.AppendLine(" VESSEL_NAME_TITLE, ")                                        '(2014/08/04)
            udtSb.AppendLine(" VESSEL_NAME, ")                                              '(2014/08/04)
            udtSb.AppendLine(" HAIFU_SUMI_FL, ")
            udtSb.AppendLine(" MEMO, ")
            udtSb.AppendLine(" CHECK_FL, ")
            udtSb.AppendLine(" DEN_FL, ")
            udtSb.AppendLine(" PACKLIST_FL, ")
            udtSb.AppendLine(" INVOICE_FL, ")
            udtSb.AppendLine(" TENSO_FL, ")
            udtSb.AppendLine(" SEIQ_FL, ")
            udtSb.AppendLine(" IMPORT_FL, ")
            udtSb.AppendLine(" LOG_FL, ")
            udtSb.AppendLine(" TOTAL_KIN, ")
            udtSb.AppendLine(" LINE_CNT, ")
            udtSb.AppendLine(" MNT_PG_ID, ")
            udtSb.AppendLine(" MNT_PC_NM, ")
            udtSb.AppendLine(" TRK_YMD, ")
            udtSb.AppendLine(" MNT_YMD, ")
            udtSb.AppendLine(" CHG_YMD, ")
            udtSb.AppendLine(" INPMAN, ")
            udtSb.AppendLine(" CNTER ")
            udtSb.AppendLine(") ")
            ' Each selected value comes from header row UH except where a value is computed or
            ' comes from a parameter. Those are TENSO_FL in one case, LOG_FL, MNT_PG_ID,
            ' MNT_PC_NM, MNT_YMD, CHG_YMD and, for deletes, INPMAN.
            udtSb.AppendLine("SELECT ")
            udtSb.AppendLine(" UH.KAISYA_CD, ")
            udtSb.AppendLine(" UH.DATA_NO, ")
            udtSb.AppendLine(" UH.SETL_YMD, ")
            udtSb.AppendLine(" UH.MON_SIMYMD, ")
            udtSb.AppendLine(" UH.DEN_YMD, ")                                               '(2014/08/04)
            udtSb.AppendLine(" UH.HAIT_YMD, ")
            udtSb.AppendLine(" UH.TIKU_CD, ")
            udtSb.AppendLine(" UH.DEN_NO, ")
            udtSb.AppendLine(" UH.SEQSK_CD, ")
            udtSb.AppendLine(" UH.TOKSK_CD, ")
            udtSb.AppendLine(" UH.TOKSK_NM1, ")
            udtSb.AppendLine(" UH.TOKSK_NM2, ")
            udtSb.AppendLine(" UH.GOTANTOU, ")
            udtSb.AppendLine(" UH.GENKAKE_FL, ")
            udtSb.AppendLine(" UH.TAX_PROC_FL, ")
            udtSb.AppendLine(" UH.JDATA_NO, ")
            udtSb.AppendLine(" UH.JYU_NO, ")
            udtSb.AppendLine(" UH.TOKSK_TNO, ")
            udtSb.AppendLine(" UH.TAN_CD, ")
            udtSb.AppendLine(" UH.BUKA_CD, ")
            udtSb.AppendLine(" UH.JIGYOU_CD, ")
            udtSb.AppendLine(" UH.KENMEI, ")
            udtSb.AppendLine(" UH.NOUNYU_CD, ")
            udtSb.AppendLine(" UH.NOUNYU_NM1, ")
            udtSb.AppendLine(" UH.NOUNYU_NM2, ")
            udtSb.AppendLine(" UH.POST_NO, ")
            udtSb.AppendLine(" UH.ADR1, ")
            udtSb.AppendLine(" UH.ADR2, ")
            udtSb.AppendLine(" UH.ADR3, ")
            udtSb.AppendLine(" UH.ADR4, ")
            udtSb.AppendLine(" UH.TELNO, ")
            udtSb.AppendLine(" UH.FAXNO, ")
            udtSb.AppendLine(" UH.NOUNYU_GOTANTOU, ")
            udtSb.AppendLine(" UH.SIME_YMD, ")
            udtSb.AppendLine(" UH.KEIJO_FL, ")
            udtSb.AppendLine(" UH.TEKI_CD, ")
            udtSb.AppendLine(" UH.TEKI_NM1, ")
            udtSb.AppendLine(" UH.TEKI_NM2, ")
            udtSb.AppendLine(" UH.TUKA_CD, ")
            udtSb.AppendLine(" UH.RATE, ")
            udtSb.AppendLine(" UH.SHIP_VIA, ")
            udtSb.AppendLine(" UH.VESSEL_NAME_TITLE, ")                                     '(2014/08/04)
            udtSb.AppendLine(" UH.VESSEL_NAME, ")                                           '(2014/08/04)
            udtSb.AppendLine(" UH.HAIFU_SUMI_FL, ")
            udtSb.AppendLine(" UH.MEMO, ")
            udtSb.AppendLine(" UH.CHECK_FL, ")
            udtSb.AppendLine(" UH.DEN_FL, ")
            udtSb.AppendLine(" UH.PACKLIST_FL, ")
            udtSb.AppendLine(" UH.INVOICE_FL, ")
            ' Only a delete log with AKAKUROTENKI_KBN set to Ari rewrites TENSO_FL. There, 1 is
            ' stored as 2 and any other value is copied unchanged. Every other case copies the
            ' header value as is.
            If PI_LogKbn = FKDef.genmLogKbn.Delete Then
                ' For a delete log made while FK01.gunyAKAKUROTENKI_KBN is Ari, a header with
                ' TENSO_FL 1 is logged with 2, and a header with 0 is logged with 0. Only the log
                ' row gets the changed value; the header row itself is not written here.
                If FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                    udtSb.AppendLine(" (CASE UH.TENSO_FL ")
                    udtSb.AppendLine("   WHEN " & 1 & " THEN " & 2 & " ")
                    udtSb.AppendLine("   ELSE UH.TENSO_FL ")
                    udtSb.AppendLine("  END) AS TENSO_FL, ")
                Else
                    udtSb.AppendLine(" UH.TENSO_FL, ")
                End If
            Else
                udtSb.AppendLine(" UH.TENSO_FL, ")
            End If
            udtSb.AppendLine(" UH.SEIQ_FL, ")
            udtSb.AppendLine(" UH.IMPORT_FL, ")
            ' The log type is written into LOG_FL as its integer value inside a quoted string.
            udtSb.AppendLine(" '" & CInt(PI_LogKbn) & "', ")
            udtSb.AppendLine(" UH.TOTAL_KIN, ")
            udtSb.AppendLine(" UH.LINE_CNT, ")
            ' The program ID written to the log is the running program's.
            udtSb.AppendLine(" '" & Com06.Com06_ForSql(FK01.gstrPgID, False) & "', ")                                                                    '.NET対応
            ' FK01.gstrTanmatuName fills MNT_PC_NM, so the log names the terminal making this
            ' call, not the one that last saved the header.
            udtSb.AppendLine(" '" & Com06.Com06_ForSql(FK01.gstrTanmatuName, False) & "', ")
            ' TRK_YMD keeps the header's own value, while the next two lines put PI_MntYmd into
            ' both MNT_YMD and CHG_YMD.
            udtSb.AppendLine(" UH.TRK_YMD, ")
            udtSb.AppendLine(" '" & Com06.Com06_ForSql(PI_MntYmd, False) & "', ")
            udtSb.AppendLine(" '" & Com06.Com06_ForSql(PI_MntYmd, False) & "', ")
            ' A delete log records the current FK01 input user. Other log types keep the user
            ' already stored on the header.
            If PI_LogKbn = FKDef.genmLogKbn.Delete Then
                udtSb.AppendLine(" '" & Com06.Com06_ForSql(FK01.gstrInpMan, False) & "', ")
            Else
                udtSb.AppendLine(" UH.INPMAN, ")
            End If
            ' CNTER is copied as it stands, so the log row keeps the counter value the header had
            ' when the log was written.
            udtSb.AppendLine(" UH.CNTER ")
            udtSb.AppendLine("FROM ")
            ' The alias UH ties every selected column to D11_URI_HD. The WHERE clause below limits
            ' the copy to one slip of one company.
            udtSb.AppendLine(" D11_URI_HD AS UH ")
            udtSb.AppendLine("WHERE ")
            ' If no header matches, zero rows are inserted and the result is still OK. A missing
            ' header is not reported.
            udtSb.AppendLine(" UH.DATA_NO = " & PI_DataNo & " AND ")
            udtSb.AppendLine(" UH.KAISYA_CD = '" & Com06.Com06_ForSql(PI_KaisyaCd, False) & "' ")

            'SQL実行
            udtRtnCd = m_Com01.RunSql(udtSb.ToString, 0)

            ' Codes are matched by value, so the order of the Case branches does not change the
            ' result.
            Select Case udtRtnCd
                ' PrKeyErr means the database rejected the insert because a row with the same
                ' primary key already exists in the log table.
                Case Com01Def.Com01Err.PrKeyErr
                    ' The message identifies the rejected log row by its data number and
                    ' PI_MntYmd, the value written into MNT_YMD and CHG_YMD.
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbNewLine & _
                                "(売上履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Function
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbNewLine & _
                                "(売上履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Function
                ' Returns 0 whatever number of rows was copied, since no count is read back.
                Case Com01Def.Com01Err.OK
                    Return 0
                Case Else
                    PO_ErrMsg = "売上履歴データヘッダの追加に失敗しました。" & vbNewLine & _
                                "(売上履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Function
            End Select

        Catch exExcept As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = exExcept.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString & vbNewLine & sf.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' 売上ボディデータログテーブル追加
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">データ№</param>
    ''' <param name="PI_LogKbn">ログ区分</param>
    ''' <param name="PI_MntYmd">更新日時</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了 0以外:異常終了</returns>
    ''' <remarks>仮売上情報の更新前に、変更前情報を売上情報ログテーブルに登録します。</remarks>
    Public Function Insert_DR12_URI_BD_LOG_All(ByVal PI_KaisyaCd As String,
                                               ByVal PI_DataNo As Integer,
                                               ByVal PI_LogKbn As FKDef.genmLogKbn,
                                               ByVal PI_MntYmd As String,
                                               ByRef PO_ErrMsg As String) As Integer

        ' The Select Case near the end maps this to the return code, in the same way as the header
        ' log.
        Dim udtRtnCd As Com01Def.Com01Err
        Dim udtSb As New StringBuilder

        ' -255 is the result for every failure, including an exception. Only the OK branch returns
        ' 0.
        Insert_DR12_URI_BD_LOG_All = -255

        Try

            PO_ErrMsg = ""
            udtSb.Length = 0

            '売上ボディログ登録SQL
            udtSb.AppendLine("INSERT INTO DR12_URI_BD_LOG (")
            udtSb.AppendLine(" KAISYA_CD, ")
            udtSb.AppendLine(" DATA_NO, ")
            udtSb.AppendLine(" MEI_SEQ, ")
            udtSb.AppendLine(" LINE_NO, ")
            udtSb.AppendLine(" DENKU_CD, ")
            udtSb.AppendLine(" JDATA_NO, ")
            udtSb.AppendLine(" JYU_NO, ")
            udtSb.AppendLine(" JMEI_SEQ, ")
            udtSb.AppendLine(" SOUKO_CD, ")
            udtSb.AppendLine(" HIN_CD, ")
            udtSb.AppendLine(" LOT_RENBAN, ")
            udtSb.AppendLine(" LOT_NO, ")
            udtSb.AppendLine(" SELL_BY_YMD, ")
            udtSb.AppendLine(" HIN_NM1, ")
            udtSb.AppendLine(" KIKAKU, ")
            udtSb.AppendLine(" HIN_SYU_CD, ")
            udtSb.AppendLine(" KAZEI_CD, ")
            udtSb.AppendLine(" ZEIRIT, ")
            udtSb.AppendLine(" G_TANKA_FL, ")
            udtSb.AppendLine(" TANKA_FL, ")
            udtSb.AppendLine(" IRI_SUR, ")
            udtSb.AppendLine(" CASE_SUR, ")
            udtSb.AppendLine(" TANI_JUR, ")
            udtSb.AppendLine(" SUR, ")
            udtSb.AppendLine(" TANI_NM, ")
            udtSb.AppendLine(" JUR, ")
            udtSb.AppendLine(" TANKA, ")
            udtSb.AppendLine(" KIN, ")
            udtSb.AppendLine(" ZEIOFF, ")
            udtSb.AppendLine(" ZEI, ")
            udtSb.AppendLine(" IKKATUZEI, ")
            udtSb.AppendLine(" GENTANKA, ")
            udtSb.AppendLine(" GEN_ZEIOFF, ")
            udtSb.AppendLine(" GEN_ZEIOFF_MOTO, ")
            udtSb.AppendLine(" HAIFU_KIN, ")
            udtSb.AppendLine(" GAI_TANKA, ")
            udtSb.AppendLine(" GAI_KIN, ")
            udtSb.AppendLine(" BIKOU, ")
            udtSb.AppendLine(" BIKOU2, ")
            udtSb.AppendLine(" CHECK_MK, ")
            udtSb.AppendLine(" UGSF_FL, ")
            ' As in the header log, TRK_YMD keeps each line's own value, while MNT_YMD and CHG_YMD
            ' take PI_MntYmd for every copied line.
            udtSb.AppendLine(" TRK_YMD, ")
            udtSb.AppendLine(" MNT_YMD, ")
            udtSb.AppendLine(" CHG_YMD, ")
            udtSb.AppendLine(" INPMAN, ")
            udtSb.AppendLine(" CNTER ")
            udtSb.AppendLine(") ")
            udtSb.AppendLine("SELECT ")
            udtSb.AppendLine(" UB.KAISYA_CD, ")
            udtSb.AppendLine(" UB.DATA_NO, ")
            udtSb.AppendLine(" UB.MEI_SEQ, ")
            udtSb.AppendLine(" UB.LINE_NO, ")
            udtSb.AppendLine(" UB.DENKU_CD, ")
            udtSb.AppendLine(" UB.JDATA_NO, ")
            udtSb.AppendLine(" UB.JYU_NO, ")
            udtSb.AppendLine(" UB.JMEI_SEQ, ")
            udtSb.AppendLine(" UB.SOUKO_CD, ")
            udtSb.AppendLine(" UB.HIN_CD, ")
            udtSb.AppendLine(" UB.LOT_RENBAN, ")
            udtSb.AppendLine(" UB.LOT_NO, ")
            udtSb.AppendLine(" UB.SELL_BY_YMD, ")
            udtSb.AppendLine(" UB.HIN_NM1, ")
            udtSb.AppendLine(" UB.KIKAKU, ")
            udtSb.AppendLine(" UB.HIN_SYU_CD, ")
            udtSb.AppendLine(" UB.KAZEI_CD, ")
            udtSb.AppendLine(" UB.ZEIRIT, ")
            udtSb.AppendLine(" UB.G_TANKA_FL, ")
            udtSb.AppendLine(" UB.TANKA_FL, ")
            udtSb.AppendLine(" UB.IRI_SUR, ")
            udtSb.AppendLine(" UB.CASE_SUR, ")
            udtSb.AppendLine(" UB.TANI_JUR, ")
            udtSb.AppendLine(" UB.SUR, ")
            udtSb.AppendLine(" UB.TANI_NM, ")
            udtSb.AppendLine(" UB.JUR, ")
            udtSb.AppendLine(" UB.TANKA, ")
            udtSb.AppendLine(" UB.KIN, ")
            udtSb.AppendLine(" UB.ZEIOFF, ")
            udtSb.AppendLine(" UB.ZEI, ")
            udtSb.AppendLine(" UB.IKKATUZEI, ")
            udtSb.AppendLine(" UB.GENTANKA, ")
            udtSb.AppendLine(" UB.GEN_ZEIOFF, ")
            udtSb.AppendLine(" UB.GEN_ZEIOFF_MOTO, ")
            udtSb.AppendLine(" UB.HAIFU_KIN, ")
            udtSb.AppendLine(" UB.GAI_TANKA, ")
            udtSb.AppendLine(" UB.GAI_KIN, ")
            udtSb.AppendLine(" UB.BIKOU, ")
            udtSb.AppendLine(" UB.BIKOU2, ")
            udtSb.AppendLine(" UB.CHECK_MK, ")
            udtSb.AppendLine(" UB.UGSF_FL, ")
            udtSb.AppendLine(" UB.TRK_YMD, ")
            udtSb.AppendLine(" '" & Com06.Com06_ForSql(PI_MntYmd, False) & "', ")
            udtSb.AppendLine(" '" & Com06.Com06_ForSql(PI_MntYmd, False) & "', ")
            ' PI_LogKbn only decides whose name goes into INPMAN. Unlike the header log, this
            ' table receives no log-type column.
            If PI_LogKbn = FKDef.genmLogKbn.Delete Then
                udtSb.AppendLine(" '" & Com06.Com06_ForSql(FK01.gstrInpMan, False) & "', ")
            Else
                udtSb.AppendLine(" UB.INPMAN, ")
            End If
            ' When callers log before calling Update_D12_URI_BD, which adds one to CNTER, each log
            ' line holds the counter as it was before that update.
            udtSb.AppendLine(" UB.CNTER ")
            udtSb.AppendLine("FROM ")
            ' The alias UB ties every selected column to D12_URI_BD. The WHERE clause below limits
            ' the copy to one slip of one company.
            udtSb.AppendLine(" D12_URI_BD AS UB ")
            udtSb.AppendLine("WHERE ")
            ' There is no MEI_SEQ filter, so every line of the slip is copied in one statement. A
            ' slip with no lines inserts nothing and still returns 0.
            udtSb.AppendLine(" UB.DATA_NO = " & PI_DataNo & " AND ")
            udtSb.AppendLine(" UB.KAISYA_CD = '" & Com06.Com06_ForSql(PI_KaisyaCd, False) & "' ")

            'SQL実行
            udtRtnCd = m_Com01.RunSql(udtSb.ToString, 0)

            ' One statement copies all lines of the slip, so each message in this Select Case
            ' names 明細SEQ[全て] ("all") instead of a single sequence.
            Select Case udtRtnCd
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbNewLine & _
                                "(売上履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                    Exit Function
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbNewLine & _
                                "(売上履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                    Exit Function
                Case Com01Def.Com01Err.OK
                    ' Returns 0 for any number of copied lines, including none.
                    Return 0
                Case Else
                    PO_ErrMsg = "売上履歴データボディの追加に失敗しました。" & vbNewLine & _
                                "(売上履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                    Exit Function
            End Select

        Catch exExcept As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = exExcept.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString & vbNewLine & sf.GetMethod().Name
        End Try

    End Function

End Class
