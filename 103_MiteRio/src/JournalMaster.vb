' Reads and writes rows of the C83_BUGYO table through a shared Com01 object, pairing each row
' with a C06_DENKU row for the company in FK01.gstrKaiCd. GetMstLst runs a left-join query built
' by MakeSqlRead, and SetToStruct turns each result row into a JournalEntry, so codes without a
' C83_BUGYO row still appear as entries with ExistFlg False. Callers mark entries with an
' UpdateKind and pass the list to WriteFromList, which calls InsertOneMst, UpdateOneMst or
' DeleteOneMst for each entry inside one transaction. Updates and deletes first lock the row and
' compare its CNTER with the value read earlier, so a row changed or removed by another session
' since loading is reported as -100 or -150 instead of being overwritten. The Integer-returning
' methods give 0 on success and otherwise keep their starting -255, unless a specific code is set,
' with the reason in PO_ErrMsg.
Option Strict On
Option Explicit On

Public Class JournalMaster
    Private Const C_CLASS_NAME As String = "CLS_C83_Bugyo"

    ''' <summary>
    ''' Set once by the constructor, which rejects Nothing; all reads, writes and
    ''' BeginTrans/Commit/RollBack calls in this class go through it.
    ''' </summary>
    Private m_Com01 As Com01

    ''' <summary>
    ''' Widths used by Insert_C83_BUGYO and Update_C83_BUGYO to left-pad code columns with spaces;
    ''' it is a public field the caller fills, and while it holds the default zero widths PadLeft
    ''' leaves the trimmed codes unpadded.
    ''' </summary>
    Public CodeLengthSettings As CodeLengths

#Region " 構造体定義 "

    ''' <summary>
    ''' One editable row: CompanyCode through CNTER mirror C83_BUGYO columns (Description is
    ''' TEKIYOU, RegisteredAt is TRK_YMD, ModifiedAt is MNT_YMD), KousinSiji tells WriteFromList
    ''' what to do, and the C06_ fields are read-only data from the joined C06_DENKU row. Being a
    ''' Structure, each list element is a copy, so changing an entry means reading it out, modifying
    ''' it and storing it back into the list.
    ''' </summary>
    Public Structure JournalEntry
        Dim CompanyCode As String
        Dim TENKI_KBN As Integer
        Dim DENKU_CD As String
        Dim KARI_BMN_FL As Integer
        Dim KARI_BMN As String
        Dim KARI_KMK As String
        Dim KARI_BUN_FL As Integer
        Dim KARI_BUN_KMK1 As String
        Dim KARI_BUN_KMK2 As String
        Dim KARI_HJO_FL As Integer
        Dim KARI_TORISK_KBN As FKDef.genmBubyoIToriskKbn
        Dim KASI_BMN_FL As Integer
        Dim KASI_BMN As String
        Dim KASI_KMK As String
        Dim KASI_BUN_FL As Integer
        Dim KASI_BUN_KMK1 As String
        Dim KASI_BUN_KMK2 As String
        Dim KASI_HJO_FL As Integer
        Dim KASI_TORISK_KBN As FKDef.genmBubyoIToriskKbn
        Dim Description As String
        Dim FUSEN_COLOR As Integer
        Dim FUSEN_MOJI As String
        Dim RegisteredAt As String
        Dim ModifiedAt As String
        Dim INPMAN As String
        ''' <summary>
        ''' Row version read from the table; the -1 set by Initialize tells Lock_C83_BUGYO to skip
        ''' the version comparison.
        ''' </summary>
        Dim CNTER As Integer

        ''' <summary>
        ''' Initialize sets this to Skip, so an entry nobody marks is left untouched by
        ''' WriteFromList.
        ''' </summary>
        Dim KousinSiji As UpdateKind

        ''' <summary>
        ''' SetToStruct sets ExistFlg True only when a matching C83_BUGYO row was found, and DelChk
        ''' True only when none was; IsEdited is always set False within this class.
        ''' </summary>
        Dim ExistFlg As Boolean
        Dim IsEdited As Boolean
        Dim DelChk As Boolean

        ''' <summary>
        ''' Filled for every entry, matched or not, from the C06_-aliased columns of MakeSqlRead;
        ''' none of the write methods send these back.
        ''' </summary>
        Dim C06_DENKU_CD As String
        Dim C06_DENKU_RM As String
        Dim C06_GENKAKE_FL As FKDef.genmGenKakeFl
        Dim C06_URIK_FUGO As Integer
        Dim C06_KAIK_FUGO As Integer
        Dim C06_MUKE_FUGO As Integer
        Dim C06_MHAR_FUGO As Integer
        Dim C06_UTIWAKE_FL As FKDef.genmUtiwakeFl
        ''' <summary>
        ''' Resets every field so a reused JournalEntry carries nothing over from a previous row;
        ''' SetToStruct calls it before filling each row.
        ''' </summary>
        Public Sub Initialize()
            CompanyCode = ""
            TENKI_KBN = 0
            DENKU_CD = ""
            KARI_BMN_FL = 0
            KARI_BMN = ""
            KARI_KMK = ""
            KARI_BUN_FL = 0
            KARI_BUN_KMK1 = ""
            KARI_BUN_KMK2 = ""
            KARI_HJO_FL = 0
            KARI_TORISK_KBN = FKDef.genmBubyoIToriskKbn.None
            KASI_BMN_FL = 0
            KASI_BMN = ""
            KASI_KMK = ""
            KASI_BUN_FL = 0
            KASI_BUN_KMK1 = ""
            KASI_BUN_KMK2 = ""
            KASI_HJO_FL = 0
            KASI_TORISK_KBN = FKDef.genmBubyoIToriskKbn.None
            Description = ""
            FUSEN_COLOR = 0
            FUSEN_MOJI = ""
            RegisteredAt = ""
            ModifiedAt = ""
            INPMAN = ""
            CNTER = -1

            KousinSiji = UpdateKind.Skip

            ExistFlg = False
            IsEdited = False
            DelChk = True

            C06_DENKU_CD = ""
            C06_DENKU_RM = ""
            C06_GENKAKE_FL = FKDef.genmGenKakeFl.None
            C06_URIK_FUGO = 0
            C06_KAIK_FUGO = 0
            C06_MUKE_FUGO = 0
            C06_MHAR_FUGO = 0
            C06_UTIWAKE_FL = FKDef.genmUtiwakeFl.Nasi
        End Sub
    End Structure

    ''' <summary>
    ''' DepartmentCode is the width for the BMN columns, and AccountItemCode the width for the KMK
    ''' and BUN_KMK columns, when rows are written.
    ''' </summary>
    Public Structure CodeLengths
        Dim AccountItemCode As Integer
        Dim SubAccountItemCode As Integer
        Dim DepartmentCode As Integer
        Dim BusinessConnectionCode As Integer
        Dim SlipNumber As Integer
    End Structure

