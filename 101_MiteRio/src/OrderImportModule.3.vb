' Checks one column of one imported order record and writes its trimmed or converted value into
' the new DataRow, choosing the checks by the column definition's ID. The caller runs it once per
' column of a row, so PO_blnErrFlg, PO_ImpErrLst and PO_strImpKey build up across calls and are
' never reset here. Code columns are looked up in shared global master lists, and the index found
' is kept in a matching "...LstIdx" row column for later use. The function returns 0 when the
' column was handled, even if errors were recorded. It returns -255 when an exception occurs or a
' lookup or decimal-place check asks to abort.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win

Partial Module OrderImportModule

    ''' <summary>
    ''' インポートデータからの読込処理（受注）
    ''' </summary>
    Private Function ReadImportDataToNewRow_Jyu(PI_OneKmk As KoumokuDef, ByRef PO_newRow As DataRow, _
                                               PI_sImpCol As String, ByRef PO_ImpErrLst As List(Of typImpErr), _
                                               PI_Row As Integer, _
                                               ByRef PO_blnErrFlg As Boolean, _
                                               ByRef PO_strImpKey As String, _
                                               ByRef PO_ErrMsg As String) As Integer
        ' Start from -255 so that every path that leaves without reaching the final assignment
        ' reports failure. That covers an exception, a lookup failure that jumps to ExitHandler,
        ' and a decimal check that returns -255.
        ReadImportDataToNewRow_Jyu = -255

        ' Reused by several helpers: CheckJyuHtuNo, CheckCode and CheckDecimalPointValue return
        ' status codes in it, while for DENKU_CD it holds the index from FK07_GetDenkuIdx. Its
        ' meaning depends on the Case that set it.
        Dim s_RtVal As Integer = 0
        ' Filled by the AddTo...Lst lookups. When a code column is blank, no lookup runs, so -1 is
        ' what reaches the "...LstIdx" column, and the use-flag checks treat -1 as a pass.
        Dim i_Idx As Integer = -1 '取得インデックス
        ' Result of the AddTo...Lst lookups. 0 keeps the index, 15 means the code was found
        ' deleted and is cleared, and any other value aborts this call.
        Dim i_RtCd As Integer          '戻り値用


        ' Everything runs inside one Try. A missing row column, a CDec overflow on a huge numeric
        ' string, or a bad list index all end in the Catch with -255 and a message in PO_ErrMsg.
        Try

            ' An ID with no matching Case writes nothing to the row. For a header column it still
            ' adds its current row value to the key below.
            Select Case PI_OneKmk.ID

                ' The trimmed number is stored whatever the numbering mode, so in automatic modes
                ' a supplied value, blank or not, passes through unchecked.
                Case "JYU_NO"
                    PO_newRow("JYU_NO") = PI_sImpCol.Trim
                    ' The order number is required and checked only when g_Saiban.SaibanHou_Jyu is
                    ' Nyuryoku. In any other mode no check runs on this column.
                    If g_Saiban.SaibanHou_Jyu = genmSaibanHou.Nyuryoku Then
                        If PO_newRow("JYU_NO").ToString = "" Then '未入力
                            ' Messages get PI_Row + 1 while the check and lookup helpers receive
                            ' PI_Row itself. With PI_Row 0 the error list therefore shows row 1.
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "受注Noが指定されていません。")
                            ' This flag is only ever set to True in this function. The caller must
                            ' clear it before the first column of a row, and it then stays set for
                            ' the rest of that row.
                            PO_blnErrFlg = True
                        Else
                            'フォーマットチェック、重複チェック
                            s_RtVal = CheckJyuHtuNo(PO_newRow("JYU_NO"), PO_ImpErrLst, PI_Row, "受注No", PO_ErrMsg)
                            ' A nonzero result from CheckJyuHtuNo only marks the row as failed.
                            ' Unlike a failed master lookup, it never aborts the call.
                            If s_RtVal <> 0 Then
                                PO_blnErrFlg = True
                            End If
                        End If
                    End If
                ' The order date must be present, a valid date, and inside the optional allowed
                ' entry range held in two globals.
                Case "DEN_YMD"
                    PO_newRow("DEN_YMD") = PI_sImpCol.Trim
                    If PO_newRow("DEN_YMD").ToString = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "受注日が指定されていません。")
                        PO_blnErrFlg = True
                    ElseIf Com06_CheckYmd(PO_newRow("DEN_YMD").ToString) <> 0 Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "受注日が不正です。")
                        PO_blnErrFlg = True
                    Else
                        ' Each bound is applied only when its global is non-blank. With both
                        ' bounds blank, any valid date is accepted.
                        If Trim(gunyINP_MIN_YMD_JYUHTU) <> "" Then
                            ' Dates are compared as strings, which orders them correctly only when
                            ' the stored value and the bound use the same fixed-length digit
                            ' layout. A value equal to the bound passes; only a value sorting
                            ' before it fails.
                            If gunyINP_MIN_YMD_JYUHTU > PO_newRow("DEN_YMD").ToString Then
                                ' The message shows the bound, reformatted with slashes by
                                ' Com06.ToYMDFormat, but not the rejected value itself.
                                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "受注日が受発注入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD_JYUHTU, FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、取込処理できません。")
                                PO_blnErrFlg = True
                            End If
                        End If
                        If Trim(gunyINP_MAX_YMD_JYUHTU) <> "" Then
                            ' Same string comparison as the lower bound. A value equal to the
                            ' maximum is accepted; only one sorting after it is rejected.
                            If PO_newRow("DEN_YMD").ToString > gunyINP_MAX_YMD_JYUHTU Then
                                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "受注日が受発注入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD_JYUHTU, FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、取込処理できません。")
                                PO_blnErrFlg = True
                            End If
                        End If
                    End If
                ' The delivery date is required and must be valid, but unlike the order date it
                ' has no range check.
                Case "NOUKI_YMD"
                    PO_newRow("NOUKI_YMD") = PI_sImpCol.Trim
                    If PO_newRow("NOUKI_YMD").ToString = "" Then '必須チェック
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納期が指定されていません。")
                        PO_blnErrFlg = True
                    End If
                    ' This is kept separate from the required check, so a blank value gets only
                    ' the "not specified" message and never the "invalid" one.
                    If PO_newRow("NOUKI_YMD").ToString <> "" Then
                        If Com06_CheckYmd(PO_newRow("NOUKI_YMD").ToString) <> 0 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納期が不正です。")
                            PO_blnErrFlg = True
                        End If
                    End If
                ' The area code is optional. A blank value skips the format, length, lookup and
                ' use-flag work, and -1 is stored as its index.
                Case "TIKU_CD"
                    PO_newRow("TIKU_CD") = PI_sImpCol.Trim
                    ' Code columns follow the same order: format check, byte-length check, then
                    ' the master lookup. The first two only flag the row; the lookup can abort the
                    ' call.
                    If CStr(PO_newRow("TIKU_CD")) <> "" Then
                        'フォーマットチェック
                        s_RtVal = CheckCode(PO_newRow("TIKU_CD"), PO_ImpErrLst, PI_Row, "地区", PO_ErrMsg)
                        If s_RtVal <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        '桁越えチェック
                        If Com06_StrCut(PO_newRow("TIKU_CD"), 4, "L") <> CStr(PO_newRow("TIKU_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "地区コードが" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        '地区コード.存在チェック
                        i_RtCd = AddToTikuLst(PO_newRow("TIKU_CD"), g_TikuLst, i_Idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If i_RtCd <> 0 Then '正常
                            ' A deleted area code is blanked in the row and flagged. Processing
                            ' continues, so the index is still stored below.
                            If i_RtCd = 15 Then      '削除されている
                                PO_newRow("TIKU_CD") = "" '空で登録する
                                PO_blnErrFlg = True
                            Else
                                ' Any other nonzero code leaves at once. The index column and the
                                ' header key are not written, and the function returns -255.
                                GoTo ExitHandler
                            End If
                        End If
                    End If
                    ' The lookup index is kept in the row for later use. After a blank code it is
                    ' -1.
                    PO_newRow("TikuLstIdx") = i_Idx
                    i_Idx = -1
                ' The customer code is required, and then gets the same format, length and lookup
                ' steps as the other codes, plus the use-flag test.
                Case "TOKSK_CD"
                    PO_newRow("TOKSK_CD") = PI_sImpCol.Trim
                    ' A blank customer code is reported but never looked up, so TokskLstIdx
                    ' becomes -1 and the use-flag check below passes.
                    If CStr(PO_newRow("TOKSK_CD")) = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先コードが指定されていません。")
                        PO_blnErrFlg = True
                    Else
                        'フォーマットチェック
                        s_RtVal = CheckCode(PO_newRow("TOKSK_CD"), PO_ImpErrLst, PI_Row, "得意先", PO_ErrMsg)
                        If s_RtVal <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        '桁越えチェック
                        If Com06_StrCut(PO_newRow("TOKSK_CD"), 14, "L") <> CStr(PO_newRow("TOKSK_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先コードが" & 14 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        '得意先コード.存在チェック
                        i_RtCd = AddToTokskLst(PO_newRow("TOKSK_CD"), g_TokskLst, i_Idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If i_RtCd <> 0 Then '正常
                            If i_RtCd = 15 Then      '削除されている
                                PO_newRow("TOKSK_CD") = "" '空で登録する
                                PO_blnErrFlg = True
                            Else
                                ' An abort here also skips the use-flag check and the key, and
                                ' returns -255.
                                GoTo ExitHandler
                            End If
                        End If
                    End If
                    ' Stored before the use-flag test, which reads the index back from the row
                    ' instead of from i_Idx.
                    PO_newRow("TokskLstIdx") = i_Idx
                    i_Idx = -1
                    '使用区分チェック
                    If CInt(PO_newRow("TokskLstIdx")) < 0 OrElse g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst.SIYO_KBN = genmSiyoKbn.SiyoOn Then
                    Else
                        ' Reached only when the index is 0 or more and the customer master's
                        ' SIYO_KBN is not SiyoOn. OrElse stops a -1 index from ever touching
                        ' g_TokskLst.
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先の使用区分が「使用する」ではありません。")
                        PO_blnErrFlg = True
                    End If
                ' Name and free-text columns are optional. Only their byte length is checked, here
                ' against 100.
                Case "TOKSK_NM1"
                    PO_newRow("TOKSK_NM1") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("TOKSK_NM1"), 100, "L") <> CStr(PO_newRow("TOKSK_NM1")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先名１が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' Same 100-byte limit as the first customer name. A blank value is accepted.
                Case "TOKSK_NM2"
                    PO_newRow("TOKSK_NM2") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("TOKSK_NM2"), 100, "L") <> CStr(PO_newRow("TOKSK_NM2")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先名２が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' The customer contact name is free text, limited to 100 by the same
                ' cut-and-compare test.
                Case "GOTANTOU"
                    PO_newRow("GOTANTOU") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("GOTANTOU"), 100, "L") <> CStr(PO_newRow("GOTANTOU")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "先方担当者が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' The customer order number is free text with a 60 limit and no format check.
                Case "TOKSK_TNO"
                    PO_newRow("TOKSK_TNO") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("TOKSK_TNO"), 60, "L") <> CStr(PO_newRow("TOKSK_TNO")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "先方注文Noが" & 60 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' The sales staff code is required and follows the customer code's steps, with a 4
                ' limit and lookup in g_TanLst.
                Case "TAN_CD"
                    PO_newRow("TAN_CD") = PI_sImpCol.Trim
                    If CStr(PO_newRow("TAN_CD")) = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "営業担当コードが指定されていません。")
                        PO_blnErrFlg = True
                    Else
                        'フォーマットチェック
                        s_RtVal = CheckCode(PO_newRow("TAN_CD"), PO_ImpErrLst, PI_Row, "営業担当", PO_ErrMsg)
                        If s_RtVal <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        '桁越えチェック
                        If Com06_StrCut(PO_newRow("TAN_CD"), 4, "L") <> CStr(PO_newRow("TAN_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "営業担当コードが" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        '営業担当.存在チェック
                        i_RtCd = AddToTanLst(PO_newRow("TAN_CD"), g_TanLst, i_Idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If i_RtCd <> 0 Then '正常
                            If i_RtCd = 15 Then      '削除されている
                                PO_newRow("TAN_CD") = "" '空で登録する
                                PO_blnErrFlg = True
                            Else
                                ' Abort path: TanLstIdx and the header key stay unwritten for this
                                ' call, and the return is -255.
                                GoTo ExitHandler
                            End If
                        End If
                    End If
                    PO_newRow("TanLstIdx") = i_Idx
                    i_Idx = -1
                    '使用区分チェック
                    If CInt(PO_newRow("TanLstIdx")) < 0 OrElse g_TanLst(CInt(PO_newRow("TanLstIdx"))).TanMst.SIYO_KBN = genmSiyoKbn.SiyoOn Then
                    Else
                        ' The staff master's SIYO_KBN is checked only for a valid index, as with
                        ' the customer.
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "担当者の使用区分が「使用する」ではありません。")
                        PO_blnErrFlg = True
                    End If
                ' The subject line is limited to 40 and has no other check.
                Case "KENMEI"
                    PO_newRow("KENMEI") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("KENMEI"), 40, "L") <> CStr(PO_newRow("KENMEI")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "件名が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' The delivery-destination code is optional. When present, it is checked like the
                ' customer code, including the use flag.
                Case "NOUNYU_CD"
                    PO_newRow("NOUNYU_CD") = PI_sImpCol.Trim
                    If CStr(PO_newRow("NOUNYU_CD")) <> "" Then
                        'フォーマットチェック
                        s_RtVal = CheckCode(PO_newRow("NOUNYU_CD"), PO_ImpErrLst, PI_Row, "納入先", PO_ErrMsg)
                        If s_RtVal <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        '桁越えチェック
                        If Com06_StrCut(PO_newRow("NOUNYU_CD"), 14, "L") <> CStr(PO_newRow("NOUNYU_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納入先コードが" & 14 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        '納入先コード.存在チェック
                        i_RtCd = AddToNounyuLst(PO_newRow("NOUNYU_CD"), g_NounyuLst, i_Idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If i_RtCd <> 0 Then '正常
                            If i_RtCd = 15 Then      '削除されている
                                PO_newRow("NOUNYU_CD") = "" '空で登録する
                                PO_blnErrFlg = True
                            Else
                                GoTo ExitHandler
                            End If
                        End If
                    End If
                    PO_newRow("NounyuLstIdx") = i_Idx
                    i_Idx = -1
                    '使用区分チェック
                    If CInt(PO_newRow("NounyuLstIdx")) < 0 OrElse g_NounyuLst(CInt(PO_newRow("NounyuLstIdx"))).NounyuMst.SIYO_KBN = genmSiyoKbn.SiyoOn Then
                    Else
                        ' This is reached only for a valid index whose delivery-destination master
                        ' is not marked SiyoOn.
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納入先の使用区分が「使用する」ではありません。")
                        PO_blnErrFlg = True
                    End If
                ' The delivery-destination name lines allow 100 each and may be blank.
                Case "NOUNYU_NM1"
                    PO_newRow("NOUNYU_NM1") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("NOUNYU_NM1"), 100, "L") <> CStr(PO_newRow("NOUNYU_NM1")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納入先名１が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "NOUNYU_NM2"
                    PO_newRow("NOUNYU_NM2") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("NOUNYU_NM2"), 100, "L") <> CStr(PO_newRow("NOUNYU_NM2")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納入先名２が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' The postal code gets only an 8 limit, with no format or digit check.
                Case "POST_NO"
                    PO_newRow("POST_NO") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("POST_NO"), 8, "L") <> CStr(PO_newRow("POST_NO")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "郵便番号が" & 8 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' Each of the four address lines is limited to 100 and is optional.
                Case "ADR1"
                    PO_newRow("ADR1") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("ADR1"), 100, "L") <> CStr(PO_newRow("ADR1")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納入先住所１が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "ADR2"
                    PO_newRow("ADR2") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("ADR2"), 100, "L") <> CStr(PO_newRow("ADR2")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納入先住所２が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "ADR3"
                    PO_newRow("ADR3") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("ADR3"), 100, "L") <> CStr(PO_newRow("ADR3")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納入先住所３が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "ADR4"
                    PO_newRow("ADR4") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("ADR4"), 100, "L") <> CStr(PO_newRow("ADR4")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納入先住所４が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' The phone number is free text limited to 20, with no digit check, and so is the
                ' fax number below.
                Case "TELNO"
                    PO_newRow("TELNO") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("TELNO"), 20, "L") <> CStr(PO_newRow("TELNO")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "電話番号が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "FAXNO"
                    PO_newRow("FAXNO") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("FAXNO"), 20, "L") <> CStr(PO_newRow("FAXNO")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "FAX番号が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' The delivery contact name is limited to 100.
                Case "NOUNYU_GOTANTOU"
                    PO_newRow("NOUNYU_GOTANTOU") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("NOUNYU_GOTANTOU"), 100, "L") <> CStr(PO_newRow("NOUNYU_GOTANTOU")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納入先ご担当者名が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' The summary code is optional and limited to 7. Unlike the customer, staff,
                ' destination and warehouse codes, it has no use-flag check after the lookup.
                Case "TEKI_CD"
                    PO_newRow("TEKI_CD") = PI_sImpCol.Trim
                    If CStr(PO_newRow("TEKI_CD")) <> "" Then
                        'フォーマットチェック
                        s_RtVal = CheckCode(PO_newRow("TEKI_CD"), PO_ImpErrLst, PI_Row, "摘要", PO_ErrMsg)
                        If s_RtVal <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        '桁越えチェック
                        If Com06_StrCut(PO_newRow("TEKI_CD"), 7, "L") <> CStr(PO_newRow("TEKI_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要コードが" & 7 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        '摘要コード.存在チェック
                        i_RtCd = AddToTekiyouLst(PO_newRow("TEKI_CD"), g_TekiyouLst, i_Idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If i_RtCd <> 0 Then '正常
                            If i_RtCd = 15 Then      '削除されている
                                PO_newRow("TEKI_CD") = "" '空で登録する
                                PO_blnErrFlg = True
                            Else
                                GoTo ExitHandler
                            End If
                        End If
                    End If
                    PO_newRow("TekiyouLstIdx") = i_Idx
                    i_Idx = -1
                ' The summary name lines are limited to 20 each.
                Case "TEKI_NM1"
                    PO_newRow("TEKI_NM1") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("TEKI_NM1"), 20, "L") <> CStr(PO_newRow("TEKI_NM1")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要名１が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "TEKI_NM2"
                    PO_newRow("TEKI_NM2") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("TEKI_NM2"), 20, "L") <> CStr(PO_newRow("TEKI_NM2")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要名２が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' The currency code is optional and limited to 3. It is looked up in g_TukaLst,
                ' and no use-flag check follows.
                Case "TUKA_CD"
                    PO_newRow("TUKA_CD") = PI_sImpCol.Trim
                    If CStr(PO_newRow("TUKA_CD")) <> "" Then
                        'フォーマットチェック
                        s_RtVal = CheckCode(PO_newRow("TUKA_CD"), PO_ImpErrLst, PI_Row, "通貨", PO_ErrMsg)
                        If s_RtVal <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        '桁越えチェック
                        If Com06_StrCut(PO_newRow("TUKA_CD"), 3, "L") <> CStr(PO_newRow("TUKA_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "通貨コードが" & 3 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        '通貨コード.存在チェック
                        i_RtCd = AddToTukaLst(PO_newRow("TUKA_CD"), g_TukaLst, i_Idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If i_RtCd <> 0 Then '正常
                            If i_RtCd = 15 Then      '削除されている
                                PO_newRow("TUKA_CD") = "" '空で登録する
                                PO_blnErrFlg = True
                            Else
                                GoTo ExitHandler
                            End If
                        End If
                    End If
                    PO_newRow("TukaLstIdx") = i_Idx
                    i_Idx = -1
                ' IsNumeric tests the raw text, while CDec converts the trimmed text. Blank text
                ' is not numeric and is handled in the Else branch.
                Case "RATE"
                    If IsNumeric(PI_sImpCol) Then
                        ' The value is stored as Decimal, so later checks read back the converted
                        ' number and not the original text.
                        PO_newRow("RATE") = CDec(PI_sImpCol.Trim)
                        ' The allowed range is 0 to 9999.9999 inclusive. Either bound is accepted,
                        ' and a negative rate is rejected.
                        If CDec(PO_newRow("RATE")) > 9999.9999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "レートが" & 9999.9999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow("RATE")) < 0D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "レートが" & 0D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                        Else
                            '小数点以下金額チェック
                            s_RtVal = CheckDecimalPointValue(PO_newRow("RATE").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If s_RtVal <> 0 Then
                                PO_blnErrFlg = True
                                ' A -255 from CheckDecimalPointValue aborts like a failed lookup.
                                ' Any other nonzero result only flags the row.
                                If s_RtVal = -255 Then
                                    GoTo ExitHandler
                                End If
                            End If
                        End If
                    Else
                        ' A blank rate defaults to 0 without an error. Other non-numeric text is
                        ' reported, and this call writes nothing to the RATE column.
                        If PI_sImpCol.Trim = "" Then
                            PO_newRow("RATE") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "レートが数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                ' Ship Via is free text limited to 20.
                Case "SHIP_VIA"
                    PO_newRow("SHIP_VIA") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("SHIP_VIA"), 20, "L") <> CStr(PO_newRow("SHIP_VIA")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "Ship Viaが" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' The title must be exactly one of two strings. A blank value matches neither, so
                ' this column is in effect required.
                Case "VESSEL_NAME_TITLE"
                    PO_newRow("VESSEL_NAME_TITLE") = PI_sImpCol.Trim
                    If CStr(PO_newRow("VESSEL_NAME_TITLE")).Trim <> "Vessel Name" _
                    AndAlso CStr(PO_newRow("VESSEL_NAME_TITLE")).Trim <> "Tracking Number" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "船名等タイトルは「Vessel Name」または「Tracking Number」のみ指定可能です。")
                        PO_blnErrFlg = True
                    End If
                ' The vessel name value is limited to 20 and is not checked against the title.
                Case "VESSEL_NAME"
                    PO_newRow("VESSEL_NAME") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("VESSEL_NAME"), 20, "L") <> CStr(PO_newRow("VESSEL_NAME")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "船名等値が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' The memo allows up to 200, the longest limit among the text columns here.
                Case "MEMO"
                    PO_newRow("MEMO") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("MEMO"), 200, "L") <> CStr(PO_newRow("MEMO")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "メモが" & 200 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' The document-type code is required and is checked only against g_DenkuAll, with
                ' no format or length test.
                Case "DENKU_CD"
                    PO_newRow("DENKU_CD") = PI_sImpCol.Trim
                    If CStr(PO_newRow("DENKU_CD")).Trim = "" Then '必須チェック
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝区コードが指定されていません。")
                        PO_blnErrFlg = True

                    Else
                        ' FK07_GetDenkuIdx returns -1 when the code is not in g_DenkuAll. The
                        ' index found is not stored in the row.
                        s_RtVal = FK07.FK07_GetDenkuIdx(g_DenkuAll, PO_newRow("DENKU_CD").ToString)
                        If s_RtVal = -1 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝区コードが不正です。")
                            ' An unknown code is cleared, so the row never keeps a document type
                            ' that does not exist.
                            PO_newRow("DENKU_CD") = ""
                            PO_blnErrFlg = True

                        End If
                    End If
                ' The warehouse code is optional, limited to 4, and looked up in g_SoukoLst,
                ' followed by a use-flag check.
                Case "SOUKO_CD"
                    PO_newRow("SOUKO_CD") = PI_sImpCol.Trim
                    If CStr(PO_newRow("SOUKO_CD")) <> "" Then
                        'フォーマットチェック
                        s_RtVal = CheckCode(PO_newRow("SOUKO_CD"), PO_ImpErrLst, PI_Row, "倉庫", PO_ErrMsg)
                        If s_RtVal <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        '桁越えチェック
                        If Com06_StrCut(PO_newRow("SOUKO_CD"), 4, "L") <> CStr(PO_newRow("SOUKO_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "倉庫コードが" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        '倉庫コード.存在チェック
                        i_RtCd = AddToSoukoLst(PO_newRow("SOUKO_CD"), g_SoukoLst, i_Idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If i_RtCd <> 0 Then '正常
                            If i_RtCd = 15 Then      '削除されている
                                PO_newRow("SOUKO_CD") = "" '空で登録する
                                PO_blnErrFlg = True
                            Else
                                GoTo ExitHandler
                            End If
                        End If
                    End If
                    PO_newRow("SoukoLstIdx") = i_Idx
                    i_Idx = -1
                    '使用区分チェック
                    If CInt(PO_newRow("SoukoLstIdx")) < 0 OrElse g_SoukoLst(CInt(PO_newRow("SoukoLstIdx"))).SoukoMst.SIYO_KBN = genmSiyoKbn.SiyoOn Then
                    Else
                        ' This is reached only for a found warehouse whose master is not marked
                        ' SiyoOn.
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "倉庫の使用区分が「使用する」ではありません。")
                        PO_blnErrFlg = True
                    End If
                ' The product code is optional and limited to 14. It uses the shared g_HinLst and
                ' has a use-flag check.
                Case "HIN_CD"
                    PO_newRow("HIN_CD") = PI_sImpCol.Trim
                    If PO_newRow("HIN_CD").ToString <> "" Then
                        'フォーマットチェック
                        s_RtVal = CheckCode(PO_newRow("HIN_CD"), PO_ImpErrLst, PI_Row, "商品", PO_ErrMsg)
                        If s_RtVal <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        ' Same cut-and-compare length test as the other codes, here with a limit
                        ' of 14.
                        If Com06_StrCut(PO_newRow("HIN_CD"), 14, "L") <> CStr(PO_newRow("HIN_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品コードが" & 14 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        '商品コード.存在チェック
                        i_RtCd = AddToHinLst(PO_newRow("HIN_CD"), g_HinLst, i_Idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If i_RtCd <> 0 Then '正常
                            If i_RtCd = 15 Then      '削除されている
                                PO_newRow("HIN_CD") = "" '空で登録する
                                PO_blnErrFlg = True
                            Else
                                GoTo ExitHandler
                            End If
                        End If
                    End If
                    PO_newRow("HinLstIdx") = i_Idx
                    i_Idx = -1
                    '使用区分チェック
                    If CInt(PO_newRow("HinLstIdx")) < 0 OrElse g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.SIYO_KBN = genmSiyoKbn.SiyoOn Then
                    Else
                        ' Only a found product whose master SIYO_KBN is not SiyoOn reaches this
                        ' message.
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品の使用区分が「使用する」ではありません。")
                        PO_blnErrFlg = True
                    End If
                ' The product name is limited to 40.
                Case "HIN_NM1"
                    PO_newRow("HIN_NM1") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("HIN_NM1"), 40, "L") <> CStr(PO_newRow("HIN_NM1")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "品名１が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' The spec column is limited to 40. Its label in the message is taken from
                ' gstrKIKAKU_TITLE, so it follows that global.
                Case "KIKAKU"
                    PO_newRow("KIKAKU") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("KIKAKU"), 40, "L") <> CStr(PO_newRow("KIKAKU")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, gstrKIKAKU_TITLE & "が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' The lot number is free text limited to 12.
                Case "LOT_NO"
                    PO_newRow("LOT_NO") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("LOT_NO"), 12, "L") <> CStr(PO_newRow("LOT_NO")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "LOTNoが" & 12 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' The tax-class code is optional, limited to 3, looked up in g_KazeiLst, and
                ' followed by a use-flag check.
                Case "KAZEI_CD"
                    PO_newRow("KAZEI_CD") = PI_sImpCol.Trim
                    If CStr(PO_newRow("KAZEI_CD")) <> "" Then
                        'フォーマットチェック
                        s_RtVal = CheckCode(PO_newRow("KAZEI_CD"), PO_ImpErrLst, PI_Row, "課税区分", PO_ErrMsg)
                        If s_RtVal <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        '桁越えチェック
                        If Com06_StrCut(PO_newRow("KAZEI_CD"), 3, "L") <> CStr(PO_newRow("KAZEI_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分コードが" & 3 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        '課税区分コード.存在チェック
                        i_RtCd = AddToKazeiLst(PO_newRow("KAZEI_CD"), g_KazeiLst, i_Idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If i_RtCd <> 0 Then '正常
                            If i_RtCd = 15 Then      '削除されている
                                PO_newRow("KAZEI_CD") = "" '空で登録する
                                PO_blnErrFlg = True
                            Else
                                GoTo ExitHandler
                            End If
                        End If
                    End If
                    PO_newRow("KazeiLstIdx") = i_Idx
                    i_Idx = -1
                    '使用区分チェック
                    If CInt(PO_newRow("KazeiLstIdx")) < 0 OrElse g_KazeiLst(CInt(PO_newRow("KazeiLstIdx"))).KazeiMst.SIYO_KBN = genmSiyoKbn.SiyoOn Then
                    Else
                        ' A found tax class whose master is not marked SiyoOn is rejected here.
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分の使用区分が「使用する」ではありません。")
                        PO_blnErrFlg = True
                    End If
                ' A blank cost-price flag stores -1 with no error. Otherwise only the exact text
                ' "P" or "K" is accepted.
                Case "G_TANKA_FL"
                    If PI_sImpCol.Trim = "" Then
                        PO_newRow("G_TANKA_FL") = -1
                    Else
                        PO_newRow("G_TANKA_FL") = PI_sImpCol.Trim
                        ' The empty Then branch means an accepted value. Any other text, including
                        ' lowercase, falls into the Else branch.
                        If CStr(PO_newRow("G_TANKA_FL")) = "P" _
                        OrElse CStr(PO_newRow("G_TANKA_FL")) = "K" Then
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原単価区分が不正（P、Kではない）のため、取込できません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                ' The unit-price flag uses the same blank-to -1 rule, but allows the three values
                ' "P", "C" and "K".
                Case "TANKA_FL"
                    If PI_sImpCol.Trim = "" Then
                        PO_newRow("TANKA_FL") = -1
                    Else
                        PO_newRow("TANKA_FL") = PI_sImpCol.Trim
                        If CStr(PO_newRow("TANKA_FL")) = "P" _
                        OrElse CStr(PO_newRow("TANKA_FL")) = "C" _
                        OrElse CStr(PO_newRow("TANKA_FL")) = "K" Then
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価区分が不正（P、C、Kではない）のため、取込できません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                ' The quantity-per-case column is accepted between -9999999 and 9999999 inclusive,
                ' followed by the decimal-place check.
                Case "IRI_SUR"
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow("IRI_SUR") = CDec(PI_sImpCol.Trim)
                        If CDec(PO_newRow("IRI_SUR")) > 9999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "入数が" & 999999 & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow("IRI_SUR")) < -9999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "入数が" & 999999 & "未満のため取込できません。")
                            PO_blnErrFlg = True
                        Else
                            '小数点以下金額チェック
                            s_RtVal = CheckDecimalPointValue(PO_newRow("IRI_SUR").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If s_RtVal <> 0 Then
                                PO_blnErrFlg = True
                                If s_RtVal = -255 Then
                                    GoTo ExitHandler
                                End If
                            End If
                        End If
                    Else
                        If PI_sImpCol.Trim = "" Then
                            ' A blank value becomes -1 here, whereas a blank case count becomes 1
                            ' and a blank quantity becomes 0. Each numeric column has its own
                            ' default.
                            PO_newRow("IRI_SUR") = -1
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "入数が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                ' The case count uses the same ±9999999 range and decimal check as quantity per
                ' case.
                Case "CASE_SUR"
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow("CASE_SUR") = CDec(PI_sImpCol.Trim)
                        If CDec(PO_newRow("CASE_SUR")) > 9999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "ケース数が" & 99999 & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow("CASE_SUR")) < -9999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "ケース数が" & 99999 & "未満のため取込できません。")
                            PO_blnErrFlg = True
                        Else
                            '小数点以下金額チェック
                            s_RtVal = CheckDecimalPointValue(PO_newRow("CASE_SUR").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If s_RtVal <> 0 Then
                                PO_blnErrFlg = True
                                If s_RtVal = -255 Then
                                    GoTo ExitHandler
                                End If
                            End If
                        End If
                    Else
                        If PI_sImpCol.Trim = "" Then
                            ' A blank case count defaults to 1, not 0.
                            PO_newRow("CASE_SUR") = 1
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "ケース数が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                ' Quantity: ±9999999 inclusive, then the decimal-place check. A blank value
                ' defaults to 0.
                Case "SUR"
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow("SUR") = CDec(PI_sImpCol.Trim)
                        If CDec(PO_newRow("SUR")) > 9999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が" & 9999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow("SUR")) < -9999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が" & -9999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                        Else
                            '小数点以下金額チェック
                            s_RtVal = CheckDecimalPointValue(PO_newRow("SUR").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If s_RtVal <> 0 Then
                                PO_blnErrFlg = True
                                If s_RtVal = -255 Then
                                    GoTo ExitHandler
                                End If
                            End If
                        End If
                    Else
                        If PI_sImpCol.Trim = "" Then
                            PO_newRow("SUR") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                ' The unit name is limited to 4.
                Case "TANI_NM"
                    PO_newRow("TANI_NM") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("TANI_NM"), 4, "L") <> CStr(PO_newRow("TANI_NM")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単位名称が" & 4 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' Weight: the same ±9999999 range and decimal check as quantity, with a blank
                ' defaulting to 0.
                Case "JUR"
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow("JUR") = CDec(PI_sImpCol.Trim)
                        If CDec(PO_newRow("JUR")) > 9999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "重量が" & 9999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow("JUR")) < -9999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "重量が" & -9999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                        Else
                            '小数点以下金額チェック
                            s_RtVal = CheckDecimalPointValue(PO_newRow("JUR").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If s_RtVal <> 0 Then
                                PO_blnErrFlg = True
                                If s_RtVal = -255 Then
                                    GoTo ExitHandler
                                End If
                            End If
                        End If
                    Else
                        If PI_sImpCol.Trim = "" Then
                            PO_newRow("JUR") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "重量が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                ' Unit price: ±999999999 inclusive. Only values inside that range reach the
                ' decimal check.
                Case "TANKA"
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow("TANKA") = CDec(PI_sImpCol.Trim)
                        If CDec(PO_newRow("TANKA")) > 999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価が" & 999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow("TANKA")) < -999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価が" & -999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                        Else
                            '小数点以下金額チェック
                            s_RtVal = CheckDecimalPointValue(PO_newRow("TANKA").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If s_RtVal <> 0 Then
                                PO_blnErrFlg = True
                                If s_RtVal = -255 Then
                                    GoTo ExitHandler
                                End If
                            End If
                        End If
                    Else
                        If PI_sImpCol.Trim = "" Then
                            PO_newRow("TANKA") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                ' Amount: ±99999999999 inclusive, the widest range in this function, shared with
                ' cost and foreign amount.
                Case "KIN"
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow("KIN") = CDec(PI_sImpCol.Trim)
                        If CDec(PO_newRow("KIN")) > 99999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "金額が" & 99999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow("KIN")) < -99999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "金額が" & -99999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                        Else
                            '小数点以下金額チェック
                            s_RtVal = CheckDecimalPointValue(PO_newRow("KIN").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If s_RtVal <> 0 Then
                                PO_blnErrFlg = True
                                If s_RtVal = -255 Then
                                    GoTo ExitHandler
                                End If
                            End If
                        End If
                    Else
                        If PI_sImpCol.Trim = "" Then
                            PO_newRow("KIN") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "金額が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                ' Cost unit price: the same ±999999999 range as the unit price, with a blank
                ' defaulting to 0.
                Case "GENTANKA"
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow("GENTANKA") = CDec(PI_sImpCol.Trim)
                        If CDec(PO_newRow("GENTANKA")) > 999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原単価が" & 999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow("GENTANKA")) < -999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原単価が" & -999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                        Else
                            '小数点以下金額チェック
                            s_RtVal = CheckDecimalPointValue(PO_newRow("GENTANKA").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If s_RtVal <> 0 Then
                                PO_blnErrFlg = True
                                If s_RtVal = -255 Then
                                    GoTo ExitHandler
                                End If
                            End If
                        End If
                    Else
                        If PI_sImpCol.Trim = "" Then
                            PO_newRow("GENTANKA") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原単価が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                ' Cost: ±99999999999, with a blank defaulting to 0 and the decimal rule keyed by
                ' this column's ID.
                Case "GEN_ZEIOFF"
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow("GEN_ZEIOFF") = CDec(PI_sImpCol.Trim)
                        If CDec(PO_newRow("GEN_ZEIOFF")) > 99999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原価が" & 99999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow("GEN_ZEIOFF")) < -99999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原価が" & -99999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                        Else
                            '小数点以下金額チェック
                            s_RtVal = CheckDecimalPointValue(PO_newRow("GEN_ZEIOFF").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If s_RtVal <> 0 Then
                                PO_blnErrFlg = True
                                If s_RtVal = -255 Then
                                    GoTo ExitHandler
                                End If
                            End If
                        End If
                    Else
                        If PI_sImpCol.Trim = "" Then
                            PO_newRow("GEN_ZEIOFF") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原価が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                ' Foreign-currency unit price: ±999999999, the same handling as the unit price.
                Case "GAI_TANKA"
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow("GAI_TANKA") = CDec(PI_sImpCol.Trim)
                        If CDec(PO_newRow("GAI_TANKA")) > 999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "外貨単価が" & 999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow("GAI_TANKA")) < -999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "外貨単価が" & -999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                        Else
                            '小数点以下金額チェック
                            s_RtVal = CheckDecimalPointValue(PO_newRow("GAI_TANKA").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If s_RtVal <> 0 Then
                                PO_blnErrFlg = True
                                If s_RtVal = -255 Then
                                    GoTo ExitHandler
                                End If
                            End If
                        End If
                    Else
                        If PI_sImpCol.Trim = "" Then
                            PO_newRow("GAI_TANKA") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "外貨単価が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                ' Foreign-currency amount: ±99999999999, with a blank defaulting to 0.
                Case "GAI_KIN"
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow("GAI_KIN") = CDec(PI_sImpCol.Trim)
                        If CDec(PO_newRow("GAI_KIN")) > 99999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "外貨金額が" & 99999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow("GAI_KIN")) < -99999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "外貨金額が" & -99999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                        Else
                            '小数点以下金額チェック
                            s_RtVal = CheckDecimalPointValue(PO_newRow("GAI_KIN").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If s_RtVal <> 0 Then
                                PO_blnErrFlg = True
                                If s_RtVal = -255 Then
                                    GoTo ExitHandler
                                End If
                            End If
                        End If
                    Else
                        If PI_sImpCol.Trim = "" Then
                            PO_newRow("GAI_KIN") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "外貨金額が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                ' The remarks lines are each limited to 20.
                Case "BIKOU"
                    PO_newRow("BIKOU") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("BIKOU"), 20, "L") <> CStr(PO_newRow("BIKOU")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "備考が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "BIKOU2"
                    PO_newRow("BIKOU2") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("BIKOU2"), 20, "L") <> CStr(PO_newRow("BIKOU2")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "備考２が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                ' The supplier code is optional, limited to 14, looked up in g_SirskLst, and
                ' followed by a use-flag check.
                Case "SIRSK_CD"
                    PO_newRow("SIRSK_CD") = PI_sImpCol.Trim
                    If CStr(PO_newRow("SIRSK_CD")) <> "" Then
                        'フォーマットチェック
                        s_RtVal = CheckCode(PO_newRow("SIRSK_CD"), PO_ImpErrLst, PI_Row, "仕入先", PO_ErrMsg)
                        If s_RtVal <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        '桁越えチェック
                        If Com06_StrCut(PO_newRow("SIRSK_CD"), 14, "L") <> CStr(PO_newRow("SIRSK_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "仕入先コードが" & 14 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        '仕入先コード.存在チェック
                        i_RtCd = AddToSirskLst(PO_newRow("SIRSK_CD"), g_SirskLst, i_Idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If i_RtCd <> 0 Then '正常
                            If i_RtCd = 15 Then      '削除されている
                                PO_newRow("SIRSK_CD") = "" '空で登録する
                                PO_blnErrFlg = True
                            Else
                                ' Unlike the other code columns, a failed supplier lookup also
                                ' clears the code before aborting. The error flag is not set, and
                                ' the -255 return carries the failure.
                                PO_newRow("SIRSK_CD") = "" '空で登録する
                                GoTo ExitHandler
                            End If
                        End If
                    End If
                    PO_newRow("SirskLstIdx") = i_Idx
                    i_Idx = -1
                    '使用区分チェック
                    If CInt(PO_newRow("SirskLstIdx")) < 0 OrElse g_SirskLst(CInt(PO_newRow("SirskLstIdx"))).SirskMst.SIYO_KBN = genmSiyoKbn.SiyoOn Then
                    Else
                        ' A found supplier whose master SIYO_KBN is not SiyoOn is rejected here.
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "仕入先の使用区分が「使用する」ではありません。")
                        PO_blnErrFlg = True
                    End If

                ' The check mark accepts only blank, "0" or "1". Blank and invalid values both end
                ' as 0, and only invalid ones are reported.
                Case "CHECK_MK"
                    Select Case PI_sImpCol.Trim
                        Case ""
                            PO_newRow("CHECK_MK") = 0
                        Case "0", "1"
                            ' The trimmed text "0" or "1" is stored, while the other branches
                            ' store the integer 0. The row column receives either form.
                            PO_newRow("CHECK_MK") = PI_sImpCol.Trim
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "チェックマークが不正です。")
                            PO_newRow("CHECK_MK") = 0
                            PO_blnErrFlg = True
                    End Select
            End Select


            '登録データKey作成
            If PI_OneKmk.isHdCol = True Then
                ' A header column appends its value as stored after the checks above. A cleared
                ' code adds "" and a blank price flag adds "-1". Each value is preceded by its
                ' length and a colon, so "A1" then "23" and "A12" then "3" give different keys.
                ' This step is skipped when a lookup or decimal check jumped to ExitHandler. Every
                ' ID marked as a header column needs a row column of the same name, even with no
                ' Case above; a missing column raises an exception, which the Catch turns into -255.
                PO_strImpKey = PO_strImpKey & PO_newRow(PI_OneKmk.ID).ToString.Length.ToString & ":" & PO_newRow(PI_OneKmk.ID).ToString
            End If

            ' Reaching here means the column was processed, even when errors were added to
            ' PO_ImpErrLst. The caller learns about those from PO_blnErrFlg, not from this return
            ' value.
            ReadImportDataToNewRow_Jyu = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so ReflectedType and Name identify the
            ' module and function in the message.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' PO_ErrMsg gets the exception text, a blank line, then the type and the method name.
            ' The return value stays -255.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try
' Both the normal path and every GoTo end here. The result is 0 only if the assignment before the
' Catch ran.
ExitHandler:

    End Function

End Module
