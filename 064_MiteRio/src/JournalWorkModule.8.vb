' Updates rows of the purchase journal work table WF24_SIWAKE_SIR, and turns the sales journal
' work table WF24_SIWAKE_URI into per-voucher journal records appended to the shared array
' g_UriSiwake. Each of the two update overloads builds one UPDATE statement, runs it through
' gcnnMain.RunSql and maps the result to 0, or to -255 with a message in PO_ErrMsg. The reader
' sums sales work rows per voucher group and joins the per-slip-type settings from C84_DAIJIN.
' Each new DATA_NO gets the next value of the module counter _journalSlipNo, so numbering
' continues from whatever earlier calls left. The reader also drives the progress step
' m_Step_ReadWk on the passed form and stops when the user cancels.
Option Strict On
Option Explicit On

Imports System.Text

Partial Module JournalWorkModule

    ''' <summary>
    ''' 大臣仕訳ワーク(仕入)の更新処理を行う
    ''' </summary>
    ''' <param name="PI_TaxProcFl">課税処理フラグ</param>
    ''' <param name="PI_ZeidenFl">伝票データフラグ</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常 0以外：異常</returns>
    Private Function Update_WF24_SIWAKE_SIR(ByVal PI_TaxProcFl As FKDef.genmTaxProcFl _
                                           , ByVal PI_ZeidenFl As FKDef.genmZeidenFl _
                                           , ByVal PI_KariGak_Sql As String _
                                           , ByVal PI_KariZei_Sql As String _
                                           , ByVal PI_KasiGak_Sql As String _
                                           , ByVal PI_KasiZei_Sql As String _
                                           , ByRef PO_ErrMsg As String) As Integer

        ' -255 is the failure result; it stays unless every step below succeeds, including when an
        ' exception is caught.
        Update_WF24_SIWAKE_SIR = -255

        Dim strSQL As String = ""

        Try

            PO_ErrMsg = ""

            ' The four amount arguments are inserted as raw SQL text, not quoted values, so each
            ' can be a literal or a column expression evaluated per row.
            strSQL &= "UPDATE WF24_SIWAKE_SIR "
            strSQL &= "SET "
            strSQL &= " KARI_GAK = " & PI_KariGak_Sql & ", "
            strSQL &= " KARI_ZEI = " & PI_KariZei_Sql & ", "
            strSQL &= " KASI_GAK = " & PI_KasiGak_Sql & ", "
            strSQL &= " KASI_ZEI = " & PI_KasiZei_Sql & " "
            strSQL &= "WHERE "
            ' Enum arguments concatenate as their numeric values, so only rows matching both the
            ' tax processing flag and the tax-line flag are updated.
            strSQL &= " TAX_PROC_FL = " & PI_TaxProcFl & " AND "
            strSQL &= " ZEIDEN_FL = " & PI_ZeidenFl & " "

            ' A lock conflict gets its own message naming the table, and any other non-OK result
            ' gets a generic failure message; both leave -255 via Exit Try.
            Select Case gcnnMain.RunSql(strSQL, 0)
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & "(大臣仕訳ワーク(仕入))"
                    Exit Try
                Case Com01Def.Com01Err.OK
                Case Else
                    PO_ErrMsg = "大臣仕訳ワーク(仕入)の更新に失敗しました。"
                    Exit Try
            End Select

            ' Reached only when RunSql reports OK.
            Update_WF24_SIWAKE_SIR = 0

        Catch ex As System.Exception
            ' GetFrame(0) of a fresh StackTrace is this method, so the message ends with the
            ' declaring type and the method name after the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' 大臣仕訳ワーク(仕入)の更新処理を行う
    ''' </summary>
    ''' <param name="PI_TaxProcFl">課税処理フラグ</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常 0以外：異常</returns>
    Private Function Update_WF24_SIWAKE_SIR(ByVal PI_TaxProcFl As FKDef.genmTaxProcFl _
                                           , ByVal PI_KariZeiKmk_Kake As String _
                                           , ByVal PI_KariZeiKmk_Cash As String _
                                           , ByVal PI_KariZeiKmk_Mae As String _
                                           , ByRef PO_ErrMsg As String) As Integer

        Update_WF24_SIWAKE_SIR = -255

        Dim cl_com01 As Com01Def.Com01Err
        Dim sb As New StringBuilder

        Try
            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("UPDATE WF24_SIWAKE_SIR ")
            sb.AppendLine("SET ")
            ' Picks the debit tax account per row from GENKAKE_FL: 2 takes the cash argument, 3
            ' the advance argument, and any other value, NULL included, falls to ELSE and takes
            ' the credit-sale argument; e.g. a row with GENKAKE_FL 3 gets PI_KariZeiKmk_Mae.
            sb.AppendLine(" KARI_ZEI_KMK = ( ")
            sb.AppendLine("  CASE GENKAKE_FL ")
            ' Single quotes are doubled so each account code stays inside its SQL string literal.
            sb.AppendLine("   WHEN " & 2 & " THEN '" & Replace(PI_KariZeiKmk_Cash, "'", "''") & "' ")
            sb.AppendLine("   WHEN " & 3 & " THEN '" & Replace(PI_KariZeiKmk_Mae, "'", "''") & "' ")
            sb.AppendLine("   ELSE '" & Replace(PI_KariZeiKmk_Kake, "'", "''") & "' ")
            sb.AppendLine("  END ")
            sb.AppendLine(" ), ")
            ' The debit tax subsidiary flag is cleared on the same rows in the same statement.
            sb.AppendLine(" KARI_ZEI_HJO_FL = 0 ")
            sb.AppendLine("WHERE ")
            sb.AppendLine(" TAX_PROC_FL = " & PI_TaxProcFl & " AND ")
            ' Only rows with ZEIDEN_FL 0 are touched, combined with the requested tax processing
            ' flag.
            sb.AppendLine(" ZEIDEN_FL = " & 0 & " ")

            ' Result handling matches the other overload: OK gives 0, a lock conflict or any other
            ' code leaves -255 with a message.
            cl_com01 = gcnnMain.RunSql(sb.ToString, 0)
            Select Case cl_com01
                Case Com01Def.Com01Err.OK

                Case Com01Def.Com01Err.LockErr

                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & "(大臣仕訳ワーク(仕入))"
                    Exit Try

                Case Else
                    PO_ErrMsg = "大臣仕訳ワーク(仕入)の更新に失敗しました。"
                    Exit Try
            End Select

            Update_WF24_SIWAKE_SIR = 0

        Catch ex As System.Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' 大臣売上仕訳ワーク(伝票単位)から伝票データを取得し、売上仕訳レコードに変換する
    ''' </summary>
    ''' <param name="PI_frmSyori">メイン処理画面(ProgressForm)</param>
    ''' <param name="PI_IsAkaTenki">True:赤転処理 False:通常処理</param>
    ''' <param name="PO_ErrMsg">0以外:エラーメッセージ</param>
    ''' <returns>-100:処理中止 0:正常 0以外:エラー</returns>
    Private Function ReadWkData_Uri_1_Denpyo(ByRef PI_frmSyori As FRM_COM09_001 _
                                            , ByVal PI_IsAkaTenki As Boolean _
                                            , ByRef PO_ErrMsg As String) As Integer

        ' Results: 0 on success, 15 when the query reports Inv, -100 on cancel, and -255 on read
        ' failure or exception.
        ReadWkData_Uri_1_Denpyo = -255
        Dim cl_Com01 As Com01Def.Com01Err
        Dim strSQL As String
        Dim ds As DataSet = Nothing
        Dim nIdx As Integer
        Dim nLoop As Integer
        Dim typPreGrpKey As typGrpKey
        Dim IsGyakuRec As Boolean

        ' Holds the header values of the current voucher, carried to every row of the same
        ' DATA_NO.
        typPreGrpKey = Nothing

        Try

            PO_ErrMsg = ""

            strSQL = ""
            ' The outer SELECT wraps the grouped query so the zero-amount filter below can test
            ' the summed totals.
            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " WK.* "

            strSQL = strSQL & "FROM "
            strSQL = strSQL & " ("

            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " SW.DATA_NO, "
            strSQL = strSQL & " SW.DEN_YMD, "
            strSQL = strSQL & " SW.TEKI_NM1, "
            strSQL = strSQL & " SW.TEKI_NM2, "
            strSQL = strSQL & " SW.DEN_NO, "
            strSQL = strSQL & " SW.TOKSK_CD, "
            strSQL = strSQL & " SW.TAX_PROC_FL, "
            strSQL = strSQL & " SW.M32_DAIJIN_HJO, "
            strSQL = strSQL & " SW.M28_DAIJIN_BMN, "
            strSQL = strSQL & " SW.DENKU_CD, "
            strSQL = strSQL & " SW.DENKU_RM, "
            strSQL = strSQL & " SW.ZEIDEN_FL, "
            strSQL = strSQL & " SW.GENKAKE_FL, "
            strSQL = strSQL & " SW.SUR_FUGO, "
            strSQL = strSQL & " SW.TANKA_FUGO, "
            strSQL = strSQL & " SW.KNG_FUGO, "
            strSQL = strSQL & " SW.DAIJIN_ZEIKBN, "
            strSQL = strSQL & " SW.KARI_KMK, "
            strSQL = strSQL & " SW.KARI_ZEI_KMK, "
            strSQL = strSQL & " SW.KARI_ZEI_HJO_FL, "
            strSQL = strSQL & " SW.KASI_KMK, "
            strSQL = strSQL & " SW.KASI_ZEI_KMK, "
            strSQL = strSQL & " SW.KASI_ZEI_HJO_FL, "
            strSQL = strSQL & " DSM.KARI_BMN_FL AS C84_KARI_BMN_FL, "
            strSQL = strSQL & " DSM.KARI_BMN AS C84_KARI_BMN, "
            strSQL = strSQL & " DSM.KARI_HJO_FL AS C84_KARI_HJO_FL, "
            strSQL = strSQL & " DSM.KARI_HJO AS C84_KARI_HJO, "
            strSQL = strSQL & " DSM.KASI_BMN_FL AS C84_KASI_BMN_FL, "
            strSQL = strSQL & " DSM.KASI_BMN AS C84_KASI_BMN, "
            strSQL = strSQL & " DSM.KASI_HJO_FL AS C84_KASI_HJO_FL, "
            strSQL = strSQL & " DSM.KASI_HJO AS C84_KASI_HJO, "
            strSQL = strSQL & " DSM.TEKIYOU AS C84_TEKIYOU, "
            strSQL = strSQL & " DSM.FUSEN AS C84_FUSEN, "
            strSQL = strSQL & " DSM.DENSI_BUNSYO AS C84_DENSI_BUNSYO, "
            ' For red reversal every sum is negated, so each total gets the opposite sign; e.g. a
            ' voucher KIN total of 1200 becomes -1200.
            If PI_IsAkaTenki = True Then
                strSQL = strSQL & " SUM(SW.KIN) * -1 AS KIN, "
                strSQL = strSQL & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                strSQL = strSQL & " SUM(SW.ZEI) * -1 AS ZEI, "
                strSQL = strSQL & " SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, "
                strSQL = strSQL & " SUM(SW.KARI_GAK) * -1 AS KARI_GAK, "
                strSQL = strSQL & " SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, "
                strSQL = strSQL & " SUM(SW.KASI_GAK) * -1 AS KASI_GAK, "
                strSQL = strSQL & " SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI "
            Else
                strSQL = strSQL & " SUM(SW.KIN) AS KIN, "
                strSQL = strSQL & " SUM(SW.ZEIOFF) AS ZEIOFF, "
                strSQL = strSQL & " SUM(SW.ZEI) AS ZEI, "
                strSQL = strSQL & " SUM(SW.IKKATUZEI) AS IKKATUZEI, "
                strSQL = strSQL & " SUM(SW.KARI_GAK) AS KARI_GAK, "
                strSQL = strSQL & " SUM(SW.KARI_ZEI) AS KARI_ZEI, "
                strSQL = strSQL & " SUM(SW.KASI_GAK) AS KASI_GAK, "
                strSQL = strSQL & " SUM(SW.KASI_ZEI) AS KASI_ZEI "
            End If
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " WF24_SIWAKE_URI AS SW "
            ' Each work row needs a C84_DAIJIN row for its slip type, the current company
            ' gstrKaiCd and the voucher transfer kind; the inner join drops rows without one.
            strSQL = strSQL & " INNER JOIN C84_DAIJIN AS DSM ON "
            strSQL = strSQL & "  (SW.DENKU_CD = DSM.DENKU_CD AND "
            strSQL = strSQL & "   DSM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            strSQL = strSQL & "   DSM.TENKI_KBN = " & genmTenkiKbn.Denpyo & ") "
            strSQL = strSQL & "WHERE "
            ' Only rows with KEIJO_FL Sumi are read, and tax-line rows (ZEIDEN_FL ZeiLine) are
            ' skipped when the tax processing flag is DenSoto or DenMeisaiSoto.
            strSQL = strSQL & " SW.KEIJO_FL = " & genmKeijoFl.Sumi & " AND "
            strSQL = strSQL & " NOT (SW.TAX_PROC_FL IN ( " & FKDef.genmTaxProcFl.DenSoto & ", " & FKDef.genmTaxProcFl.DenMeisaiSoto & ") AND SW.ZEIDEN_FL = " & FKDef.genmZeidenFl.ZeiLine & ") AND "
            ' Red reversal reads the non-Real data kinds; normal processing reads only the Real
            ' kind.
            If PI_IsAkaTenki = True Then
                strSQL = strSQL & " SW.DATA_KBN <> " & enmDataKbn.Real & " "
            Else
                strSQL = strSQL & " SW.DATA_KBN = " & enmDataKbn.Real & " "
            End If
            ' This list must repeat every non-summed column of the SELECT; adding a column to one
            ' requires adding it to the other.
            strSQL = strSQL & "GROUP BY "
            strSQL = strSQL & " SW.DATA_NO, "
            strSQL = strSQL & " SW.DEN_YMD, "
            strSQL = strSQL & " SW.TEKI_NM1, "
            strSQL = strSQL & " SW.TEKI_NM2, "
            strSQL = strSQL & " SW.DEN_NO, "
            strSQL = strSQL & " SW.TOKSK_CD, "
            strSQL = strSQL & " SW.TAX_PROC_FL, "
            strSQL = strSQL & " SW.M32_DAIJIN_HJO, "
            strSQL = strSQL & " SW.M28_DAIJIN_BMN, "
            strSQL = strSQL & " SW.DENKU_CD, "
            strSQL = strSQL & " SW.DENKU_RM, "
            strSQL = strSQL & " SW.ZEIDEN_FL, "
            strSQL = strSQL & " SW.GENKAKE_FL, "
            strSQL = strSQL & " SW.SUR_FUGO, "
            strSQL = strSQL & " SW.TANKA_FUGO, "
            strSQL = strSQL & " SW.KNG_FUGO, "
            strSQL = strSQL & " SW.DAIJIN_ZEIKBN, "
            strSQL = strSQL & " SW.KARI_KMK, "
            strSQL = strSQL & " SW.KARI_ZEI_KMK, "
            strSQL = strSQL & " SW.KARI_ZEI_HJO_FL, "
            strSQL = strSQL & " SW.KASI_KMK, "
            strSQL = strSQL & " SW.KASI_ZEI_KMK, "
            strSQL = strSQL & " SW.KASI_ZEI_HJO_FL, "
            strSQL = strSQL & " DSM.KARI_BMN_FL, "
            strSQL = strSQL & " DSM.KARI_BMN, "
            strSQL = strSQL & " DSM.KARI_HJO_FL, "
            strSQL = strSQL & " DSM.KARI_HJO, "
            strSQL = strSQL & " DSM.KASI_BMN_FL, "
            strSQL = strSQL & " DSM.KASI_BMN, "
            strSQL = strSQL & " DSM.KASI_HJO_FL, "
            strSQL = strSQL & " DSM.KASI_HJO, "
            strSQL = strSQL & " DSM.TEKIYOU, "
            strSQL = strSQL & " DSM.FUSEN, "
            strSQL = strSQL & " DSM.DENSI_BUNSYO "
            strSQL = strSQL & ") AS WK "

            '0円の伝票データを除外する
            strSQL = strSQL & "WHERE "
            ' Applied after summing, so a group whose rows net out, e.g. KARI_GAK 500 and -500
            ' with all other totals 0, produces no record.
            strSQL = strSQL & " NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) "

            strSQL = strSQL & "ORDER BY "
            ' Sorting by date, then DATA_NO, keeps rows with the same DATA_NO and date adjacent,
            ' which the key break below relies on.
            strSQL = strSQL & " WK.DEN_YMD, WK.DATA_NO, WK.KARI_KMK, WK.DENKU_CD "

            ds = New DataSet
            ' Inv returns 15 before the array is grown; the Finally block still runs.
            cl_Com01 = gcnnMain.ExecuteAdapter(strSQL, ds, "")
            Select Case cl_Com01
                Case Com01Def.Com01Err.OK
                Case Com01Def.Com01Err.Inv
                    Return 15
                Case Else
                    PO_ErrMsg = "大臣仕訳ワーク(売上)の読み込みに失敗しました。"
                    Exit Try
            End Select

            ' nIdx starts at the current last index so new records follow existing ones; ReDim
            ' Preserve grows the array by the row count, e.g. 5 entries and 3 rows give upper
            ' bound 7. g_UriSiwake must already be an array, empty or not, because Length is read.
            nIdx = g_UriSiwake.Length - 1
            ReDim Preserve g_UriSiwake(nIdx + ds.Tables(0).Rows.Count)
            ' Short.MinValue differs from the first row's DATA_NO unless that is -32768, so the
            ' first row triggers a key break.
            typPreGrpKey.DATA_NO = Short.MinValue
            nLoop = 0

            For nRow As Integer = 0 To ds.Tables(0).Rows.Count - 1
                Dim dr As DataRow = ds.Tables(0).Rows(nRow)

                'キーブレイク
                If CInt(dr("DATA_NO")) <> typPreGrpKey.DATA_NO Then
                    ' On a change of DATA_NO, the next slip number is taken from the module
                    ' counter and header fields are captured from this row; later rows with the
                    ' same DATA_NO reuse them even if their own values differ.
                    typPreGrpKey.DATA_NO = CInt(dr("DATA_NO"))
                    _journalSlipNo += 1
                    typPreGrpKey.VoucherNo = _journalSlipNo
                    typPreGrpKey.VoucherDate = CStr(dr("DEN_YMD")).Trim
                    typPreGrpKey.TEKI_NM1 = CStr(dr("TEKI_NM1")).Trim
                    typPreGrpKey.TEKI_NM2 = CStr(dr("TEKI_NM2")).Trim
                    typPreGrpKey.TORISK_CD = CStr(dr("TOKSK_CD")).Trim
                    typPreGrpKey.TAX_PROC_FL = CType(dr("TAX_PROC_FL"), FKDef.genmTaxProcFl)
                    typPreGrpKey.TORISK_DAIJIN_HJO = CStr(dr("M32_DAIJIN_HJO")).Trim
                    typPreGrpKey.BUKA_DAIJIN_BMN = CStr(dr("M28_DAIJIN_BMN")).Trim
                    ' nLoop counts rows within the current voucher and restarts here.
                    nLoop = 0
                End If

                'IsGyakuRecの設定
                If CInt(dr("SUR_FUGO")) * CInt(dr("TANKA_FUGO")) = -1 Then
                    IsGyakuRec = True
                ElseIf CInt(dr("SUR_FUGO")) = 0 AndAlso _
                    CInt(dr("TANKA_FUGO")) = 0 AndAlso _
                    CInt(dr("KNG_FUGO")) = -1 Then

                    IsGyakuRec = True
                Else
                    IsGyakuRec = False
                End If

                ' nIdx advances once per row, so each row fills exactly one slot reserved by the
                ' ReDim.
                nIdx += 1
                nLoop += 1
                With g_UriSiwake(nIdx)
                    .DATA_NO = typPreGrpKey.DATA_NO
                    .DENPYO_YMD = typPreGrpKey.VoucherDate
                    .DENPYO_NO = typPreGrpKey.VoucherNo
                    .KARI_KMK = CStr(dr("KARI_KMK"))
                    ' Flag 1 takes the customer's subsidiary code, trimmed and right-aligned to
                    ' width 4 (e.g. "12" becomes "  12"); otherwise the fixed code from C84_DAIJIN
                    ' is used as stored.
                    If CInt(dr("C84_KARI_HJO_FL")) = 1 Then
                        .KARI_HJO = typPreGrpKey.TORISK_DAIJIN_HJO.Trim.PadLeft(4)
                    Else
                        .KARI_HJO = CStr(dr("C84_KARI_HJO"))
                    End If
                    .KARI_ZEI_KMK = CStr(dr("KARI_ZEI_KMK"))
                    ' The tax subsidiary copies KARI_HJO, so it must be assigned after KARI_HJO;
                    ' otherwise it is four spaces.
                    If CInt(dr("KARI_ZEI_HJO_FL")) = 1 Then
                        .KARI_ZEI_HJO = .KARI_HJO
                    Else
                        .KARI_ZEI_HJO = Space(4)
                    End If
                    ' Flag 1 takes the department code from the voucher header, padded the same
                    ' way; otherwise the fixed C84_DAIJIN department is used.
                    If CInt(dr("C84_KARI_BMN_FL")) = 1 Then
                        .KARI_BMN = typPreGrpKey.BUKA_DAIJIN_BMN.Trim.PadLeft(4)
                    Else
                        .KARI_BMN = CStr(dr("C84_KARI_BMN"))
                    End If
                    ' The debit side carries a blank tax class and the Exclude tax flag; the
                    ' credit side below gets the tax attributes.
                    .KARI_ZEIKBN = C_ZEIKBN_BLANK
                    .KARI_GAK = CDec(dr("KARI_GAK"))
                    .KARI_ZEI = CDec(dr("KARI_ZEI"))
                    .KARI_ZEI_FL = JournalTaxFlag.Exclude
                    .KASI_KMK = CStr(dr("KASI_KMK"))
                    If CInt(dr("C84_KASI_HJO_FL")) = 1 Then
                        .KASI_HJO = typPreGrpKey.TORISK_DAIJIN_HJO.Trim.PadLeft(4)
                    Else
                        .KASI_HJO = CStr(dr("C84_KASI_HJO"))
                    End If
                    .KASI_ZEI_KMK = CStr(dr("KASI_ZEI_KMK"))
                    ' As on the debit side, the credit tax subsidiary copies KASI_HJO only when
                    ' the row's flag is 1, so KASI_HJO must be set first.
                    If CInt(dr("KASI_ZEI_HJO_FL")) = 1 Then
                        .KASI_ZEI_HJO = .KASI_HJO
                    Else
                        .KASI_ZEI_HJO = Space(4)
                    End If
                    If CInt(dr("C84_KASI_BMN_FL")) = 1 Then
                        .KASI_BMN = typPreGrpKey.BUKA_DAIJIN_BMN.Trim.PadLeft(4)
                    Else
                        .KASI_BMN = CStr(dr("C84_KASI_BMN"))
                    End If
                    ' The credit tax class comes from the row's DAIJIN_ZEIKBN, and its tax flag
                    ' from GetKasiZeiFl using the transfer kind, tax processing flag, tax-line
                    ' flag and reversal state.
                    .KASI_ZEIKBN = CStr(dr("DAIJIN_ZEIKBN"))
                    .KASI_GAK = CDec(dr("KASI_GAK"))
                    .KASI_ZEI = CDec(dr("KASI_ZEI"))
                    .KASI_ZEI_FL = GetKasiZeiFl(g_nUriTenkiKbn, typPreGrpKey.TAX_PROC_FL, CType(dr("ZEIDEN_FL"), FKDef.genmZeidenFl), IsGyakuRec)
                    ' A fixed summary from C84_DAIJIN wins; only when it is blank does
                    ' g_nUriTekiyou choose the generated text.
                    .Summary = CStr(dr("C84_TEKIYOU")).Trim
                    If .Summary = "" Then
                        Select Case g_nUriTekiyou
                            Case genmTekiyou.DataNo
                                ' E.g. customer "A01", subsidiary "12", slip number 7 and DATA_NO
                                ' 305 give "A01 12 7(305)".
                                .Summary = Trim(typPreGrpKey.TORISK_CD) & " " & Trim(typPreGrpKey.TORISK_DAIJIN_HJO) & " " & typPreGrpKey.VoucherNo & "(" & typPreGrpKey.DATA_NO & ")"
                            Case genmTekiyou.TekiNm
                                .Summary = Trim(typPreGrpKey.TEKI_NM1) & Trim(typPreGrpKey.TEKI_NM2)
                            Case Else
                                .Summary = ""
                        End Select
                    End If
                    ' Sticky note and document values come from C84_DAIJIN; the bill, bank and
                    ' counterparty name fields are always left empty here.
                    .FUSEN = CInt(dr("C84_FUSEN"))
                    .DENSI_BUNSYO = CStr(dr("C84_DENSI_BUNSYO")).Trim
                    .BillNo = ""
                    .TEG_SYUBETU = genmDjnTegSyubetu.None
                    .BillDate = ""
                    .TORISK_NM = ""
                    .BANK_NM = ""
                    .GyakuSiwakeFlg = IsGyakuRec

                    '逆仕訳のデータなら生成された仕訳の貸借を逆転する
                    If g_UriSiwake(nIdx).GyakuSiwakeFlg = True Then
                        GyakuSiwake(g_UriSiwake(nIdx))
                    End If

                End With
                ' Per-row progress is the step base plus the share of rows done; e.g. with 4 rows
                ' the second row shows base + 50. The loop body only runs when the count is above
                ' 0, so the division is safe.
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo _
                               , m_Step_ReadWk.PbrVal + CInt(((nRow + 1) * 100) / ds.Tables(0).Rows.Count) _
                               , m_Step_ReadWk.PbrMax)
                ' Pumps pending UI messages so a cancel click is registered before the check
                ' below.
                Application.DoEvents()
                If PI_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    ' Records already written stay in g_UriSiwake, the array keeps its enlarged
                    ' size, and Finally still runs.
                    Return -100
                End If

            Next

            Return 0

        Catch ex As System.Exception
            ' Same message format as the update methods; the result stays -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
            Exit Function

        Finally
            ' Runs on every exit path, including the returns of 15 and -100; any error while
            ' disposing the DataSet is swallowed.
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
            ' The step base advances by a full 100 on every exit, whether or not all rows were
            ' read.
            m_Step_ReadWk.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo _
                              , m_Step_ReadWk.PbrVal _
                              , m_Step_ReadWk.PbrMax)
        End Try

    End Function

End Module
