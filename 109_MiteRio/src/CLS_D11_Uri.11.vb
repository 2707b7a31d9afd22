' Removes and rebuilds the rows that one sales slip (identified by company code and DATA_NO)
' contributes to the sales-clearing table D16_URI_KESI and to three summary tables: R11_URINYUKN,
' R12_SEIQ and R14_URINYUKNMAE. Each function builds one SQL statement as a string and runs it
' through the shared m_Com01.RunSql. It then turns the returned Com01Err code into a Japanese
' message in PO_ErrMsg and returns 0 on success or -255 on any failure. The three inserts copy
' header fields from D11_URI_HD and summed tax amounts from D12_URI_BD, filtered and signed by a
' column of C06_DENKU (URIK_FUGO for R11 and R12, MUKE_FUGO for R14). The matching deletes remove
' only a chosen subset of a slip's rows, picked by PI_IsIkkatuZei.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Text.RegularExpressions

Partial Public Class CLS_D11_Uri

#Region "消込・入金額更新処理"

#Region "売上消込(D16_URI_KESI)関連"

    '==================================================================================
    'メソッド名         :Delete_D16_URI_KESI()
    'メソッド機能       :売上消込データの削除処理
    'パラメータ         :PI_KaisyaCd               会社コード
    '                   :PI_UriDataNo              売上データNo
    '                   :PI_UriMeiSeq              売上明細SEQ	 
    '                   :PO_ErrMsg                 エラーメッセージ
    'アルゴリズム       :00.売上消込データにて入力引数の情報でレコードの削除を行う
    '                   :01.正常終了
    '==================================================================================
    Private Function Delete_D16_URI_KESI(ByVal PI_KaisyaCd As String _
                                       , ByVal PI_UriDataNo As Integer _
                                       , ByRef PO_ErrMsg As String _
                                       , Optional ByVal PI_UriMeiSeq As Integer = -1 _
                                       ) As Integer
        Dim strSQL As String
        Dim lngSysErr As Com01Def.Com01Err
        Dim intRcCnt As Integer

        ' -255 is the failure result. It is replaced by 0 only when execution reaches the last
        ' line of the Try block, so every Exit Try and every caught exception leaves the function
        ' returning -255.
        Delete_D16_URI_KESI = -255

        Try

            ' The message is cleared first, so a success leaves PO_ErrMsg empty and a caller can
            ' show it without checking the return value.
            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "DELETE FROM D16_URI_KESI "
            strSQL = strSQL & "WHERE "
            ' DATA_NO is concatenated as an Integer, so it needs no quoting. The trailing AND is
            ' closed by the KAISYA_CD condition appended last, so that condition must stay the
            ' final clause whichever branch below is taken.
            strSQL = strSQL & " DATA_NO = " & PI_UriDataNo & " AND "
            ' The default -1 means the whole slip. For example, PI_UriDataNo 100 with PI_UriMeiSeq
            ' 3 gives "DATA_NO = 100 AND MEI_SEQ = 3 AND KAISYA_CD = '...'", which removes one
            ' detail line's clearing rows. Leaving the argument out removes every clearing row of
            ' slip 100. A real sequence number of -1 therefore cannot be targeted on its own.
            If PI_UriMeiSeq <> -1 Then
                strSQL = strSQL & " MEI_SEQ = " & PI_UriMeiSeq & " AND "
            End If
            ' Each single quote in the company code is doubled, so a code such as A'B becomes
            ' 'A''B' and stays inside the SQL literal.
            strSQL = strSQL & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            ' RunSql returns a Com01Err code and puts the affected row count in intRcCnt. The
            ' count is never checked, so deleting zero rows still counts as success.
            lngSysErr = m_Com01.RunSql(strSQL, intRcCnt)

            ' Only code 0 falls through to the success assignment. LockErr gets its own "in use by
            ' another terminal" message, and every other nonzero code gets a generic failure
            ' message. Both end with Exit Try, so the result stays -255.
            Select Case lngSysErr
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    If PI_UriMeiSeq <> -1 Then
                        ' The second message line names the slip number and either the specific
                        ' detail SEQ or 全て when the whole slip was targeted, matching the branch
                        ' chosen when the WHERE clause was built.
                        PO_ErrMsg = PO_ErrMsg & vbCrLf & "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "])"
                    Else
                        PO_ErrMsg = PO_ErrMsg & vbCrLf & "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[全て])"
                    End If
                    ' Exit Try jumps past the rest of the Try block. Nothing follows End Try, so
                    ' the function returns immediately with -255 and the message already set.
                    Exit Try
                Case 0
                    '正常終了
                Case Else
                    ' Reached for any nonzero code other than LockErr. The code itself is not
                    ' added to the message, so only the slip and SEQ identify the failure.
                    PO_ErrMsg = "売上消込データの更新に失敗しました。"
                    If PI_UriMeiSeq <> -1 Then
                        PO_ErrMsg = PO_ErrMsg & vbCrLf & "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "])"
                    Else
                        PO_ErrMsg = PO_ErrMsg & vbCrLf & "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[全て])"
                    End If
                    Exit Try
            End Select

            Delete_D16_URI_KESI = 0
        Catch ex As Exception

            ' Frame 0 of a StackTrace created here is this method itself. The exception message is
            ' therefore followed by this class's type name and this method's name, which tells the
            ' caller where the exception was caught.
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
    End Function

