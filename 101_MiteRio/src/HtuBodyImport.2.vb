' Validates one column of one imported purchase-order row and stores it in the new DataRow, with
' the column definition's ID choosing a branch that trims the text and checks presence, byte
' length, date validity, numeric range or a master lookup. Code columns go through AddTo*Lst
' lookups on shared module-level lists such as g_TikuLst and g_SirskLst, write the found position
' into a matching *LstIdx column, and then read that entry's SIYO_KBN to check that the master is
' in use. Each validation problem is added to the shared error list with a 1-based row number and
' raises PO_blnErrFlg, while only processing failures change the -255 result. Header columns also
' append a length-prefixed segment to PO_strImpKey, so the finished key depends on the order in
' which the caller passes the header columns.
Option Strict Off
Option Explicit On
Imports System
Imports Microsoft.VisualBasic
Imports System.Collections.Generic
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors

Partial Module HtuBodyImport

    ''' <summary>
    ''' １行分のインポートデータを追加行へ設定する
    ''' </summary>
    ''' <param name="PI_OneKmk">(INP)１カラム分の項目定義</param>
    ''' <param name="PO_newRow">(OUT)設定されるデータテーブルのデータ行</param>
    ''' <param name="PI_sImpCol">(INP)１カラム分のインポートデータ</param>
    ''' <param name="PO_ImpErrLst">(I/O)インポートデータエラーリストへの追加格納先</param>
    ''' <param name="PI_Row">(INP)行インデックス（ｘ行目の０ベース）</param>
    ''' <param name="PO_blnErrFlg">(I/O)エラー発生有無(T:エラー発生)</param>
    ''' <param name="PO_strImpKey">(I/O)インポートキー</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0:正常、0以外:エラー</returns>
    Private Function ReadImportDataToNewRow_Htu(
                    ByVal PI_OneKmk As SlipImportHelpers.KoumokuDef,
                    ByRef PO_newRow As DataRow,
                    ByVal PI_sImpCol As String,
                    ByRef PO_ImpErrLst As List(Of SlipImportHelpers.typImpErr),
                    ByVal PI_Row As Integer,
                    ByRef PO_blnErrFlg As Boolean,
                    ByRef PO_strImpKey As String,
                    ByRef PO_ErrMsg As String
                    ) As Integer

        ' The result stays -255 unless the end of the Select is reached. A GoTo to FuncEnd_error
        ' or an exception returns it unchanged, so the caller sees non-zero only for processing
        ' failures. Validation failures still return 0 and are reported only through PO_blnErrFlg
        ' and PO_ImpErrLst.
        ReadImportDataToNewRow_Htu = -255
        ' Holds the return code of whichever helper ran last in the chosen branch. Each branch
        ' reads it right after the call, so no value carries from one check to the next.
        Dim i As Integer = 0
        ' -1 means "no list entry". A blank code, or a code the list lookup did not set, leaves it
        ' at -1, and that value is what goes into the matching *LstIdx column.
        Dim key As Integer = -1

        ' Anything thrown inside the Select lands in the Catch below and ends the call with -255.
        ' This includes helper failures and late-bound comparisons on row items, which are Object
        ' under Option Strict Off. The Catch overwrites PO_ErrMsg, so any text a helper had
        ' already written there is lost.
        Try
            ' Only one branch runs per call. An ID that matches no case writes nothing to the row,
            ' yet it still reaches the key step and returns 0.
            Select Case PI_OneKmk.ID
                ' The order number is stored under every numbering method, but it is checked only
                ' when g_Saiban says numbering is manual input. Under any other method, neither
                ' the blank check nor CheckJyuHtuNo runs, and any value is accepted here.
                Case "HTU_NO"
                    ' The trimmed value is stored before any check, so the row keeps the imported
                    ' text even when an error is recorded.
                    PO_newRow.Item("HTU_NO") = PI_sImpCol.Trim
                    '採番方法をマニュアル入力としている場合
                    If g_Saiban.SaibanHou_Htu = FKDef.genmSaibanHou.Nyuryoku Then
                        ' The stored value was trimmed first, so a value made only of spaces
                        ' counts as blank here and gets the "not specified" message.
                        If PO_newRow("HTU_NO").ToString = "" Then
                            ' Error rows are reported 1-based, while PI_Row is 0-based; for
                            ' example, PI_Row 0 is reported as row 1.
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "発注Noが" & "指定されていません。")
                            ' A blank number raises the flag and skips CheckJyuHtuNo entirely, so
                            ' a blank and an existing number never both produce messages for the
                            ' same cell.
                            PO_blnErrFlg = True
                        Else
                            '発注No存在チェック
                            i = CheckJyuHtuNo(PO_newRow("HTU_NO"), PO_ImpErrLst, PI_Row, "発注No", PO_ErrMsg)
                            ' CheckJyuHtuNo receives the 0-based PI_Row, the label used in its
                            ' messages, the error list and PO_ErrMsg. Its non-zero result only
                            ' raises the flag and never abandons the call, unlike the AddTo*Lst
                            ' lookups further down, whose unexpected results end the call with
                            ' -255.
                            If (i <> 0) Then
                                PO_blnErrFlg = True
                            End If
                        End If
                    End If
                ' The slip date is required, must pass Com06_CheckYmd, and must then fall inside
                ' the optional window held in gunyINP_MIN_YMD_JYUHTU and gunyINP_MAX_YMD_JYUHTU.
                ' Either bound is skipped when it is blank after Trim.
                Case "DEN_YMD"
                    ' The date is stored as trimmed text, not converted, so a row with an invalid
                    ' or out-of-window date still carries the imported string alongside its error
                    ' entries.
                    PO_newRow.Item("DEN_YMD") = PI_sImpCol.Trim
                    If PO_newRow("DEN_YMD").ToString = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "発注日が指定されていません。")
                        PO_blnErrFlg = True
                    Else
                        '１．妥当性チェック（日付判定）
                        If Com06_CheckYmd(PO_newRow("DEN_YMD").ToString) <> 0 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "発注日が不正です。")
                            PO_blnErrFlg = True
                            ' Leaving the Select here skips the window comparisons below, which
                            ' would be meaningless for a string that failed the date check. The
                            ' key append and the return of 0 still follow.
                            Exit Select
                        End If
                        '２．発注入力チェック
                        '受発注入力可能年月日（自）の未設定ではない場合、且つ、
                        '日付【≧】受発注入力可能年月日（自）以外の場合、「発注日が受発注入力可能年月日自（※）未満のため、取込処理できません。」のエラー発生
                        If (Trim(gunyINP_MIN_YMD_JYUHTU) <> "") Then
                            ' This is a string comparison, not a date comparison. It orders
                            ' correctly only while both sides use the same fixed-width digit form;
                            ' a shorter or differently formatted value would compare character by
                            ' character.
                            If (gunyINP_MIN_YMD_JYUHTU > PO_newRow("DEN_YMD").ToString) Then
                                ' The message shows the lower bound reformatted by ToYMDFormat in
                                ' the slash style, while the comparison above used the raw stored
                                ' strings. The row value is never reformatted.
                                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "発注日が受発注入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、取込処理できません。")
                                ' The lower and upper tests are independent. If the minimum were
                                ' set above the maximum, a date lying between them would fail both
                                ' and add two entries for the one cell.
                                PO_blnErrFlg = True
                            End If
                        End If
                        '受発注入力可能年月日（至）の未設定ではない場合、且つ、
                        '日付【≦】受発注入力可能年月日（至）以外の場合、「発注日が受発注入力可能年月日至（※）超のため、取込処理できません。」のエラー発生
                        If (Trim(gunyINP_MAX_YMD_JYUHTU) <> "") Then
                            ' The upper bound is inclusive, so a date equal to
                            ' gunyINP_MAX_YMD_JYUHTU passes. Likewise, a date equal to the lower
                            ' bound passes the check above.
                            If (PO_newRow("DEN_YMD").ToString > gunyINP_MAX_YMD_JYUHTU) Then
                                ' Same reporting pattern as the lower bound: the bound shown to
                                ' the user is reformatted, and the test used the raw strings.
                                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "発注日が受発注入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、取込処理できません。")
                                PO_blnErrFlg = True
                            End If
                        End If
                    End If
                ' Unlike DEN_YMD, the delivery date is checked only for being present and a valid
                ' date; no window applies to it.
                Case "NOUKI_YMD"
                    ' The delivery date is stored before the check, so a value failing
                    ' Com06_CheckYmd stays in the row with its error entry.
                    PO_newRow.Item("NOUKI_YMD") = PI_sImpCol.Trim
                    ' A blank delivery date is an error, so this column is required just like the
                    ' slip date.
                    If PO_newRow("NOUKI_YMD").ToString = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納期が指定されていません。")
                        PO_blnErrFlg = True
                    Else
                        '１．妥当性チェック（日付判定）
                        If Com06_CheckYmd(PO_newRow("NOUKI_YMD").ToString) <> 0 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納期が不正です。")
                            PO_blnErrFlg = True
                        End If
                    End If
                ' For a non-blank area code, the steps run in a fixed order: CheckCode, then the
                ' 4-byte limit, then AddToTikuLst. The first two only raise the flag, so the
                ' lookup still runs for a code that already failed them, and one bad code can add
                ' several error entries.
                Case "TIKU_CD"
                    PO_newRow.Item("TIKU_CD") = PI_sImpCol.Trim
                    ' TIKU_CD is optional: a blank value skips every check. Row items are Object,
                    ' so this comparison with "" is late-bound under Option Strict Off.
                    If PO_newRow("TIKU_CD") <> "" Then
                        '１．妥当性チェック（入力値重複チェック）
                        i = CheckCode(PO_newRow("TIKU_CD"), PO_ImpErrLst, PI_Row, "地区", PO_ErrMsg)
                        If (i <> 0) Then
                            '異常発生時の処理
                            PO_blnErrFlg = True
                        End If
                        '２．文字列ﾊﾞｲﾄ数制限
                        If Com06_StrCut(PO_newRow("TIKU_CD"), 4, "L", False) <> PO_newRow("TIKU_CD") Then
                            ' Com06_StrCut's result is used only for this comparison. The row
                            ' keeps the full over-long text, and that untruncated text is what the
                            ' lookup below receives.
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "地区コードが" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If
                        '地区使用時の処理
                        i = AddToTikuLst(PO_newRow("TIKU_CD"), g_TikuLst, key, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        ' AddToTikuLst receives the shared g_TikuLst, key, the error list and the
                        ' 0-based row. Return 15 is treated as an unknown code: the code is
                        ' cleared from the row and the flag raised. No message is added here,
                        ' because the error list is passed to the lookup itself. Any other
                        ' non-zero value abandons the call with -255.
                        If (i <> 0) Then
                            If (i = 15) Then
                                '存在しないコードの場合
                                PO_newRow("TIKU_CD") = ""
                                PO_blnErrFlg = True
                            Else
                                ' Jumping here skips the TikuLstIdx write and the key append. The
                                ' row is left partly filled, and the caller sees -255 with
                                ' whatever the lookup put in PO_ErrMsg.
                                GoTo FuncEnd_error
                            End If
                        End If
                    End If
                    ' Written whether or not a code was given, so a blank TIKU_CD always leaves -1
                    ' here. Later steps that index g_TikuLst must test for a negative value first.
                    PO_newRow("TikuLstIdx") = key
                    key = -1
                ' The supplier code allows 14 bytes, is looked up in g_SirskLst, and the found
                ' entry's SirskMst.SIYO_KBN must equal SiyoOn.
                Case "SIRSK_CD"
                    PO_newRow.Item("SIRSK_CD") = PI_sImpCol.Trim
                    ' The supplier code is required, unlike the area code. A blank value is
                    ' reported here, and SirskLstIdx is still written as -1 below.
                    If PO_newRow("SIRSK_CD") = "" Then
                        '２．必須チェック処理
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "仕入先コードが指定されていません。")
                        PO_blnErrFlg = True
                    Else
                        '１．妥当性チェック（入力値重複チェック）
                        i = CheckCode(PO_newRow("SIRSK_CD"), PO_ImpErrLst, PI_Row, "仕入先", PO_ErrMsg)
                        If (i <> 0) Then
                            '異常発生時の処理
                            PO_blnErrFlg = True
                        End If
                        '２．文字列ﾊﾞｲﾄ数制限
                        If Com06_StrCut(PO_newRow("SIRSK_CD"), 14, "L", False) <> PO_newRow("SIRSK_CD") Then
                            ' This is a 14-byte limit, the same one used for the direct-ship and
                            ' item codes, while the area, staff and warehouse codes allow 4.
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "仕入先コードが" & 14 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If
                        '仕入先使用時の処理
                        i = AddToSirskLst(PO_newRow("SIRSK_CD"), g_SirskLst, key, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        ' As for the area code, 15 clears SIRSK_CD and raises the flag, and any
                        ' other non-zero return abandons the call before SirskLstIdx is written.
                        If (i <> 0) Then
                            If (i = 15) Then
                                '存在しないコードの場合
                                PO_newRow("SIRSK_CD") = ""
                                PO_blnErrFlg = True
                            Else
                                GoTo FuncEnd_error
                            End If
                        End If
                    End If
                    ' The index column is written before it is read back just below, so the in-use
                    ' test sees this call's lookup result rather than a value left from an earlier
                    ' import.
                    PO_newRow("SirskLstIdx") = key
                    key = -1
                    ' The in-use check runs only when the lookup produced an index, because -1
                    ' cannot index g_SirskLst. The index is read back from the row as an Object
                    ' and used late-bound, which Option Strict Off allows.
                    If (PO_newRow("SirskLstIdx") >= 0) Then
                        ' The entry is found by the position the lookup reported. A SIYO_KBN other
                        ' than SiyoOn adds a message, but the code and its index stay in the row.
                        If g_SirskLst(PO_newRow("SirskLstIdx")).SirskMst.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "仕入先の使用区分が「使用する」ではありません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                ' The two supplier name lines are free text, each limited to 100 bytes. A blank
                ' name is accepted, and neither line depends on whether SIRSK_CD was found.
                Case "SIRSK_NM1"
                    PO_newRow.Item("SIRSK_NM1") = PI_sImpCol.Trim
                    '１．文字列ﾊﾞｲﾄ数制限
                    If Com06_StrCut(PO_newRow("SIRSK_NM1"), 100, "L", False) <> PO_newRow("SIRSK_NM1") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "仕入先名１が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "SIRSK_NM2"
                    PO_newRow.Item("SIRSK_NM2") = PI_sImpCol.Trim
                    '１．文字列ﾊﾞｲﾄ数制限
                    If Com06_StrCut(PO_newRow("SIRSK_NM2"), 100, "L", False) <> PO_newRow("SIRSK_NM2") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "仕入先名２が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' The contact person field shares the 100-byte limit and may be blank.
                Case "GOTANTOU"
                    PO_newRow.Item("GOTANTOU") = PI_sImpCol.Trim
                    '１．文字列ﾊﾞｲﾄ数制限
                    If Com06_StrCut(PO_newRow("GOTANTOU"), 100, "L", False) <> PO_newRow("GOTANTOU") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "先方担当者が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' The sales staff code allows only 4 bytes, is looked up in g_TanLst, and the
                ' in-use flag is read from the entry's TanMst.
                Case "TAN_CD"
                    PO_newRow.Item("TAN_CD") = PI_sImpCol.Trim
                    ' The sales staff code is required, and it follows the same lookup and in-use
                    ' steps as the supplier code.
                    If PO_newRow("TAN_CD") = "" Then
                        '２．必須チェック処理
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "営業担当コードが指定されていません。")
                        PO_blnErrFlg = True
                    Else
                        '１．妥当性チェック（入力値重複チェック）
                        i = CheckCode(PO_newRow("TAN_CD"), PO_ImpErrLst, PI_Row, "営業担当", PO_ErrMsg)
                        If (i <> 0) Then
                            '異常発生時の処理
                            PO_blnErrFlg = True
                        End If
                        '２．文字列ﾊﾞｲﾄ数制限
                        If Com06_StrCut(PO_newRow("TAN_CD"), 4, "L", False) <> PO_newRow("TAN_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "営業担当コードが" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If
                        '営業担当使用時の処理
                        i = AddToTanLst(PO_newRow("TAN_CD"), g_TanLst, key, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If (i <> 0) Then
                            If (i = 15) Then
                                '存在しないコードの場合
                                PO_newRow("TAN_CD") = ""
                                PO_blnErrFlg = True
                            Else
                                GoTo FuncEnd_error
                            End If
                        End If
                    End If
                    ' The index is written on every path that does not jump to FuncEnd_error,
                    ' including the code-15 path, so TanLstIdx always reflects this call's lookup.
                    PO_newRow("TanLstIdx") = key
                    key = -1
                    ' Only a found staff entry is checked for SIYO_KBN. A row whose code was
                    ' cleared by the lookup is not checked again.
                    If (PO_newRow("TanLstIdx") >= 0) Then
                        If g_TanLst(PO_newRow("TanLstIdx")).TanMst.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "担当者の使用区分が「使用する」ではありません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                ' The subject allows 40 bytes and may be blank.
                Case "KENMEI"
                    PO_newRow.Item("KENMEI") = PI_sImpCol.Trim
                    '１．文字列ﾊﾞｲﾄ数制限
                    If Com06_StrCut(PO_newRow("KENMEI"), 40, "L", False) <> PO_newRow("KENMEI") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "件名が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' The direct-ship code allows 14 bytes, is looked up in g_ChokusoLst, and a found
                ' entry's ChokusoMst.SIYO_KBN must be SiyoOn.
                Case "CHOKUSO_CD"
                    PO_newRow.Item("CHOKUSO_CD") = PI_sImpCol.Trim
                    ' The direct-ship code is optional. A blank value leaves ChokusoLstIdx at -1
                    ' and skips the in-use check.
                    If PO_newRow("CHOKUSO_CD") <> "" Then
                        '１．妥当性チェック（入力値重複チェック）
                        i = CheckCode(PO_newRow("CHOKUSO_CD"), PO_ImpErrLst, PI_Row, "直送先", PO_ErrMsg)
                        If (i <> 0) Then
                            '異常発生時の処理
                            PO_blnErrFlg = True
                        End If
                        '２．文字列ﾊﾞｲﾄ数制限
                        If Com06_StrCut(PO_newRow("CHOKUSO_CD"), 14, "L", False) <> PO_newRow("CHOKUSO_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "直送先コードが" & 14 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If
                        '直送先使用時の処理
                        i = AddToChokusoLst(PO_newRow("CHOKUSO_CD"), g_ChokusoLst, key, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If (i <> 0) Then
                            If (i = 15) Then
                                '存在しないコードの場合
                                PO_newRow("CHOKUSO_CD") = ""
                                PO_blnErrFlg = True
                            Else
                                GoTo FuncEnd_error
                            End If
                        End If
                    End If
                    PO_newRow("ChokusoLstIdx") = key
                    key = -1
                    If (PO_newRow("ChokusoLstIdx") >= 0) Then
                        If g_ChokusoLst(PO_newRow("ChokusoLstIdx")).ChokusoMst.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "直送先の使用区分が「使用する」ではありません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                ' The direct-ship name, address and phone fields are only stored and
                ' length-checked. None of them is required, and none depends on whether CHOKUSO_CD
                ' was given or found.
                Case "CHOKUSO_NM1"
                    PO_newRow.Item("CHOKUSO_NM1") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("CHOKUSO_NM1"), 100, "L", False) <> PO_newRow("CHOKUSO_NM1") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "直送先名１が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "CHOKUSO_NM2"
                    PO_newRow.Item("CHOKUSO_NM2") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("CHOKUSO_NM2"), 100, "L", False) <> PO_newRow("CHOKUSO_NM2") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "直送先名２が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' The postal code allows 8 bytes, and its format is not checked beyond that
                ' length.
                Case "POST_NO"
                    PO_newRow.Item("POST_NO") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("POST_NO"), 8, "L", False) <> PO_newRow("POST_NO") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "郵便番号が" & 8 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' Each of the four address lines has its own 100-byte limit. An over-long line is
                ' kept in full in the row next to its error entry.
                Case "ADR1"
                    PO_newRow.Item("ADR1") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("ADR1"), 100, "L", False) <> PO_newRow("ADR1") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "直送先住所１が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "ADR2"
                    PO_newRow.Item("ADR2") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("ADR2"), 100, "L", False) <> PO_newRow("ADR2") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "直送先住所２が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "ADR3"
                    PO_newRow.Item("ADR3") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("ADR3"), 100, "L", False) <> PO_newRow("ADR3") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "直送先住所３が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "ADR4"
                    PO_newRow.Item("ADR4") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("ADR4"), 100, "L", False) <> PO_newRow("ADR4") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "直送先住所４が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' The phone and fax numbers each allow 20 bytes and are handled as plain text;
                ' digits and separators are not checked.
                Case "TELNO"
                    PO_newRow.Item("TELNO") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("TELNO"), 20, "L", False) <> PO_newRow("TELNO") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "電話番号が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "FAXNO"
                    PO_newRow.Item("FAXNO") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("FAXNO"), 20, "L", False) <> PO_newRow("FAXNO") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "FAX番号が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' The summary code is optional, allows 7 bytes, is looked up in g_TekiyouLst, and
                ' the position it reports goes to TekiyouLstIdx.
                Case "TEKI_CD"
                    PO_newRow.Item("TEKI_CD") = PI_sImpCol.Trim
                    ' The summary code has no in-use check; only existence and byte length are
                    ' tested.
                    If PO_newRow.Item("TEKI_CD") <> "" Then
                        '１．妥当性チェック（入力値重複チェック）
                        i = CheckCode(PO_newRow("TEKI_CD"), PO_ImpErrLst, PI_Row, "摘要", PO_ErrMsg)
                        If (i <> 0) Then
                            '異常発生時の処理
                            PO_blnErrFlg = True
                        End If
                        '２．文字列ﾊﾞｲﾄ数制限
                        If Com06_StrCut(PO_newRow("TEKI_CD"), 7, "L", False) <> PO_newRow("TEKI_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要コードが" & 7 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If
                        '摘要使用時の処理
                        i = AddToTekiyouLst(PO_newRow("TEKI_CD"), g_TekiyouLst, key, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If (i <> 0) Then
                            If (i = 15) Then
                                '存在しないコードの場合
                                PO_newRow("TEKI_CD") = ""
                                PO_blnErrFlg = True
                            Else
                                GoTo FuncEnd_error
                            End If
                        End If
                    End If
                    PO_newRow("TekiyouLstIdx") = key
                    key = -1
                ' Each summary name line allows 20 bytes. These lines are not filled from the
                ' summary master here; they hold only the imported text.
                Case "TEKI_NM1"
                    PO_newRow.Item("TEKI_NM1") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("TEKI_NM1"), 20, "L", False) <> PO_newRow("TEKI_NM1") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要名１が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "TEKI_NM2"
                    PO_newRow.Item("TEKI_NM2") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("TEKI_NM2"), 20, "L", False) <> PO_newRow("TEKI_NM2") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要名２が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "TUKA_CD"
                    PO_newRow.Item("TUKA_CD") = PI_sImpCol.Trim
                    ' The currency code is limited to 3 bytes and, like the summary code, has no
                    ' in-use check.
                    If PO_newRow.Item("TUKA_CD") <> "" Then
                        '１．妥当性チェック（入力値重複チェック）
                        i = CheckCode(PO_newRow("TUKA_CD"), PO_ImpErrLst, PI_Row, "通貨", PO_ErrMsg)
                        If (i <> 0) Then
                            '異常発生時の処理
                            PO_blnErrFlg = True
                        End If
                        '２．文字列ﾊﾞｲﾄ数制限
                        If Com06_StrCut(PO_newRow("TUKA_CD"), 3, "L", False) <> PO_newRow("TUKA_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "通貨コードが" & 3 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If
                        '通貨使用時の処理
                        i = AddToTukaLst(PO_newRow("TUKA_CD"), g_TukaLst, key, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If (i <> 0) Then
                            If (i = 15) Then
                                '存在しないコードの場合
                                PO_newRow("TUKA_CD") = ""
                                PO_blnErrFlg = True
                            Else
                                GoTo FuncEnd_error
                            End If
                        End If
                    End If
                    PO_newRow("TukaLstIdx") = key
                    key = -1
                ' The rate accepts 0 to 9999.9999. A negative value is an error here, unlike the
                ' quantity, price and amount columns further down, which allow negatives.
                Case "RATE"
                    ' IsNumeric is given the untrimmed text while CDec gets the trimmed text. A
                    ' whitespace-only value fails IsNumeric and lands in the blank branch below,
                    ' where it becomes 0 without an error.
                    If IsNumeric(PI_sImpCol) Then   '数値変換可の場合
                        ' CDec parses the trimmed text, and the row receives a Decimal. Later
                        ' steps therefore see the Decimal's own string form. For example, " 007.5
                        ' " is stored as 7.5, and for a header column the key gains "3:7.5".
                        PO_newRow.Item("RATE") = CDec(PI_sImpCol.Trim)
                        ' The upper bound is tested first, and either range error leaves the
                        ' Select. An out-of-range rate therefore produces one error, and its
                        ' decimal places are not checked. Valid range is 0 to 9999.9999 inclusive.
                        If PO_newRow("RATE") > 9999.9999D Then
                            '上記以外の場合（３．数字範囲（取込の場合のみ）が超範囲(上限)の場合）、「ｘが9999.9999を超えているため、取込できません。」のエラーメッセージを出力する。
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "レートが" & 9999.9999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        ElseIf PO_newRow("RATE") < 0 Then
                            '上記以外の場合（３．数字範囲（取込の場合のみ）が超範囲(下限)の場合）、「ｘが0未満のため取込できません。」のエラーメッセージを出力する。
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "レートが" & 0 & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If

                        '小数点以下桁数チェック処理
                        i = CheckDecimalPointValue(PO_newRow("RATE").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        ' The text passed is the stored Decimal's ToString, not the raw import, so
                        ' leading zeros or a leading plus sign never reach the decimal-place
                        ' check. The helper also receives the column ID, the error list and the
                        ' 0-based row.
                        If (i <> 0) Then
                            PO_blnErrFlg = True
                            ' -255 from the decimal check is a processing failure and abandons the
                            ' call. Any other non-zero return is a validation error that only sets
                            ' the flag.
                            If (i = -255) Then GoTo FuncEnd_error
                        End If

                    Else
                        '数値変換不可の場合（２．数字チェックが「ＢＡＤ」の場合）
                        If PI_sImpCol.Trim = "" Then
                            ' A blank rate is stored as 0 with no error.
                            PO_newRow("RATE") = 0
                        Else
                            '１．数字のみがＮＧの場合、「ｘが数値ではないため、インポートできません。」のエラーメッセージを出力する。
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "レートが" & "数値ではないため、インポートできません。")
                            ' Non-numeric text such as "abc" adds this message and leaves RATE
                            ' unassigned by this call, so the bad text is not kept in the row.
                            PO_blnErrFlg = True
                            Exit Select
                        End If
                    End If
                ' Ship Via is free text limited to 20 bytes.
                Case "SHIP_VIA"
                    PO_newRow.Item("SHIP_VIA") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("SHIP_VIA"), 20, "L", False) <> PO_newRow("SHIP_VIA") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "Ship Viaが" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' The memo has the widest text limit in this function, 200 bytes, and may be
                ' blank.
                Case "MEMO"
                    PO_newRow.Item("MEMO") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("MEMO"), 200, "L", False) <> PO_newRow("MEMO") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "メモが" & 200 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' The slip-type code is checked against g_DenkuAll through FK07_GetDenkuIdx, whose
                ' result is used only to test for -1. No index column is stored and no in-use flag
                ' is tested, unlike the list-based codes.
                Case "DENKU_CD"
                    PO_newRow.Item("DENKU_CD") = PI_sImpCol.Trim
                    ' DENKU_CD is required. The CStr...Trim here repeats the trim already applied
                    ' when the value was stored.
                    If CStr(PO_newRow("DENKU_CD")).Trim = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝区コードが指定されていません。")
                        PO_blnErrFlg = True
                    Else
                        '伝区コードが伝区マスタ.伝区コードに存在するかチェック
                        If (FK07_GetDenkuIdx(g_DenkuAll, PO_newRow("DENKU_CD").ToString) = -1) Then
                            ' Unlike the AddTo*Lst branches, this branch writes its own message
                            ' for an unknown code before clearing it from the row.
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝区コードが不正です。")
                            PO_newRow("DENKU_CD") = ""
                            PO_blnErrFlg = True
                        End If
                    End If
                ' The warehouse code allows 4 bytes, is looked up in g_SoukoLst, and a found
                ' entry's SoukoMst.SIYO_KBN must be SiyoOn.
                Case "SOUKO_CD"
                    PO_newRow.Item("SOUKO_CD") = PI_sImpCol.Trim
                    ' The warehouse code is optional, but a found code must be marked in use.
                    If PO_newRow("SOUKO_CD") <> "" Then
                        '１．妥当性チェック（入力値重複チェック）
                        i = CheckCode(PO_newRow("SOUKO_CD"), PO_ImpErrLst, PI_Row, "倉庫", PO_ErrMsg)
                        If (i <> 0) Then
                            '異常発生時の処理
                            PO_blnErrFlg = True
                        End If
                        '２．文字列ﾊﾞｲﾄ数制限
                        If Com06_StrCut(PO_newRow("SOUKO_CD"), 4, "L", False) <> PO_newRow("SOUKO_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "倉庫コードが" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If
                        '倉庫使用時の処理
                        i = AddToSoukoLst(PO_newRow("SOUKO_CD"), g_SoukoLst, key, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If (i <> 0) Then
                            If (i = 15) Then
                                '存在しないコードの場合
                                PO_newRow("SOUKO_CD") = ""
                                PO_blnErrFlg = True
                            Else
                                GoTo FuncEnd_error
                            End If
                        End If
                    End If
                    PO_newRow("SoukoLstIdx") = key
                    key = -1
                    If (PO_newRow("SoukoLstIdx") >= 0) Then
                        If g_SoukoLst(PO_newRow("SoukoLstIdx")).SoukoMst.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "倉庫の使用区分が「使用する」ではありません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                ' The item code allows 14 bytes, is looked up in g_HinLst, and a found entry's
                ' HinMst.SIYO_KBN must be SiyoOn. The blank test uses ToString, while most other
                ' code branches compare the Object directly.
                Case "HIN_CD"
                    PO_newRow.Item("HIN_CD") = PI_sImpCol.Trim
                    ' The item code is optional; a found code must be marked in use, as with the
                    ' warehouse code.
                    If PO_newRow("HIN_CD").ToString <> "" Then
                        '１．妥当性チェック（入力値重複チェック）
                        i = CheckCode(PO_newRow("HIN_CD"), PO_ImpErrLst, PI_Row, "商品", PO_ErrMsg)
                        If (i <> 0) Then
                            '異常発生時の処理
                            PO_blnErrFlg = True
                        End If
                        '２．文字列ﾊﾞｲﾄ数制限
                        If Com06_StrCut(PO_newRow("HIN_CD"), 14, "L", False) <> PO_newRow("HIN_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品コードが" & 14 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If
                        '商品使用時の処理
                        i = AddToHinLst(PO_newRow("HIN_CD"), g_HinLst, key, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If (i <> 0) Then
                            If (i = 15) Then
                                '存在しないコードの場合
                                PO_newRow("HIN_CD") = ""
                                PO_blnErrFlg = True
                            Else
                                GoTo FuncEnd_error
                            End If
                        End If
                    End If
                    PO_newRow("HinLstIdx") = key
                    key = -1
                    If (PO_newRow("HinLstIdx") >= 0) Then
                        If g_HinLst(PO_newRow("HinLstIdx")).HinMst.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品の使用区分が「使用する」ではありません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                ' The first item name allows 40 bytes and is not replaced by the master's name
                ' when HIN_CD is found.
                Case "HIN_NM1"
                    PO_newRow.Item("HIN_NM1") = PI_sImpCol.Trim
                    '１．文字列ﾊﾞｲﾄ数制限
                    If Com06_StrCut(PO_newRow("HIN_NM1"), 40, "L", False) <> PO_newRow("HIN_NM1") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "品名１が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' The message label comes from gstrKIKAKU_TITLE rather than fixed text, so the
                ' reported field name follows that setting. The limit is 40 bytes.
                Case "KIKAKU"
                    PO_newRow.Item("KIKAKU") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("KIKAKU"), 40, "L", False) <> PO_newRow("KIKAKU") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, gstrKIKAKU_TITLE & "が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' The tax code allows 3 bytes, is looked up in g_KazeiLst, and a found entry's
                ' KazeiMst.SIYO_KBN must be SiyoOn. A blank code skips all of this and leaves
                ' KazeiLstIdx at -1.
                Case "KAZEI_CD"
                    PO_newRow.Item("KAZEI_CD") = PI_sImpCol.Trim
                    '課税区分が取得時は必須ではない
                    If PO_newRow.Item("KAZEI_CD") <> "" Then
                        '１．妥当性チェック（入力値重複チェック）
                        i = CheckCode(PO_newRow("KAZEI_CD"), PO_ImpErrLst, PI_Row, "課税区分", PO_ErrMsg)
                        If (i <> 0) Then
                            '異常発生時の処理
                            PO_blnErrFlg = True
                        End If
                        '２．文字列ﾊﾞｲﾄ数制限
                        If Com06_StrCut(PO_newRow("KAZEI_CD"), 3, "L", False) <> PO_newRow("KAZEI_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分コードが" & 3 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If
                        '課税区分使用時の処理
                        i = AddToKazeiLst(PO_newRow("KAZEI_CD"), g_KazeiLst, key, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If (i <> 0) Then
                            If (i = 15) Then
                                '存在しないコードの場合
                                PO_newRow("KAZEI_CD") = ""
                                PO_blnErrFlg = True
                            Else
                                GoTo FuncEnd_error
                            End If
                        End If
                    End If
                    PO_newRow("KazeiLstIdx") = key
                    key = -1
                    If (PO_newRow("KazeiLstIdx") >= 0) Then
                        If g_KazeiLst(PO_newRow("KazeiLstIdx")).KazeiMst.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分の使用区分が「使用する」ではありません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                ' The row receives either the number -1 or the trimmed text, so consumers of this
                ' column must handle both.
                Case "G_TANKA_FL"
                    ' A blank value stores -1 rather than text; any other value must be exactly
                    ' "P" or "K".
                    If PI_sImpCol.Trim = "" Then
                        PO_newRow("G_TANKA_FL") = -1
                    Else
                        PO_newRow.Item("G_TANKA_FL") = PI_sImpCol.Trim
                        ' For example, "P" passes, while "X" is stored as given and flagged, so
                        ' the invalid letter stays in the row.
                        If PO_newRow("G_TANKA_FL") <> "P" AndAlso PO_newRow("G_TANKA_FL") <> "K" Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原単価区分が不正（P、Kではない）のため、取込できません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                ' Range is -9999999 to 9999999 inclusive; the error text uses its own figure.
                Case "IRI_SUR"
                    ' The value is parsed with CDec before the range test. For example, 9999999.5
                    ' is above 9999999 and rejected, while 9999999 itself is accepted and passed
                    ' on to the decimal-place check.
                    If IsNumeric(PI_sImpCol) Then   '数値変換可の場合
                        PO_newRow.Item("IRI_SUR") = CDec(PI_sImpCol.Trim)
                        '３．数字範囲（取込の場合のみ）が超範囲(上限)の場合、「ｘが999999を超えているため、取込できません。」のエラーメッセージを出力する。
                        If PO_newRow("IRI_SUR") > 9999999 Then
                            '上記以外の場合、「ｘが999999を超えているため、取込できません。」のエラーメッセージを出力する。
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "入数が" & 999999 & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        ElseIf PO_newRow("IRI_SUR") < -9999999 Then
                            '上記以外の場合（３．数字範囲（取込の場合のみ）が超範囲(下限)の場合）、「ｘが999999未満のため取込できません。」のエラーメッセージを出力する。
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "入数が" & 999999 & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If

                        '小数点以下桁数チェック処理
                        i = CheckDecimalPointValue(PO_newRow("IRI_SUR").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If (i <> 0) Then
                            PO_blnErrFlg = True
                            If (i = -255) Then GoTo FuncEnd_error
                        End If

                    Else
                        '数値変換不可の場合
                        '１．数字のみがＮＧの場合、「ｘが数値ではないため、インポートできません。」のエラーメッセージを出力する。
                        If PI_sImpCol.Trim = "" Then
                            ' A blank unit quantity stores -1. This default differs from the 0
                            ' used for most numeric columns and the 1 used for CASE_SUR.
                            PO_newRow("IRI_SUR") = -1
                        Else
                            ' Non-numeric text adds this message and leaves IRI_SUR unassigned by
                            ' this call. Only blank or whitespace-only text gets the -1 default.
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "入数が" & "数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If
                    End If
                ' Same shape as IRI_SUR: CDec, range test, then decimal-place check. Each range
                ' error ends the branch with one message.
                Case "CASE_SUR"
                    If IsNumeric(PI_sImpCol) Then   '数値変換可の場合
                        PO_newRow.Item("CASE_SUR") = CDec(PI_sImpCol.Trim)
                        ' The accepted range is -9999999 to 9999999 inclusive; the error text uses
                        ' its own figure.
                        If PO_newRow("CASE_SUR") > 9999999 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "ケース数が" & 99999 & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        ElseIf PO_newRow("CASE_SUR") < -9999999 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "ケース数が" & 99999 & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If

                        '小数点以下桁数チェック処理
                        i = CheckDecimalPointValue(PO_newRow("CASE_SUR").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        ' A result of -255 from the decimal check abandons the call, as for the
                        ' other numeric columns; any other non-zero value only raises the flag.
                        If (i <> 0) Then
                            PO_blnErrFlg = True
                            If (i = -255) Then GoTo FuncEnd_error
                        End If

                    Else
                        '数値変換不可の場合
                        '１．数字のみがＮＧの場合、「ｘが数値ではないため、インポートできません。」のエラーメッセージを出力する。
                        If PI_sImpCol.Trim = "" Then
                            ' A blank case count stores 1, not 0.
                            PO_newRow("CASE_SUR") = 1
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "ケース数が" & "数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If
                    End If
                ' The quantity range is -9999999 to 9999999 inclusive. Here the messages show
                ' those same limits, and a blank quantity becomes 0.
                Case "SUR"
                    If IsNumeric(PI_sImpCol) Then   '数値変換可の場合
                        PO_newRow.Item("SUR") = CDec(PI_sImpCol.Trim)
                        '範囲指定を超える場合
                        If PO_newRow("SUR") > 9999999 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が" & 9999999 & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        ElseIf PO_newRow("SUR") < -9999999 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が" & -9999999 & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If

                        '小数点以下桁数チェック処理
                        i = CheckDecimalPointValue(PO_newRow("SUR").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If (i <> 0) Then
                            PO_blnErrFlg = True
                            If (i = -255) Then GoTo FuncEnd_error
                        End If

                    Else
                        '数値変換不可の場合（２．数字チェックが「ＢＡＤ」の場合）
                        If PI_sImpCol.Trim = "" Then
                            ' A blank quantity stores 0 with no error.
                            PO_newRow("SUR") = 0
                        Else
                            '１．数字のみがＮＧの場合、「ｘが数値ではないため、インポートできません。」のエラーメッセージを出力する。
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が" & "数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If
                    End If
                ' The unit name allows only 4 bytes.
                Case "TANI_NM"
                    PO_newRow.Item("TANI_NM") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("TANI_NM"), 4, "L", False) <> PO_newRow("TANI_NM") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単位名称が" & 4 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' Weight uses the same ±9999999 range and blank-as-0 default as the quantity. For
                ' example, -10000000 fails the lower test, while -9999999 passes.
                Case "JUR"
                    If IsNumeric(PI_sImpCol) Then   '数値変換可の場合
                        PO_newRow.Item("JUR") = CDec(PI_sImpCol.Trim)
                        '範囲指定を超える場合
                        If PO_newRow("JUR") > 9999999 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "重量が" & 9999999 & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        ElseIf PO_newRow("JUR") < -9999999 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "重量が" & -9999999 & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If

                        '小数点以下桁数チェック処理
                        i = CheckDecimalPointValue(PO_newRow("JUR").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If (i <> 0) Then
                            PO_blnErrFlg = True
                            If (i = -255) Then GoTo FuncEnd_error
                        End If

                    Else
                        '数値変換不可の場合（２．数字チェックが「ＢＡＤ」の場合）
                        If PI_sImpCol.Trim = "" Then
                            PO_newRow("JUR") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "重量が" & "数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If
                    End If
                ' The unit price range is -999999999 to 999999999 inclusive, two digits wider than
                ' the quantity range. Decimal places are left to CheckDecimalPointValue.
                Case "TANKA"
                    If IsNumeric(PI_sImpCol) Then   '数値変換可の場合
                        PO_newRow.Item("TANKA") = CDec(PI_sImpCol.Trim)
                        '範囲指定を超える場合
                        If PO_newRow("TANKA") > 999999999 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価が" & 999999999 & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        ElseIf PO_newRow("TANKA") < -999999999 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価が" & -999999999 & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If

                        '小数点以下桁数チェック処理
                        i = CheckDecimalPointValue(PO_newRow("TANKA").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If (i <> 0) Then
                            PO_blnErrFlg = True
                            If (i = -255) Then GoTo FuncEnd_error
                        End If

                    Else
                        '数値変換不可の場合
                        If PI_sImpCol.Trim = "" Then
                            PO_newRow("TANKA") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価が" & "数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If
                    End If
                ' The amount range is ±99999999999, written as Decimal literals. For example,
                ' 99999999999.01 is rejected by the upper test, while 99999999999 is accepted.
                Case "KIN"
                    If IsNumeric(PI_sImpCol) Then   '数値変換可の場合
                        PO_newRow.Item("KIN") = CDec(PI_sImpCol.Trim)
                        '範囲指定を超える場合
                        If PO_newRow("KIN") > 99999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "金額が" & 99999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        ElseIf PO_newRow("KIN") < -99999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "金額が" & -99999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If

                        '小数点以下桁数チェック処理
                        i = CheckDecimalPointValue(PO_newRow("KIN").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If (i <> 0) Then
                            PO_blnErrFlg = True
                            If (i = -255) Then GoTo FuncEnd_error
                        End If

                    Else
                        '数値変換不可の場合
                        If PI_sImpCol.Trim = "" Then
                            PO_newRow("KIN") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "金額が" & "数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If
                    End If
                ' The foreign-currency unit price mirrors TANKA: the same range, the blank-as-0
                ' default, and the same decimal-place handling.
                Case "GAI_TANKA"
                    If IsNumeric(PI_sImpCol) Then   '数値変換可の場合
                        PO_newRow.Item("GAI_TANKA") = CDec(PI_sImpCol.Trim)
                        '範囲指定を超える場合
                        If PO_newRow("GAI_TANKA") > 999999999 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "外貨単価が" & 999999999 & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        ElseIf PO_newRow("GAI_TANKA") < -999999999 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "外貨単価が" & -999999999 & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If

                        '小数点以下桁数チェック処理
                        i = CheckDecimalPointValue(PO_newRow("GAI_TANKA").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If (i <> 0) Then
                            PO_blnErrFlg = True
                            If (i = -255) Then GoTo FuncEnd_error
                        End If

                    Else
                        '数値変換不可の場合
                        If PI_sImpCol.Trim = "" Then
                            PO_newRow("GAI_TANKA") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "外貨単価が" & "数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If
                    End If
                ' The foreign-currency amount mirrors KIN's ±99999999999 range and its blank-as-0
                ' default.
                Case "GAI_KIN"
                    If IsNumeric(PI_sImpCol) Then   '数値変換可の場合
                        PO_newRow.Item("GAI_KIN") = CDec(PI_sImpCol.Trim)
                        '範囲指定を超える場合
                        If PO_newRow("GAI_KIN") > 99999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "外貨金額が" & 99999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        ElseIf PO_newRow("GAI_KIN") < -99999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "外貨金額が" & -99999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If

                        '小数点以下桁数チェック処理
                        i = CheckDecimalPointValue(PO_newRow("GAI_KIN").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If (i <> 0) Then
                            PO_blnErrFlg = True
                            If (i = -255) Then GoTo FuncEnd_error
                        End If

                    Else
                        '数値変換不可の場合
                        If PI_sImpCol.Trim = "" Then
                            PO_newRow("GAI_KIN") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "外貨金額が" & "数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If
                    End If
                ' Both remark fields allow 20 bytes and may be blank.
                Case "BIKOU"
                    PO_newRow.Item("BIKOU") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("BIKOU"), 20, "L", False) <> PO_newRow("BIKOU") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "備考１が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                Case "BIKOU2"
                    PO_newRow.Item("BIKOU2") = PI_sImpCol.Trim
                    If Com06_StrCut(PO_newRow("BIKOU2"), 20, "L", False) <> PO_newRow("BIKOU2") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "備考２が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' Only "", "0" and "1" are accepted, compared after Trim, so " 1 " stores "1".
                ' Anything else, such as "2", stores 0 and is flagged.
                Case "CHECK_MK"
                    '0:チェックなし　1:チェックあり　
                    Select Case PI_sImpCol.Trim
                        Case ""
                            ' A blank mark stores the number 0, while an explicit 0 or 1 stores
                            ' the text as read.
                            PO_newRow("CHECK_MK") = 0
                        Case "0", "1"
                            PO_newRow.Item("CHECK_MK") = PI_sImpCol.Trim
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "チェックマークが不正です。")
                            PO_newRow("CHECK_MK") = 0
                            PO_blnErrFlg = True
                    End Select
            End Select
            'キー項目の場合
            If (PI_OneKmk.isHdCol) Then PO_strImpKey = PO_strImpKey & PO_newRow.Item(PI_OneKmk.ID).ToString.Length.ToString & ":" & PO_newRow.Item(PI_OneKmk.ID).ToString

            ' 0 is reached even when validation errors were recorded above. Those are carried by
            ' PO_blnErrFlg and the error list, not by the return value.
            ReadImportDataToNewRow_Htu = 0

            ' By this point a header column has already added its length, a colon and its text to
            ' PO_strImpKey. For example, values "A1" and "XYZ" give "2:A13:XYZ", which cannot
            ' collide with "A1X" and "YZ", since those give "3:A1X2:YZ".
            Exit Function

        Catch ex As Exception
            ' The stack trace is taken here in the Catch block, so frame 0 names this function
            ' rather than the point where the exception was thrown.
            Dim st As New StackTrace()
            ' PO_ErrMsg gets the exception message plus the declaring type and method name. The
            ' return value is left at -255 so the caller can tell this path apart from validation
            ' errors.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
        End Try

' Reached both by GoTo from a failed list lookup or decimal check and by falling out of the Catch
' block. In both cases the return value is still -255.
FuncEnd_error:
    End Function

End Module
