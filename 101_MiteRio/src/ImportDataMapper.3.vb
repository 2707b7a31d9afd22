' Validates one imported text column for one slip line and writes it into a working DataRow, with
' the rule chosen by the column's item ID. Text and codes are trimmed and length-checked, dates
' are checked for format and range, numbers are converted to Decimal and bound-checked, and flags
' must match fixed values. Code columns also go through CheckCode and an AddTo…Lst helper that
' works on a shared global list, and the resulting list position is stored in a companion index
' column so later checks can read that list entry. Data problems do not stop the call: they are
' recorded in PO_ImpErrLst, either directly or through the helpers that receive it, and they set
' PO_blnErrFlg, while the function still returns normally. Header columns finally append their
' stored value to PO_strImpKey, so repeated calls for the columns of one line extend the same key.
Option Explicit On
Imports MiteRio.SlipImportHelpers

Partial Module ImportDataMapper

    ''---------------------------------------------------------------------
    ''機能：１明細分のインポートデータ読込処理
    ''
    ''引数：  PI_OneKmk  :１項目情報
    ''        PO_newRow  :ワーク用のデータセットの行レイアウトインスタンス
    ''        PI_sImpCol :インポートデータ
    ''        PO_ImpErrLst:エラーリスト
    ''        PI_Row     :インポートデータの行位置
    ''        PO_blnErrFlg:エラーありフラグ
    ''戻り値：正常:0  エラー:-1
    ''備考：
    ''---------------------------------------------------------------------
    Private Function ReadImportDataToNewRow_Sir(PI_OneKmk As KoumokuDef,
                                                ByRef PO_newRow As DataRow,
                                                PI_sImpCol As String,
                                                ByRef PO_ImpErrLst As List(Of typImpErr),
                                                PI_Row As Integer,
                                                ByRef PO_blnErrFlg As Boolean,
                                                ByRef PO_strImpKey As String,
                                                ByRef PO_ErrMsg As String) As Integer

        ' Starts as C_SYORI_YOKYU and becomes C_ERRORCODE_NOMAL only after PROC_EXIT. An
        ' exception, or any early Return lngErrCode taken when an AddTo…Lst helper fails with
        ' something other than C_ERRORCODE_INVALID_DATA, therefore hands C_SYORI_YOKYU back to the
        ' caller.
        Dim lngErrCode As Integer = C_SYORI_YOKYU
        ' Holds helper result codes; in the DENKU_CD branch it holds a list index returned by the
        ' lookup instead.
        Dim lngRtn As Integer = C_ERRORCODE_NOMAL
        ' Receives the list position from an AddTo…Lst helper. When a code column is empty the
        ' helper is not called, and this initial C_INIT_NEG1 is what the row's index column
        ' receives.
        Dim intNewLstIdx As Integer = C_INIT_NEG1

        Try
            ' Exactly one branch runs per call. There is no Case Else, so an ID that matches no
            ' branch leaves the row untouched and only the header-key step after PROC_EXIT runs.
            Select Case PI_OneKmk.ID '項目ＩＤ

                ' The slip number is stored trimmed in every case, but it is checked only when
                ' g_Saiban.SaibanHou_Sir equals genmSaibanHou.Nyuryoku; under any other setting an
                ' empty or malformed value passes without a message.
                Case "DEN_NO" '伝票No
                    PO_newRow("DEN_NO") = PI_sImpCol.Trim
                    If g_Saiban.SaibanHou_Sir = genmSaibanHou.Nyuryoku Then
                        If PO_newRow("DEN_NO").ToString = "" Then
                            ' Messages added directly here use PI_Row + 1, so PI_Row 0 is reported
                            ' as row 1; CheckDenNo and the other helpers receive PI_Row unchanged.
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝票Noが指定されていません。")
                            ' PO_blnErrFlg is only ever set to True in this function, never back
                            ' to False, so errors from earlier columns of the same line stay
                            ' flagged and the caller decides when the flag starts clear.
                            PO_blnErrFlg = True
                        Else
                            ' A non-normal result only sets the flag; the function keeps running
                            ' and still returns normally.
                            lngRtn = CheckDenNo(PO_newRow("DEN_NO"), PO_ImpErrLst, PI_Row, "伝票No", PO_ErrMsg)
                            If lngRtn <> C_ERRORCODE_NOMAL Then
                                PO_blnErrFlg = True
                            End If
                        End If
                    End If
                Case "DEN_YMD" ' 仕入日
                    PO_newRow("DEN_YMD") = PI_sImpCol.Trim
                    ' An empty date is rejected first. The format and range checks below run only
                    ' on a non-empty value, so a blank date produces a single message.
                    If PO_newRow("DEN_YMD").ToString = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "仕入日が指定されていません。")
                        PO_blnErrFlg = True
                    Else
                        ' The range checks run only after Com06_CheckYmd accepts the value, so a
                        ' malformed date is never compared against the limits.
                        If Com06_CheckYmd(PO_newRow("DEN_YMD").ToString) <> C_ERRORCODE_NOMAL Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "仕入日が不正です。")
                            PO_blnErrFlg = True
                        Else
                            ' The limit and the value are compared as text, not as numbers, so the
                            ' test is meaningful only when both use the same width and digit
                            ' layout; for example "99" counts as greater than "123" because '9'
                            ' sorts after '1'. A limit that is blank after Trim switches this side
                            ' of the check off.
                            If Trim(gunyINP_MIN_YMD) <> "" AndAlso gunyINP_MIN_YMD > PO_newRow("DEN_YMD").ToString Then
                                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, String.Concat("仕入日が入力可能年月日自(", Com06.ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD), ")未満のため、取込処理できません。"))
                                PO_blnErrFlg = True
                            End If
                            ' The two limit checks are independent of each other, so a value
                            ' outside both limits would get two messages. A blank gunyINP_MAX_YMD
                            ' leaves the value with no upper bound.
                            If Trim(gunyINP_MAX_YMD) <> "" AndAlso PO_newRow("DEN_YMD").ToString > gunyINP_MAX_YMD Then
                                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, String.Concat("仕入日が入力可能年月日至(", Com06.ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD), ")超のため、取込処理できません。"))
                                PO_blnErrFlg = True
                            End If
                        End If
                    End If
                Case "SIME_YMD" '支払締日
                    PO_newRow("SIME_YMD") = PI_sImpCol.Trim
                    ' Only presence is checked for this date; unlike DEN_YMD and HAIT_YMD it gets
                    ' no Com06_CheckYmd format check.
                    If PO_newRow("SIME_YMD").ToString = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "支払締日が指定されていません。")
                        PO_blnErrFlg = True
                    End If

                Case "KEIJO_FL" '計上On/Off
                    ' Accepts only the exact ToString text of C_RB_VALUE_KEIJO_ON or
                    ' C_RB_VALUE_KEIJO_OF after trimming. An empty cell gets no special handling
                    ' and falls into Case Else.
                    Select Case PI_sImpCol.Trim
                        Case C_RB_VALUE_KEIJO_ON.ToString, C_RB_VALUE_KEIJO_OF.ToString
                            PO_newRow("KEIJO_FL") = PI_sImpCol.Trim
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst,
                                           PI_Row + 1,
                                           String.Concat("計上が不正です。(計上する：",
                                                         C_RB_VALUE_KEIJO_ON.ToString,
                                                         "、計上しない：",
                                                         C_RB_VALUE_KEIJO_OF.ToString,
                                                         "が指定できます）"))
                            ' The rejected value is replaced by 0 rather than left as the imported
                            ' text, so later readers of the row and the header key see 0.
                            PO_newRow("KEIJO_FL") = 0
                            PO_blnErrFlg = True
                    End Select

                Case "HAIT_YMD" ' 納品日
                    PO_newRow("HAIT_YMD") = PI_sImpCol.Trim
                    If PO_newRow("HAIT_YMD").ToString = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "出庫日が指定されていません。")
                        PO_blnErrFlg = True
                    End If
                    ' The non-empty test keeps a blank date from getting a second, format message
                    ' after the missing-value message above.
                    If PO_newRow("HAIT_YMD").ToString <> "" AndAlso Com06_CheckYmd(PO_newRow("HAIT_YMD").ToString) <> C_ERRORCODE_NOMAL Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達日が不正です。")
                        PO_blnErrFlg = True
                    End If

                Case "TIKU_CD" '地区コード
                    PO_newRow("TIKU_CD") = PI_sImpCol.Trim
                    ' An empty district code is allowed: no check and no message, and the index
                    ' column receives C_INIT_NEG1.
                    If CStr(PO_newRow("TIKU_CD")) <> "" Then
                        ' CheckCode, the length test and AddToTikuLst all run in turn even after
                        ' an earlier one has failed, so one bad code can add several entries to
                        ' PO_ImpErrLst.
                        lngRtn = CheckCode(PO_newRow("TIKU_CD"), PO_ImpErrLst, PI_Row, "地区", PO_ErrMsg)
                        If lngRtn <> C_ERRORCODE_NOMAL Then
                            PO_blnErrFlg = True
                        End If
                        ' Length rule used by all text and code columns: the stored value is
                        ' passed to Com06_StrCut with the limit (here 4) and "L", and any
                        ' difference between the result and the value itself counts as too long.
                        ' The stored value is not shortened.
                        If Com06_StrCut(PO_newRow("TIKU_CD"), 4, "L", False) <> CStr(PO_newRow("TIKU_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "地区コードが" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If
                        ' Works against the shared g_TikuLst, which persists across calls; the
                        ' position left in intNewLstIdx is written to TikuLstIdx below.
                        ' C_ERRORCODE_INVALID_DATA counts as a data error on this line, while any
                        ' other non-normal result aborts the whole call.
                        lngRtn = AddToTikuLst(PO_newRow("TIKU_CD"), g_TikuLst, intNewLstIdx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If lngRtn <> C_ERRORCODE_NOMAL Then
                            If lngRtn = C_ERRORCODE_INVALID_DATA Then
                                ' The rejected code is cleared before PROC_EXIT, but TikuLstIdx is
                                ' still written from intNewLstIdx afterwards.
                                PO_newRow("TIKU_CD") = C_INIT_STR
                                PO_blnErrFlg = True
                            Else
                                ' lngErrCode still holds C_SYORI_YOKYU here. This Return skips
                                ' PROC_EXIT, so no key fragment is added and TikuLstIdx is not
                                ' written.
                                Return lngErrCode
                            End If
                        End If
                    End If
                    ' Written on every path of this branch that does not return early, including
                    ' the empty-code path where it receives C_INIT_NEG1.
                    PO_newRow("TikuLstIdx") = intNewLstIdx
                    intNewLstIdx = C_INIT_NEG1
                Case "SIRSK_CD" '仕入先コード
                    PO_newRow("SIRSK_CD") = PI_sImpCol.Trim
                    ' Unlike the district code, the supplier code is required. Empty input is
                    ' reported, and neither CheckCode nor AddToSirskLst is called.
                    If CStr(PO_newRow("SIRSK_CD")) = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "仕入先コードが指定されていません。")
                        PO_blnErrFlg = True
                    Else
                        lngRtn = CheckCode(PO_newRow("SIRSK_CD"), PO_ImpErrLst, PI_Row, "仕入先", PO_ErrMsg)
                        If lngRtn <> C_ERRORCODE_NOMAL Then
                            PO_blnErrFlg = True
                        End If
                        If Com06_StrCut(PO_newRow("SIRSK_CD"), 14, "L", False) <> CStr(PO_newRow("SIRSK_CD")) Then
                            ' Limit 14 for this code, checked in the same way as the district
                            ' code's limit of 4.
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "仕入先コードが" & 14 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If
                        lngRtn = AddToSirskLst(PO_newRow("SIRSK_CD"), g_SirskLst, intNewLstIdx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If lngRtn <> C_ERRORCODE_NOMAL Then
                            If lngRtn = C_ERRORCODE_INVALID_DATA Then
                                ' Same handling as for the district code: on
                                ' C_ERRORCODE_INVALID_DATA the code is cleared and the line
                                ' flagged, and any other failure returns C_SYORI_YOKYU.
                                PO_newRow("SIRSK_CD") = C_INIT_STR
                                PO_blnErrFlg = True
                            Else
                                Return lngErrCode
                            End If
                        End If
                    End If
                    PO_newRow("SirskLstIdx") = intNewLstIdx
                    intNewLstIdx = C_INIT_NEG1
                    ' The use-flag test indexes g_SirskLst with the stored index, so it runs only
                    ' when that index is zero or more. An empty code or a lookup that left a
                    ' negative index skips it.
                    If CInt(PO_newRow("SirskLstIdx")) >= 0 Then
                        ' A supplier whose SirskMst.SIYO_KBN is anything other than
                        ' genmSiyoKbn.SiyoOn is reported, but the code itself is kept in the row.
                        If g_SirskLst(PO_newRow("SirskLstIdx")).SirskMst.SIYO_KBN <> genmSiyoKbn.SiyoOn Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "仕入先の使用区分が「使用する」ではありません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                Case "SIRSK_NM1" '仕入先名１
                    PO_newRow("SIRSK_NM1") = PI_sImpCol.Trim
                    ' Name and free-text columns are stored trimmed and checked for length only;
                    ' an empty value is accepted.
                    If Com06_StrCut(PO_newRow("SIRSK_NM1"), 100, "L", False) <> CStr(PO_newRow("SIRSK_NM1")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "仕入先名１が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "SIRSK_NM2" '仕入先名２
                    PO_newRow("SIRSK_NM2") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("SIRSK_NM2"), 100, "L", False) <> CStr(PO_newRow("SIRSK_NM2")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "仕入先名２が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "GOTANTOU" '先方担当者
                    PO_newRow("GOTANTOU") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("GOTANTOU"), 100, "L", False) <> CStr(PO_newRow("GOTANTOU")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "先方担当者が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "TAN_CD" ' 営業担当コード
                    PO_newRow("TAN_CD") = PI_sImpCol.Trim
                    ' Required like SIRSK_CD: a missing code skips CheckCode, the length test with
                    ' limit 4 and AddToTanLst.
                    If CStr(PO_newRow("TAN_CD")) = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "営業担当コードが指定されていません。")
                        PO_blnErrFlg = True
                    Else
                        lngRtn = CheckCode(PO_newRow("TAN_CD"), PO_ImpErrLst, PI_Row, "営業担当", PO_ErrMsg)
                        If lngRtn <> C_ERRORCODE_NOMAL Then
                            PO_blnErrFlg = True
                        End If
                        If Com06_StrCut(PO_newRow("TAN_CD"), 4, "L", False) <> CStr(PO_newRow("TAN_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "営業担当コードが" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If
                        lngRtn = AddToTanLst(PO_newRow("TAN_CD"), g_TanLst, intNewLstIdx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If lngRtn <> C_ERRORCODE_NOMAL Then
                            If lngRtn = C_ERRORCODE_INVALID_DATA Then
                                PO_newRow("TAN_CD") = C_INIT_STR
                                PO_blnErrFlg = True
                            Else
                                Return lngErrCode
                            End If
                        End If
                    End If
                    PO_newRow("TanLstIdx") = intNewLstIdx
                    intNewLstIdx = C_INIT_NEG1
                    ' Same use-flag rule as for suppliers, applied to TanMst.SIYO_KBN of the
                    ' g_TanLst entry at TanLstIdx.
                    If CInt(PO_newRow("TanLstIdx")) >= 0 Then
                        If g_TanLst(PO_newRow("TanLstIdx")).TanMst.SIYO_KBN <> genmSiyoKbn.SiyoOn Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "担当者の使用区分が「使用する」ではありません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                Case "KENMEI" ' 件名
                    PO_newRow("KENMEI") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("KENMEI"), 40, "L", False) <> CStr(PO_newRow("KENMEI")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "件名が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "CHOKUSO_CD" ' 直送先コード
                    PO_newRow("CHOKUSO_CD") = PI_sImpCol.Trim
                    ' Optional like TIKU_CD, with limit 14 and, once an index is known, the
                    ' use-flag test below.
                    If CStr(PO_newRow("CHOKUSO_CD")) <> "" Then
                        lngRtn = CheckCode(PO_newRow("CHOKUSO_CD"), PO_ImpErrLst, PI_Row, "直送先", PO_ErrMsg)
                        If lngRtn <> C_ERRORCODE_NOMAL Then
                            PO_blnErrFlg = True
                        End If
                        If Com06_StrCut(PO_newRow("CHOKUSO_CD"), 14, "L", False) <> CStr(PO_newRow("CHOKUSO_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "直送先コードが" & 14 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If
                        lngRtn = AddToChokusoLst(PO_newRow("CHOKUSO_CD"), g_ChokusoLst, intNewLstIdx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If lngRtn <> C_ERRORCODE_NOMAL Then
                            If lngRtn = C_ERRORCODE_INVALID_DATA Then
                                PO_newRow("CHOKUSO_CD") = C_INIT_STR
                                PO_blnErrFlg = True
                            Else
                                Return lngErrCode
                            End If
                        End If
                    End If
                    PO_newRow("ChokusoLstIdx") = intNewLstIdx
                    intNewLstIdx = C_INIT_NEG1
                    ' Reads ChokusoLstIdx, which is written just above, so the use-flag check must
                    ' stay after that assignment.
                    If CInt(PO_newRow("ChokusoLstIdx")) >= 0 Then
                        If g_ChokusoLst(PO_newRow("ChokusoLstIdx")).ChokusoMst.SIYO_KBN <> genmSiyoKbn.SiyoOn Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "直送先の使用区分が「使用する」ではありません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                Case "CHOKUSO_NM1" '直送先名１
                    PO_newRow("CHOKUSO_NM1") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("CHOKUSO_NM1"), 100, "L", False) <> CStr(PO_newRow("CHOKUSO_NM1")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "直送先名１が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "CHOKUSO_NM2" '直送先名２
                    PO_newRow("CHOKUSO_NM2") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("CHOKUSO_NM2"), 100, "L", False) <> CStr(PO_newRow("CHOKUSO_NM2")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "直送先名２が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "POST_NO" '郵便番号
                    PO_newRow("POST_NO") = PI_sImpCol.Trim
                    ' Checked for length only, with limit 8; the characters themselves are not
                    ' validated.
                    If Com06_StrCut(PO_newRow("POST_NO"), 8, "L", False) <> CStr(PO_newRow("POST_NO")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "郵便番号が" & 8 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "ADR1" '住所１
                    PO_newRow("ADR1") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("ADR1"), 100, "L", False) <> CStr(PO_newRow("ADR1")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "直送先住所１が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "ADR2" '住所２
                    PO_newRow("ADR2") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("ADR2"), 100, "L", False) <> CStr(PO_newRow("ADR2")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "直送先住所２が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "ADR3" '住所３
                    PO_newRow("ADR3") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("ADR3"), 100, "L", False) <> CStr(PO_newRow("ADR3")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "直送先住所３が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "ADR4" '住所４
                    PO_newRow("ADR4") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("ADR4"), 100, "L", False) <> CStr(PO_newRow("ADR4")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "直送先住所４が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "TELNO" '電話番号
                    PO_newRow("TELNO") = PI_sImpCol.Trim
                    ' Limit 20 by the same Com06_StrCut comparison; no character check.
                    If Com06_StrCut(PO_newRow("TELNO"), 20, "L", False) <> CStr(PO_newRow("TELNO")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "電話番号が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "FAXNO" 'FAX番号
                    PO_newRow("FAXNO") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("FAXNO"), 20, "L", False) <> CStr(PO_newRow("FAXNO")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "FAX番号が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "TEKI_CD" '摘要コード
                    PO_newRow("TEKI_CD") = PI_sImpCol.Trim
                    ' Optional code looked up in g_TekiyouLst with limit 7. No use-flag check
                    ' follows, unlike the supplier, staff, destination, warehouse, item and tax
                    ' codes.
                    If CStr(PO_newRow("TEKI_CD")) <> "" Then
                        lngRtn = CheckCode(PO_newRow("TEKI_CD"), PO_ImpErrLst, PI_Row, "摘要", PO_ErrMsg)
                        If lngRtn <> C_ERRORCODE_NOMAL Then
                            PO_blnErrFlg = True
                        End If
                        If Com06_StrCut(PO_newRow("TEKI_CD"), 7, "L", False) <> CStr(PO_newRow("TEKI_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要コードが" & 7 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If
                        lngRtn = AddToTekiyouLst(PO_newRow("TEKI_CD"), g_TekiyouLst, intNewLstIdx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If lngRtn <> C_ERRORCODE_NOMAL Then
                            If lngRtn = C_ERRORCODE_INVALID_DATA Then
                                PO_newRow("TEKI_CD") = C_INIT_STR
                                PO_blnErrFlg = True
                            Else
                                Return lngErrCode
                            End If
                        End If
                    End If
                    PO_newRow("TekiyouLstIdx") = intNewLstIdx
                    intNewLstIdx = C_INIT_NEG1
                Case "TEKI_NM1"
                    PO_newRow("TEKI_NM1") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("TEKI_NM1"), 20, "L", False) <> CStr(PO_newRow("TEKI_NM1")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要名１が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "TEKI_NM2"
                    PO_newRow("TEKI_NM2") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("TEKI_NM2"), 20, "L", False) <> CStr(PO_newRow("TEKI_NM2")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要名２が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "TUKA_CD"
                    PO_newRow("TUKA_CD") = PI_sImpCol.Trim
                    ' Currency code follows the same optional pattern with limit 3; g_TukaLst
                    ' entries get no use-flag check.
                    If CStr(PO_newRow("TUKA_CD")) <> "" Then
                        lngRtn = CheckCode(PO_newRow("TUKA_CD"), PO_ImpErrLst, PI_Row, "通貨", PO_ErrMsg)
                        If lngRtn <> C_ERRORCODE_NOMAL Then
                            PO_blnErrFlg = True
                        End If
                        If Com06_StrCut(PO_newRow("TUKA_CD"), 3, "L", False) <> CStr(PO_newRow("TUKA_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "通貨コードが" & 3 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If
                        lngRtn = AddToTukaLst(PO_newRow("TUKA_CD"), g_TukaLst, intNewLstIdx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If lngRtn <> C_ERRORCODE_NOMAL Then
                            If lngRtn = C_ERRORCODE_INVALID_DATA Then
                                PO_newRow("TUKA_CD") = C_INIT_STR
                                PO_blnErrFlg = True
                            Else
                                Return lngErrCode
                            End If
                        End If

                    End If
                    PO_newRow("TukaLstIdx") = intNewLstIdx
                    intNewLstIdx = C_INIT_NEG1

                Case "RATE"
                    ' IsNumeric receives the untrimmed cell, while CDec converts the trimmed text.
                    ' A value that IsNumeric accepts but CDec cannot convert raises an exception,
                    ' which the Catch turns into PO_ErrMsg and a C_SYORI_YOKYU result.
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow("RATE") = CDec(PI_sImpCol.Trim)
                        ' The accepted range is 0 through 9999.9999 inclusive: "9999.9999" passes,
                        ' "10000" gets the over-limit message and "-0.01" the below-zero message.
                        ' The converted value stays in the row even when it is rejected.
                        If CDec(PO_newRow("RATE")) > 9999.9999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "レートが" & 9999.9999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow("RATE")) < 0D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "レートが" & 0D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                        Else
                            ' Only an in-range value reaches the decimal-place check, which
                            ' receives the Decimal's ToString text together with the item ID.
                            lngRtn = CheckDecimalPointValue(PO_newRow("RATE").ToString.Trim,
                                                            PI_OneKmk.ID,
                                                            PO_ImpErrLst,
                                                            PI_Row,
                                                            PO_ErrMsg)

                            ' C_SYORI_KEIZOKU lets processing continue. Any other result sets the
                            ' flag. C_SYORI_YOKYU in particular returns at once and skips
                            ' PROC_EXIT and the header key, while other results let the call
                            ' finish normally.
                            If lngRtn <> C_SYORI_KEIZOKU Then
                                PO_blnErrFlg = True
                                If lngRtn = C_SYORI_YOKYU Then
                                    Return C_SYORI_YOKYU
                                End If
                            End If
                        End If
                    Else
                        ' A blank cell is not numeric and is taken as rate 0 without a message.
                        ' Only non-blank, non-numeric text is an error, and in that case nothing
                        ' is written to RATE.
                        If PI_sImpCol.Trim = "" Then
                            PO_newRow("RATE") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "レートが数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case "SHIP_VIA"
                    PO_newRow("SHIP_VIA") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("SHIP_VIA"), 20, "L", False) <> CStr(PO_newRow("SHIP_VIA")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "Ship Viaが" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "MEMO"
                    PO_newRow("MEMO") = PI_sImpCol.Trim
                    ' The longest text limit in this method, 200, by the same comparison.
                    If Com06_StrCut(PO_newRow("MEMO"), 200, "L", False) <> CStr(PO_newRow("MEMO")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "メモが" & 200 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "DENKU_CD"
                    PO_newRow("DENKU_CD") = PI_sImpCol.Trim
                    ' Required: a blank code is reported and the GoTo jumps straight to PROC_EXIT,
                    ' so the lookup below is skipped.
                    If CStr(PO_newRow("DENKU_CD")).Trim = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝区コードが指定されていません。")
                        PO_blnErrFlg = True
                        GoTo PROC_EXIT
                    End If
                    ' lngRtn holds the index returned by FK07.FK07_GetDenkuIdx over g_DenkuAll.
                    ' Any value other than C_INIT_NEG1 counts as found and jumps to PROC_EXIT with
                    ' the code kept.
                    lngRtn = FK07.FK07_GetDenkuIdx(g_DenkuAll, PO_newRow("DENKU_CD").ToString)
                    If lngRtn <> C_INIT_NEG1 Then
                        GoTo PROC_EXIT
                    End If
                    ' Reached only when the lookup returned C_INIT_NEG1. After the code is
                    ' cleared, execution leaves the Select and arrives at PROC_EXIT normally.
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝区コードが不正です。")
                    PO_newRow("DENKU_CD") = C_INIT_STR
                    PO_blnErrFlg = True
                Case "SOUKO_CD" '倉庫コード
                    PO_newRow("SOUKO_CD") = PI_sImpCol.Trim
                    ' Warehouse code: optional, limit 4, looked up in g_SoukoLst, then rejected
                    ' when SoukoMst.SIYO_KBN is not SiyoOn.
                    If CStr(PO_newRow("SOUKO_CD")) <> "" Then
                        lngRtn = CheckCode(PO_newRow("SOUKO_CD"), PO_ImpErrLst, PI_Row, "倉庫", PO_ErrMsg)
                        If lngRtn <> C_ERRORCODE_NOMAL Then
                            PO_blnErrFlg = True
                        End If
                        If Com06_StrCut(PO_newRow("SOUKO_CD"), 4, "L", False) <> CStr(PO_newRow("SOUKO_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "倉庫コードが" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If
                        lngRtn = AddToSoukoLst(PO_newRow("SOUKO_CD"), g_SoukoLst, intNewLstIdx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If lngRtn <> C_ERRORCODE_NOMAL Then
                            If lngRtn = C_ERRORCODE_INVALID_DATA Then
                                PO_newRow("SOUKO_CD") = C_INIT_STR
                                PO_blnErrFlg = True
                            Else
                                Return lngErrCode
                            End If
                        End If
                    End If
                    PO_newRow("SoukoLstIdx") = intNewLstIdx
                    intNewLstIdx = C_INIT_NEG1
                    If CInt(PO_newRow("SoukoLstIdx")) >= 0 Then
                        If g_SoukoLst(PO_newRow("SoukoLstIdx")).SoukoMst.SIYO_KBN <> genmSiyoKbn.SiyoOn Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "倉庫の使用区分が「使用する」ではありません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                Case "HIN_CD" '品番
                    PO_newRow("HIN_CD") = PI_sImpCol.Trim
                    ' Item code: optional, limit 14, looked up in g_HinLst, with the use flag read
                    ' from HinMst.SIYO_KBN.
                    If PO_newRow("HIN_CD").ToString <> "" Then
                        lngRtn = CheckCode(PO_newRow("HIN_CD"), PO_ImpErrLst, PI_Row, "商品", PO_ErrMsg)
                        If lngRtn <> C_ERRORCODE_NOMAL Then
                            PO_blnErrFlg = True
                        End If
                        If Com06_StrCut(PO_newRow("HIN_CD"), 14, "L", False) <> CStr(PO_newRow("HIN_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品コードが" & 14 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If
                        lngRtn = AddToHinLst(PO_newRow("HIN_CD"), g_HinLst, intNewLstIdx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If lngRtn <> C_ERRORCODE_NOMAL Then
                            If lngRtn = C_ERRORCODE_INVALID_DATA Then
                                PO_newRow("HIN_CD") = C_INIT_STR
                                PO_blnErrFlg = True
                            Else
                                Return lngErrCode
                            End If
                        End If
                    End If
                    PO_newRow("HinLstIdx") = intNewLstIdx
                    intNewLstIdx = C_INIT_NEG1
                    If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                        If g_HinLst(PO_newRow("HinLstIdx")).HinMst.SIYO_KBN <> genmSiyoKbn.SiyoOn Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品の使用区分が「使用する」ではありません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                Case "HIN_NM1" '品名１
                    PO_newRow("HIN_NM1") = PI_sImpCol.Trim
                    ' HIN_NM1 and KIKAKU share limit 40; the KIKAKU message takes its title from
                    ' FK01.gstrKIKAKU_TITLE instead of fixed text.
                    If Com06_StrCut(PO_newRow("HIN_NM1"), 40, "L", False) <> CStr(PO_newRow("HIN_NM1")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "品名１が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "KIKAKU" '規格
                    PO_newRow("KIKAKU") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("KIKAKU"), 40, "L", False) <> CStr(PO_newRow("KIKAKU")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, FK01.gstrKIKAKU_TITLE & "が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "LOT_NO" 'LOTNo
                    PO_newRow("LOT_NO") = PI_sImpCol.Trim
                    ' Limit 12, length only.
                    If Com06_StrCut(PO_newRow("LOT_NO"), 12, "L", False) <> CStr(PO_newRow("LOT_NO")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "LOTNoが" & 12 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "SELL_BY_YMD" '賞味期限
                    PO_newRow("SELL_BY_YMD") = PI_sImpCol.Trim
                    ' Optional date: a blank value is accepted, and a non-blank value must pass
                    ' Com06_CheckYmd. No range limits apply here, unlike DEN_YMD.
                    If PO_newRow("SELL_BY_YMD").ToString <> "" Then
                        If Com06_CheckYmd(PO_newRow("SELL_BY_YMD").ToString) <> C_ERRORCODE_NOMAL Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "賞味期限が不正です。")
                            PO_blnErrFlg = True
                        End If
                    End If
                Case "KAZEI_CD" '課税区分
                    PO_newRow("KAZEI_CD") = PI_sImpCol.Trim
                    ' Tax code: optional, limit 3, looked up in g_KazeiLst and rejected when
                    ' KazeiMst.SIYO_KBN is not SiyoOn.
                    If CStr(PO_newRow("KAZEI_CD")) <> "" Then
                        lngRtn = CheckCode(PO_newRow("KAZEI_CD"), PO_ImpErrLst, PI_Row, "課税区分", PO_ErrMsg)
                        If lngRtn <> C_ERRORCODE_NOMAL Then
                            PO_blnErrFlg = True
                        End If
                        If Com06_StrCut(PO_newRow("KAZEI_CD"), 3, "L", False) <> CStr(PO_newRow("KAZEI_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分コードが" & 3 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If
                        lngRtn = AddToKazeiLst(PO_newRow("KAZEI_CD"), g_KazeiLst, intNewLstIdx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If lngRtn <> C_ERRORCODE_NOMAL Then
                            If lngRtn = C_ERRORCODE_INVALID_DATA Then
                                PO_newRow("KAZEI_CD") = C_INIT_STR
                                PO_blnErrFlg = True
                            Else
                                Return lngErrCode
                            End If
                        End If
                    End If
                    PO_newRow("KazeiLstIdx") = intNewLstIdx
                    intNewLstIdx = C_INIT_NEG1

                    If CInt(PO_newRow("KazeiLstIdx")) >= 0 Then
                        If g_KazeiLst(PO_newRow("KazeiLstIdx")).KazeiMst.SIYO_KBN <> genmSiyoKbn.SiyoOn Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分の使用区分が「使用する」ではありません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case "G_TANKA_FL" '原単価区分
                    ' A blank cell stores -1 with no message, so in the row it stays distinct from
                    ' an explicit "P" or "K".
                    If PI_sImpCol.Trim = "" Then
                        PO_newRow("G_TANKA_FL") = -1
                    Else
                        PO_newRow("G_TANKA_FL") = PI_sImpCol.Trim
                        ' Any other non-blank text is reported but left in the row as imported.
                        ' KEIJO_FL and CHECK_MK instead replace rejected input with 0.
                        If CStr(PO_newRow("G_TANKA_FL")) <> "P" AndAlso CStr(PO_newRow("G_TANKA_FL")) <> "K" Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原単価区分が不正（P、Kではない）のため、取込できません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                Case "IRI_SUR" '入数
                    ' By these comparisons the range is -9999999 through 9999999 inclusive:
                    ' "9999999" passes, while "9999999.5" and "-10000000" are rejected.
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow("IRI_SUR") = CDec(PI_sImpCol.Trim)
                        If CDec(PO_newRow("IRI_SUR")) > 9999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "入数が" & 999999 & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow("IRI_SUR")) < -9999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "入数が" & 999999 & "未満のため取込できません。")
                            PO_blnErrFlg = True
                        Else
                            lngRtn = CheckDecimalPointValue(PO_newRow("IRI_SUR").ToString.Trim, PI_OneKmk.ID,
                                                            PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If lngRtn <> C_SYORI_KEIZOKU Then
                                PO_blnErrFlg = True
                                If lngRtn = C_SYORI_YOKYU Then
                                    Return C_SYORI_YOKYU
                                End If
                            End If
                        End If
                    Else
                        If PI_sImpCol.Trim = "" Then
                            ' A blank IRI_SUR cell becomes -1 with no message, whereas SUR, JUR
                            ' and the price and amount columns default to 0.
                            PO_newRow("IRI_SUR") = -1
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "入数が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                Case "CASE_SUR"
                    ' CASE_SUR uses the same ±9999999 comparisons and the same decimal-place check
                    ' as IRI_SUR.
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow("CASE_SUR") = CDec(PI_sImpCol.Trim)
                        If CDec(PO_newRow("CASE_SUR")) > 9999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "ケース数が" & 99999 & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow("CASE_SUR")) < -9999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "ケース数が" & 99999 & "未満のため取込できません。")
                            PO_blnErrFlg = True
                        Else
                            lngRtn = CheckDecimalPointValue(PO_newRow("CASE_SUR").ToString.Trim, PI_OneKmk.ID,
                                                            PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If lngRtn <> C_SYORI_KEIZOKU Then
                                PO_blnErrFlg = True
                                If lngRtn = C_SYORI_YOKYU Then
                                    Return C_SYORI_YOKYU
                                End If
                            End If
                        End If
                    Else
                        If PI_sImpCol.Trim = "" Then
                            ' A blank CASE_SUR defaults to 1 rather than 0, again with no message.
                            PO_newRow("CASE_SUR") = 1
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "ケース数が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                Case "SUR"
                    ' SUR: bounds ±9999999, decimal places checked by CheckDecimalPointValue, and
                    ' a blank cell defaults to 0.
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow("SUR") = CDec(PI_sImpCol.Trim)
                        If CDec(PO_newRow("SUR")) > 9999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が" & 9999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow("SUR")) < -9999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が" & -9999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                        Else
                            lngRtn = CheckDecimalPointValue(PO_newRow("SUR").ToString.Trim, PI_OneKmk.ID,
                                                            PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If lngRtn <> C_SYORI_KEIZOKU Then
                                PO_blnErrFlg = True
                                If lngRtn = C_SYORI_YOKYU Then
                                    Return C_SYORI_YOKYU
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
                Case "TANI_NM" '単位名称
                    PO_newRow("TANI_NM") = PI_sImpCol.Trim
                    ' Limit 4, the same as the short code columns.
                    If Com06_StrCut(PO_newRow("TANI_NM"), 4, "L", False) <> CStr(PO_newRow("TANI_NM")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単位名称が" & 4 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "JUR" '重量
                    ' JUR follows the SUR pattern exactly: ±9999999, decimal-place check, blank
                    ' becomes 0.
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow("JUR") = CDec(PI_sImpCol.Trim)
                        If CDec(PO_newRow("JUR")) > 9999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "重量が" & 9999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow("JUR")) < -9999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "重量が" & -9999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                        Else
                            lngRtn = CheckDecimalPointValue(PO_newRow("JUR").ToString.Trim, PI_OneKmk.ID,
                                                            PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If lngRtn <> C_SYORI_KEIZOKU Then
                                PO_blnErrFlg = True
                                If lngRtn = C_SYORI_YOKYU Then
                                    Return C_SYORI_YOKYU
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
                Case "TANKA" '単価
                    ' TANKA bounds are ±999999999, so "1000000000" is rejected and "-999999999" is
                    ' accepted.
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow("TANKA") = CDec(PI_sImpCol.Trim)
                        If CDec(PO_newRow("TANKA")) > 999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価が" & 999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow("TANKA")) < -999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価が" & -999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                        Else
                            lngRtn = CheckDecimalPointValue(PO_newRow("TANKA").ToString.Trim, PI_OneKmk.ID,
                                                            PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If lngRtn <> C_SYORI_KEIZOKU Then
                                PO_blnErrFlg = True
                                If lngRtn = C_SYORI_YOKYU Then
                                    Return C_SYORI_YOKYU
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
                Case "KIN" '金額
                    ' KIN bounds are ±99999999999, two digits wider than TANKA's ±999999999.
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow("KIN") = CDec(PI_sImpCol.Trim)
                        If CDec(PO_newRow("KIN")) > 99999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "金額が" & 99999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow("KIN")) < -99999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "金額が" & -99999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                        Else
                            lngRtn = CheckDecimalPointValue(PO_newRow("KIN").ToString.Trim, PI_OneKmk.ID,
                                                            PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If lngRtn <> C_SYORI_KEIZOKU Then
                                PO_blnErrFlg = True
                                If lngRtn = C_SYORI_YOKYU Then
                                    Return C_SYORI_YOKYU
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
                Case "GAI_TANKA"
                    ' GAI_TANKA uses the same ±999999999 bounds as TANKA, and GAI_KIN below uses
                    ' KIN's ±99999999999; both default to 0 when blank.
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow("GAI_TANKA") = CDec(PI_sImpCol.Trim)
                        If CDec(PO_newRow("GAI_TANKA")) > 999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "外貨単価が" & 999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow("GAI_TANKA")) < -999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "外貨単価が" & -999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                        Else
                            lngRtn = CheckDecimalPointValue(PO_newRow("GAI_TANKA").ToString.Trim, PI_OneKmk.ID,
                                                            PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If lngRtn <> C_SYORI_KEIZOKU Then
                                PO_blnErrFlg = True
                                If lngRtn = C_SYORI_YOKYU Then
                                    Return C_SYORI_YOKYU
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
                            lngRtn = CheckDecimalPointValue(PO_newRow("GAI_KIN").ToString.Trim, PI_OneKmk.ID,
                                                            PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If lngRtn <> C_SYORI_KEIZOKU Then
                                PO_blnErrFlg = True
                                If lngRtn = C_SYORI_YOKYU Then
                                    Return C_SYORI_YOKYU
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

                Case "BIKOU"
                    PO_newRow("BIKOU") = PI_sImpCol.Trim
                    ' BIKOU and BIKOU2 are each limited to 20 by the Com06_StrCut comparison.
                    If Com06_StrCut(PO_newRow("BIKOU"), 20, "L", False) <> CStr(PO_newRow("BIKOU")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "備考１が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "BIKOU2"
                    PO_newRow("BIKOU2") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("BIKOU2"), 20, "L", False) <> CStr(PO_newRow("BIKOU2")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "備考２が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "CHECK_MK" 'チェックマーク
                    ' Only "0" and "1" are kept, as text. A blank cell becomes 0 silently, and
                    ' anything else becomes 0 with a message.
                    Select Case PI_sImpCol.Trim
                        Case "0", "1"
                            PO_newRow("CHECK_MK") = PI_sImpCol.Trim
                        Case ""
                            PO_newRow("CHECK_MK") = 0
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "チェックマークが不正です。")
                            PO_newRow("CHECK_MK") = 0
                            PO_blnErrFlg = True
                    End Select
            End Select

' Reached by falling out of the Select or through either GoTo in the DENKU_CD branch; every Return
' earlier in the method bypasses it.
PROC_EXIT:
            ' PO_strImpKey is ByRef and only ever appended to, so the caller controls where one
            ' line's key starts. PO_newRow(PI_OneKmk.ID) must name an existing column, because a
            ' missing one raises an exception that ends in the Catch.
            If PI_OneKmk.isHdCol = True Then
                ' Each header column appends its value as stored in the row, after any correction
                ' above. A code cleared to C_INIT_STR or a flag replaced by 0 enters the key in
                ' that form. Each value is preceded by its length and a colon, so header values
                ' "12" and "3" give a different key text from "1" and "23". The key is appended on
                ' every path that reaches PROC_EXIT, including the GoTo from the DENKU_CD branch,
                ' but not after an exception or an early Return.
                PO_strImpKey &= PO_newRow(PI_OneKmk.ID).ToString.Length.ToString & ":" & PO_newRow(PI_OneKmk.ID).ToString
            End If
            ' Reached after any mix of data errors, so a normal return says nothing about whether
            ' the data is valid; PO_blnErrFlg and PO_ImpErrLst carry that.
            lngErrCode = C_ERRORCODE_NOMAL

        Catch ex As Exception
            ' A StackTrace created inside the Catch has this method as frame 0, so the message
            ' names this function and its type rather than the deeper place where the exception
            ' arose.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' PO_ErrMsg receives the exception text, a blank line, the reflected type name and the
            ' method name. Nothing is added to PO_ImpErrLst for an exception.
            PO_ErrMsg = String.Concat(ex.Message,
                                    vbCrLf & vbCrLf,
                                    sf.GetMethod.ReflectedType.ToString, vbCrLf,
                                    sf.GetMethod.Name)

        End Try

        ' Returns C_ERRORCODE_NOMAL after PROC_EXIT, or the initial C_SYORI_YOKYU when the Catch
        ' ran.
        Return lngErrCode
    End Function
End Module