#End Region

#Region "得意先売上入金累計(R11_URINYUKN)関連"

    '==================================================================================
    'メソッド名         :Insert_R11_URINYUKN()
    'メソッド機能       :得意先売上入金累計追加処理
    'パラメータ         :PI_KaisyaCd    会社コード
    '                   :PI_DataNo      売上データNo
    '                   :PI_MntYmd      最終変更年月日
    '                   :PO_ErrMsg      エラーメッセージ
    'アルゴリズム       :00.売上データのデータを元に得意先売上入金累計に追加する
    '                   :01.正常終了
    '==================================================================================
    Private Function Insert_R11_URINYUKN(ByVal PI_KaisyaCd As String _
                                       , ByVal PI_DataNo As Integer _
                                       , ByVal PI_MntYmd As String _
                                       , ByRef PO_ErrMsg As String _
                                       ) As Integer
        Dim strSQL As String
        Dim lngSysErr As Com01Def.Com01Err
        Dim intRcCnt As Integer

        ' Same convention as the other functions in this region: -255 until the statement
        ' succeeds, 0 afterwards.
        Insert_R11_URINYUKN = -255

        Try

            PO_ErrMsg = ""

            'SQL編集
            strSQL = ""
            ' A single INSERT ... SELECT writes one summary row per group of the slip's body
            ' lines. No row data passes through this code; only the slip key, the date and the
            ' operator value are inserted into the text.
            strSQL = strSQL & "INSERT INTO R11_URINYUKN ("
            strSQL = strSQL & " KAISYA_CD, "            '会社コード
            strSQL = strSQL & " SEQSK_CD, "             '請求先コード
            strSQL = strSQL & " TOKSK_CD, "             '得意先コード
            strSQL = strSQL & " SETL_YMD, "             '決済日
            strSQL = strSQL & " MON_SIMYMD, "           '月末締年月日
            strSQL = strSQL & " DEN_YMD, "              '伝票日付
            strSQL = strSQL & " JIGYOU_CD, "            '事業所コード
            strSQL = strSQL & " DEN_BNR_CD, "           '伝票番区分コード
            strSQL = strSQL & " DATA_NO, "              'データNO
            strSQL = strSQL & " DENKU_CD, "             '伝票区分コード
            strSQL = strSQL & " KAZEI_CD, "             '課税区分コード
            strSQL = strSQL & " ZEIRIT, "               '消費税率
            strSQL = strSQL & " ZEIOFF, "               '非課税対象額
            strSQL = strSQL & " ZEI, "                  '消費税
            strSQL = strSQL & " IKKATUZEI, "            '一括消費税
            strSQL = strSQL & " KEIJO_FL, "             '計上フラグ
            strSQL = strSQL & " TRK_YMD, "              '登録年月日
            strSQL = strSQL & " MNT_YMD, "              '最終変更年月日
            strSQL = strSQL & " INPMAN "                'メモイーニシャル
            strSQL = strSQL & ") "
            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " UH.KAISYA_CD, "                         '会社コード
            strSQL = strSQL & " UH.SEQSK_CD, "                          '請求先コード
            strSQL = strSQL & " UH.TOKSK_CD, "                          '得意先コード
            strSQL = strSQL & " UH.SETL_YMD, "                          '決済日
            strSQL = strSQL & " UH.MON_SIMYMD, "                        '月末締年月日
            strSQL = strSQL & " UH.DEN_YMD, "                           '伝票日付
            strSQL = strSQL & " UH.JIGYOU_CD, "                         '事業所コード
            ' DEN_BNR_CD is the first character of the body line's DENKU_CD. For example, '961'
            ' gives '9' and '512' gives '5'. The delete functions below select rows by this
            ' derived value.
            strSQL = strSQL & " LEFT(UB.DENKU_CD, 1) AS DEN_BNR_CD, "   '伝票番区分コード
            strSQL = strSQL & " UH.DATA_NO, "                           'データNO
            strSQL = strSQL & " UB.DENKU_CD, "                          '伝票区分コード
            strSQL = strSQL & " UB.KAZEI_CD, "                          '課税区分コード
            strSQL = strSQL & " UB.ZEIRIT, "                            '消費税率
            ' Each amount is summed over the group and then multiplied by URIK_FUGO. For example,
            ' two body lines with ZEI 80 and 20 under a DENKU_CD whose URIK_FUGO is -1 store ZEI
            ' -100. ZEIOFF and IKKATUZEI are handled the same way.
            strSQL = strSQL & " (SUM(UB.ZEIOFF) * DK.URIK_FUGO) AS ZEIOFF, "    '非課税対象額
            strSQL = strSQL & " (SUM(UB.ZEI) * DK.URIK_FUGO) AS ZEI, "          '消費税
            strSQL = strSQL & " (SUM(UB.IKKATUZEI) * DK.URIK_FUGO) AS IKKATUZEI, "  '一括消費税
            strSQL = strSQL & " UH.KEIJO_FL, "                          '計上フラグ
            ' PI_MntYmd is written to both TRK_YMD and MNT_YMD, so a freshly inserted row always
            ' has equal registration and change dates. Its quotes are doubled like the company
            ' code.
            strSQL = strSQL & " '" & Replace(PI_MntYmd, "'", "''") & "' AS TRK_YMD, "       '登録年月日
            strSQL = strSQL & " '" & Replace(PI_MntYmd, "'", "''") & "' AS MNT_YMD, "       '最終変更年月日
            ' The operator value comes from gstrInpMan rather than a parameter, so it must be set
            ' before this runs or the rows are stamped with whatever it currently holds.
            strSQL = strSQL & " '" & Replace(gstrInpMan, "'", "''") & "' AS INPMAN "        'メモイーニシャル
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " D11_URI_HD AS UH "
            ' Both joins are inner joins. A body line whose DENKU_CD has no C06_DENKU row for the
            ' same company contributes nothing to the summary, and a header without body lines
            ' inserts no rows.
            strSQL = strSQL & " INNER JOIN D12_URI_BD AS UB ON "
            strSQL = strSQL & "  (UH.KAISYA_CD = UB.KAISYA_CD AND "
            strSQL = strSQL & "   UH.DATA_NO = UB.DATA_NO) "
            strSQL = strSQL & " INNER JOIN C06_DENKU AS DK ON "
            strSQL = strSQL & "  (UB.KAISYA_CD = DK.KAISYA_CD AND "
            strSQL = strSQL & "   UB.DENKU_CD = DK.DENKU_CD) "
            strSQL = strSQL & "WHERE "
            ' Codes whose URIK_FUGO is 0 are excluded entirely. If every line of the slip is
            ' excluded, the SELECT returns no rows and the insert adds nothing; intRcCnt is not
            ' checked, so this still returns 0.
            strSQL = strSQL & " DK.URIK_FUGO <> 0 AND "
            strSQL = strSQL & " UH.DATA_NO = " & PI_DataNo & " AND "
            strSQL = strSQL & " UH.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "
            ' The grouping lists every non-aggregated output column, including URIK_FUGO, which is
            ' used outside the SUM. Header columns are single-valued for one DATA_NO, so rows
            ' split only by DENKU_CD, KAZEI_CD and ZEIRIT. For example, lines (101, rate 10),
            ' (101, rate 10) and (101, rate 8) produce two rows.
            strSQL = strSQL & "GROUP BY "
            strSQL = strSQL & " UH.KAISYA_CD, "
            strSQL = strSQL & " UH.SEQSK_CD, "
            strSQL = strSQL & " UH.TOKSK_CD, "
            strSQL = strSQL & " UH.SETL_YMD, "
            strSQL = strSQL & " UH.MON_SIMYMD, "
            strSQL = strSQL & " UH.DEN_YMD, "
            strSQL = strSQL & " UH.JIGYOU_CD, "
            strSQL = strSQL & " UH.DATA_NO, "
            strSQL = strSQL & " UB.DENKU_CD, "
            strSQL = strSQL & " UB.KAZEI_CD, "
            strSQL = strSQL & " UB.ZEIRIT, "
            strSQL = strSQL & " DK.URIK_FUGO, "
            strSQL = strSQL & " UH.KEIJO_FL "

            lngSysErr = m_Com01.RunSql(strSQL, intRcCnt)

            Select Case lngSysErr
                ' PrKeyErr means an inserted row collided with an existing key. That can happen
                ' when rows for the same slip were not removed first, which the message reports as
                ' another terminal having registered the same key.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" _
                                & vbCrLf & "(得意先売上入金累計　売上データNo[" & PI_DataNo & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                                & vbCrLf & "(得意先売上入金累計　売上データNo[" & PI_DataNo & "])"
                    Exit Try
                Case 0
                    '正常終了
                Case Else
                    ' Any other nonzero code ends here, and the function returns -255 with the
                    ' slip number in the message.
                    PO_ErrMsg = "得意先売上入金累計の追加に失敗しました。" _
                                                    & vbCrLf & "(得意先売上入金累計　売上データNo[" & PI_DataNo & "])"
                    Exit Try
            End Select

            Insert_R11_URINYUKN = 0
        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
    End Function

    '==================================================================================
    'メソッド名         :Delete_R11_URINYUKN()
    'メソッド機能       :得意先売上入金累計削除処理
    'パラメータ         :PI_KaisyaCd     会社コード
    '                   :PI_DataNo       売上データNo
    '                   :PI_IsIkkatuZei  一括消費税明細作成
    '                   :PO_ErrMsg       エラーメッセージ
    'アルゴリズム       :00.売上データNoが一致する得意先売上入金累計を削除する
    '==================================================================================
    Private Function Delete_R11_URINYUKN(ByVal PI_KaisyaCd As String _
                                       , ByVal PI_DataNo As Integer _
                                       , ByVal PI_IsIkkatuZei As Boolean _
                                       , ByRef PO_ErrMsg As String _
                                       ) As Integer
        Dim strSQL As String
        Dim lngSysErr As Com01Def.Com01Err
        Dim intRcCnt As Integer

        ' Returns -255 unless the delete statement runs with code 0.
        Delete_R11_URINYUKN = -255

        Try

            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "DELETE FROM R11_URINYUKN "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " DATA_NO = " & PI_DataNo & " AND "
            ' With PI_IsIkkatuZei True, only rows with DEN_BNR_CD '9' and DENKU_CD '991' are
            ' removed. Otherwise only rows whose DEN_BNR_CD is '5' or whose DENKU_CD is '961',
            ' '971' or '981' are removed. Rows with any other code are kept in both cases, so this
            ' is a partial removal of the slip's rows, not a full clear.
            If PI_IsIkkatuZei = True Then
                strSQL = strSQL & " DEN_BNR_CD = '9' AND "
                strSQL = strSQL & " DENKU_CD = '991' AND "
            Else
                ' The parentheses around the OR are required. Without them, "DATA_NO = n AND
                ' DEN_BNR_CD = '5' OR DENKU_CD IN (...) AND KAISYA_CD = ..." would match rows with
                ' code 961 from every slip of the company.
                strSQL = strSQL & " ((DEN_BNR_CD = '5') OR "
                strSQL = strSQL & "  (DENKU_CD IN ('961', '971', '981'))) AND "
            End If
            strSQL = strSQL & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            ' As in the other deletes, zero affected rows is not treated as an error.
            lngSysErr = m_Com01.RunSql(strSQL, intRcCnt)

            Select Case lngSysErr
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(得意先売上入金累計　売上データNo[" & PI_DataNo & "])"
                    Exit Try
                Case 0
                    '正常終了
                Case Else
                    ' Non-lock failures report an update failure with the slip number. The
                    ' Com01Err code itself is not passed back.
                    PO_ErrMsg = "得意先売上入金累計の更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(得意先売上入金累計　売上データNo[" & PI_DataNo & "])"
                    Exit Try
            End Select

            Delete_R11_URINYUKN = 0
        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
    End Function