#End Region

#Region " Enum定義 "

    ''' <summary>
    ''' Action WriteFromList takes for an entry: Add inserts, Update locks then updates, Del locks
    ''' then physically deletes, and Skip or any other value is ignored.
    ''' </summary>
    Enum UpdateKind As Integer
        Del = -1
        Skip = 0
        Add = 1
        Update = 2
    End Enum

#End Region

#Region " コンストラクタ "

    '    引数　：　Com01 [I/ ]
    '    処理概略：　コンストラクタ
    Public Sub New(ByRef PI_Com01 As Com01)
        ' Failing here means later methods can call m_Com01 without checking it for Nothing.
        If PI_Com01 Is Nothing = True Then
            Throw New Exception("CLS_C83_Bugyo初期化エラー  PI_Com01がNothingです")
        End If
        m_Com01 = PI_Com01
    End Sub

#End Region

#Region " マスタ取得処理群 "

    ''' <summary>
    ''' Fills PO_MstList with one entry per C06_DENKU row that passes the MakeSqlRead filter, in
    ''' DENKU_CD order, whether or not a C83_BUGYO row exists for PI_TenkiKbn. Returns 0 on success,
    ''' 15 when ExecuteAdapter reports Inv (PO_ErrMsg left empty), and -255 with a message for a
    ''' Nothing list, other read failures or exceptions. A non-empty PI_DenBnrCd2 adds a second
    ''' DEN_BNR_CD value to the filter.
    ''' </summary>
    Public Function GetMstLst(ByVal PI_DenBnrCd As String, _
                              ByVal PI_TenkiKbn As Integer, _
                              ByRef PO_MstList As List(Of JournalEntry), _
                              ByRef PO_ErrMsg As String, _
                              Optional ByVal PI_DenBnrCd2 As String = "") As Integer
        Const C_SUB_NAME As String = "GetMstLst"
        GetMstLst = -255

        Dim objKmk As JournalEntry
        objKmk = New JournalEntry

        Dim rtn As Com01Def.Com01Err
        Dim strSql As String

        Dim DsMst As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            ' A Nothing list cannot be filled, so the method returns -255 before any query runs.
            If PO_MstList Is Nothing = True Then
                PO_ErrMsg = "仕訳マスタを設定するリストがNothingです"
                Exit Function
            End If
            ' Cleared before the read, so after a failed read the caller sees an empty or partly
            ' filled list, never the previous contents.
            PO_MstList.Clear()

            strSql = MakeSqlRead(PI_DenBnrCd, PI_TenkiKbn, PI_DenBnrCd2)

            DsMst = New DataSet

            rtn = m_Com01.ExecuteAdapter(strSql, DsMst, "")
            If rtn <> Com01Def.Com01Err.Ok Then
                If rtn = Com01Def.Com01Err.Inv Then
                    ' Inv gets its own code 15 and no message, so the caller can tell it apart
                    ' from other read errors.
                    Return 15
                End If
                PO_ErrMsg = "奉行仕訳マスタの読み込みに失敗しました。"
                Exit Function
            End If

            With DsMst.Tables(0)
                For i As Integer = 0 To .Rows.Count - 1
                    ' objKmk is a value type, so Add stores a copy and reusing the variable for
                    ' the next row leaves entries already added unchanged; SetToStruct resets it
                    ' first.
                    Call SetToStruct(.Rows(i), objKmk)
                    PO_MstList.Add(objKmk)
                Next i
            End With

            GetMstLst = 0 'return OK

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is this method, so the message ends with its
            ' declaring type and name; the return value stays -255.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
            Exit Function
        Finally
            ' Disposal errors are swallowed so they cannot replace the result or message already
            ' set.
            Try
                If Not DsMst Is Nothing Then
                    DsMst.Dispose()
                    DsMst = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

    End Function

    ''' <summary>
    ''' Builds the read query. The TENKI_KBN condition sits in the LEFT JOIN's ON clause instead of
    ''' WHERE, so C06_DENKU rows with no C83_BUGYO row of that kind still come back with all BSM
    ''' columns NULL. Only rows with SIWAKE_FL 1, SIYO_KBN 1 and company FK01.gstrKaiCd are
    ''' returned. Example: PI_DenBnrCd "A" with PI_DenBnrCd2 "" gives DEN_BNR_CD = 'A'; with
    ''' PI_DenBnrCd2 "B" it gives DEN_BNR_CD IN ('A', 'B').
    ''' </summary>
    Private Function MakeSqlRead(ByVal PI_DenBnrCd As String, ByVal PI_TenkiKbn As Integer, Optional ByVal PI_DenBnrCd2 As String = "") As String
        Dim strSql As String = ""

        strSql = ""
        strSql = strSql & "SELECT "
        ' C06_DENKU columns get C06_ aliases so they stay apart from same-named columns such as
        ' DENKU_CD coming from BSM.*, which SetToStruct reads to detect a missing match.
        strSql = strSql & " DK.DENKU_CD AS C06_DENKU_CD, "
        strSql = strSql & " DK.DENKU_RM AS C06_DENKU_RM, "
        strSql = strSql & " DK.GENKAKE_FL AS C06_GENKAKE_FL, "
        strSql = strSql & " DK.URIK_FUGO AS C06_URIK_FUGO, "
        strSql = strSql & " DK.KAIK_FUGO AS C06_KAIK_FUGO, "
        strSql = strSql & " DK.MUKE_FUGO AS C06_MUKE_FUGO, "
        strSql = strSql & " DK.MHAR_FUGO AS C06_MHAR_FUGO, "
        strSql = strSql & " DK.UTIWAKE_FL AS C06_UTIWAKE_FL, "
        strSql = strSql & " BSM.* "

        strSql = strSql & "FROM "
        strSql = strSql & " C06_DENKU AS DK "
        strSql = strSql & " LEFT JOIN C83_BUGYO AS BSM ON "
        strSql = strSql & "  (DK.KAISYA_CD = BSM.KAISYA_CD AND "
        strSql = strSql & "   DK.DENKU_CD = BSM.DENKU_CD AND "
        ' PI_TenkiKbn is an Integer, so it is concatenated without quotes or escaping.
        strSql = strSql & "   BSM.TENKI_KBN = " & PI_TenkiKbn & ") "

        strSql = strSql & "WHERE "
        strSql = strSql & " DK.SIWAKE_FL = " & 1 & " AND "
        strSql = strSql & " DK.SIYO_KBN = " & 1 & " AND "
        If PI_DenBnrCd2 = "" Then
            strSql = strSql & " DK.DEN_BNR_CD = '" & EscapeSql(PI_DenBnrCd) & "' AND "
        Else
            strSql = strSql & " DK.DEN_BNR_CD IN ('" & EscapeSql(PI_DenBnrCd) & "', '" & EscapeSql(PI_DenBnrCd2) & "') AND "
        End If
        strSql = strSql & " DK.KAISYA_CD = '" & EscapeSql(FK01.gstrKaiCd) & "' "

        strSql = strSql & "ORDER BY "
        strSql = strSql & " DK.DENKU_CD "

        MakeSqlRead = strSql
    End Function

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a '...' literal, e.g. AB'C becomes AB''C;
    ''' Nothing becomes an empty string instead of raising.
    ''' </summary>
    Private Shared Function EscapeSql(ByVal PI_Value As String) As String
        If PI_Value Is Nothing Then
            Return ""
        End If
        Return PI_Value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Copies one MakeSqlRead result row into PO_Struct. A NULL DENKU_CD comes from BSM.* and means
    ''' no C83_BUGYO row matched, so only the C06_ fields are filled and the rest keep Initialize
    ''' defaults, including CNTER -1 and ExistFlg False. Otherwise every table column is read and
    ''' the entry is marked existing with DelChk False.
    ''' </summary>
    Private Sub SetToStruct(ByRef PI_dr As DataRow, ByRef PO_Struct As JournalEntry)

        PO_Struct.Initialize()

        If IsDBNull(PI_dr("DENKU_CD")) = True Then
            PO_Struct.ExistFlg = False
            PO_Struct.IsEdited = False
            PO_Struct.DelChk = True
        Else
            ' Text columns are trimmed, so the padding that Insert_C83_BUGYO and Update_C83_BUGYO
            ' add on write is removed on read.
            PO_Struct.CompanyCode = CStr(PI_dr("KAISYA_CD")).Trim
            PO_Struct.TENKI_KBN = CInt(PI_dr("TENKI_KBN"))
            PO_Struct.DENKU_CD = CStr(PI_dr("DENKU_CD")).Trim
            PO_Struct.KARI_BMN_FL = CInt(PI_dr("KARI_BMN_FL"))
            PO_Struct.KARI_BMN = CStr(PI_dr("KARI_BMN")).Trim
            PO_Struct.KARI_KMK = CStr(PI_dr("KARI_KMK")).Trim
            PO_Struct.KARI_BUN_FL = CInt(PI_dr("KARI_BUN_FL"))
            PO_Struct.KARI_BUN_KMK1 = CStr(PI_dr("KARI_BUN_KMK1")).Trim
            PO_Struct.KARI_BUN_KMK2 = CStr(PI_dr("KARI_BUN_KMK2")).Trim
            PO_Struct.KARI_HJO_FL = CInt(PI_dr("KARI_HJO_FL"))
            PO_Struct.KARI_TORISK_KBN = CType(PI_dr("KARI_TORISK_KBN"), FKDef.genmBubyoIToriskKbn)
            PO_Struct.KASI_BMN_FL = CInt(PI_dr("KASI_BMN_FL"))
            PO_Struct.KASI_BMN = CStr(PI_dr("KASI_BMN")).Trim
            PO_Struct.KASI_KMK = CStr(PI_dr("KASI_KMK")).Trim
            PO_Struct.KASI_BUN_FL = CInt(PI_dr("KASI_BUN_FL"))
            PO_Struct.KASI_BUN_KMK1 = CStr(PI_dr("KASI_BUN_KMK1")).Trim
            PO_Struct.KASI_BUN_KMK2 = CStr(PI_dr("KASI_BUN_KMK2")).Trim
            PO_Struct.KASI_HJO_FL = CInt(PI_dr("KASI_HJO_FL"))
            PO_Struct.KASI_TORISK_KBN = CType(PI_dr("KASI_TORISK_KBN"), FKDef.genmBubyoIToriskKbn)
            PO_Struct.Description = CStr(PI_dr("TEKIYOU")).Trim
            PO_Struct.FUSEN_COLOR = CInt(PI_dr("FUSEN_COLOR"))
            PO_Struct.FUSEN_MOJI = CStr(PI_dr("FUSEN_MOJI")).Trim
            ' Formatting with the invariant culture gives yyyy/MM/dd HH:mm:ss text with '/' and
            ' ':' separators that do not change with the machine's regional settings.
            PO_Struct.RegisteredAt = CDate(PI_dr("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.ModifiedAt = CDate(PI_dr("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.INPMAN = CStr(PI_dr("INPMAN")).Trim
            PO_Struct.CNTER = CInt(PI_dr("CNTER"))
            PO_Struct.ExistFlg = True
            PO_Struct.IsEdited = False
            PO_Struct.DelChk = False
        End If

        ' Read for every row, since C06_DENKU is the left side of the join and always present.
        PO_Struct.C06_DENKU_CD = CStr(PI_dr("C06_DENKU_CD")).Trim
        PO_Struct.C06_DENKU_RM = CStr(PI_dr("C06_DENKU_RM")).Trim
        PO_Struct.C06_GENKAKE_FL = CType(PI_dr("C06_GENKAKE_FL"), FKDef.genmGenKakeFl)
        PO_Struct.C06_URIK_FUGO = CInt(PI_dr("C06_URIK_FUGO"))
        PO_Struct.C06_KAIK_FUGO = CInt(PI_dr("C06_KAIK_FUGO"))
        PO_Struct.C06_MUKE_FUGO = CInt(PI_dr("C06_MUKE_FUGO"))
        PO_Struct.C06_MHAR_FUGO = CInt(PI_dr("C06_MHAR_FUGO"))
        PO_Struct.C06_UTIWAKE_FL = CType(PI_dr("C06_UTIWAKE_FL"), FKDef.genmUtiwakeFl)
    End Sub


    ''' <summary>
    ''' Applies each entry's KousinSiji in list order. A Nothing or empty list returns 0 without
    ''' touching the database. When PI_CanCommit is True the whole batch runs in one transaction
    ''' begun here, and the per-entry methods are called with False so they neither begin nor commit
    ''' their own. The first failing entry stops the loop: -150 or -100 from an update or delete is
    ''' passed through, any other failure returns -255 with the callee's message in PO_ErrMsg.
    ''' </summary>
    Public Function WriteFromList(ByRef PI_MstLst As List(Of JournalEntry), _
                                  ByVal PI_MntYmd As String, _
                                  ByVal PI_CanCommit As Boolean, _
                                  ByRef PO_ErrMsg As String) As Integer

        Const C_SUB_NAME As String = "WriteFromList"
        WriteFromList = -255

        Dim rtn As Integer
        Dim fTranStart As Boolean
        fTranStart = False

        Try

            PO_ErrMsg = ""

            If PI_MstLst Is Nothing = True Then
                Return 0
            End If

            If PI_MstLst.Count = 0 Then
                Return 0
            End If

            If PI_CanCommit = True Then
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                fTranStart = True
            End If

            For i As Integer = 0 To PI_MstLst.Count - 1
                Select Case PI_MstLst(i).KousinSiji
                    Case UpdateKind.Add '追加
                        ' InsertOneMst's own code is not copied, so a failed insert is reported as
                        ' -255.
                        rtn = InsertOneMst(PI_MstLst(i), PI_MntYmd, False, PO_ErrMsg)
                        If rtn <> 0 Then
                            'エラー発生の場合
                            Exit Function
                        End If

                    Case UpdateKind.Update '更新
                        rtn = UpdateOneMst(PI_MstLst(i), PI_MntYmd, False, PO_ErrMsg)
                        If rtn <> 0 Then
                            ' -150 (row deleted) and -100 (row changed since read) are passed up
                            ' so the caller can treat a concurrent change differently from a plain
                            ' error.
                            If rtn = -150 OrElse rtn = -100 Then
                                WriteFromList = rtn
                                Exit Function
                            End If

                            'エラー発生の場合
                            Exit Function
                        End If

                    Case UpdateKind.Del '更新時物理削除
                        rtn = DeleteOneMst(PI_MstLst(i), PI_MntYmd, False, PO_ErrMsg)
                        If rtn <> 0 Then
                            If rtn = -150 OrElse rtn = -100 Then
                                WriteFromList = rtn
                                Exit Function
                            End If

                            'エラー発生の場合
                            Exit Function
                        End If
                End Select
            Next i

            ' Clearing fTranStart after Commit is what stops the Finally block from rolling back;
            ' every early Exit Function leaves it True, so a failure mid-batch rolls back every
            ' entry written so far.
            If PI_CanCommit = True Then
                m_Com01.Commit()
                fTranStart = False
            End If

            WriteFromList = 0

        Catch ex As Exception
            ' An exception skips Commit with fTranStart still True, so the Finally block rolls the
            ' batch back.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
            Exit Function
        Finally
            ' When PI_CanCommit is False nothing is rolled back here; the caller owns the
            ' transaction and must roll back on a non-zero result.
            If PI_CanCommit = True Then
                If fTranStart = True Then
                    m_Com01.RollBack()
                    fTranStart = False
                End If
            End If

        End Try

    End Function

    ''' <summary>
    ''' Inserts one entry through Insert_C83_BUGYO. With PI_CanCommit True it begins a transaction,
    ''' commits on success and rolls back through Finally on failure; with False it only runs the
    ''' statement inside whatever transaction the caller holds. Returns 0 or -255.
    ''' </summary>
    Public Function InsertOneMst(ByRef PI_Struct As JournalEntry, ByVal PI_MntYmd As String, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Const C_SUB_NAME As String = "InsertOneMst"
        InsertOneMst = -255

        Dim rtn As Integer
        Dim fTranStart As Boolean
        fTranStart = False

        Try

            PO_ErrMsg = ""

            If PI_CanCommit = True Then
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                fTranStart = True
            End If

            rtn = Insert_C83_BUGYO(PI_Struct, PI_MntYmd, PO_ErrMsg)
            If rtn <> 0 Then
                Exit Function
            End If

            If PI_CanCommit = True Then
                m_Com01.Commit()
                fTranStart = False
            End If

            InsertOneMst = 0 'return OK

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
            Exit Function
        Finally
            If PI_CanCommit = True Then
                If fTranStart = True Then
                    m_Com01.RollBack()
                    fTranStart = False
                End If
            End If
        End Try
    End Function

    ''' <summary>
    ''' Locks the row, checks it is unchanged, then updates it. The lock must come first:
    ''' Lock_C83_BUGYO takes an UPDLOCK and compares PI_Struct.CNTER with the stored value, so the
    ''' update cannot overwrite a change another session saved after this entry was read. Returns 0,
    ''' -150 if the row is gone, -100 if its CNTER differs, otherwise -255.
    ''' </summary>
    Public Function UpdateOneMst(ByRef PI_Struct As JournalEntry, ByVal PI_MntYmd As String, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Const C_SUB_NAME As String = "UpdateOneMst"
        UpdateOneMst = -255

        Dim rtn As Integer
        Dim fTranStart As Boolean
        fTranStart = False

        Try

            PO_ErrMsg = ""

            If PI_CanCommit = True Then
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                fTranStart = True
            End If

            rtn = Lock_C83_BUGYO(PI_Struct.CompanyCode, PI_Struct.TENKI_KBN, PI_Struct.DENKU_CD, PO_ErrMsg, PI_Struct.CNTER)
            If rtn = -150 OrElse rtn = -100 Then
                'エラー発生の場合
                UpdateOneMst = rtn
                Exit Function
            ElseIf rtn <> 0 Then
                'エラー発生の場合
                Exit Function
            End If

            ' Failures of Update_C83_BUGYO, including finding no row to update, come back as -255
            ' rather than a code of their own.
            rtn = Update_C83_BUGYO(PI_Struct, PI_MntYmd, PO_ErrMsg)
            If rtn <> 0 Then
                'エラー発生の場合
                Exit Function
            End If

            If PI_CanCommit = True Then
                m_Com01.Commit()
                fTranStart = False
            End If

            UpdateOneMst = 0 'return OK

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
            Exit Function
        Finally
            If PI_CanCommit = True Then
                If fTranStart = True Then
                    m_Com01.RollBack()
                    fTranStart = False
                End If
            End If
        End Try
    End Function

    ''' <summary>
    ''' Same lock-and-check sequence as UpdateOneMst followed by a physical DELETE. Example: an
    ''' entry loaded with CNTER 3 whose row another session has since updated to CNTER 4 gets -100
    ''' from the lock, and nothing is deleted.
    ''' </summary>
    Public Function DeleteOneMst(ByRef PI_Struct As JournalEntry, ByVal PI_MntYmd As String, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Const C_SUB_NAME As String = "DeleteOneMst"
        DeleteOneMst = -255

        Dim rtn As Integer
        Dim fTranStart As Boolean
        fTranStart = False

        Try

            PO_ErrMsg = ""

            If PI_CanCommit = True Then
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                fTranStart = True
            End If

            rtn = Lock_C83_BUGYO(PI_Struct.CompanyCode, PI_Struct.TENKI_KBN, PI_Struct.DENKU_CD, PO_ErrMsg, PI_Struct.CNTER)
            If rtn = -150 OrElse rtn = -100 Then
                'エラー発生の場合
                DeleteOneMst = rtn
                Exit Function
            ElseIf rtn <> 0 Then
                'エラー発生の場合
                Exit Function
            End If

            rtn = Delete_C83_BUGYO(PI_Struct.CompanyCode, PI_Struct.TENKI_KBN, PI_Struct.DENKU_CD, PO_ErrMsg)
            If rtn <> 0 Then
                'エラー発生の場合
                Exit Function
            End If

            If PI_CanCommit = True Then
                m_Com01.Commit()
                fTranStart = False
            End If

            DeleteOneMst = 0 'return OK

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
            Exit Function
        Finally
            If PI_CanCommit = True Then
                If fTranStart = True Then
                    m_Com01.RollBack()
                    fTranStart = False
                End If
            End If
        End Try
    End Function

#End Region

#Region " レコード単位処理群 "

    ''' <summary>
    ''' Selects CNTER for the key with an UPDLOCK hint so the row stays locked for the rest of the
    ''' caller's transaction. LockErr, meaning the row is held elsewhere, returns -255; Inv is
    ''' reported as the row having been deleted and returns -150. When PI_OldCnter is not -1 it must
    ''' equal the stored CNTER: an entry read with CNTER 2 whose row was updated to 3 gives 3
    ''' &lt;&gt; 2 and -100. Passing -1, as Initialize sets for unread entries, skips this check.
    ''' </summary>
    Public Function Lock_C83_BUGYO(ByVal PI_KaisyaCd As String, ByVal PI_TenkiKbn As Integer, ByVal PI_DenkuCd As String, ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = -1) As Integer
        Const C_SUB_NAME As String = "Lock_C83_BUGYO"
        Lock_C83_BUGYO = -255

        Dim rtn As Com01Def.Com01Err
        Dim strSql As String

        Dim DsMst As DataSet = Nothing

        Try
            PO_ErrMsg = ""
            strSql = ""
            ' The key is KAISYA_CD, TENKI_KBN and DENKU_CD, the same three columns the update and
            ' delete statements use.
            strSql = strSql & "SELECT CNTER FROM C83_BUGYO WITH (UPDLOCK) "
            strSql = strSql & "WHERE "
            strSql = strSql & " TENKI_KBN = " & PI_TenkiKbn & " AND "
            strSql = strSql & " DENKU_CD = '" & EscapeSql(PI_DenkuCd) & "' AND "
            strSql = strSql & " KAISYA_CD = '" & EscapeSql(PI_KaisyaCd) & "' "

            DsMst = New DataSet

            rtn = m_Com01.ExecuteAdapter(strSql, DsMst, "")
            If rtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" & vbNewLine & _
                            "(奉行仕訳マスタ" & "　" & "転記種類" & "[" & PI_TenkiKbn & "]" & "　" & "伝区コード" & "[" & PI_DenkuCd & "])"
                Exit Function
            ElseIf rtn = Com01Def.Com01Err.Inv Then
                Lock_C83_BUGYO = -150
                PO_ErrMsg = "対象の奉行仕訳マスタは他端末もしくは自端末により削除されています。" & vbNewLine & _
                            "(奉行仕訳マスタ" & "　" & "転記種類" & "[" & PI_TenkiKbn & "]" & "　" & "伝区コード" & "[" & PI_DenkuCd & "])"
                Exit Function
            ElseIf rtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "対象の奉行仕訳マスタのロックに失敗しました。" & vbNewLine & _
                            "(奉行仕訳マスタ" & "　" & "転記種類" & "[" & PI_TenkiKbn & "]" & "　" & "伝区コード" & "[" & PI_DenkuCd & "])"
                Exit Function
            End If

            If PI_OldCnter <> -1 Then
                If CInt(DsMst.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
                    Lock_C83_BUGYO = -100
                    PO_ErrMsg = "対象の奉行仕訳マスタに対して他端末もしくは自端末により更新処理が行われています。" & vbNewLine & _
                                "(奉行仕訳マスタ" & "　" & "転記種類" & "[" & PI_TenkiKbn & "]" & "　" & "伝区コード" & "[" & PI_DenkuCd & "])"
                    Exit Function
                End If
            End If

            Lock_C83_BUGYO = 0 'return OK

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
            Exit Function
        Finally
            Try
                If Not DsMst Is Nothing Then
                    DsMst.Dispose()
                    DsMst = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Builds and runs one INSERT with values concatenated into the SQL text. New rows get CNTER 0,
    ''' and both TRK_YMD and MNT_YMD are set to PI_MntYmd, inserted as quoted text. Returns 0, or
    ''' -255 with a message that distinguishes a duplicate key (PrKeyErr), a lock conflict (LockErr)
    ''' and other failures.
    ''' </summary>
    Public Function Insert_C83_BUGYO(ByRef PI_Struct As JournalEntry, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        Const C_SUB_NAME As String = "Insert_C83_BUGYO"
        Insert_C83_BUGYO = -255

        Try
            PO_ErrMsg = ""
            Dim rtn As Com01Def.Com01Err
            Dim strSql As String

            strSql = ""
            strSql = strSql & "INSERT INTO C83_BUGYO ("
            strSql = strSql & " KAISYA_CD, "
            strSql = strSql & " TENKI_KBN, "
            strSql = strSql & " DENKU_CD, "
            strSql = strSql & " KARI_BMN_FL, "
            strSql = strSql & " KARI_BMN, "
            strSql = strSql & " KARI_KMK, "
            strSql = strSql & " KARI_BUN_FL, "
            strSql = strSql & " KARI_BUN_KMK1, "
            strSql = strSql & " KARI_BUN_KMK2, "
            strSql = strSql & " KARI_HJO_FL, "
            strSql = strSql & " KARI_TORISK_KBN, "
            strSql = strSql & " KASI_BMN_FL, "
            strSql = strSql & " KASI_BMN, "
            strSql = strSql & " KASI_KMK, "
            strSql = strSql & " KASI_BUN_FL, "
            strSql = strSql & " KASI_BUN_KMK1, "
            strSql = strSql & " KASI_BUN_KMK2, "
            strSql = strSql & " KASI_HJO_FL, "
            strSql = strSql & " KASI_TORISK_KBN, "
            strSql = strSql & " TEKIYOU, "
            strSql = strSql & " FUSEN_COLOR, "
            strSql = strSql & " FUSEN_MOJI, "
            strSql = strSql & " TRK_YMD, "
            strSql = strSql & " MNT_YMD, "
            strSql = strSql & " INPMAN, "
            strSql = strSql & " CNTER "
            strSql = strSql & ") VALUES ("
            strSql = strSql & " '" & EscapeSql(PI_Struct.CompanyCode) & "', "
            strSql = strSql & " " & PI_Struct.TENKI_KBN & ", "
            strSql = strSql & " '" & EscapeSql(PI_Struct.DENKU_CD) & "', "
            ' The code columns below are trimmed and then left-padded with spaces to
            ' CodeLengthSettings widths; e.g. KARI_KMK " 12 " with AccountItemCode 5 becomes "
            ' 12" with three leading spaces, and a value already longer than the width is kept
            ' whole.
            strSql = strSql & " " & PI_Struct.KARI_BMN_FL & ", "
            ' KARI_BMN 2008.04.17 
            strSql = strSql & " '" & EscapeSql(PI_Struct.KARI_BMN.Trim.PadLeft(Me.CodeLengthSettings.DepartmentCode)) & "', "
            ' KARI_KMK 2008.04.17 
            strSql = strSql & " '" & EscapeSql(PI_Struct.KARI_KMK.Trim.PadLeft(Me.CodeLengthSettings.AccountItemCode)) & "', "
            strSql = strSql & " " & PI_Struct.KARI_BUN_FL & ", "
            ' KARI_BUN_KMK1 2008.04.17 
            strSql = strSql & " '" & EscapeSql(PI_Struct.KARI_BUN_KMK1.Trim.PadLeft(Me.CodeLengthSettings.AccountItemCode)) & "', "
            ' KARI_BUN_KMK2 2008.04.17
            strSql = strSql & " '" & EscapeSql(PI_Struct.KARI_BUN_KMK2.Trim.PadLeft(Me.CodeLengthSettings.AccountItemCode)) & "', "
            strSql = strSql & " " & PI_Struct.KARI_HJO_FL & ", "
            strSql = strSql & " " & PI_Struct.KARI_TORISK_KBN & ", "
            strSql = strSql & " " & PI_Struct.KASI_BMN_FL & ", "
            ' KASI_BMN 2008.04.17 
            strSql = strSql & " '" & EscapeSql(PI_Struct.KASI_BMN.Trim.PadLeft(Me.CodeLengthSettings.DepartmentCode)) & "', "
            ' KASI_KMK 2008.04.17 
            strSql = strSql & " '" & EscapeSql(PI_Struct.KASI_KMK.Trim.PadLeft(Me.CodeLengthSettings.AccountItemCode)) & "', "
            strSql = strSql & " " & PI_Struct.KASI_BUN_FL & ", "
            ' KASI_BUN_KMK1 2008.04.17
            strSql = strSql & " '" & EscapeSql(PI_Struct.KASI_BUN_KMK1.Trim.PadLeft(Me.CodeLengthSettings.AccountItemCode)) & "', "
            ' KASI_BUN_KMK2 2008.04.17
            strSql = strSql & " '" & EscapeSql(PI_Struct.KASI_BUN_KMK2.Trim.PadLeft(Me.CodeLengthSettings.AccountItemCode)) & "', "
            strSql = strSql & " " & PI_Struct.KASI_HJO_FL & ", "
            strSql = strSql & " " & PI_Struct.KASI_TORISK_KBN & ", "
            ' Description and FUSEN_MOJI go through Com06.Com06_ForSql instead of EscapeSql and
            ' are written as N'...' literals, which SQL Server reads as Unicode text.
            strSql = strSql & " N'" & Com06.Com06_ForSql(PI_Struct.Description, False) & "', "
            strSql = strSql & " " & PI_Struct.FUSEN_COLOR & ", "
            strSql = strSql & " N'" & Com06.Com06_ForSql(PI_Struct.FUSEN_MOJI, False) & "', "
            strSql = strSql & " '" & EscapeSql(PI_MntYmd) & "', "
            strSql = strSql & " '" & EscapeSql(PI_MntYmd) & "', "
            strSql = strSql & " '" & EscapeSql(PI_Struct.INPMAN) & "', "
            ' CNTER starts at 0; each Update_C83_BUGYO adds 1, and Lock_C83_BUGYO compares against
            ' it.
            strSql = strSql & " " & 0 & " "
            strSql = strSql & ") "

            ' The affected-row count is not examined here, unlike Update_C83_BUGYO; only RunSql's
            ' status decides the result.
            rtn = m_Com01.RunSql(strSql, 0)
            If rtn = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbNewLine & _
                            "(奉行仕訳マスタ" & "　" & "転記種類" & "[" & PI_Struct.TENKI_KBN & "]" & "　" & "伝区コード" & "[" & PI_Struct.DENKU_CD & "])"
                Exit Function
            ElseIf rtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbNewLine & _
                            "(奉行仕訳マスタ" & "　" & "転記種類" & "[" & PI_Struct.TENKI_KBN & "]" & "　" & "伝区コード" & "[" & PI_Struct.DENKU_CD & "])"
                Exit Function
            ElseIf rtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "奉行仕訳マスタの追加に失敗しました。" & vbNewLine & _
                        "(奉行仕訳マスタ" & "　" & "転記種類" & "[" & PI_Struct.TENKI_KBN & "]" & "　" & "伝区コード" & "[" & PI_Struct.DENKU_CD & "])"
                Exit Function
            End If

            Insert_C83_BUGYO = 0 'return OK

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Overwrites every non-key column of the row keyed by KAISYA_CD, TENKI_KBN and DENKU_CD,
    ''' leaves TRK_YMD as it was, sets MNT_YMD to PI_MntYmd and increments CNTER in the same
    ''' statement. Returns 0 only when RunSql succeeds and reports at least one affected row; zero
    ''' rows gives -255 with its own message.
    ''' </summary>
    Public Function Update_C83_BUGYO(ByRef PI_Struct As JournalEntry, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        Const C_SUB_NAME As String = "Update_C83_BUGYO"
        Update_C83_BUGYO = -255

        Try

            PO_ErrMsg = ""
            Dim rtn As Com01Def.Com01Err
            Dim intRecord As Integer
            Dim strSql As String

            strSql = ""
            strSql = strSql & "UPDATE C83_BUGYO SET "
            strSql = strSql & " KARI_BMN_FL = " & PI_Struct.KARI_BMN_FL & ", "
            ' KARI_BMN 2008.04.17 
            strSql = strSql & " KARI_BMN = '" & EscapeSql(PI_Struct.KARI_BMN.Trim.PadLeft(Me.CodeLengthSettings.DepartmentCode)) & "', "
            ' KARI_KMK 2008.04.17 
            strSql = strSql & " KARI_KMK = '" & EscapeSql(PI_Struct.KARI_KMK.Trim.PadLeft(Me.CodeLengthSettings.AccountItemCode)) & "', "
            strSql = strSql & " KARI_BUN_FL = " & PI_Struct.KARI_BUN_FL & ", "
            ' KARI_BUN_KMK1 2008.04.17 
            strSql = strSql & " KARI_BUN_KMK1 = '" & EscapeSql(PI_Struct.KARI_BUN_KMK1.Trim.PadLeft(Me.CodeLengthSettings.AccountItemCode)) & "', "
            ' KARI_BUN_KMK2 2008.04.17
            strSql = strSql & " KARI_BUN_KMK2 = '" & EscapeSql(PI_Struct.KARI_BUN_KMK2.Trim.PadLeft(Me.CodeLengthSettings.AccountItemCode)) & "', "
            strSql = strSql & " KARI_HJO_FL = " & PI_Struct.KARI_HJO_FL & ", "
            strSql = strSql & " KARI_TORISK_KBN = " & PI_Struct.KARI_TORISK_KBN & ", "
            strSql = strSql & " KASI_BMN_FL = " & PI_Struct.KASI_BMN_FL & ", "
            ' KASI_BMN 2008.04.17 
            strSql = strSql & " KASI_BMN = '" & EscapeSql(PI_Struct.KASI_BMN.Trim.PadLeft(Me.CodeLengthSettings.DepartmentCode)) & "', "
            ' KASI_KMK 2008.04.17 
            strSql = strSql & " KASI_KMK = '" & EscapeSql(PI_Struct.KASI_KMK.Trim.PadLeft(Me.CodeLengthSettings.AccountItemCode)) & "', "
            strSql = strSql & " KASI_BUN_FL = " & PI_Struct.KASI_BUN_FL & ", "
            ' KASI_BUN_KMK1 2008.04.17
            strSql = strSql & " KASI_BUN_KMK1 = '" & EscapeSql(PI_Struct.KASI_BUN_KMK1.Trim.PadLeft(Me.CodeLengthSettings.AccountItemCode)) & "', "
            ' KASI_BUN_KMK2 2008.04.17
            strSql = strSql & " KASI_BUN_KMK2 = '" & EscapeSql(PI_Struct.KASI_BUN_KMK2.Trim.PadLeft(Me.CodeLengthSettings.AccountItemCode)) & "', "
            strSql = strSql & " KASI_HJO_FL = " & PI_Struct.KASI_HJO_FL & ", "
            strSql = strSql & " KASI_TORISK_KBN = " & PI_Struct.KASI_TORISK_KBN & ", "
            strSql = strSql & " TEKIYOU = N'" & Com06.Com06_ForSql(PI_Struct.Description, False) & "', "
            strSql = strSql & " FUSEN_COLOR = " & PI_Struct.FUSEN_COLOR & ", "
            strSql = strSql & " FUSEN_MOJI = N'" & Com06.Com06_ForSql(PI_Struct.FUSEN_MOJI, False) & "', "
            strSql = strSql & " MNT_YMD = '" & EscapeSql(PI_MntYmd) & "', "
            strSql = strSql & " INPMAN = '" & EscapeSql(PI_Struct.INPMAN) & "', "
            ' Incrementing CNTER inside the same UPDATE ties the version change to the data
            ' change, which lets a later Lock_C83_BUGYO holding the old value detect this write.
            strSql = strSql & " CNTER = (CNTER + 1) "
            strSql = strSql & "WHERE "
            strSql = strSql & " TENKI_KBN = " & PI_Struct.TENKI_KBN & " AND "
            strSql = strSql & " DENKU_CD = '" & EscapeSql(PI_Struct.DENKU_CD) & "' AND "
            strSql = strSql & " KAISYA_CD = '" & EscapeSql(PI_Struct.CompanyCode) & "' "

            rtn = m_Com01.RunSql(strSql, intRecord)
            If rtn <> Com01Def.Com01Err.Ok Then
                If rtn = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbNewLine & _
                                "(奉行仕訳マスタ" & "　" & "転記種類" & "[" & PI_Struct.TENKI_KBN & "]" & "　" & "伝区コード" & "[" & PI_Struct.DENKU_CD & "])"
                    Exit Function
                Else
                    PO_ErrMsg = "奉行仕訳マスタの更新に失敗しました。" & vbNewLine & _
                                "(奉行仕訳マスタ" & "　" & "転記種類" & "[" & PI_Struct.TENKI_KBN & "]" & "　" & "伝区コード" & "[" & PI_Struct.DENKU_CD & "])"
                    Exit Function
                End If
            End If
            ' intRecord holds the affected-row count from RunSql; 0 means no row had this key.
            If intRecord = 0 Then
                PO_ErrMsg = "更新データがありませんでした。" & vbNewLine & _
                            "(奉行仕訳マスタ" & "　" & "転記種類" & "[" & PI_Struct.TENKI_KBN & "]" & "　" & "伝区コード" & "[" & PI_Struct.DENKU_CD & "])"
                Exit Function
            End If

            Update_C83_BUGYO = 0 'return OK

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Physically deletes the row for the key. The affected-row count is not checked, so deleting
    ''' an absent row still returns 0; DeleteOneMst learns of a missing row from Lock_C83_BUGYO's
    ''' -150 instead. LockErr and other failures both return -255, with different messages.
    ''' </summary>
    Public Function Delete_C83_BUGYO(ByVal PI_KaisyaCd As String, ByVal PI_TenkiKbn As Integer, ByVal PI_DenkuCd As String, ByRef PO_ErrMsg As String) As Integer
        Const C_SUB_NAME As String = "Delete_C83_BUGYO"
        Delete_C83_BUGYO = -255

        Try
            PO_ErrMsg = ""
            Dim rtn As Com01Def.Com01Err
            Dim strSql As String

            strSql = ""
            strSql = strSql & "DELETE FROM C83_BUGYO "
            strSql = strSql & "WHERE "
            strSql = strSql & " TENKI_KBN = " & PI_TenkiKbn & " AND "
            strSql = strSql & " DENKU_CD = '" & EscapeSql(PI_DenkuCd) & "' AND "
            strSql = strSql & " KAISYA_CD = '" & EscapeSql(PI_KaisyaCd) & "' "

            rtn = m_Com01.RunSql(strSql, 0)
            If rtn <> Com01Def.Com01Err.Ok Then
                If rtn = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbNewLine & _
                                "(奉行仕訳マスタ" & "　" & "転記種類" & "[" & PI_TenkiKbn & "]" & "　" & "伝区コード" & "[" & PI_DenkuCd & "])"
                    Exit Function
                Else
                    PO_ErrMsg = "奉行仕訳マスタの更新に失敗しました。" & vbNewLine & _
                                "(奉行仕訳マスタ" & "　" & "転記種類" & "[" & PI_TenkiKbn & "]" & "　" & "伝区コード" & "[" & PI_DenkuCd & "])"
                    Exit Function
                End If
            End If

            Delete_C83_BUGYO = 0 'return OK

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try
    End Function

#End Region


End Class
