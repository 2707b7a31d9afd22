' Copies one column of one imported slip row into PO_newRow, picked by the column definition's ID,
' and validates it on the way. Text columns are trimmed and held to byte limits. Code columns also
' pass CheckCode and an AddTo…Lst lookup into a shared global list; the returned index is stored
' in a companion *LstIdx column and then used to read that master's usage flag. Dates get format
' and bound checks, and numbers get CDec, a range check and CheckDecimalPointValue. Every problem
' goes to PO_ImpErrLst and raises PO_blnErrFlg, header columns then extend PO_strImpKey, and
' nothing here clears the flag or the key.
Imports MiteRio.FKDef
Imports MiteRio.SlipImportHelpers

Partial Module MDL_C22_004_Uri

    ''' <param name="PI_OneKmk">項目定義</param>
    ''' <param name="PO_newRow">追加加行</param>
    ''' <param name="PI_sImpCol">インポートデータ</param>
    ''' <param name="PO_ImpErrLst">インポートエラー情報のリスト</param>
    ''' <param name="PI_Row">行番号</param>
    ''' <param name="PO_blnErrFlg">エラーFlg</param>
    ''' <param name="PO_strImpKey">ImpKey</param>
    ''' <param name="PO_ErrMsg">エラーMSG</param>
    Private Function ReadImportDataToNewRow_Uri(PI_OneKmk As KoumokuDef, ByRef PO_newRow As DataRow, PI_sImpCol As String, _
                                               ByRef PO_ImpErrLst As List(Of typImpErr), PI_Row As Integer, ByRef PO_blnErrFlg As Boolean, _
                                               ByRef PO_strImpKey As String, ByRef PO_ErrMsg As String) As Integer

        ' Validates one imported column, chosen by PI_OneKmk.ID, and writes it into PO_newRow. The
        ' return is 0 whenever the column was processed, even if it was found invalid. Invalid
        ' data is reported only through PO_ImpErrLst and PO_blnErrFlg, which this function sets to
        ' True but never resets. The return stays -255 when a helper returns a fatal code (jump to
        ' EndProc) or an exception is caught.
        ReadImportDataToNewRow_Uri = -255
        ' Holds the result of whichever helper ran last. Each check overwrites it, so a test of
        ' iRet always refers to the call just above it.
        Dim iRet As Integer = 0
        ' Each *LstIdx local is handed ByRef to its AddTo…Lst helper and starts at -1, the value
        ' stored in the row when no index comes back. Only the one Case that matches PI_OneKmk.ID
        ' uses its local in a given call.
        Dim iTikuLstIdx As Integer = -1
        Dim iTokskLstIdx As Integer = -1
        Dim iTanLstIdx As Integer = -1
        Dim iNounyuLstIdx As Integer = -1
        Dim iTekiyouLstIdx As Integer = -1
        Dim iTukaLstIdx As Integer = -1
        Dim iSoukoLstIdx As Integer = -1
        Dim iHinLstIdx As Integer = -1
        Dim iKazeiLstIdx As Integer = -1
        ' Receives the position FK07_GetDenkuIdx finds in g_DenkuAll. Unlike the list indexes, it
        ' is only tested for -1 and never written to the row.
        Dim iDenkuIdx As Integer = -1

        ' Everything that can throw sits inside this Try, such as a failing CDec conversion or a
        ' DataRow indexer given a column name the row lacks. A failure then returns -255 with a
        ' message in PO_ErrMsg instead of escaping.
        Try
            ' Exactly one branch runs per call. An ID that matches no Case writes nothing to the
            ' row, but it still reaches the import-key append after End Select and returns 0.
            Select Case PI_OneKmk.ID
                Case "DEN_NO"
                    ' The trimmed slip number is written first, and the checks below read it back
                    ' from the row, so what is checked is exactly what is stored.
                    PO_newRow("DEN_NO") = PI_sImpCol.Trim
                    ' Under any other numbering method the slip number is stored without any
                    ' check, an empty one included.
                    If g_Saiban.SaibanHou_Uri = FKDef.genmSaibanHou.Nyuryoku Then
                        '採番方法が伝票毎入力可の場合のみ
                        '入力された伝票NOをチェック

                        If PO_newRow("DEN_NO").ToString = "" Then
                            '未入力の場合はエラーメッセージ追加
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝票Noが指定されていません。")
                            ' No existence check runs for a blank number, so this is the only
                            ' message a missing slip number can produce.
                            PO_blnErrFlg = True
                        Else
                            '存在チェックを実施
                            iRet = CheckDenNo(PO_newRow("DEN_NO"), PO_ImpErrLst, PI_Row, "伝票No", PO_ErrMsg)
                            ' A nonzero result from CheckDenNo only marks the row as bad. Unlike
                            ' the AddTo…Lst lookups later, no result from it ends the call early.
                            If iRet <> 0 Then
                                PO_blnErrFlg = True
                            End If
                        End If
                    End If

                Case "DEN_YMD"
                    ' Kept as the trimmed text rather than a Date, which is what lets the bounds
                    ' below be compared as plain strings.
                    PO_newRow("DEN_YMD") = PI_sImpCol.Trim
                    ' A blank date gets only the missing-date message. The format and range tests
                    ' sit in the Else, so one blank cannot add a second message.
                    If PO_newRow("DEN_YMD").ToString = "" Then
                        '未入力の場合はエラーメッセージ追加
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "売上日が指定されていません。")
                        PO_blnErrFlg = True
                    Else
                        ' The format is checked before the range, so the range comparisons only
                        ' ever see strings that passed Com06_CheckYmd.
                        If Com06_CheckYmd(PO_newRow("DEN_YMD").ToString) <> 0 Then
                            ' A malformed date stops here: neither bound is tested, so it gets
                            ' exactly one message.
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "売上日が不正です。")
                            PO_blnErrFlg = True
                        Else
                            '入力可能年月日自チェック
                            If Trim(gunyINP_MIN_YMD) <> "" Then
                                ' The bound and the date are compared as strings. Both must share
                                ' the same fixed-width digit layout for string order to match
                                ' calendar order. A date equal to the bound passes, and an empty
                                ' bound disables this side.
                                If gunyINP_MIN_YMD > PO_newRow("DEN_YMD").ToString Then
                                    ' String order matches number order only for equal-length
                                    ' digit strings. With a bound of "120" and a value of "119",
                                    ' "120" > "119" is true, so this message is added. The bound
                                    ' is shown to the user in slash form through ToYMDFormat.
                                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "売上日が入力可能年月日自" & _
                                                "(" & ToYMDFormat(gunyINP_MIN_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、取込処理できません。")
                                    ' The two bound checks are separate If blocks, so a date is
                                    ' still tested against the upper bound after failing the lower
                                    ' one.
                                    PO_blnErrFlg = True
                                End If
                            End If

                            '入力可能年月日至チェック
                            If Trim(gunyINP_MAX_YMD) <> "" Then
                                ' Same string comparison; a date equal to the upper bound is
                                ' accepted.
                                If PO_newRow("DEN_YMD").ToString > gunyINP_MAX_YMD Then
                                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "売上日が入力可能年月日至" & _
                                                "(" & ToYMDFormat(gunyINP_MAX_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、取込処理できません。")
                                    ' When both bounds are blank, any date that passed the format
                                    ' check is accepted.
                                    PO_blnErrFlg = True
                                End If
                            End If
                        End If
                    End If

                Case "SIME_YMD"
                    ' Stored before the presence test, so the row holds the trimmed value whether
                    ' or not the test passes.
                    PO_newRow("SIME_YMD") = PI_sImpCol.Trim
                    ' The closing date is checked only for presence; no format or range check is
                    ' applied.
                    If PO_newRow("SIME_YMD").ToString = "" Then
                        '未入力の場合はエラーメッセージ追加
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "請求締日が指定されていません。")
                        PO_blnErrFlg = True
                    End If

                Case "KEIJO_FL"
                    ' The Case values are strings, so this compares text with text. " 1 " matches
                    ' after Trim, but "01" does not and is rejected.
                    Select Case PI_sImpCol.Trim
                        ' 0.ToString and 1.ToString yield "0" and "1". Per the message, 0 means
                        ' 計上する and 1 means 計上しない. Blank input falls to Case Else and is rejected,
                        ' unlike CHECK_MK.
                        Case 0.ToString, 1.ToString
                            ' The trimmed text is stored, so a valid flag reaches the row exactly
                            ' as "0" or "1".
                            PO_newRow("KEIJO_FL") = PI_sImpCol.Trim
                        Case Else
                            ' The allowed values in the message come from the same 0.ToString and
                            ' 1.ToString used in the Case, so the text and the test cannot drift
                            ' apart.
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "計上が不正です。" &
                                           "(" &
                                           "計上する：" & 0.ToString & "、" &
                                           "計上しない：" & 1.ToString &
                                           "が指定できます）")
                            ' Invalid input still leaves a defined 0 in the row alongside the
                            ' error.
                            PO_newRow("KEIJO_FL") = 0
                            PO_blnErrFlg = True
                    End Select

                Case "HAIT_YMD"
                    ' Stored trimmed, like DEN_YMD, so the range tests below also compare plain
                    ' text.
                    PO_newRow("HAIT_YMD") = PI_sImpCol.Trim
                    ' A blank ship date is an error. The validity and range checks below run only
                    ' for non-blank values.
                    If PO_newRow("HAIT_YMD").ToString = "" Then
                        '未入力の場合はエラーメッセージ追加
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "出庫日が指定されていません。")
                        PO_blnErrFlg = True
                    End If
                    ' This is a separate If rather than an Else. Because a blank value fails this
                    ' test, the outcome matches the Else layout used for DEN_YMD.
                    If PO_newRow("HAIT_YMD").ToString <> "" Then
                        If Com06_CheckYmd(PO_newRow("HAIT_YMD").ToString) <> 0 Then
                            ' The message gives no detail on what is wrong; the result of
                            ' Com06_CheckYmd is only tested against 0.
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "出庫日が不正です。")
                            PO_blnErrFlg = True
                        Else
                            '入力可能年月日自チェック
                            If Trim(gunyINP_MIN_YMD) <> "" Then
                                ' The ship date is held to the same global bounds as the sales
                                ' date, so both must fall inside one window for the row to pass.
                                If gunyINP_MIN_YMD > PO_newRow("HAIT_YMD").ToString Then
                                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "出庫日が入力可能年月日自" & _
                                                   "(" & ToYMDFormat(gunyINP_MIN_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、取込処理できません。")
                                    PO_blnErrFlg = True
                                End If
                            End If

                            '入力可能年月日至チェック
                            If Trim(gunyINP_MAX_YMD) <> "" Then
                                ' The bounds are read from the globals on every call, so changing
                                ' gunyINP_MAX_YMD between rows changes which ship dates pass.
                                If PO_newRow("HAIT_YMD").ToString > gunyINP_MAX_YMD Then
                                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "出庫日が入力可能年月日至" & _
                                                   "(" & ToYMDFormat(gunyINP_MAX_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、取込処理できません。")
                                    PO_blnErrFlg = True
                                End If
                            End If
                        End If
                    End If

                Case "TIKU_CD"
                    ' The trimmed code is written before any check. A code that fails CheckCode or
                    ' the byte limit therefore stays in the row unless the lookup returns 15.
                    PO_newRow("TIKU_CD") = PI_sImpCol.Trim
                    ' A blank area code skips CheckCode, the byte limit and the lookup, and
                    ' TikuLstIdx is then stored as -1 below.
                    If PO_newRow("TIKU_CD") <> "" Then
                        ' CheckCode, the byte check and AddToTikuLst all run even after an earlier
                        ' one fails, so one bad code can add several messages. The helpers receive
                        ' PI_Row as is, while messages built here use PI_Row + 1.
                        iRet = CheckCode(PO_newRow("TIKU_CD"), PO_ImpErrLst, PI_Row, "地区", PO_ErrMsg)
                        ' CheckCode only marks the row as bad; the byte check and the lookup still
                        ' run on the same value.
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        ' Cutting the value to 4 bytes from the left and comparing it with the
                        ' full value detects an overlong code: any difference means it is longer
                        ' than 4. Every byte-limit check below uses the same pattern with its own
                        ' limit.
                        If Com06_StrCut(PO_newRow("TIKU_CD"), 4, "L", False) <> PO_newRow("TIKU_CD") Then
                            ' Example: for the 5-byte code ABCDE the 4-byte cut gives ABCD, which
                            ' differs from the value, so this message is added.
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "地区コードが" & CStr(4) & "バイトを超えています。")
                            ' This test does not depend on the CheckCode result, so one value can
                            ' collect a CheckCode message and a length message.
                            PO_blnErrFlg = True
                        End If

                        'セット可能なデータかを判定、リストに地区情報を追加
                        '地区コード存在チェックはAddToTikuLstで実施
                        iRet = AddToTikuLst(PO_newRow("TIKU_CD"), g_TikuLst, iTikuLstIdx, PO_ImpErrLst, _
                                            PI_Row, "インポートデータの", PO_ErrMsg)
                        If iRet <> 0 Then
                            ' 15 marks a code that is not registered in the master. The row still
                            ' imports, with the code blanked and the error flag set. Any other
                            ' nonzero result aborts the whole call with -255.
                            If iRet = 15 Then
                                'マスタ未登録の場合は取込許可
                                PO_newRow("TIKU_CD") = ""
                                PO_blnErrFlg = True
                            Else
                                ' Leaving here skips the TikuLstIdx assignment, so the row keeps
                                ' the trimmed code but gets no index for it from this call.
                                GoTo EndProc
                            End If
                        End If
                    End If

                    ' This is an index into g_TikuLst. It stays -1 when the code is empty or the
                    ' helper did not assign an index, so readers of TikuLstIdx must treat -1 as no
                    ' master entry.
                    PO_newRow("TikuLstIdx") = iTikuLstIdx
                    iTikuLstIdx = -1

                    '===地区ここまで

                Case "TOKSK_CD"
                    PO_newRow("TOKSK_CD") = PI_sImpCol.Trim
                    ' The customer code is required, unlike the area, delivery, summary, currency,
                    ' warehouse, item and tax codes, which may be blank.
                    If PO_newRow("TOKSK_CD") = "" Then
                        ' No lookup runs for a blank customer, so TokskLstIdx is stored as -1 and
                        ' the usage check below is skipped.
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先コードが指定されていません。")
                        PO_blnErrFlg = True
                    Else
                        iRet = CheckCode(PO_newRow("TOKSK_CD"), PO_ImpErrLst, PI_Row, "得意先", PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        ' The customer code may be up to 14 bytes, against 4 for the area and
                        ' staff codes.
                        If Com06_StrCut(PO_newRow("TOKSK_CD"), 14, "L", False) <> PO_newRow("TOKSK_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先コードが" & CStr(14) & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        'セット可能なデータかを判定、リストに得意先情報を追加
                        '得意先コード存在チェックはAddToTokskLstで実施
                        iRet = AddToTokskLst(PO_newRow("TOKSK_CD"), g_TokskLst, iTokskLstIdx, PO_ImpErrLst, _
                                             PI_Row, "インポートデータの", PO_ErrMsg)
                        If iRet <> 0 Then
                            If iRet = 15 Then
                                'マスタ未登録の場合は取込許可
                                PO_newRow("TOKSK_CD") = ""
                                PO_blnErrFlg = True
                            Else
                                ' Any lookup result other than 0 or 15 abandons the call, and the
                                ' usage-flag check after this block is never reached.
                                GoTo EndProc
                            End If
                        End If
                    End If

                    ' Always written, and -1 on the blank path. The usage check below reads the
                    ' index back from the row rather than from the local.
                    PO_newRow("TokskLstIdx") = iTokskLstIdx
                    iTokskLstIdx = -1

                    '===得意先ここまで

                    If CInt(PO_newRow("TokskLstIdx")) >= 0 AndAlso g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                        ' Reached only for an index of 0 or more, so blank or unregistered
                        ' customers skip it. A registered customer whose master usage flag is not
                        ' SiyoOn keeps its code and index but marks the row as bad.
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先の使用区分が「使用する」ではありません。")
                        PO_blnErrFlg = True
                    End If

                Case "TOKSK_NM1"
                    ' Names have no presence check; only the byte length is tested, so an empty
                    ' name is accepted.
                    PO_newRow("TOKSK_NM1") = PI_sImpCol.Trim
                    ' Each text limit appears twice, in the Com06_StrCut call and in the message
                    ' through CStr. Changing a limit means changing both numbers.
                    If Com06_StrCut(PO_newRow("TOKSK_NM1"), 100, "L", False) <> PO_newRow("TOKSK_NM1") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先名１が" & CStr(100) & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "TOKSK_NM2"
                    PO_newRow("TOKSK_NM2") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("TOKSK_NM2"), 100, "L", False) <> PO_newRow("TOKSK_NM2") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先名２が" & CStr(100) & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "GOTANTOU"
                    ' The contact person is free text with a 100-byte limit and no presence check.
                    PO_newRow("GOTANTOU") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("GOTANTOU"), 100, "L", False) <> PO_newRow("GOTANTOU") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "先方担当者が" & CStr(100) & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "TOKSK_TNO"
                    ' The order number is free text up to 60 bytes; no format is enforced.
                    PO_newRow("TOKSK_TNO") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("TOKSK_TNO"), 60, "L", False) <> PO_newRow("TOKSK_TNO") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "先方注文Noが" & CStr(60) & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "TAN_CD"
                    ' Stored trimmed before the presence check, so a blank code is written to the
                    ' row as an empty string.
                    PO_newRow("TAN_CD") = PI_sImpCol.Trim
                    ' The sales staff code is required; a blank value gets an error and TanLstIdx
                    ' stays -1.
                    If PO_newRow("TAN_CD") = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "営業担当コードが指定されていません。")
                        PO_blnErrFlg = True
                    Else
                        ' This follows the same order as the customer code: CheckCode, then the
                        ' byte limit, then the lookup, each on the same stored value.
                        iRet = CheckCode(PO_newRow("TAN_CD"), PO_ImpErrLst, PI_Row, "営業担当", PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        ' The staff code limit is 4 bytes, the same as the area code.
                        If Com06_StrCut(PO_newRow("TAN_CD"), 4, "L", False) <> PO_newRow("TAN_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "営業担当コードが" & CStr(4) & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        'セット可能なデータかを判定、リストに担当者情報を追加
                        '営業担当コードの存在チェックはAddToTanLstで実施
                        iRet = AddToTanLst(PO_newRow("TAN_CD"), g_TanLst, iTanLstIdx, PO_ImpErrLst, _
                                           PI_Row, "インポートデータの", PO_ErrMsg)
                        If iRet <> 0 Then
                            If iRet = 15 Then
                                'マスタ未登録の場合は取込許可
                                PO_newRow("TAN_CD") = ""
                                PO_blnErrFlg = True
                            Else
                                ' A fatal lookup result leaves TanLstIdx unwritten for this call.
                                GoTo EndProc
                            End If
                        End If
                    End If

                    ' Written even when the code is blank or unregistered, so the check below can
                    ' rely on the column holding either an index or -1.
                    PO_newRow("TanLstIdx") = iTanLstIdx
                    iTanLstIdx = -1

                    '===営業担当ここまで
                    If CInt(PO_newRow("TanLstIdx")) >= 0 AndAlso g_TanLst(CInt(PO_newRow("TanLstIdx"))).TanMst.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                        ' A staff entry whose master usage flag is not SiyoOn is reported, while
                        ' its code and index stay in the row.
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "担当者の使用区分が「使用する」ではありません。")
                        PO_blnErrFlg = True
                    End If

                Case "KENMEI"
                    ' The subject line is limited to 40 bytes and may be empty.
                    PO_newRow("KENMEI") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("KENMEI"), 40, "L", False) <> PO_newRow("KENMEI") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "件名が" & CStr(40) & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "NOUNYU_CD"
                    ' The delivery code is optional. A blank value skips every check and leaves
                    ' NounyuLstIdx at -1.
                    PO_newRow("NOUNYU_CD") = PI_sImpCol.Trim
                    If PO_newRow("NOUNYU_CD") <> "" Then
                        iRet = CheckCode(PO_newRow("NOUNYU_CD"), PO_ImpErrLst, PI_Row, "納入先", PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        ' Delivery codes share the 14-byte limit of customer codes.
                        If Com06_StrCut(PO_newRow("NOUNYU_CD"), 14, "L", False) <> PO_newRow("NOUNYU_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納入先コードが" & CStr(14) & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        'セット可能なデータかを判定、リストに納入先情報を追加
                        '納入先コードの存在チェックはAddToNounyuLstで実施
                        iRet = AddToNounyuLst(PO_newRow("NOUNYU_CD"), g_NounyuLst, iNounyuLstIdx, PO_ImpErrLst, _
                                           PI_Row, "インポートデータの", PO_ErrMsg)
                        If iRet <> 0 Then
                            If iRet = 15 Then
                                'マスタ未登録の場合は取込許可
                                PO_newRow("NOUNYU_CD") = ""
                                PO_blnErrFlg = True
                            Else
                                GoTo EndProc
                            End If
                        End If
                    End If

                    ' Stored as -1 whenever no index came back, so the usage check below is
                    ' skipped for blank or unregistered delivery codes.
                    PO_newRow("NounyuLstIdx") = iNounyuLstIdx
                    iNounyuLstIdx = -1

                    '===納入先ここまで
                    If CInt(PO_newRow("NounyuLstIdx")) >= 0 AndAlso g_NounyuLst(CInt(PO_newRow("NounyuLstIdx"))).NounyuMst.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                        ' A delivery master entry whose usage flag is not SiyoOn is reported, but
                        ' the code and index are kept.
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納入先の使用区分が「使用する」ではありません。")
                        PO_blnErrFlg = True
                    End If

                Case "NOUNYU_NM1"
                    ' The delivery names and the address lines that follow each allow 100 bytes
                    ' and may be empty.
                    PO_newRow("NOUNYU_NM1") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("NOUNYU_NM1"), 100, "L", False) <> PO_newRow("NOUNYU_NM1") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納入先名１が" & CStr(100) & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "NOUNYU_NM2"
                    PO_newRow("NOUNYU_NM2") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("NOUNYU_NM2"), 100, "L", False) <> PO_newRow("NOUNYU_NM2") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納入先名２が" & CStr(100) & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "POST_NO"
                    ' Only the 8-byte length is tested; the characters of the postal code are not
                    ' checked.
                    PO_newRow("POST_NO") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("POST_NO"), 8, "L", False) <> PO_newRow("POST_NO") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "郵便番号が" & CStr(8) & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "ADR1"
                    ' Each of the four address lines is checked on its own, so an address over the
                    ' limit in several lines adds one message per line.
                    PO_newRow("ADR1") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("ADR1"), 100, "L", False) <> PO_newRow("ADR1") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納入先住所１が" & CStr(100) & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "ADR2"
                    PO_newRow("ADR2") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("ADR2"), 100, "L", False) <> PO_newRow("ADR2") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納入先住所２が" & CStr(100) & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "ADR3"
                    PO_newRow("ADR3") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("ADR3"), 100, "L", False) <> PO_newRow("ADR3") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納入先住所３が" & CStr(100) & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "ADR4"
                    PO_newRow("ADR4") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("ADR4"), 100, "L", False) <> PO_newRow("ADR4") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納入先住所４が" & CStr(100) & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "TELNO"
                    ' Phone and fax numbers are free text up to 20 bytes; no digit check is made.
                    PO_newRow("TELNO") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("TELNO"), 20, "L", False) <> PO_newRow("TELNO") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "電話番号が" & CStr(20) & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "FAXNO"
                    PO_newRow("FAXNO") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("FAXNO"), 20, "L", False) <> PO_newRow("FAXNO") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "FAX番号が" & CStr(20) & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "NOUNYU_GOTANTOU"
                    ' The delivery contact name allows 100 bytes, like the other delivery names.
                    PO_newRow("NOUNYU_GOTANTOU") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("NOUNYU_GOTANTOU"), 100, "L", False) <> PO_newRow("NOUNYU_GOTANTOU") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納入先ご担当者名が" & CStr(100) & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "TEKI_CD"
                    ' The summary code is optional. Unlike the customer, staff, delivery,
                    ' warehouse, item and tax codes, it has no usage-flag check after its lookup.
                    PO_newRow("TEKI_CD") = PI_sImpCol.Trim
                    If PO_newRow("TEKI_CD") <> "" Then
                        iRet = CheckCode(PO_newRow("TEKI_CD"), PO_ImpErrLst, PI_Row, "摘要", PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        ' Summary codes may be up to 7 bytes.
                        If Com06_StrCut(PO_newRow("TEKI_CD"), 7, "L", False) <> PO_newRow("TEKI_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要コードが" & CStr(7) & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        'セット可能なデータかを判定、リストに摘要情報を追加
                        '摘要コードの存在チェックはAddToTekiyouLstで実施
                        iRet = AddToTekiyouLst(PO_newRow("TEKI_CD"), g_TekiyouLst, iTekiyouLstIdx, PO_ImpErrLst, _
                                               PI_Row, "インポートデータの", PO_ErrMsg)
                        If iRet <> 0 Then
                            If iRet = 15 Then
                                'マスタ未登録の場合は取込許可
                                PO_newRow("TEKI_CD") = ""
                                PO_blnErrFlg = True
                            Else
                                GoTo EndProc
                            End If
                        End If
                    End If

                    ' As with the other codes, -1 here means the lookup gave no index.
                    PO_newRow("TekiyouLstIdx") = iTekiyouLstIdx
                    iTekiyouLstIdx = -1

                Case "TEKI_NM1"
                    ' Summary name lines allow 20 bytes each, far less than the customer and
                    ' delivery names.
                    PO_newRow("TEKI_NM1") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("TEKI_NM1"), 20, "L", False) <> PO_newRow("TEKI_NM1") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要名１が" & CStr(20) & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "TEKI_NM2"
                    PO_newRow("TEKI_NM2") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("TEKI_NM2"), 20, "L", False) <> PO_newRow("TEKI_NM2") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要名２が" & CStr(20) & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "TUKA_CD"
                    ' The currency code is optional. A blank value leaves TukaLstIdx at -1, and no
                    ' usage check follows for currency.
                    PO_newRow("TUKA_CD") = PI_sImpCol.Trim
                    If PO_newRow("TUKA_CD") <> "" Then
                        iRet = CheckCode(PO_newRow("TUKA_CD"), PO_ImpErrLst, PI_Row, "通貨", PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        ' Currency codes are limited to 3 bytes.
                        If Com06_StrCut(PO_newRow("TUKA_CD"), 3, "L", False) <> PO_newRow("TUKA_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "通貨コードが" & CStr(3) & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        'セット可能なデータかを判定、リストに通貨情報を追加
                        '通貨コードの存在チェックはAddToTukaLstで実施
                        iRet = AddToTukaLst(PO_newRow("TUKA_CD"), g_TukaLst, iTukaLstIdx, PO_ImpErrLst, _
                                            PI_Row, "インポートデータの", PO_ErrMsg)
                        If iRet <> 0 Then
                            If iRet = 15 Then
                                'マスタ未登録の場合は取込許可
                                PO_newRow("TUKA_CD") = ""
                                PO_blnErrFlg = True
                            Else
                                GoTo EndProc
                            End If
                        End If
                    End If

                    ' Stored on every path, -1 if blank or no index came back; nothing in this
                    ' branch reads it back.
                    PO_newRow("TukaLstIdx") = iTukaLstIdx
                    iTukaLstIdx = -1

                    '===通貨ここまで

                Case "RATE"
                    ' IsNumeric is given the untrimmed text, while CDec gets the trimmed text.
                    ' Blank or whitespace-only input is not numeric and goes to the blank branch,
                    ' which stores a default. The same holds for every numeric column below.
                    If IsNumeric(PI_sImpCol) Then
                        ' The converted Decimal, not the text, is stored. For input 10000 the row
                        ' holds 10000, and the check below adds the over-limit message while
                        ' leaving that value in place.
                        PO_newRow("RATE") = CDec(PI_sImpCol.Trim)
                        ' The accepted range is 0 through 9999.9999, both inclusive. A rejected
                        ' value has already been written to the row.
                        If CDec(PO_newRow("RATE")) > 9999.9999D Then
                            '10進数変換時にエラーが発生する可能性があるため、先に数値チェック
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "レートが" & CStr(9999.9999D) & "を超えているため、取込できません。")
                            ' The flag is raised before leaving, so the row is marked even though
                            ' the decimal-place check never runs for it.
                            PO_blnErrFlg = True
                            ' Exit Select skips the decimal-place check, but the key append still
                            ' runs and the call returns 0.
                            Exit Select
                        ElseIf CDec(PO_newRow("RATE")) < 0D Then
                            '10進数変換時にエラーが発生する可能性があるため、先に数値チェック
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "レートが" & CStr(0D) & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If

                        iRet = CheckDecimalPointValue(PO_newRow("RATE").ToString.Trim, PI_OneKmk.ID, _
                                                      PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        ' A nonzero result always raises the flag first; the test below then
                        ' decides whether the call goes on or is abandoned.
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                            ' -255 from CheckDecimalPointValue is treated as fatal and aborts the
                            ' call. Any other nonzero result counts only as a row error.
                            If iRet <> -255 Then
                                ' Leaving here keeps the converted value in the row with the
                                ' decimal-place error recorded.
                                Exit Select
                            Else
                                GoTo EndProc
                            End If
                        End If
                    ElseIf PI_sImpCol.Trim = "" Then
                        ' A blank rate is stored as 0.
                        PO_newRow("RATE") = 0
                    Else
                        ' Non-numeric text is not written, so the RATE column keeps whatever value
                        ' the row already had.
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "レートが数値ではないため、インポートできません。")
                        PO_blnErrFlg = True
                    End If

                Case "SHIP_VIA"
                    ' Ship Via is free text up to 20 bytes.
                    PO_newRow("SHIP_VIA") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("SHIP_VIA"), 20, "L", False) <> PO_newRow("SHIP_VIA") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "Ship Viaが" & CStr(20) & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "VESSEL_NAME_TITLE"
                    ' Stored before the test, so a rejected title remains in the row with the
                    ' error.
                    PO_newRow("VESSEL_NAME_TITLE") = PI_sImpCol.Trim
                    ' Only these two exact titles pass. The value was trimmed before the test, and
                    ' an empty value is also an error.
                    If CStr(PO_newRow("VESSEL_NAME_TITLE")).Trim <> "Vessel Name" AndAlso
                        CStr(PO_newRow("VESSEL_NAME_TITLE")).Trim <> "Tracking Number" Then

                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "船名等タイトルは「Vessel Name」または「Tracking Number」のみ指定可能です。")
                        PO_blnErrFlg = True
                    End If

                Case "VESSEL_NAME"
                    ' The vessel value is checked only for length and does not depend on which
                    ' title was given.
                    PO_newRow("VESSEL_NAME") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("VESSEL_NAME"), 20, "L", False) <> PO_newRow("VESSEL_NAME") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "船名等値が" & CStr(20) & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "MEMO"
                    ' The memo allows 200 bytes, the largest byte limit among these columns.
                    PO_newRow("MEMO") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("MEMO"), 200, "L", False) <> PO_newRow("MEMO") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "メモが" & CStr(200) & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "DENKU_CD"
                    ' Stored trimmed, so the Trim in the test below sees the same text that is in
                    ' the row.
                    PO_newRow("DENKU_CD") = PI_sImpCol.Trim
                    If CStr(PO_newRow("DENKU_CD")).Trim = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝区コードが指定されていません。")
                        PO_blnErrFlg = True
                    Else
                        ' -1 means the code is not in g_DenkuAll. The code is then cleared so the
                        ' row never holds an unknown division code.
                        iDenkuIdx = FK07.FK07_GetDenkuIdx(g_DenkuAll, PO_newRow("DENKU_CD").ToString)
                        ' FK07_GetDenkuIdx is given the trimmed code that was just stored.
                        If iDenkuIdx = -1 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝区コードが不正です。")
                            ' Only the code is cleared. Unlike the list-backed codes, no index
                            ' column is written for the division.
                            PO_newRow("DENKU_CD") = ""
                            PO_blnErrFlg = True
                        End If
                    End If

                Case "SOUKO_CD"
                    ' The warehouse code is optional; a blank value skips all checks, and
                    ' SoukoLstIdx is stored as -1.
                    PO_newRow("SOUKO_CD") = PI_sImpCol.Trim
                    If PO_newRow("SOUKO_CD") <> "" Then
                        iRet = CheckCode(PO_newRow("SOUKO_CD"), PO_ImpErrLst, PI_Row, "倉庫", PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        ' Warehouse codes are limited to 4 bytes.
                        If Com06_StrCut(PO_newRow("SOUKO_CD"), 4, "L", False) <> PO_newRow("SOUKO_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "倉庫コードが" & CStr(4) & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        'セット可能なデータかを判定、リストに倉庫情報を追加
                        '倉庫コードの存在チェックはAddToSoukoLstで実施
                        iRet = AddToSoukoLst(PO_newRow("SOUKO_CD"), g_SoukoLst, iSoukoLstIdx, PO_ImpErrLst, _
                                             PI_Row, "インポートデータの", PO_ErrMsg)
                        If iRet <> 0 Then
                            If iRet = 15 Then
                                'マスタ未登録の場合は取込許可
                                PO_newRow("SOUKO_CD") = ""
                                PO_blnErrFlg = True
                            Else
                                GoTo EndProc
                            End If
                        End If
                    End If
                    ' Same rule as the other code lookups: -1 when the code is blank or no index
                    ' was assigned.
                    PO_newRow("SoukoLstIdx") = iSoukoLstIdx
                    iSoukoLstIdx = -1

                    '===倉庫ここまで
                    If CInt(PO_newRow("SoukoLstIdx")) >= 0 AndAlso g_SoukoLst(CInt(PO_newRow("SoukoLstIdx"))).SoukoMst.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                        ' Reported only for a warehouse found in g_SoukoLst whose usage flag is
                        ' not SiyoOn; the code and index are kept.
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "倉庫の使用区分が「使用する」ではありません。")
                        PO_blnErrFlg = True
                    End If

                Case "HIN_CD"
                    PO_newRow("HIN_CD") = PI_sImpCol.Trim
                    ' Tested through ToString here, where the other codes compare the row value
                    ' directly. For the trimmed string just stored, the outcome is the same.
                    If PO_newRow("HIN_CD").ToString <> "" Then
                        iRet = CheckCode(PO_newRow("HIN_CD"), PO_ImpErrLst, PI_Row, "商品", PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        ' Item codes share the 14-byte limit of customer codes.
                        If Com06_StrCut(PO_newRow("HIN_CD"), 14, "L", False) <> PO_newRow("HIN_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品コードが" & CStr(14) & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        'セット可能なデータかを判定、リストに品名マスタ情報を追加
                        '品名マスタの存在チェックはAddToHinLstで実施
                        iRet = AddToHinLst(PO_newRow("HIN_CD"), g_HinLst, iHinLstIdx, PO_ImpErrLst, _
                                           PI_Row, "インポートデータの", PO_ErrMsg)
                        If iRet <> 0 Then
                            If iRet = 15 Then
                                'マスタ未登録の場合は取込許可
                                PO_newRow("HIN_CD") = ""
                                PO_blnErrFlg = True
                            Else
                                GoTo EndProc
                            End If
                        End If
                    End If
                    ' Stored even when blank or unregistered, as -1, because the usage check below
                    ' needs the column either way.
                    PO_newRow("HinLstIdx") = iHinLstIdx
                    iHinLstIdx = -1

                    '===商品ここまで
                    If CInt(PO_newRow("HinLstIdx")) >= 0 AndAlso g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                        ' Items follow the same usage rule as the other masters: reported, but
                        ' code and index kept.
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品の使用区分が「使用する」ではありません。")
                        PO_blnErrFlg = True
                    End If

                Case "HIN_NM1"
                    ' The first item name allows 40 bytes.
                    PO_newRow("HIN_NM1") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("HIN_NM1"), 40, "L", False) <> PO_newRow("HIN_NM1") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "品名１が" & CStr(40) & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "KIKAKU"
                    ' The spec field allows 40 bytes, like the item name.
                    PO_newRow("KIKAKU") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("KIKAKU"), 40, "L", False) <> PO_newRow("KIKAKU") Then
                        ' The label comes from gstrKIKAKU_TITLE, so the message uses the
                        ' configured caption for this field.
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, FK01.gstrKIKAKU_TITLE & "が" & CStr(40) & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "LOT_NO"
                    ' LOT numbers allow 12 bytes.
                    PO_newRow("LOT_NO") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("LOT_NO"), 12, "L", False) <> PO_newRow("LOT_NO") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "LOTNoが" & CStr(12) & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "KAZEI_CD"
                    PO_newRow("KAZEI_CD") = PI_sImpCol.Trim
                    ' The tax code is optional. A blank value skips all checks and leaves
                    ' KazeiLstIdx at -1.
                    If PO_newRow("KAZEI_CD") <> "" Then
                        ' The tax code goes through the same order as the other code columns:
                        ' CheckCode, the byte limit, then the lookup.
                        iRet = CheckCode(PO_newRow("KAZEI_CD"), PO_ImpErrLst, PI_Row, "課税区分",
                                         PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        ' Tax codes are limited to 3 bytes, like currency codes.
                        If Com06_StrCut(PO_newRow("KAZEI_CD"), 3, "L", False) <>
                            PO_newRow("KAZEI_CD") Then

                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1,
                                           "課税区分コードが" & CStr(3) &
                                           "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        'セット可能なデータかを判定
                        '課税区分コードの存在チェックはAddToKazeiLstで実施
                        iRet = AddToKazeiLst(PO_newRow("KAZEI_CD"),
                                             g_KazeiLst, iKazeiLstIdx, PO_ImpErrLst,
                                             PI_Row, "インポートデータの", PO_ErrMsg)

                        If iRet <> 0 Then
                            If iRet = 15 Then
                                'マスタ未登録の場合は取込許可
                                PO_newRow("KAZEI_CD") = ""
                                PO_blnErrFlg = True
                            Else
                                ' A fatal lookup result leaves KazeiLstIdx unwritten.
                                GoTo EndProc
                            End If
                        End If
                    End If
                    ' Stored on every non-fatal path, -1 if no index came back.
                    PO_newRow("KazeiLstIdx") = iKazeiLstIdx
                    iKazeiLstIdx = -1

                    '===課税区分ここまで
                    If CInt(PO_newRow("KazeiLstIdx")) >= 0 AndAlso
                        g_KazeiLst(CInt(PO_newRow("KazeiLstIdx"))).KazeiMst.SIYO_KBN <>
                        FKDef.genmSiyoKbn.SiyoOn Then

                        ' The tax usage flag is checked in the same way as the other masters.
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分の使用区分が「使用する」ではありません。")
                        PO_blnErrFlg = True
                    End If

                Case "G_TANKA_FL"
                    ' The test uses the trimmed text, so a value made only of spaces counts as
                    ' blank.
                    If PI_sImpCol.Trim = "" Then
                        ' A blank value is stored as -1 in place of a flag letter. Only non-blank
                        ' input is tested against P and K.
                        PO_newRow("G_TANKA_FL") = -1
                    Else
                        ' Stored before validation, so a letter other than P or K stays in the row
                        ' alongside the error.
                        PO_newRow("G_TANKA_FL") = PI_sImpCol.Trim

                        If PO_newRow("G_TANKA_FL") <> "P" AndAlso
                            PO_newRow("G_TANKA_FL") <> "K" Then

                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1,
                                           "原単価区分が不正（P、Kではない）のため、取込できません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case "TANKA_FL"
                    ' Blank or space-only input also stores -1 here.
                    If PI_sImpCol.Trim = "" Then
                        ' Works like G_TANKA_FL, but C is accepted as well.
                        PO_newRow("TANKA_FL") = -1
                    Else
                        ' Any value other than P, C or K is kept in the row together with the
                        ' error.
                        PO_newRow("TANKA_FL") = PI_sImpCol.Trim

                        If PO_newRow("TANKA_FL") <> "P" AndAlso
                            PO_newRow("TANKA_FL") <> "C" AndAlso
                            PO_newRow("TANKA_FL") <> "K" Then

                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1,
                                           "単価区分が不正（P、C、Kではない）のため、取込できません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case "IRI_SUR"
                    ' IRI_SUR follows the RATE pattern: IsNumeric, CDec, an inclusive range check,
                    ' then the decimal-place check.
                    If IsNumeric(PI_sImpCol) Then
                        ' Example: 10000000 is stored, then exceeds 9999999 and is rejected while
                        ' staying in the row.
                        PO_newRow("IRI_SUR") = CDec(PI_sImpCol.Trim)
                        ' The range test is -9999999 through 9999999, both inclusive.
                        If CDec(PO_newRow("IRI_SUR")) > 9999999 Then
                            '10進数変換時にエラーが発生する可能性があるため、先に数値チェック
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "入数が" & CStr(999999) & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        ElseIf CDec(PO_newRow("IRI_SUR")) < -9999999 Then
                            '10進数変換時にエラーが発生する可能性があるため、先に数値チェック
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "入数が" & CStr(999999) & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If

                        ' Runs only for values inside the range, because an out-of-range value has
                        ' already left through Exit Select.
                        iRet = CheckDecimalPointValue(PO_newRow("IRI_SUR").ToString.Trim, PI_OneKmk.ID, _
                                                      PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                            ' Results other than -255 count only as a row error, so the column
                            ' keeps its converted value.
                            If iRet <> -255 Then
                                Exit Select
                            Else
                                ' A -255 from the decimal check ends the call at once, and the
                                ' import key is not extended.
                                GoTo EndProc
                            End If
                        End If
                    ElseIf PI_sImpCol.Trim = "" Then
                        ' A blank pack quantity is stored as -1, not 0. Defaults for the other
                        ' blank numeric columns are: RATE 0, CASE_SUR 1, and SUR, JUR, TANKA, KIN,
                        ' GENTANKA, GEN_ZEIOFF, GAI_TANKA and GAI_KIN 0.
                        PO_newRow("IRI_SUR") = -1
                    Else
                        ' Non-numeric input leaves IRI_SUR unwritten, so it does not receive the
                        ' -1 blank default either.
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "入数が数値ではないため、インポートできません。")
                        PO_blnErrFlg = True
                    End If

                Case "CASE_SUR"
                    ' CASE_SUR uses the same numeric pattern and the same ±9999999 range as
                    ' IRI_SUR.
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow("CASE_SUR") = CDec(PI_sImpCol.Trim)
                        ' The range test is -9999999 through 9999999, both inclusive.
                        If CDec(PO_newRow("CASE_SUR")) > 9999999 Then
                            '10進数変換時にエラーが発生する可能性があるため、先に数値チェック
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "ケース数が" & CStr(99999) & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        ElseIf CDec(PO_newRow("CASE_SUR")) < -9999999 Then
                            '10進数変換時にエラーが発生する可能性があるため、先に数値チェック
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "ケース数が" & CStr(99999) & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If

                        iRet = CheckDecimalPointValue(PO_newRow("CASE_SUR").ToString.Trim, PI_OneKmk.ID,
                                                      PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                            If iRet <> -255 Then
                                Exit Select
                            Else
                                GoTo EndProc
                            End If
                        End If
                    ElseIf PI_sImpCol.Trim = "" Then
                        ' A blank case count defaults to 1.
                        PO_newRow("CASE_SUR") = 1
                    Else
                        ' Non-numeric text leaves CASE_SUR unwritten.
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "ケース数が数値ではないため、インポートできません。")
                        PO_blnErrFlg = True
                    End If

                Case "SUR"
                    ' SUR follows the RATE pattern with a range of ±9999999.
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow("SUR") = CDec(PI_sImpCol.Trim)
                        ' The quantity limit is seven 9s. Both 9999999 and -9999999 are accepted,
                        ' and 10000000 is rejected.
                        If CDec(PO_newRow("SUR")) > 9999999 Then
                            '10進数変換時にエラーが発生する可能性があるため、先に数値チェック
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が" & CStr(9999999) & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        ElseIf CDec(PO_newRow("SUR")) < -9999999 Then
                            '10進数変換時にエラーが発生する可能性があるため、先に数値チェック
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が" & CStr(-9999999) & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If

                        ' A value within range goes on to the decimal-place check for the SUR
                        ' column.
                        iRet = CheckDecimalPointValue(PO_newRow("SUR").ToString.Trim, PI_OneKmk.ID, _
                                                      PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                            If iRet <> -255 Then
                                Exit Select
                            Else
                                GoTo EndProc
                            End If
                        End If
                    ElseIf PI_sImpCol.Trim = "" Then
                        ' A blank quantity is stored as 0.
                        PO_newRow("SUR") = 0
                    Else
                        ' Non-numeric quantity text leaves the column unwritten.
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が数値ではないため、インポートできません。")
                        PO_blnErrFlg = True
                    End If

                Case "TANI_NM"
                    ' The unit name allows 4 bytes.
                    PO_newRow("TANI_NM") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("TANI_NM"), 4, "L", False) <> PO_newRow("TANI_NM") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単位名称が" & CStr(4) & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "JUR"
                    If IsNumeric(PI_sImpCol) Then
                        ' The weight uses the same ±9999999 range as the quantity.
                        PO_newRow("JUR") = CDec(PI_sImpCol.Trim)
                        If CDec(PO_newRow("JUR")) > 9999999 Then
                            '10進数変換時にエラーが発生する可能性があるため、先に数値チェック
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "重量が" & CStr(9999999) & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        ElseIf CDec(PO_newRow("JUR")) < -9999999 Then
                            '10進数変換時にエラーが発生する可能性があるため、先に数値チェック
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "重量が" & CStr(-9999999) & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If

                        iRet = CheckDecimalPointValue(PO_newRow("JUR").ToString.Trim, PI_OneKmk.ID, _
                                                      PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                            If iRet <> -255 Then
                                Exit Select
                            Else
                                GoTo EndProc
                            End If
                        End If
                    ElseIf PI_sImpCol.Trim = "" Then
                        ' A blank weight is stored as 0.
                        PO_newRow("JUR") = 0
                    Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "重量が数値ではないため、インポートできません。")
                        PO_blnErrFlg = True
                    End If

                Case "TANKA"
                    If IsNumeric(PI_sImpCol) Then
                        ' Example: 1000000000 is stored, then exceeds 999999999 and is rejected
                        ' while remaining in the row.
                        PO_newRow("TANKA") = CDec(PI_sImpCol.Trim)
                        ' The limits are inclusive. 999999999 (nine 9s) is accepted and 1000000000
                        ' is rejected, and the negative side works the same way. GENTANKA and
                        ' GAI_TANKA use the same limit.
                        If CDec(PO_newRow("TANKA")) > 999999999 Then
                            '10進数変換時にエラーが発生する可能性があるため、先に数値チェック
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価が" & CStr(999999999) & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        ElseIf CDec(PO_newRow("TANKA")) < -999999999 Then
                            '10進数変換時にエラーが発生する可能性があるため、先に数値チェック
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価が" & CStr(-999999999) & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If

                        iRet = CheckDecimalPointValue(PO_newRow("TANKA").ToString.Trim, PI_OneKmk.ID, _
                                                      PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                            If iRet <> -255 Then
                                Exit Select
                            Else
                                GoTo EndProc
                            End If
                        End If
                    ElseIf PI_sImpCol.Trim = "" Then
                        ' A blank price is stored as 0.
                        PO_newRow("TANKA") = 0
                    Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価が数値ではないため、インポートできません。")
                        PO_blnErrFlg = True
                    End If

                Case "KIN"
                    If IsNumeric(PI_sImpCol) Then
                        ' Example: the twelve-digit 100000000000 exceeds 99999999999 and is
                        ' rejected, while 99999999999 itself passes on to the decimal check.
                        PO_newRow("KIN") = CDec(PI_sImpCol.Trim)
                        ' The amount limit is eleven 9s, ±99999999999, inclusive. GEN_ZEIOFF and
                        ' GAI_KIN use the same limit.
                        If CDec(PO_newRow("KIN")) > 99999999999D Then
                            '10進数変換時にエラーが発生する可能性があるため、先に数値チェック
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "金額が" & CStr(99999999999D) & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        ElseIf CDec(PO_newRow("KIN")) < -99999999999D Then
                            '10進数変換時にエラーが発生する可能性があるため、先に数値チェック
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "金額が" & CStr(-99999999999D) & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If

                        iRet = CheckDecimalPointValue(PO_newRow("KIN").ToString.Trim, PI_OneKmk.ID, _
                                                      PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                            If iRet <> -255 Then
                                Exit Select
                            Else
                                GoTo EndProc
                            End If
                        End If
                    ElseIf PI_sImpCol.Trim = "" Then
                        ' A blank amount is stored as 0.
                        PO_newRow("KIN") = 0
                    Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "金額が数値ではないため、インポートできません。")
                        PO_blnErrFlg = True
                    End If

                Case "GENTANKA"
                    If IsNumeric(PI_sImpCol) Then
                        ' The cost price follows TANKA exactly, with the same nine-digit range.
                        PO_newRow("GENTANKA") = CDec(PI_sImpCol.Trim)
                        If CDec(PO_newRow("GENTANKA")) > 999999999 Then
                            '10進数変換時にエラーが発生する可能性があるため、先に数値チェック
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原単価が" & CStr(999999999) & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        ElseIf CDec(PO_newRow("GENTANKA")) < -999999999 Then
                            '10進数変換時にエラーが発生する可能性があるため、先に数値チェック
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原単価が" & CStr(-999999999) & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If

                        iRet = CheckDecimalPointValue(PO_newRow("GENTANKA").ToString.Trim, PI_OneKmk.ID, _
                                                      PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                            If iRet <> -255 Then
                                Exit Select
                            Else
                                GoTo EndProc
                            End If
                        End If
                    ElseIf PI_sImpCol.Trim = "" Then
                        PO_newRow("GENTANKA") = 0
                    Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原単価が数値ではないため、インポートできません。")
                        PO_blnErrFlg = True
                    End If

                Case "GEN_ZEIOFF"
                    If IsNumeric(PI_sImpCol) Then
                        ' The cost amount follows KIN, with the same eleven-digit range.
                        PO_newRow("GEN_ZEIOFF") = CDec(PI_sImpCol.Trim)
                        If CDec(PO_newRow("GEN_ZEIOFF")) > 99999999999D Then
                            '10進数変換時にエラーが発生する可能性があるため、先に数値チェック
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原価が" & CStr(99999999999D) & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        ElseIf CDec(PO_newRow("GEN_ZEIOFF")) < -99999999999D Then
                            '10進数変換時にエラーが発生する可能性があるため、先に数値チェック
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原価が" & CStr(-99999999999D) & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If

                        iRet = CheckDecimalPointValue(PO_newRow("GEN_ZEIOFF").ToString.Trim, PI_OneKmk.ID, _
                                                      PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                            If iRet <> -255 Then
                                Exit Select
                            Else
                                GoTo EndProc
                            End If
                        End If
                    ElseIf PI_sImpCol.Trim = "" Then
                        PO_newRow("GEN_ZEIOFF") = 0
                    Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原価が数値ではないため、インポートできません。")
                        PO_blnErrFlg = True
                    End If

                Case "GAI_TANKA"
                    If IsNumeric(PI_sImpCol) Then
                        ' The foreign-currency price follows the TANKA range.
                        PO_newRow("GAI_TANKA") = CDec(PI_sImpCol.Trim)
                        If CDec(PO_newRow("GAI_TANKA")) > 999999999 Then
                            '10進数変換時にエラーが発生する可能性があるため、先に数値チェック
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "外貨単価が" & CStr(999999999) & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        ElseIf CDec(PO_newRow("GAI_TANKA")) < -999999999 Then
                            '10進数変換時にエラーが発生する可能性があるため、先に数値チェック
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "外貨単価が" & CStr(-999999999) & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If

                        iRet = CheckDecimalPointValue(PO_newRow("GAI_TANKA").ToString.Trim, PI_OneKmk.ID, _
                                                      PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                            If iRet <> -255 Then
                                Exit Select
                            Else
                                GoTo EndProc
                            End If
                        End If
                    ElseIf PI_sImpCol.Trim = "" Then
                        PO_newRow("GAI_TANKA") = 0
                    Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "外貨単価が数値ではないため、インポートできません。")
                        PO_blnErrFlg = True
                    End If

                Case "GAI_KIN"
                    If IsNumeric(PI_sImpCol) Then
                        ' The foreign-currency amount follows the KIN range.
                        PO_newRow("GAI_KIN") = CDec(PI_sImpCol.Trim)
                        If CDec(PO_newRow("GAI_KIN")) > 99999999999D Then
                            '10進数変換時にエラーが発生する可能性があるため、先に数値チェック
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "外貨金額が" & CStr(99999999999D) & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        ElseIf CDec(PO_newRow("GAI_KIN")) < -99999999999D Then
                            '10進数変換時にエラーが発生する可能性があるため、先に数値チェック
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "外貨金額が" & CStr(-99999999999D) & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If

                        iRet = CheckDecimalPointValue(PO_newRow("GAI_KIN").ToString.Trim, PI_OneKmk.ID, _
                                                      PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                            If iRet <> -255 Then
                                Exit Select
                            Else
                                GoTo EndProc
                            End If
                        End If
                    ElseIf PI_sImpCol.Trim = "" Then
                        PO_newRow("GAI_KIN") = 0
                    Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "外貨金額が数値ではないため、インポートできません。")
                        PO_blnErrFlg = True
                    End If

                Case "BIKOU"
                    ' Both remark columns allow 20 bytes and may be empty.
                    PO_newRow("BIKOU") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("BIKOU"), 20, "L", False) <> PO_newRow("BIKOU") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "備考が" & CStr(20) & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "BIKOU2"
                    PO_newRow("BIKOU2") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("BIKOU2"), 20, "L", False) <> PO_newRow("BIKOU2") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "備考２が" & CStr(20) & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "CHECK_MK"
                    ' Tested on the trimmed text, so a value made only of spaces counts as blank.
                    Select Case PI_sImpCol.Trim
                        ' A blank value is accepted and stored as 0 without an error. Only "0" and
                        ' "1" are kept as given.
                        Case ""
                            PO_newRow("CHECK_MK") = 0
                        ' These are plain string literals, and they match what KEIJO_FL gets from
                        ' 0.ToString and 1.ToString.
                        Case "0", "1"
                            PO_newRow("CHECK_MK") = PI_sImpCol.Trim
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "チェックマークが不正です。")
                            ' Invalid input is stored as 0 together with the error.
                            PO_newRow("CHECK_MK") = 0
                            PO_blnErrFlg = True
                    End Select

            End Select

            ' Header columns are appended to the import key in the order the caller passes them.
            ' Each uses the value already stored in the row, so trimmed input and any code cleared
            ' to "" above are what go into the key. Each value is preceded by its length and a
            ' colon, so "AB" then "C" and "A" then "BC" build different keys. This line also runs
            ' after every Exit Select. The row must have a column named PI_OneKmk.ID even for IDs
            ' this Select does not handle.
            If PI_OneKmk.isHdCol Then PO_strImpKey = PO_strImpKey & PO_newRow.Item(PI_OneKmk.ID).ToString.Length.ToString & ":" & PO_newRow.Item(PI_OneKmk.ID).ToString

            ' Also reached when row errors were recorded; only the fatal paths and exceptions
            ' bypass this.
            ReadImportDataToNewRow_Uri = 0
        Catch ex As Exception
            ' Frame 0 of a trace created here is this function itself, so the message names this
            ' method, not the frame that threw. The return value stays -255.
            Dim stkTrace As New StackTrace
            Dim stkFrm As StackFrame = stkTrace.GetFrame(0)
            ' The text is the exception message, a blank line, then the type name and the method
            ' name. It replaces whatever PO_ErrMsg held, including anything set earlier in this
            ' call.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                stkFrm.GetMethod.ReflectedType.ToString & vbCrLf &
                stkFrm.GetMethod.Name
        End Try
' Reached by GoTo from inside the Try block. The jump skips the import-key append and the success
' value, so the caller gets -255 and an unchanged PO_strImpKey.
EndProc:
    End Function

End Module