#End Region

#Region "得意先請求累計(R12_SEIQ)関連"

    '==================================================================================
    'メソッド名         :Insert_R12_SEIQ()
    'メソッド機能       :得意先請求累計追加処理
    'パラメータ         :PI_KaisyaCd    会社コード
    '                   :PI_DataNo      売上データNo
    '                   :PI_MntYmd      最終変更年月日
    '                   :PO_ErrMsg      エラーメッセージ
    'アルゴリズム       :00.売上データのデータを元に得意先請求累計に追加する
    '                   :01.正常終了
    '==================================================================================
    Private Function Insert_R12_SEIQ(ByVal PI_KaisyaCd As String _
                                   , ByVal PI_DataNo As Integer _
                                   , ByVal PI_MntYmd As String _
                                   , ByRef PO_ErrMsg As String _
                                   ) As Integer
        Dim strSQL As String
        Dim lngSysErr As Com01Def.Com01Err
        Dim intRcCnt As Integer

        ' Same -255 / 0 result convention as Insert_R11_URINYUKN.
        Insert_R12_SEIQ = -255

        Try

            PO_ErrMsg = ""

            '得意先請求累計
            strSQL = ""
            ' R12_SEIQ gets the same per-group sums as R11_URINYUKN but keys its rows by a single
            ' billing date instead of the settlement, month-end and slip dates.
            strSQL = strSQL & "INSERT INTO R12_SEIQ ("
            strSQL = strSQL & " KAISYA_CD, "            '会社コード
            strSQL = strSQL & " SEQSK_CD, "             '請求先コード
            strSQL = strSQL & " TOKSK_CD, "             '得意先コード
            strSQL = strSQL & " SEIQ_YMD, "             '請求年月日
            strSQL = strSQL & " JIGYOU_CD, "            '事業所コード
            strSQL = strSQL & " DEN_BNR_CD, "           '伝票番区分コード
            strSQL = strSQL & " DATA_NO, "              'データNO
            strSQL = strSQL & " DENKU_CD, "             '伝票区分コード
            strSQL = strSQL & " KAZEI_CD, "             '課税区分コード
            strSQL = strSQL & " ZEIRIT, "               '消費税率
            strSQL = strSQL & " ZEIOFF, "               '非課税対象額
            strSQL = strSQL & " ZEI, "                  '消費税
            strSQL = strSQL & " IKKATUZEI, "            '一括消費税
            strSQL = strSQL & " KEIJO_FL, "             '計上フラグ
            strSQL = strSQL & " TRK_YMD, "              '登録年月日
            strSQL = strSQL & " MNT_YMD, "              '最終変更年月日
            strSQL = strSQL & " INPMAN "                'メモイーニシャル
            strSQL = strSQL & ") "
            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " UH.KAISYA_CD, "                         '会社コード
            strSQL = strSQL & " UH.SEQSK_CD, "                          '請求先コード
            strSQL = strSQL & " UH.TOKSK_CD, "                          '得意先コード
            ' The header's SIME_YMD is stored as SEIQ_YMD. It must also appear in the GROUP BY
            ' below, because every selected header column not inside SUM has to be grouped.
            strSQL = strSQL & " UH.SIME_YMD AS SEIQ_YMD, "              '請求年月日
            strSQL = strSQL & " UH.JIGYOU_CD, "                         '事業所コード
            ' Same derivation as in R11: the first character of DENKU_CD, which the matching
            ' delete later filters on.
            strSQL = strSQL & " LEFT(UB.DENKU_CD, 1) AS DEN_BNR_CD, "   '伝票番区分コード
            strSQL = strSQL & " UH.DATA_NO, "                           'データNO
            strSQL = strSQL & " UB.DENKU_CD, "                          '伝票区分コード
            strSQL = strSQL & " UB.KAZEI_CD, "                          '課税区分コード
            strSQL = strSQL & " UB.ZEIRIT, "                            '消費税率
            ' Amounts are signed by URIK_FUGO, the same column used for R11, so R11 and R12 hold
            ' the same amounts for a given slip.
            strSQL = strSQL & " (SUM(UB.ZEIOFF) * DK.URIK_FUGO) AS ZEIOFF, "    '非課税対象額
            strSQL = strSQL & " (SUM(UB.ZEI) * DK.URIK_FUGO) AS ZEI, "          '消費税
            strSQL = strSQL & " (SUM(UB.IKKATUZEI) * DK.URIK_FUGO) AS IKKATUZEI, "  '一括消費税
            strSQL = strSQL & " UH.KEIJO_FL, "                          '計上フラグ
            strSQL = strSQL & " '" & Replace(PI_MntYmd, "'", "''") & "' AS TRK_YMD, "       '登録年月日
            strSQL = strSQL & " '" & Replace(PI_MntYmd, "'", "''") & "' AS MNT_YMD, "       '最終変更年月日
            strSQL = strSQL & " '" & Replace(gstrInpMan, "'", "''") & "' AS INPMAN "        'メモイーニシャル
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " D11_URI_HD AS UH "
            strSQL = strSQL & " INNER JOIN D12_URI_BD AS UB ON "
            strSQL = strSQL & "  (UH.KAISYA_CD = UB.KAISYA_CD AND "
            strSQL = strSQL & "   UH.DATA_NO = UB.DATA_NO) "
            strSQL = strSQL & " INNER JOIN C06_DENKU AS DK ON "
            strSQL = strSQL & "  (UB.KAISYA_CD = DK.KAISYA_CD AND "
            strSQL = strSQL & "   UB.DENKU_CD = DK.DENKU_CD) "
            strSQL = strSQL & "WHERE "
            ' Same filter as the R11 insert. The set of DENKU_CD codes posted here matches the set
            ' posted to R11_URINYUKN for the same slip.
            strSQL = strSQL & " DK.URIK_FUGO <> 0 AND "
            strSQL = strSQL & " UH.DATA_NO = " & PI_DataNo & " AND "
            strSQL = strSQL & " UH.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "
            ' The GROUP BY differs from R11's only in the date column, so rows split by DENKU_CD,
            ' KAZEI_CD and ZEIRIT exactly as there.
            strSQL = strSQL & "GROUP BY "
            strSQL = strSQL & " UH.KAISYA_CD, "
            strSQL = strSQL & " UH.SEQSK_CD, "
            strSQL = strSQL & " UH.TOKSK_CD, "
            strSQL = strSQL & " UH.SIME_YMD, "
            strSQL = strSQL & " UH.JIGYOU_CD, "
            strSQL = strSQL & " UH.DATA_NO, "
            strSQL = strSQL & " UB.DENKU_CD, "
            strSQL = strSQL & " UB.KAZEI_CD, "
            strSQL = strSQL & " UB.ZEIRIT, "
            strSQL = strSQL & " DK.URIK_FUGO, "
            strSQL = strSQL & " UH.KEIJO_FL "

            lngSysErr = m_Com01.RunSql(strSQL, intRcCnt)

            Select Case lngSysErr
                ' A duplicate key means rows for this slip and grouping are already present in
                ' R12_SEIQ.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" _
                                & vbCrLf & "(得意先請求累計　売上データNo[" & PI_DataNo & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                                & vbCrLf & "(得意先請求累計　売上データNo[" & PI_DataNo & "])"
                    Exit Try
                Case 0
                    '正常終了
                Case Else
                    PO_ErrMsg = "得意先請求累計の追加に失敗しました。" _
                                & vbCrLf & "(得意先請求累計　売上データNo[" & PI_DataNo & "])"
                    Exit Try
            End Select

            Insert_R12_SEIQ = 0
        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
    End Function

    '==================================================================================
    'メソッド名         :Delete_R12_SEIQ()
    'メソッド機能       :得意先請求累計削除処理
    'パラメータ         :PI_KaisyaCd     会社コード
    '                   :PI_DataNo       売上データNo
    '                   :PI_IsIkkatuZei  一括消費税明細作成
    '                   :PO_ErrMsg       エラーメッセージ
    'アルゴリズム       :00.売上データNoが一致する得意先請求累計を削除する
    '==================================================================================
    Private Function Delete_R12_SEIQ(ByVal PI_KaisyaCd As String _
                                       , ByVal PI_DataNo As Integer _
                                       , ByVal PI_IsIkkatuZei As Boolean _
                                       , ByRef PO_ErrMsg As String _
                                       ) As Integer
        Dim strSQL As String
        Dim lngSysErr As Com01Def.Com01Err
        Dim intRcCnt As Integer

        ' -255 until the delete completes with code 0.
        Delete_R12_SEIQ = -255
        Try

            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "DELETE FROM R12_SEIQ "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " DATA_NO = " & PI_DataNo & " AND "
            ' Selects the same subset as Delete_R11_URINYUKN ('9' with '991' when True, otherwise
            ' class '5' or codes 961/971/981), so both tables lose the same kinds of rows for a
            ' slip.
            If PI_IsIkkatuZei = True Then
                strSQL = strSQL & " DEN_BNR_CD = '9' AND "
                strSQL = strSQL & " DENKU_CD = '991' AND "
            Else
                strSQL = strSQL & " ((DEN_BNR_CD = '5') OR "
                strSQL = strSQL & "  (DENKU_CD IN ('961', '971', '981'))) AND "
            End If
            strSQL = strSQL & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            ' Zero rows deleted still returns 0, because intRcCnt is not examined.
            lngSysErr = m_Com01.RunSql(strSQL, intRcCnt)

            Select Case lngSysErr
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(得意先請求累計　売上データNo[" & PI_DataNo & "])"
                    Exit Try
                Case 0
                    '正常終了
                Case Else
                    ' Any nonzero code other than LockErr gives this generic message and a -255
                    ' result.
                    PO_ErrMsg = "得意先請求累計の更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(得意先請求累計　売上データNo[" & PI_DataNo & "])"
                    Exit Try
            End Select

            Delete_R12_SEIQ = 0
        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
    End Function

