' Prepares journal record arrays for output and flags source header rows in the database.
' Fukugou_KasiKmk merges runs of credit-side lines in place in an array passed by the caller.
' MakeSiwakeByKessan reads the module-level sales, deposit, purchase and Sha journal arrays and
' sorts them into g_SiwakeByKessan. GetKessanIdx creates those buckets on demand, each with its
' own output file path. The Update functions each issue one set-based SQL UPDATE joined to a WF23
' work table and advance the shared database-update progress step. Every function returns 0 on
' success and -255 on failure with the reason in PO_ErrMsg, and every loop skips element 0.
Option Strict Off
Option Explicit On

Partial Module DepositJournalLoader


    ''' <summary>
    ''' Collapses each run of consecutive records with the same credit account (KASI_KMK) into the
    ''' run's first record. That head record receives the run's summed KASI_GAK and KASI_ZEI. The
    ''' later records keep their place in the array but get a blank credit account and sub-account
    ''' and zero credit amounts. A record with DENPYO_FL = "*" always starts a new run even when the
    ''' account repeats. Example: accounts A, A, B with amounts 100, 200, 50 leave record 1 at 300,
    ''' record 2 at 0 and record 3 at 50.
    ''' </summary>
    Private Function Fukugou_KasiKmk(ByRef PI_SiwakeRec As gtypSiwakeRec(), _
                                        ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 unless the loop and the final flush both complete without an exception.
        Dim lErr As Integer = -255

        Try
            PO_ErrMsg = ""

            ' Sentinel meaning no run has started yet. It stops the first record from flushing
            ' totals into index -1, and it tells the final flush whether any record was seen.
            Dim lPreKasiKmk As String = "*---Dummy---*"
            Dim lPreIdx As Integer = -1
            ' Running totals for the current run. They are written to the head record only when
            ' the run closes.
            Dim lKasiGakPreTotal As Decimal = 0
            Dim lKasiZeiPreTotal As Decimal = 0
            Dim i As Integer

            ' Starts at 1 because element 0 is not a data record. An array with fewer than two
            ' elements is returned unchanged.
            For i = 1 To PI_SiwakeRec.Length - 1
                With PI_SiwakeRec(i)
                    If .DENPYO_FL = "*" _
                    OrElse .DENPYO_FL = "*" _
                    OrElse .KASI_KMK <> lPreKasiKmk Then
                        ' Closes the previous run by storing its totals on its head record, before
                        ' the new head overwrites the running values.
                        If lPreKasiKmk <> "*---Dummy---*" Then
                            With PI_SiwakeRec(lPreIdx)
                                .KASI_GAK = lKasiGakPreTotal
                                .KASI_ZEI = lKasiZeiPreTotal
                            End With
                        End If

                        lPreKasiKmk = .KASI_KMK
                        lPreIdx = i
                        ' The new head's own amounts seed the totals, so they are counted once;
                        ' later records in the run add to them.
                        lKasiGakPreTotal = .KASI_GAK
                        lKasiZeiPreTotal = .KASI_ZEI

                        With PI_SiwakeRec(i)
                            ' The head's tax settings are reset too: on the credit side normally,
                            ' or, for a reversed entry (GyakuSiwakeFlg), only its debit-side KARI
                            ' fields.
                            If .GyakuSiwakeFlg = False Then
                                '貸方データを控除しない（行が残る）
                                .KASI_ZEIKEISAN = "1"
                                .KASI_ZEIKBN = "    "
                                .KASI_ZEISYUBETSU = ""
                                .KASI_ZEIRIT = ""
                            Else
                                .KARI_ZEIKEISAN = "1"
                                .KARI_ZEIKBN = "    "
                                .KARI_ZEISYUBETSU = ""
                                .KARI_ZEIRIT = ""
                            End If
                        End With
                    Else
                        With PI_SiwakeRec(i)
                            ' The amounts are accumulated before being zeroed below; swapping
                            ' these steps would drop this record's amounts from the run total.
                            lKasiGakPreTotal += .KASI_GAK
                            lKasiZeiPreTotal += .KASI_ZEI

                            ' Only the credit account, sub-account and amounts are cleared here;
                            ' the debit-side account and amounts of this record are left as they
                            ' were.
                            .KASI_KMK = Space(4)
                            .KASI_HJO = Space(4)
                            .KASI_GAK = 0
                            .KASI_ZEI = 0

                            If .GyakuSiwakeFlg = False Then
                                .KASI_ZEIKEISAN = "1"
                                .KASI_ZEIKBN = "    "
                                .KASI_ZEISYUBETSU = ""
                                .KASI_ZEIRIT = ""
                            Else
                                ' For a reversed non-head record both sides' tax settings are
                                ' reset, whereas a reversed head record resets only the debit
                                ' side.
                                .KARI_ZEIKEISAN = "1"
                                .KARI_ZEIKBN = "    "
                                .KARI_ZEISYUBETSU = ""
                                .KARI_ZEIRIT = ""
                                .KASI_ZEIKEISAN = "1"
                                .KASI_ZEIKBN = "    "
                                .KASI_ZEISYUBETSU = ""
                                .KASI_ZEIRIT = ""
                            End If
                        End With

                    End If
                End With
            Next

            ' Flushes the last run, which no later account change closes. It is skipped when the
            ' loop saw no records.
            If lPreKasiKmk <> "*---Dummy---*" Then
                With PI_SiwakeRec(lPreIdx)
                    .KASI_GAK = lKasiGakPreTotal
                    .KASI_ZEI = lKasiZeiPreTotal
                End With
            End If

            lErr = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this function itself, so the message adds the
            ' declaring type and method name to the exception text.
            Dim lFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & lFrame.GetMethod().ReflectedType.ToString() & vbCrLf & lFrame.GetMethod().Name
        End Try

        Return lErr
    End Function


    ''' <summary>
    ''' Rebuilds g_SiwakeByKessan from scratch by sorting records into buckets keyed by the
    ''' settlement date computed from each record's DENPYO_YMD. It reads g_UriSiwake, g_NykSiwake,
    ''' g_SirSiwake and g_ShaSiwake in that order. A source is skipped entirely when its matching
    ''' Tenki setting is genmTenkiKbn.None. The first record whose date cannot be converted, or
    ''' whose bucket cannot be obtained, ends the run with -255 and leaves the buckets partly
    ''' filled.
    ''' </summary>
    Private Function MakeSiwakeByKessan(ByRef PO_ErrMsg As String) As Integer
        Dim lErr As Integer = -255
        Dim lKessanIdx As Integer
        Dim lKessanYmd As String = ""

        Try
            PO_ErrMsg = ""

            ' Resets to a single unused element 0, so buckets from an earlier call are discarded
            ' and GetKessanIdx numbers new ones from 1.
            ReDim g_SiwakeByKessan(0)

            If g_nUriTenkiKbn <> genmTenkiKbn.None Then
                For i As Integer = 1 To g_UriSiwake.Length - 1
                    ' A nonzero return means no settlement date could be derived; the message
                    ' quotes the slip date that failed.
                    If FK01.FK01_CalcKessanYmd(g_UriSiwake(i).DENPYO_YMD, lKessanYmd) <> 0 Then
                        PO_ErrMsg = "決算年月日を算出できませんでした。（伝票日付＝" & g_UriSiwake(i).DENPYO_YMD & "）"
                        ' Exit Try skips lErr = 0, so the function returns -255 with this message.
                        Exit Try
                    End If

                    ' Finds or appends the bucket for this date. On failure GetKessanIdx has
                    ' already filled PO_ErrMsg.
                    If GetKessanIdx(lKessanYmd, lKessanIdx, PO_ErrMsg) <> 0 Then
                        Exit Try
                    End If

                    With g_SiwakeByKessan(lKessanIdx)
                        ' GetKessanIdx creates Siwake with one element, so the first appended
                        ' record lands at index 1, keeping bucket contents 1-based like the
                        ' sources. Example: Length 3 (elements 0 to 2) grows to 0 to 3, and the
                        ' record goes into element 3.
                        Dim lCnt As Integer = .Siwake.Length

                        ReDim Preserve .Siwake(0 To lCnt)
                        .Siwake(lCnt) = g_UriSiwake(i)
                    End With
                Next
            End If

            ' The deposit, purchase and Sha sources repeat the same pattern. Within a bucket,
            ' records stay grouped by source in this order and keep their source order, not date
            ' order.
            If g_nNykTenkiKbn <> genmTenkiKbn.None Then
                For i As Integer = 1 To g_NykSiwake.Length - 1
                    If FK01.FK01_CalcKessanYmd(g_NykSiwake(i).DENPYO_YMD, lKessanYmd) <> 0 Then
                        PO_ErrMsg = "決算年月日を算出できませんでした。（伝票日付＝" & g_NykSiwake(i).DENPYO_YMD & "）"
                        Exit Try
                    End If

                    If GetKessanIdx(lKessanYmd, lKessanIdx, PO_ErrMsg) <> 0 Then
                        Exit Try
                    End If

                    With g_SiwakeByKessan(lKessanIdx)
                        Dim lCnt As Integer = .Siwake.Length

                        ReDim Preserve .Siwake(0 To lCnt)
                        .Siwake(lCnt) = g_NykSiwake(i)
                    End With
                Next
            End If

            If g_nSirTenkiKbn <> genmTenkiKbn.None Then
                For i As Integer = 1 To g_SirSiwake.Length - 1
                    If FK01.FK01_CalcKessanYmd(g_SirSiwake(i).DENPYO_YMD, lKessanYmd) <> 0 Then
                        PO_ErrMsg = "決算年月日を算出できませんでした。（伝票日付＝" & g_SirSiwake(i).DENPYO_YMD & "）"
                        Exit Try
                    End If

                    If GetKessanIdx(lKessanYmd, lKessanIdx, PO_ErrMsg) <> 0 Then
                        Exit Try
                    End If

                    With g_SiwakeByKessan(lKessanIdx)
                        Dim lCnt As Integer = .Siwake.Length

                        ReDim Preserve .Siwake(0 To lCnt)
                        .Siwake(lCnt) = g_SirSiwake(i)
                    End With
                Next
            End If

            If g_nShaTenkiKbn <> genmTenkiKbn.None Then
                For i As Integer = 1 To g_ShaSiwake.Length - 1
                    If FK01.FK01_CalcKessanYmd(g_ShaSiwake(i).DENPYO_YMD, lKessanYmd) <> 0 Then
                        PO_ErrMsg = "決算年月日を算出できませんでした。（伝票日付＝" & g_ShaSiwake(i).DENPYO_YMD & "）"
                        Exit Try
                    End If

                    If GetKessanIdx(lKessanYmd, lKessanIdx, PO_ErrMsg) <> 0 Then
                        Exit Try
                    End If

                    With g_SiwakeByKessan(lKessanIdx)
                        Dim lCnt As Integer = .Siwake.Length

                        ReDim Preserve .Siwake(0 To lCnt)
                        .Siwake(lCnt) = g_ShaSiwake(i)
                    End With
                Next
            End If

            lErr = 0

        Catch ex As Exception
            Dim lFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & lFrame.GetMethod().ReflectedType.ToString() & vbCrLf & lFrame.GetMethod().Name
        End Try

        Return lErr
    End Function


    ''' <summary>
    ''' Returns in PO_KessanIdx the 1-based index of the bucket whose KessanYmd equals PI_KessanYmd,
    ''' appending a new empty bucket when none matches. Buckets are numbered in the order their
    ''' dates are first met, so that order also decides which bucket keeps the plain output path.
    ''' </summary>
    Private Function GetKessanIdx(ByVal PI_KessanYmd As String, _
                                ByRef PO_KessanIdx As Integer, _
                                ByRef PO_ErrMsg As String) As Integer
        Dim lErr As Integer = -255

        Try
            PO_KessanIdx = 0
            PO_ErrMsg = ""

            ' Linear search by exact string comparison, starting after the unused element 0.
            For i As Integer = 1 To g_SiwakeByKessan.Length - 1
                If g_SiwakeByKessan(i).KessanYmd = PI_KessanYmd Then
                    PO_KessanIdx = i
                    Exit For
                End If
            Next

            ' An index still at 0 means no match. The new bucket takes index Length, which is 1 on
            ' the first call after MakeSiwakeByKessan resets the array.
            If PO_KessanIdx < 1 Then
                PO_KessanIdx = g_SiwakeByKessan.Length
                ReDim Preserve g_SiwakeByKessan(0 To PO_KessanIdx)

                With g_SiwakeByKessan(PO_KessanIdx)
                    .KessanYmd = PI_KessanYmd
                    ' One unused element 0, so records the caller appends start at 1.
                    ReDim .Siwake(0)

                    '仕訳データテキストのフルパス配列要素への代入
                    .FullPath = g_sSiwakeTxt_FullPath
                    If PO_KessanIdx > 1 Then
                        'インデックスが１より大きい（つまり、決算年月日が複数ある場合）のとき、
                        '「xxxx_インデックス.txt」 のような文字列を代入する
                        'インデックスとしては、決算回数（四半期なら1,2,3,4）や月（1,2,3,4,.....,12）が入る
                        'その加工については、仕訳テキストのあるフルパスファイル名に対してインデックスを文字列追加するので、
                        '当方は、ファイル名－拡張子を切り出して間にインデックスを挟む処理をする

                        Dim strPath As String = ""
                        Dim strFile As String = ""
                        Dim leng As Integer = 0

                        ' A nonzero return aborts with -255. The new bucket stays in the array
                        ' with the unsuffixed path already assigned.
                        If Com05.Com05_PathSeparate(g_sSiwakeTxt_FullPath, strPath, strFile) <> 0 Then
                            PO_ErrMsg = "フルパス文字列の分割に失敗しました。" & vbCrLf & "（フルパス＝" & g_sSiwakeTxt_FullPath & "）"
                            Exit Try
                        End If

                        ' InStrRev finds the last dot, so only the final extension is split off.
                        ' Example: for SIWAKE.txt (10 characters) and index 2, leng is 7, Left
                        ' gives SIWAKE and Right(..., 4) gives .txt, producing SIWAKE_2.txt;
                        ' A.B.txt becomes A.B_2.txt.
                        leng = InStrRev(strFile, ".")

                        ' With no dot in the file name, the suffix is added to the end of the
                        ' whole full path, e.g. SIWAKE becomes SIWAKE_2.
                        If leng = 0 Then
                            g_SiwakeByKessan(PO_KessanIdx).FullPath = g_sSiwakeTxt_FullPath & "_" & PO_KessanIdx
                        Else
                            ' Com05_PathBuild joins the directory and the suffixed file name and
                            ' writes the result straight into the bucket's FullPath.
                            Call Com05.Com05_PathBuild(strPath, Left(strFile, leng - 1) & "_" & PO_KessanIdx & Right(strFile, strFile.Length - leng + 1), g_SiwakeByKessan(PO_KessanIdx).FullPath)
                        End If

                    End If
                End With
            End If

            lErr = 0

        Catch ex As Exception
            Dim lFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & lFrame.GetMethod().ReflectedType.ToString() & vbCrLf & lFrame.GetMethod().Name
        End Try

        Return lErr
    End Function


    ''' <summary>
    ''' Sets TENSO_FL = 1 and bumps CNTER on the current company's sales header rows that match a
    ''' WF23_SIWAKE_URI row on DATA_NO and MNT_YMD. Only work rows with DATA_KBN 0, TENSO_FL 0 or 2
    ''' and KEIJO_FL 1 qualify. Nothing changes unless the work table already holds such rows.
    ''' </summary>
    Private Function Update_D11_URI_HD_All(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_ErrMsg As String) As Integer
        Dim lErr As Integer = -255


        Try
            PO_ErrMsg = ""

            Dim rtn As Integer
            Dim strSql As String = ""
            strSql = strSql & "UPDATE D11_URI_HD "
            strSql = strSql & "SET "
            strSql = strSql & " TENSO_FL = 1, "
            ' The TENSO_FL filter applies to the work row, not the header, so CNTER rises even on
            ' headers already flagged 1.
            strSql = strSql & " CNTER = CNTER + 1 "
            strSql = strSql & "FROM "
            strSql = strSql & " D11_URI_HD AS UH "
            strSql = strSql & " INNER JOIN WF23_SIWAKE_URI AS SW ON "
            ' The company code is embedded as a literal with single quotes doubled, and it
            ' restricts both the join and the WHERE clause.
            strSql = strSql & "  (UH.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            strSql = strSql & "   UH.DATA_NO = SW.DATA_NO AND "
            strSql = strSql & "   UH.MNT_YMD = SW.MNT_YMD) "
            strSql = strSql & "WHERE"
            strSql = strSql & " SW.DATA_KBN = 0 AND "
            strSql = strSql & " SW.TENSO_FL IN (0, 2) AND "
            strSql = strSql & " SW.KEIJO_FL = 1 AND "
            strSql = strSql & " UH.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            ' LockErr is tested before the generic nonzero case, so a lock conflict gets its own
            ' message naming the table. The result depends only on RunSql's return code, not on
            ' rtn.
            Select Case FK01.gcnnMain.RunSql(strSql, rtn)
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" + vbCrLf + "(売上データヘッダ)"
                    Exit Try

                Case Is <> 0
                    PO_ErrMsg = "売上データヘッダの更新に失敗しました。"
                    Exit Try
            End Select

            lErr = 0

        Catch ex As Exception
            Dim lFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & lFrame.GetMethod().ReflectedType.ToString() & vbCrLf & lFrame.GetMethod().Name
        Finally
            ' Runs in Finally, so the step advances by 100 whether the update succeeded, failed or
            ' threw.
            m_Step_UpdateDb.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)
        End Try

        Return lErr
    End Function


    ''' <summary>
    ''' Same flagging for the sales history headers, but joined on DATA_NO alone and without the
    ''' DATA_KBN filter. Every log row sharing a qualifying DATA_NO is therefore updated, whatever
    ''' its MNT_YMD.
    ''' </summary>
    Private Function Update_DR11_URI_HD_LOG_All(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_ErrMsg As String) As Integer
        Dim lErr As Integer = -255


        Try
            PO_ErrMsg = ""

            Dim rtn As Integer
            Dim strSql As String = ""
            strSql = strSql & "UPDATE DR11_URI_HD_LOG "
            strSql = strSql & "SET "
            strSql = strSql & " TENSO_FL = 1, "
            strSql = strSql & " CNTER = CNTER + 1 "
            strSql = strSql & "FROM "
            strSql = strSql & " DR11_URI_HD_LOG AS UHL "
            strSql = strSql & " INNER JOIN WF23_SIWAKE_URI AS SW ON "
            strSql = strSql & "  (UHL.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            strSql = strSql & "   UHL.DATA_NO = SW.DATA_NO) "
            strSql = strSql & "WHERE "
            strSql = strSql & " SW.TENSO_FL IN (0, 2) AND "
            strSql = strSql & " SW.KEIJO_FL = 1 AND "
            strSql = strSql & " UHL.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            Select Case FK01.gcnnMain.RunSql(strSql, rtn)
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" + vbCrLf + "(売上履歴データヘッダ)"
                    Exit Try

                Case Is <> 0
                    PO_ErrMsg = "売上履歴データヘッダの更新に失敗しました。"
                    Exit Try
            End Select

            lErr = 0

        Catch ex As Exception
            Dim lFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & lFrame.GetMethod().ReflectedType.ToString() & vbCrLf & lFrame.GetMethod().Name
        Finally
            m_Step_UpdateDb.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)
        End Try

        Return lErr
    End Function

    ''' <summary>
    ''' Opposite direction: sets TENSO_FL back to 0 on sales headers whose work rows have TENSO_FL 2
    ''' and KEIJO_FL 0. It uses the same join and DATA_KBN 0 condition as Update_D11_URI_HD_All.
    ''' </summary>
    Private Function Update_D11_URI_HD_All_Off(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_ErrMsg As String) As Integer
        Dim lErr As Integer = -255


        Try
            PO_ErrMsg = ""

            Dim rtn As Integer
            Dim strSql As String = ""
            strSql = strSql & "UPDATE D11_URI_HD "
            strSql = strSql & "SET "
            strSql = strSql & " TENSO_FL = 0, "
            strSql = strSql & " CNTER = CNTER + 1 "
            strSql = strSql & "FROM "
            strSql = strSql & " D11_URI_HD AS UH "
            strSql = strSql & " INNER JOIN WF23_SIWAKE_URI AS SW ON "
            strSql = strSql & "  (UH.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            strSql = strSql & "   UH.DATA_NO = SW.DATA_NO AND "
            strSql = strSql & "   UH.MNT_YMD = SW.MNT_YMD) "
            strSql = strSql & "WHERE"
            strSql = strSql & " SW.DATA_KBN = 0 AND "
            strSql = strSql & " SW.TENSO_FL = 2 AND "
            strSql = strSql & " SW.KEIJO_FL = 0 AND "
            strSql = strSql & " UH.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            Select Case FK01.gcnnMain.RunSql(strSql, rtn)
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" + vbCrLf + "(売上データヘッダ)"
                    Exit Try

                Case Is <> 0
                    PO_ErrMsg = "売上データヘッダの更新に失敗しました。"
                    Exit Try
            End Select

            lErr = 0

        Catch ex As Exception
            Dim lFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & lFrame.GetMethod().ReflectedType.ToString() & vbCrLf & lFrame.GetMethod().Name
        Finally
            m_Step_UpdateDb.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)
        End Try

        Return lErr
    End Function

    ''' <summary>
    ''' Deposit header counterpart using WF23_SIWAKE_NYK. It has no KEIJO_FL condition, so any
    ''' DATA_KBN 0 work row with TENSO_FL 0 or 2 qualifies.
    ''' </summary>
    Private Function Update_D71_NYUKN_HD_All(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_ErrMsg As String) As Integer
        Dim lErr As Integer = -255


        Try
            PO_ErrMsg = ""

            Dim rtn As Integer
            Dim strSql As String = ""
            strSql = strSql & "UPDATE D71_NYUKN_HD "
            strSql = strSql & "SET "
            strSql = strSql & " TENSO_FL = 1, "
            strSql = strSql & " CNTER = CNTER + 1 "
            strSql = strSql & "FROM "
            strSql = strSql & " D71_NYUKN_HD AS NH "
            strSql = strSql & " INNER JOIN WF23_SIWAKE_NYK AS SW ON "
            strSql = strSql & "  (NH.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            strSql = strSql & "   NH.DATA_NO = SW.DATA_NO AND "
            strSql = strSql & "   NH.MNT_YMD = SW.MNT_YMD) "
            strSql = strSql & "WHERE"
            strSql = strSql & " SW.DATA_KBN = 0 AND "
            strSql = strSql & " SW.TENSO_FL IN (0, 2) AND "
            strSql = strSql & " NH.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            Select Case FK01.gcnnMain.RunSql(strSql, rtn)
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" + vbCrLf + "(入金データヘッダ)"
                    Exit Try

                Case Is <> 0
                    PO_ErrMsg = "入金データヘッダの更新に失敗しました。"
                    Exit Try
            End Select

            lErr = 0

        Catch ex As Exception
            Dim lFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & lFrame.GetMethod().ReflectedType.ToString() & vbCrLf & lFrame.GetMethod().Name
        Finally
            m_Step_UpdateDb.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)
        End Try

        Return lErr
    End Function


    ''' <summary>
    ''' Deposit history counterpart: joined on DATA_NO only, with neither a DATA_KBN nor a KEIJO_FL
    ''' condition, so only the work row's TENSO_FL selects rows.
    ''' </summary>
    Private Function Update_DR71_NYUKN_HD_LOG_All(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_ErrMsg As String) As Integer
        Dim lErr As Integer = -255


        Try
            PO_ErrMsg = ""

            Dim rtn As Integer
            Dim strSql As String = ""
            strSql = strSql & "UPDATE DR71_NYUKN_HD_LOG "
            strSql = strSql & "SET "
            strSql = strSql & " TENSO_FL = 1, "
            strSql = strSql & " CNTER = CNTER + 1 "
            strSql = strSql & "FROM "
            strSql = strSql & " DR71_NYUKN_HD_LOG AS NHL "
            strSql = strSql & " INNER JOIN WF23_SIWAKE_NYK AS SW ON "
            strSql = strSql & "  (NHL.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            strSql = strSql & "   NHL.DATA_NO = SW.DATA_NO) "
            strSql = strSql & "WHERE "
            strSql = strSql & " SW.TENSO_FL IN (0, 2) AND "
            strSql = strSql & " NHL.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            Select Case FK01.gcnnMain.RunSql(strSql, rtn)
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" + vbCrLf + "(入金履歴データヘッダ)"
                    Exit Try

                Case Is <> 0
                    PO_ErrMsg = "入金履歴データヘッダの更新に失敗しました。"
                    Exit Try
            End Select

            lErr = 0

        Catch ex As Exception
            Dim lFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & lFrame.GetMethod().ReflectedType.ToString() & vbCrLf & lFrame.GetMethod().Name
        Finally
            m_Step_UpdateDb.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)
        End Try

        Return lErr
    End Function

    ''' <summary>
    ''' Purchase header counterpart using WF23_SIWAKE_SIR, with the same join and conditions as the
    ''' sales header update.
    ''' </summary>
    Private Function Update_D31_SIR_HD_All(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_ErrMsg As String) As Integer
        Dim lErr As Integer = -255

        Try
            PO_ErrMsg = ""

            Dim rtn As Integer
            Dim strSql As String = ""
            strSql = strSql & "UPDATE D31_SIR_HD "
            strSql = strSql & "SET "
            strSql = strSql & " TENSO_FL = 1, "
            strSql = strSql & " CNTER = CNTER + 1 "
            strSql = strSql & "FROM "
            strSql = strSql & " D31_SIR_HD AS SH "
            strSql = strSql & " INNER JOIN WF23_SIWAKE_SIR AS SW ON "
            strSql = strSql & "  (SH.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            strSql = strSql & "   SH.DATA_NO = SW.DATA_NO AND "
            strSql = strSql & "   SH.MNT_YMD = SW.MNT_YMD) "
            strSql = strSql & "WHERE"
            strSql = strSql & " SW.DATA_KBN = 0 AND "
            strSql = strSql & " SW.TENSO_FL IN (0, 2) AND "
            strSql = strSql & " SW.KEIJO_FL = 1 AND "
            strSql = strSql & " SH.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            Select Case FK01.gcnnMain.RunSql(strSql, rtn)
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" + vbCrLf + "(仕入データヘッダ)"
                    Exit Try

                Case Is <> 0
                    PO_ErrMsg = "仕入データヘッダの更新に失敗しました。"
                    Exit Try
            End Select

            lErr = 0

        Catch ex As Exception
            Dim lFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & lFrame.GetMethod().ReflectedType.ToString() & vbCrLf & lFrame.GetMethod().Name
        Finally
            ' Every update function here adds the same 100 units, so the step's PbrMax decides how
            ' far each call moves the bar.
            m_Step_UpdateDb.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)
        End Try

        Return lErr
    End Function

End Module