#End Region

#Region "得意先売上入金前受累計(R14_URINYUKNMAE)関連"

    '==================================================================================
    'メソッド名         :Insert_R14_URINYUKNMAE()
    'メソッド機能       :得意先売上入金前受累計追加処理
    'パラメータ         :PI_KaisyaCd    会社コード
    '                   :PI_DataNo      売上データNo
    '                   :PI_MntYmd      最終変更年月日
    '                   :PO_ErrMsg      エラーメッセージ
    'アルゴリズム       :00.売上データのデータを元に得意先売上入金前受累計に追加する
    '                   :01.正常終了
    '==================================================================================
    Private Function Insert_R14_URINYUKNMAE(ByVal PI_KaisyaCd As String _
                                          , ByVal PI_DataNo As Integer _
                                          , ByVal PI_MntYmd As String _
                                          , ByRef PO_ErrMsg As String _
                                          ) As Integer
        Dim strSQL As String
        Dim lngSysErr As Com01Def.Com01Err
        Dim intRcCnt As Integer

        ' -255 until the insert completes with code 0.
        Insert_R14_URINYUKNMAE = -255

        Try

            PO_ErrMsg = ""

            strSQL = ""
            ' Builds the same columns and dates as the R11 insert. The sign column differs, so the
            ' set of codes posted here and the sign of their amounts can differ from R11 and R12.
            strSQL = strSQL & "INSERT INTO R14_URINYUKNMAE ("
            strSQL = strSQL & " KAISYA_CD, "            '会社コード
            strSQL = strSQL & " SEQSK_CD, "             '請求先コード
            strSQL = strSQL & " TOKSK_CD, "             '得意先コード
            strSQL = strSQL & " SETL_YMD, "             '決済日
            strSQL = strSQL & " MON_SIMYMD, "           '月末締年月日
            strSQL = strSQL & " DEN_YMD, "              '伝票日付
            strSQL = strSQL & " JIGYOU_CD, "            '事業所コード
            strSQL = strSQL & " DEN_BNR_CD, "           '伝票番区分コード
            strSQL = strSQL & " DATA_NO, "              'データNO
            strSQL = strSQL & " DENKU_CD, "             '伝票区分コード
            strSQL = strSQL & " KAZEI_CD, "             '課税区分コード
            strSQL = strSQL & " ZEIRIT, "               '消費税率
            strSQL = strSQL & " ZEIOFF, "               '非課税対象額
            strSQL = strSQL & " ZEI, "                  '消費税
            strSQL = strSQL & " IKKATUZEI, "            '一括消費税
            strSQL = strSQL & " KEIJO_FL, "             '計上フラグ
            strSQL = strSQL & " TRK_YMD, "              '登録年月日
            strSQL = strSQL & " MNT_YMD, "              '最終変更年月日
            strSQL = strSQL & " INPMAN "                'メモイーニシャル
            strSQL = strSQL & ") "
            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " UH.KAISYA_CD, "             '会社コード
            strSQL = strSQL & " UH.SEQSK_CD, "              '請求先コード
            strSQL = strSQL & " UH.TOKSK_CD, "              '得意先コード
            strSQL = strSQL & " UH.SETL_YMD, "              '決済日
            strSQL = strSQL & " UH.MON_SIMYMD, "            '月末締年月日
            strSQL = strSQL & " UH.DEN_YMD, "               '伝票日付
            strSQL = strSQL & " UH.JIGYOU_CD, "             '事業所コード
            ' Same first-character derivation of DEN_BNR_CD used by the delete functions.
            strSQL = strSQL & " LEFT(UB.DENKU_CD, 1) AS DEN_BNR_CD, "   '伝票番区分コード
            strSQL = strSQL & " UH.DATA_NO, "               'データNO
            strSQL = strSQL & " UB.DENKU_CD, "              '伝票区分コード
            strSQL = strSQL & " UB.KAZEI_CD, "              '課税区分コード
            strSQL = strSQL & " UB.ZEIRIT, "                '消費税率
            ' Amounts are multiplied by MUKE_FUGO instead of URIK_FUGO. A code with MUKE_FUGO 1
            ' and URIK_FUGO -1 is stored positive here and negative in R11.
            strSQL = strSQL & " (SUM(UB.ZEIOFF) * DK.MUKE_FUGO) AS ZEIOFF, "    '非課税対象額
            strSQL = strSQL & " (SUM(UB.ZEI) * DK.MUKE_FUGO) AS ZEI, "          '消費税
            strSQL = strSQL & " (SUM(UB.IKKATUZEI) * DK.MUKE_FUGO) AS IKKATUZEI, "  '一括消費税
            strSQL = strSQL & " UH.KEIJO_FL, "              '計上フラグ
            strSQL = strSQL & " '" & Replace(PI_MntYmd, "'", "''") & "' AS TRK_YMD, "       '登録年月日
            strSQL = strSQL & " '" & Replace(PI_MntYmd, "'", "''") & "' AS MNT_YMD, "       '最終変更年月日
            strSQL = strSQL & " '" & Replace(gstrInpMan, "'", "''") & "' AS INPMAN "        'メモイーニシャル
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " D11_URI_HD AS UH "
            strSQL = strSQL & " INNER JOIN D12_URI_BD AS UB ON "
            strSQL = strSQL & "  (UH.KAISYA_CD = UB.KAISYA_CD AND "
            strSQL = strSQL & "   UH.DATA_NO = UB.DATA_NO) "
            strSQL = strSQL & " INNER JOIN C06_DENKU AS DK ON "
            strSQL = strSQL & "  (UB.KAISYA_CD = DK.KAISYA_CD AND "
            strSQL = strSQL & "   UB.DENKU_CD = DK.DENKU_CD) "
            strSQL = strSQL & "WHERE "
            ' Only codes with nonzero MUKE_FUGO are posted. Depending on its two sign columns, a
            ' DENKU_CD can appear in R11/R12 only, in R14 only, in all three, or in none.
            strSQL = strSQL & " DK.MUKE_FUGO <> 0 AND "
            strSQL = strSQL & " UH.DATA_NO = " & PI_DataNo & " AND "
            strSQL = strSQL & " UH.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "
            ' MUKE_FUGO is grouped because it is used outside the SUM. The grouping otherwise
            ' matches the R11 insert.
            strSQL = strSQL & "GROUP BY "
            strSQL = strSQL & " UH.KAISYA_CD, "
            strSQL = strSQL & " UH.SEQSK_CD, "
            strSQL = strSQL & " UH.TOKSK_CD, "
            strSQL = strSQL & " UH.SETL_YMD, "
            strSQL = strSQL & " UH.MON_SIMYMD, "
            strSQL = strSQL & " UH.DEN_YMD, "
            strSQL = strSQL & " UH.JIGYOU_CD, "
            strSQL = strSQL & " UH.DATA_NO, "
            strSQL = strSQL & " UB.DENKU_CD, "
            strSQL = strSQL & " UB.KAZEI_CD, "
            strSQL = strSQL & " UB.ZEIRIT, "
            strSQL = strSQL & " DK.MUKE_FUGO, "
            strSQL = strSQL & " UH.KEIJO_FL "

            lngSysErr = m_Com01.RunSql(strSQL, intRcCnt)

            Select Case lngSysErr
                ' A duplicate key here means R14 already holds a row for this slip with the same
                ' grouping columns.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" _
                                & vbCrLf & "(得意先売上入金前受累計　売上データNo[" & PI_DataNo & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                                & vbCrLf & "(得意先売上入金前受累計　売上データNo[" & PI_DataNo & "])"
                    Exit Try
                Case 0
                    '正常終了
                Case Else
                    PO_ErrMsg = "得意先売上入金前受累計の追加に失敗しました。" _
                                & vbCrLf & "(得意先売上入金前受累計　売上データNo[" & PI_DataNo & "])"
                    Exit Try
            End Select

            Insert_R14_URINYUKNMAE = 0
        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
    End Function

    '==================================================================================
    'メソッド名         :Delete_R14_URINYUKNMAE()
    'メソッド機能       :得意先売上入金前受累計削除処理
    'パラメータ         :PI_KaisyaCd     会社コード
    '                   :PI_DataNo       売上データNo
    '                   :PI_IsIkkatuZei  一括消費税明細作成
    '                   :PO_ErrMsg       エラーメッセージ
    'アルゴリズム       :00.売上データNoが一致する得意先売上入金前受累計を削除する
    '==================================================================================
    Private Function Delete_R14_URINYUKNMAE(ByVal PI_KaisyaCd As String _
                                       , ByVal PI_DataNo As Integer _
                                       , ByVal PI_IsIkkatuZei As Boolean _
                                       , ByRef PO_ErrMsg As String _
                                       ) As Integer
        Dim strSQL As String
        Dim lngSysErr As Com01Def.Com01Err
        Dim intRcCnt As Integer

        ' -255 until the delete completes with code 0.
        Delete_R14_URINYUKNMAE = -255

        Try

            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "DELETE FROM R14_URINYUKNMAE "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " DATA_NO = " & PI_DataNo & " AND "
            ' Unlike the R11 and R12 deletes, the True branch here targets DENKU_CD '992' rather
            ' than '991'. The False branch matches theirs.
            If PI_IsIkkatuZei = True Then
                strSQL = strSQL & " DEN_BNR_CD = '9' AND "
                strSQL = strSQL & " DENKU_CD = '992' AND "
            Else
                ' The OR group is parenthesised for the same reason as in Delete_R11_URINYUKN: the
                ' DATA_NO and KAISYA_CD conditions must apply to both alternatives.
                strSQL = strSQL & " ((DEN_BNR_CD = '5') OR "
                strSQL = strSQL & "  (DENKU_CD IN ('961', '971', '981'))) AND "
            End If
            strSQL = strSQL & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            ' Success depends only on the returned code. The number of rows removed is ignored.
            lngSysErr = m_Com01.RunSql(strSQL, intRcCnt)

            Select Case lngSysErr
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(得意先売上入金前受累計　売上データNo[" & PI_DataNo & "])"
                    Exit Try
                Case 0
                    '正常終了
                Case Else
                    ' Non-lock failures report an update failure for this table and slip and
                    ' return -255.
                    PO_ErrMsg = "得意先売上入金前受累計の更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(得意先売上入金前受累計　売上データNo[" & PI_DataNo & "])"
                    Exit Try
            End Select

            Delete_R14_URINYUKNMAE = 0
        Catch ex As Exception

            ' As in the other handlers, frame 0 names this method, so the caller's message shows
            ' where the exception was caught.
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
    End Function

#End Region

#End Region

End Class
