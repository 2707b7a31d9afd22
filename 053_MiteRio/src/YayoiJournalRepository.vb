' Reads and writes C81_YAYOI rows, pairing each with its C06_DENKU category row. GetMstLst builds
' a list of YayoiJournalRecord values, one per active category, and marks whether a C81_YAYOI row
' exists for it yet. The caller edits that list, sets each entry's KousinSiji, and passes it to
' WriteFromList, which sends each entry to the single-record insert, update or delete method.
' Update and delete first lock the row and compare its CNTER with the value read earlier, so a
' change made elsewhere after the read is rejected. All database work goes through the one Com01
' given to the constructor, and a transaction is opened only by a method called with PI_CanCommit
' True. Methods return 0 on success and -255 on general failure with text in PO_ErrMsg; -100 and
' -150 mark concurrency conflicts, and GetMstLst also returns 15.
Option Strict On
Option Explicit On

Imports MiteRio.Com01Def

Public Class YayoiJournalRepository

    Private Const C_CLASS_NAME As String = "CLS_C81_Yayoi"

    ''' <summary>
    ''' Every query, command, transaction, commit and rollback in this class runs through this
    ''' object. A transaction begun by one method therefore also covers the statements issued by the
    ''' other methods until it is committed or rolled back.
    ''' </summary>
    Private m_Com01 As Com01

  
    ''' <summary>
    ''' Throws at once when no Com01 is given, so the other methods never check m_Com01 for Nothing.
    ''' The parameter is ByRef, but only the reference value is copied into m_Com01; reassigning the
    ''' caller's variable later does not change the object this instance uses.
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)

        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_C81_Yayoi初期化エラー  PI_Com01がNothingです")
        End If
        m_Com01 = PI_Com01

    End Sub


    ''' <summary>弥生仕訳マスタ情報格納構造体</summary>
    Public Structure YayoiJournalRecord


        ''' <summary>
        ''' KAISYA_CD, TENKI_KBN and DENKU_CD together select one C81_YAYOI row. The lock, update
        ''' and delete statements all filter on exactly these three, and the update never changes
        ''' them.
        ''' </summary>
        Public KAISYA_CD As String
        Public TENKI_KBN As Integer
        Public DENKU_CD As String
        Public SIKIBETU_FL As String
        Public DENPYO_NO As String
        Public KESSAN As String
        Public DENPYO_YMD As String
        Public KARI_KMK As String
        Public KARI_HJO As String
        Public KARI_BMN As String
        Public KARI_ZEIKBN As String
        ''' <summary>
        ''' The _GAK and _ZEI values are held as text and written as quoted string literals, the
        ''' same way as the other character columns.
        ''' </summary>
        Public KARI_GAK As String
        Public KARI_ZEI As String
        Public KASI_KMK As String
        Public KASI_HJO As String
        Public KASI_BMN As String
        Public KASI_ZEIKBN As String
        Public KASI_GAK As String
        Public KASI_ZEI As String
        Public TEKIYOU As String
        Public BANGOU As String
        Public KIJITU As String
        Public TORI_TYPE As Integer
        Public SEISEIMOTO As String
        Public FUSEN1 As Integer
        Public FUSEN2 As Integer
        Public TYOUSEI As String
        Public MEMO As String
        Public KARI_HJO_FL As Integer
        Public KASI_HJO_FL As Integer
        Public KARI_BMN_FL As Integer
        Public KASI_BMN_FL As Integer
        Public KARI_BUN_FL As Integer
        Public KASI_BUN_FL As Integer
        Public KARI_BUN_KMK1 As String
        Public KARI_BUN_KMK2 As String
        Public KASI_BUN_KMK1 As String
        Public KASI_BUN_KMK2 As String
        Public KARI_ZEI_ZERO_FL As Integer
        Public KASI_ZEI_ZERO_FL As Integer
        ''' <summary>
        ''' When a row is read, TRK_YMD and MNT_YMD receive formatted timestamp text. The insert and
        ''' update statements take both times from their PI_MntYmd argument instead, so changing
        ''' these fields has no effect on what is written.
        ''' </summary>
        Public TRK_YMD As String
        Public MNT_YMD As String
        Public INPMAN As String
        ''' <summary>
        ''' CNTER acts as the row's version counter. It is 0 after an insert and grows by one on
        ''' each update. A value of -1 means the record was never read from the table, and
        ''' Lock_C81_YAYOI then skips the version comparison.
        ''' </summary>
        Public CNTER As Integer


        'チェック用
        Public KousinSiji As UpdateAction

        ''' <summary>
        ''' ExistFlg is set only by SetToStruct, from whether the join found a journal row.
        ''' WriteFromList chooses its action from KousinSiji alone, so the caller must turn this
        ''' flag into Add or Update.
        ''' </summary>
        Public ExistFlg As Boolean  '登録有？（DB上に存在する？）
        Public IsEdited As Boolean    '編集フラグ（１件でも編集があった場合にセット）
        Public DelChk As Boolean    '削除チェック値（画面上で削除チェックされているか？）

        'Ｃ０６伝票区分マスタ情報
        Public C06_DENKU_CD As String
        ''' <summary>
        ''' The C06_ fields come from the C06_DENKU side of the join and are filled for every
        ''' record, matched or not. None of the insert, update or delete statements read them.
        ''' </summary>
        Public C06_DENKU_RM As String
        Public C06_GENKAKE_FL As FKDef.genmGenKakeFl   '原稼負債
        Public C06_URIK_FUGO As Integer             '売上計上符号
        Public C06_KAIK_FUGO As Integer             '売掛金計上符号
        Public C06_MUKE_FUGO As Integer             '未収入金計上符号
        Public C06_MHAR_FUGO As Integer             '前払金計上符号
        Public C06_UTIWAKE_FL As FKDef.genmUtiwakeFl

        'C06_DENKU からC81_YAYOIを新規レコード作成する場合の初期値としての設定値
        Public Sub Initialize()
            ' Initialize resets every field, including the check and C06_ fields. SetToStruct
            ' calls it first, so nothing from a previously read row carries over into the reused
            ' structure.
            KAISYA_CD = ""
            TENKI_KBN = 0
            DENKU_CD = ""
            SIKIBETU_FL = ""
            DENPYO_NO = ""
            KESSAN = ""
            DENPYO_YMD = ""
            KARI_KMK = ""
            KARI_HJO = ""
            KARI_BMN = ""
            KARI_ZEIKBN = ""
            KARI_GAK = ""
            KARI_ZEI = ""
            KASI_KMK = ""
            KASI_HJO = ""
            KASI_BMN = ""
            KASI_ZEIKBN = ""
            KASI_GAK = ""
            KASI_ZEI = ""
            TEKIYOU = ""
            BANGOU = ""
            KIJITU = ""
            TORI_TYPE = 0
            SEISEIMOTO = ""
            FUSEN1 = 0
            FUSEN2 = 0
            TYOUSEI = ""
            MEMO = ""
            KARI_HJO_FL = 0
            KASI_HJO_FL = 0
            KARI_BMN_FL = 0
            KASI_BMN_FL = 0
            KARI_BUN_FL = 0
            KASI_BUN_FL = 0
            KARI_BUN_KMK1 = ""
            KARI_BUN_KMK2 = ""
            KASI_BUN_KMK1 = ""
            KASI_BUN_KMK2 = ""
            KARI_ZEI_ZERO_FL = 0
            KASI_ZEI_ZERO_FL = 0
            TRK_YMD = ""
            MNT_YMD = ""
            INPMAN = ""
            ' -1 marks that no version was read, so a later update or delete of this record skips
            ' the CNTER comparison in Lock_C81_YAYOI.
            CNTER = -1
            ' A fresh record starts as Skip, so WriteFromList issues nothing for it until the
            ' caller sets Add, Update or Del.
            KousinSiji = UpdateAction.Skip
            ExistFlg = False
            IsEdited = False
            ' The default True here matches what SetToStruct keeps for categories without a
            ' journal row. Records read from the table are switched to False.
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
    ''' WriteFromList uses these values in its Select Case. Skip, and any value not listed, matches
    ''' no case and causes no database work.
    ''' </summary>
    Public Enum UpdateAction As Integer
        Del = -1    '削除
        Skip = 0    '何もしない
        Add = 1     ' 追加する
        Update = 2     '更新する
    End Enum

    ''' <summary>弥生仕訳マスターのリスト取得</summary>
    ''' <remarks>
    ''' <para>作成情報：10/16/2020</para>
    ''' </remarks>
    Public Function GetMstLst(ByVal PI_DenBnrCd As String, ByVal PI_TenkiKbn As Integer, ByRef PO_MstList As List(Of YayoiJournalRecord), ByRef PO_ErrMsg As String,
                              Optional ByVal PI_DenBnrCd2 As String = "") As Integer

        ' The result starts at -255, so every Exit Try path reports failure unless the result is
        ' replaced. The only replacements are 15 for an Inv result from ExecuteAdapter and 0 after
        ' the list has been filled.
        GetMstLst = -255

        Dim err As Com01Def.Com01Err
        Dim strSQL As String
        Dim ds As DataSet = Nothing
        Dim tGetStruct As New YayoiJournalRecord
        Dim dt As DataTable
        Dim dr As DataRow
        Dim i As Integer

        Try

            PO_ErrMsg = ""

            ' The list is filled in place, so the caller must create it. Passing Nothing returns
            ' -255 with a message.
            If PO_MstList Is Nothing Then
                PO_ErrMsg = "仕訳マスタを設定するリストがNothingです"
                Exit Try
            End If

            ' The list is cleared before the query runs. If the read then fails, the caller never
            ' sees entries left over from an earlier call.
            PO_MstList.Clear()

            strSQL = MakeSqlRead(PI_DenBnrCd, PI_TenkiKbn, PI_DenBnrCd2)

            ds = New DataSet
            err = m_Com01.ExecuteAdapter(strSQL, ds, "")

            If err <> Com01Def.Com01Err.Ok Then
                ' Inv is returned as 15 and leaves PO_ErrMsg empty. Every other failure code keeps
                ' -255 and gets a message.
                If err = Com01Def.Com01Err.Inv Then
                    GetMstLst = 15
                Else
                    PO_ErrMsg = "弥生仕訳マスタの読み込みに失敗しました。"
                End If
                Exit Try
            End If

            dt = ds.Tables(0)
            ' One record is added per returned C06_DENKU row, including categories with no journal
            ' row. tGetStruct is reused, which works because YayoiJournalRecord is a Structure:
            ' each Add stores a copy. For example, three active categories where only one has a
            ' C81_YAYOI row give three entries, one with ExistFlg True and two with ExistFlg
            ' False.
            For i = 0 To dt.Rows.Count - 1
                dr = dt.Rows(i)
                SetToStruct(dr, tGetStruct)
                PO_MstList.Add(tGetStruct)
            Next i
            dt = Nothing

            GetMstLst = 0

        Catch ex As Exception
            ' The first frame of a StackTrace created here is this method. The message therefore
            ' ends with a blank line, then the declaring class name and the method name. The other
            ' methods build their messages the same way.
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + st.GetFrame(0).GetMethod.Name
        Finally
            ' Disposing in Finally releases the DataSet on every exit path. Any error from Dispose
            ' is swallowed, so it cannot replace the result or the message already set.
            If ds IsNot Nothing Then
                Try
                    ds.Dispose()
                    ds = Nothing
                Catch ex As Exception
                End Try
            End If
        End Try

    End Function

    ''' <summary>SQL(固定帳票参照用)の作成</summary>
    Private Function MakeSqlRead(ByVal PI_DenBnrCd As String, ByVal PI_TenkiKbn As Integer, Optional ByVal PI_DenBnrCd2 As String = "") As String

        ' C06_DENKU is the driving table. Every category that passes the filters appears once in
        ' the result, whether or not a C81_YAYOI row exists for it.
        Dim strSQL As String

        strSQL = ""

        strSQL += "SELECT "
        strSQL += " DK.DENKU_CD AS C06_DENKU_CD, "
        strSQL += " DK.DENKU_RM AS C06_DENKU_RM, "
        strSQL += " DK.GENKAKE_FL AS C06_GENKAKE_FL, "
        strSQL += " DK.URIK_FUGO AS C06_URIK_FUGO, "
        strSQL += " DK.KAIK_FUGO AS C06_KAIK_FUGO, "
        strSQL += " DK.MUKE_FUGO AS C06_MUKE_FUGO, "
        strSQL += " DK.MHAR_FUGO AS C06_MHAR_FUGO, "
        strSQL += " DK.UTIWAKE_FL AS C06_UTIWAKE_FL, "
        strSQL += " YSM.* "
        strSQL += "FROM "
        strSQL += " C06_DENKU AS DK "
        ' TENKI_KBN is tested inside the ON clause, not in WHERE. A category with no row for this
        ' TENKI_KBN still returns, with NULL journal columns. Moving the test to WHERE would drop
        ' those categories from the list.
        strSQL += " LEFT JOIN C81_YAYOI AS YSM ON "
        strSQL += "  (DK.KAISYA_CD = YSM.KAISYA_CD AND "
        strSQL += "   DK.DENKU_CD = YSM.DENKU_CD AND "
        strSQL += "   YSM.TENKI_KBN = " & PI_TenkiKbn & ") "
        strSQL += "WHERE "
        ' Only categories whose SIWAKE_FL equals Ari and whose SIYO_KBN equals SiyoOn are listed.
        ' The enum members are written into the SQL as their integer values through CInt.
        strSQL += " DK.SIWAKE_FL = " & CInt(FKDef.genmSiwakeFl.Ari) & " AND "
        strSQL += " DK.SIYO_KBN = " & CInt(FKDef.genmSiyoKbn.SiyoOn) & " AND "


        ' With an empty second code the filter is a plain equality. Otherwise both codes go into
        ' an IN list; for example, "A" and "B" give DEN_BNR_CD IN ('A', 'B'). String values pass
        ' through Com06_ForSql before being quoted, while PI_TenkiKbn is concatenated as a number.
        If PI_DenBnrCd2 = "" Then
            strSQL += " DK.DEN_BNR_CD = '" & Com06.Com06_ForSql(PI_DenBnrCd, False) & "' AND "
        Else
            strSQL += " DK.DEN_BNR_CD IN ('" & Com06.Com06_ForSql(PI_DenBnrCd, False) & "', '" & Com06.Com06_ForSql(PI_DenBnrCd2, False) & "') AND "
        End If

        ' The company comes from the global FK01.gstrKaiCd, not from a parameter, so the list
        ' always belongs to the company currently set there. The join also requires the same
        ' KAISYA_CD on both tables.
        strSQL += " DK.KAISYA_CD = '" & Com06.Com06_ForSql(FK01.gstrKaiCd, False) & "' "

        strSQL += "ORDER BY "
        strSQL += " DK.DENKU_CD "

        Return strSQL
    End Function

    ''' <summary>読み込んだレコードを構造体に設定</summary>
    Private Sub SetToStruct(ByRef PI_dr As DataRow, ByRef PO_Struct As YayoiJournalRecord)

        ' Initialize runs first, so an unmatched row ends up with all defaults, including CNTER -1
        ' and KousinSiji Skip.
        PO_Struct.Initialize()

        ' "DENKU_CD" here is the C81_YAYOI column delivered by YSM.*, because the category's own
        ' code is aliased C06_DENKU_CD. A NULL value means the LEFT JOIN found no journal row.
        If IsDBNull(PI_dr("DENKU_CD")) Then
            PO_Struct.ExistFlg = False      'レコード無し（新規登録可能）
            PO_Struct.IsEdited = False        '未編集
            PO_Struct.DelChk = True         '削除
        Else

            ' String columns are trimmed, so values stored with trailing padding come back without
            ' it.
            PO_Struct.KAISYA_CD = CStr(PI_dr("KAISYA_CD")).Trim
            PO_Struct.TENKI_KBN = CInt(PI_dr("TENKI_KBN"))
            PO_Struct.DENKU_CD = CStr(PI_dr("DENKU_CD")).Trim
            PO_Struct.SIKIBETU_FL = CStr(PI_dr("SIKIBETU_FL")).Trim
            PO_Struct.DENPYO_NO = CStr(PI_dr("DENPYO_NO")).Trim
            PO_Struct.KESSAN = CStr(PI_dr("KESSAN")).Trim
            PO_Struct.DENPYO_YMD = CStr(PI_dr("DENPYO_YMD")).Trim
            PO_Struct.KARI_KMK = CStr(PI_dr("KARI_KMK")).Trim
            PO_Struct.KARI_HJO = CStr(PI_dr("KARI_HJO")).Trim
            PO_Struct.KARI_BMN = CStr(PI_dr("KARI_BMN")).Trim
            PO_Struct.KARI_ZEIKBN = CStr(PI_dr("KARI_ZEIKBN")).Trim
            PO_Struct.KARI_GAK = CStr(PI_dr("KARI_GAK")).Trim
            PO_Struct.KARI_ZEI = CStr(PI_dr("KARI_ZEI")).Trim
            PO_Struct.KASI_KMK = CStr(PI_dr("KASI_KMK")).Trim
            PO_Struct.KASI_HJO = CStr(PI_dr("KASI_HJO")).Trim
            PO_Struct.KASI_BMN = CStr(PI_dr("KASI_BMN")).Trim
            PO_Struct.KASI_ZEIKBN = CStr(PI_dr("KASI_ZEIKBN")).Trim
            PO_Struct.KASI_GAK = CStr(PI_dr("KASI_GAK")).Trim
            PO_Struct.KASI_ZEI = CStr(PI_dr("KASI_ZEI")).Trim
            PO_Struct.TEKIYOU = CStr(PI_dr("TEKIYOU")).Trim
            PO_Struct.BANGOU = CStr(PI_dr("BANGOU")).Trim
            PO_Struct.KIJITU = CStr(PI_dr("KIJITU")).Trim
            PO_Struct.TORI_TYPE = CInt(PI_dr("TORI_TYPE"))
            PO_Struct.SEISEIMOTO = CStr(PI_dr("SEISEIMOTO")).Trim
            PO_Struct.FUSEN1 = CInt(PI_dr("FUSEN1"))
            PO_Struct.FUSEN2 = CInt(PI_dr("FUSEN2"))
            PO_Struct.TYOUSEI = CStr(PI_dr("TYOUSEI")).Trim
            PO_Struct.MEMO = CStr(PI_dr("MEMO")).Trim
            PO_Struct.KARI_HJO_FL = CInt(PI_dr("KARI_HJO_FL"))
            PO_Struct.KASI_HJO_FL = CInt(PI_dr("KASI_HJO_FL"))
            PO_Struct.KARI_BMN_FL = CInt(PI_dr("KARI_BMN_FL"))
            PO_Struct.KASI_BMN_FL = CInt(PI_dr("KASI_BMN_FL"))
            PO_Struct.KARI_BUN_FL = CInt(PI_dr("KARI_BUN_FL"))
            PO_Struct.KASI_BUN_FL = CInt(PI_dr("KASI_BUN_FL"))
            PO_Struct.KARI_BUN_KMK1 = CStr(PI_dr("KARI_BUN_KMK1")).Trim
            PO_Struct.KARI_BUN_KMK2 = CStr(PI_dr("KARI_BUN_KMK2")).Trim
            PO_Struct.KASI_BUN_KMK1 = CStr(PI_dr("KASI_BUN_KMK1")).Trim
            PO_Struct.KASI_BUN_KMK2 = CStr(PI_dr("KASI_BUN_KMK2")).Trim
            PO_Struct.KARI_ZEI_ZERO_FL = CInt(PI_dr("KARI_ZEI_ZERO_FL"))
            PO_Struct.KASI_ZEI_ZERO_FL = CInt(PI_dr("KASI_ZEI_ZERO_FL"))
            ' Both timestamps are formatted with a fixed pattern and the invariant culture, so the
            ' text does not depend on the machine's regional settings.
            PO_Struct.TRK_YMD = CDate(PI_dr("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.MNT_YMD = CDate(PI_dr("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.INPMAN = CStr(PI_dr("INPMAN")).Trim
            ' The CNTER read here is the value a later UpdateOneMst or DeleteOneMst passes to
            ' Lock_C81_YAYOI as the expected version.
            PO_Struct.CNTER = CInt(PI_dr("CNTER"))
            PO_Struct.ExistFlg = True           'レコード有り
            PO_Struct.IsEdited = False            '未編集
            PO_Struct.DelChk = False
        End If

        ' The C06_ columns are copied in both branches, so every record carries its category data.
        PO_Struct.C06_DENKU_CD = CStr(PI_dr("C06_DENKU_CD")).Trim
        PO_Struct.C06_DENKU_RM = CStr(PI_dr("C06_DENKU_RM")).Trim
        ' The integer flags are converted to enum types with CType, which does not check that the
        ' value is a defined member.
        PO_Struct.C06_GENKAKE_FL = CType(CInt(PI_dr("C06_GENKAKE_FL")), FKDef.genmGenKakeFl)
        PO_Struct.C06_URIK_FUGO = CInt(PI_dr("C06_URIK_FUGO"))
        PO_Struct.C06_KAIK_FUGO = CInt(PI_dr("C06_KAIK_FUGO"))
        PO_Struct.C06_MUKE_FUGO = CInt(PI_dr("C06_MUKE_FUGO"))
        PO_Struct.C06_MHAR_FUGO = CInt(PI_dr("C06_MHAR_FUGO"))
        PO_Struct.C06_UTIWAKE_FL = CType(CInt(PI_dr("C06_UTIWAKE_FL")), FKDef.genmUtiwakeFl)

    End Sub


    ''' <summary>Insert,Update,Delete(リスト一括)</summary>
    Public Function WriteFromList(ByRef PI_MstLst As List(Of YayoiJournalRecord), ByVal PI_MntYmd As String,
                                  ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' A Nothing or empty list returns 0 at once, without opening a transaction or touching the
        ' database.
        WriteFromList = -255

        Dim ret As Integer
        Dim bTrnFlg As Boolean = False


        Try

            PO_ErrMsg = ""

            If PI_MstLst Is Nothing Then
                WriteFromList = 0
                Exit Try
            End If
            If PI_MstLst.Count = 0 Then
                WriteFromList = 0
                Exit Try
            End If

            ' With PI_CanCommit True, one transaction covers the whole list. bTrnFlg records that
            ' it is open, so Finally rolls it back on any early exit.
            If PI_CanCommit = True Then

                'トランザクション開始
                If m_Com01.BeginTrans() <> Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                bTrnFlg = True
            End If

            ' Entries are processed in list order, and processing stops at the first failure. With
            ' its own transaction, every earlier statement is rolled back. With PI_CanCommit
            ' False, earlier statements remain in whatever transaction the caller holds.
            For i As Integer = 0 To PI_MstLst.Count - 1

                Select Case PI_MstLst.Item(i).KousinSiji

                    Case UpdateAction.Add

                        ' Each single-record method is called with PI_CanCommit False, so it
                        ' neither begins nor commits a transaction of its own; its message flows
                        ' back through PO_ErrMsg. An insert failure leaves this method's result at
                        ' -255.
                        ret = InsertOneMst(PI_MstLst.Item(i), PI_MntYmd, False, PO_ErrMsg)
                        If ret <> 0 Then
                            Exit Try
                        End If

                    Case UpdateAction.Update

                        ret = UpdateOneMst(PI_MstLst.Item(i), PI_MntYmd, False, PO_ErrMsg)
                        ' -100 and -150 are passed up so the caller can tell a concurrency
                        ' conflict from other failures. For example, an entry read with CNTER 3
                        ' whose row is now at 4 makes the lock return -100, and this method then
                        ' returns -100 after rolling back.
                        If ret = -100 OrElse ret = -150 Then
                            WriteFromList = ret
                            Exit Try
                        ElseIf ret <> 0 Then
                            Exit Try
                        End If

                    Case UpdateAction.Del

                        ret = DeleteOneMst(PI_MstLst.Item(i), PI_MntYmd, False, PO_ErrMsg)
                        If ret = -100 OrElse ret = -150 Then
                            WriteFromList = ret
                            Exit Try
                        ElseIf ret <> 0 Then
                            Exit Try
                        End If

                End Select

            Next i

            ' bTrnFlg is cleared right after the commit so the Finally block does not roll the
            ' work back.
            If PI_CanCommit = True Then
                m_Com01.Commit()
                bTrnFlg = False
            End If

            WriteFromList = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + st.GetFrame(0).GetMethod.Name
        Finally
            ' A rollback happens only when this method opened the transaction and did not reach
            ' the commit. This covers both Exit Try paths and exceptions.
            If PI_CanCommit = True Then
                If bTrnFlg = True Then
                    m_Com01.RollBack()
                    bTrnFlg = False
                End If
            End If
        End Try

    End Function

    ''' <summary>弥生仕訳マスター単一レコードInsert</summary>
    Public Function InsertOneMst(ByRef PI_Struct As YayoiJournalRecord, ByVal PI_MntYmd As String,
                                 ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' InsertOneMst wraps Insert_C81_YAYOI in an optional transaction. It has no lock step,
        ' since there is no existing row whose version could be compared; a duplicate key is
        ' reported by the insert itself.
        InsertOneMst = -255

        Dim bTrnFlg As Boolean = False

        Try

            PO_ErrMsg = ""

            If PI_CanCommit = True Then

                'トランザクション開始
                If m_Com01.BeginTrans() = Com01Err.Ok Then
                    bTrnFlg = True
                Else
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If

            End If

            ' 弥生仕訳マスタ
            If Insert_C81_YAYOI(PI_Struct, PI_MntYmd, PO_ErrMsg) <> 0 Then
                ' Any nonzero result from the insert leaves -255 here, with the insert's message.
                Exit Try
            End If

            If PI_CanCommit = True Then
                m_Com01.Commit()
                bTrnFlg = False
            End If

            InsertOneMst = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + st.GetFrame(0).GetMethod.Name
        Finally
            If PI_CanCommit = True Then
                If bTrnFlg = True Then
                    m_Com01.RollBack()
                    bTrnFlg = False
                End If
            End If
        End Try

    End Function


    ''' <summary>弥生仕訳マスタ単一レコードUpdate</summary>
    Public Function UpdateOneMst(ByRef PI_Struct As YayoiJournalRecord, ByVal PI_MntYmd As String,
                                 ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' UpdateOneMst locks the row and checks its version, then runs the update, all inside a
        ' transaction. The transaction is its own when PI_CanCommit is True, otherwise the
        ' caller's.
        UpdateOneMst = -255

        Dim ret As Integer
        Dim bTrnFlg As Boolean = False


        Try

            PO_ErrMsg = ""

            If PI_CanCommit = True Then
                'トランザクション開始
                If m_Com01.BeginTrans() = Com01Err.Ok Then
                    bTrnFlg = True
                Else
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
            End If

            ' ロック
            ret = Lock_C81_YAYOI(PI_Struct.KAISYA_CD, PI_Struct.TENKI_KBN, PI_Struct.DENKU_CD, PO_ErrMsg, PI_Struct.CNTER)
            ' The lock must come before the update in the same transaction. UPDLOCK keeps the row
            ' locked until the transaction ends, so no other session can change it between the
            ' CNTER check and the UPDATE. The structure's CNTER is the expected version; -1 skips
            ' the check.
            If ret = -100 OrElse ret = -150 Then
                UpdateOneMst = ret
                Exit Try
            ElseIf ret <> 0 Then
                Exit Try
            End If

            ' 弥生仕訳マスタ
            ret = Update_C81_YAYOI(PI_Struct, PI_MntYmd, PO_ErrMsg)
            ' Any update failure gives -255, including a statement that affected no row.
            If ret <> 0 Then
                Exit Try
            End If

            If PI_CanCommit = True Then
                m_Com01.Commit()
                bTrnFlg = False
            End If

            UpdateOneMst = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + st.GetFrame(0).GetMethod.Name
        Finally
            If PI_CanCommit = True Then
                If bTrnFlg = True Then
                    m_Com01.RollBack()
                    bTrnFlg = False
                End If
            End If
        End Try

    End Function

    ''' <summary>弥生仕訳マスタ単一レコードDelete</summary>
    Public Function DeleteOneMst(ByRef PI_Struct As YayoiJournalRecord, ByVal PI_MntYmd As String,
                                 ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' DeleteOneMst follows the same pattern as UpdateOneMst: lock and version check first,
        ' then a delete by key, with -100 and -150 passed through unchanged.
        DeleteOneMst = -255

        Dim ret As Integer
        Dim bTrnFlg As Boolean = False


        Try

            PO_ErrMsg = ""

            If PI_CanCommit = True Then
                'トランザクション開始
                If m_Com01.BeginTrans() = Com01Err.Ok Then
                    bTrnFlg = True
                Else
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
            End If

            ' ロック
            ret = Lock_C81_YAYOI(PI_Struct.KAISYA_CD, PI_Struct.TENKI_KBN, PI_Struct.DENKU_CD, PO_ErrMsg, PI_Struct.CNTER)
            ' -100 means the row changed after it was read, and -150 means it is reported as gone.
            ' Either way the delete is not attempted.
            If ret = -100 OrElse ret = -150 Then
                DeleteOneMst = ret
                Exit Try
            ElseIf ret <> 0 Then
                Exit Try
            End If

            ' C81_YAYOI
            ret = Delete_C81_YAYOI(PI_Struct.KAISYA_CD, PI_Struct.TENKI_KBN, PI_Struct.DENKU_CD, PO_ErrMsg)
            If ret <> 0 Then
                Exit Try
            End If


            ' bTrnFlg is cleared after the commit so Finally does not undo the delete.
            If PI_CanCommit = True Then
                m_Com01.Commit()
                bTrnFlg = False
            End If

            DeleteOneMst = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + st.GetFrame(0).GetMethod.Name
        Finally
            If PI_CanCommit = True Then
                If bTrnFlg = True Then
                    m_Com01.RollBack()
                    bTrnFlg = False
                End If
            End If
        End Try

    End Function


    ''' <summary>
    ''' テーブルロック(弥生仕訳マスタ)
    ''' </summary>
    Public Function Lock_C81_YAYOI(ByVal PI_KaisyaCd As String, ByVal PI_TenkiKbn As Integer, ByVal PI_DenkuCd As String, ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = -1) As Integer

        ' Returns 0 when the row is locked and its version matches. It returns -150 when
        ' ExecuteAdapter reports Inv, -100 when CNTER differs from PI_OldCnter, and -255 for lock
        ' contention or any other failure.
        Lock_C81_YAYOI = -255

        Dim err As Com01Def.Com01Err
        Dim strSQL As String
        Dim ds As DataSet = Nothing


        Try

            PO_ErrMsg = ""

            strSQL = ""
            ' WITH (UPDLOCK) is a SQL Server hint. It takes an update lock on the row being read
            ' and holds it until the transaction ends, which blocks other updaters but still
            ' allows plain reads.
            strSQL += "SELECT CNTER FROM C81_YAYOI WITH (UPDLOCK) "
            strSQL += "WHERE "
            strSQL += " TENKI_KBN = " & PI_TenkiKbn & " AND "
            strSQL += " DENKU_CD = '" & Com06.Com06_ForSql(PI_DenkuCd, False) & "' AND "
            strSQL += " KAISYA_CD = '" & Com06.Com06_ForSql(PI_KaisyaCd, False) & "' "

            ds = New DataSet
            err = m_Com01.ExecuteAdapter(strSQL, ds, "")

            If err <> Com01Def.Com01Err.Ok Then

                ' Lock contention keeps -255 and only changes the message. Only Inv gets its own
                ' return code.
                If err = Com01Err.LockErr Then
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" & vbCrLf &
                                "(弥生仕訳マスタ　転記種類[" & PI_TenkiKbn & "]　伝区コード[" & PI_DenkuCd & "])"
                ElseIf err = Com01Err.Inv Then

                    Lock_C81_YAYOI = -150
                    PO_ErrMsg = "対象の弥生仕訳マスタは他端末もしくは自端末により削除されています。" & vbCrLf &
                                "(弥生仕訳マスタ　転記種類[" & PI_TenkiKbn & "]　伝区コード[" & PI_DenkuCd & "])"

                ElseIf err <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "対象の弥生仕訳マスタのロックに失敗しました。" & vbCrLf &
                                "(弥生仕訳マスタ　転記種類[" & PI_TenkiKbn & "]　伝区コード[" & PI_DenkuCd & "])"
                End If
                Exit Try
            End If

            ' Only the first returned row is compared, because the three key columns select a
            ' single row. For example, with a read value of 5, a row still at 5 passes, while a
            ' row at 6 after another update returns -100.
            If PI_OldCnter <> -1 Then
                If CInt(ds.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
                    Lock_C81_YAYOI = -100
                    PO_ErrMsg = "対象の弥生仕訳マスタに対して他端末もしくは自端末により更新処理が行われています。" & vbCrLf &
                                "(弥生仕訳マスタ　転記種類[" & PI_TenkiKbn & "]　伝区コード[" & PI_DenkuCd & "])"
                    Exit Try
                End If
            End If

            Lock_C81_YAYOI = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + st.GetFrame(0).GetMethod.Name
        Finally
            If ds IsNot Nothing Then
                Try
                    ds.Dispose()
                    ds = Nothing
                Catch ex As Exception
                End Try
            End If
        End Try

    End Function

    ''' <summary>
    ''' 弥生仕訳マスタテーブル追加
    ''' </summary>
    Public Function Insert_C81_YAYOI(ByRef PI_Struct As YayoiJournalRecord, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer

        ' Insert_C81_YAYOI writes every column from the structure except TRK_YMD, MNT_YMD and
        ' CNTER, which are set below.
        Insert_C81_YAYOI = -255

        Try

            Dim err As Com01Def.Com01Err
            Dim strSQL As String
            Dim ln As Integer

            PO_ErrMsg = ""

            strSQL = ""
            strSQL += "INSERT INTO C81_YAYOI ("
            strSQL += " KAISYA_CD, "
            strSQL += " TENKI_KBN, "
            strSQL += " DENKU_CD, "
            strSQL += " SIKIBETU_FL, "
            strSQL += " DENPYO_NO, "
            strSQL += " KESSAN, "
            strSQL += " DENPYO_YMD, "
            strSQL += " KARI_KMK, "
            strSQL += " KARI_HJO, "
            strSQL += " KARI_BMN, "
            strSQL += " KARI_ZEIKBN, "
            strSQL += " KARI_GAK, "
            strSQL += " KARI_ZEI, "
            strSQL += " KASI_KMK, "
            strSQL += " KASI_HJO, "
            strSQL += " KASI_BMN, "
            strSQL += " KASI_ZEIKBN, "
            strSQL += " KASI_GAK, "
            strSQL += " KASI_ZEI, "
            strSQL += " TEKIYOU, "
            strSQL += " BANGOU, "
            strSQL += " KIJITU, "
            strSQL += " TORI_TYPE, "
            strSQL += " SEISEIMOTO, "
            strSQL += " FUSEN1, "
            strSQL += " FUSEN2, "
            strSQL += " TYOUSEI, "
            strSQL += " MEMO, "
            strSQL += " KARI_HJO_FL, "
            strSQL += " KASI_HJO_FL, "
            strSQL += " KARI_BMN_FL, "
            strSQL += " KASI_BMN_FL, "
            strSQL += " KARI_BUN_FL, "
            strSQL += " KASI_BUN_FL, "
            strSQL += " KARI_BUN_KMK1, "
            strSQL += " KARI_BUN_KMK2, "
            strSQL += " KASI_BUN_KMK1, "
            strSQL += " KASI_BUN_KMK2, "
            strSQL += " KARI_ZEI_ZERO_FL, "
            strSQL += " KASI_ZEI_ZERO_FL, "
            strSQL += " TRK_YMD, "
            strSQL += " MNT_YMD, "
            strSQL += " INPMAN, "
            strSQL += " CNTER "
            strSQL += ") VALUES ("
            strSQL += " '" & Com06.Com06_ForSql(PI_Struct.KAISYA_CD, False) & "', "
            strSQL += " " & PI_Struct.TENKI_KBN & ", "
            strSQL += " '" & Com06.Com06_ForSql(PI_Struct.DENKU_CD, False) & "', "
            strSQL += " '" & Com06.Com06_ForSql(PI_Struct.SIKIBETU_FL, False) & "', "
            strSQL += " '" & Com06.Com06_ForSql(PI_Struct.DENPYO_NO, False) & "', "
            strSQL += " '" & Com06.Com06_ForSql(PI_Struct.KESSAN, False) & "', "
            strSQL += " '" & Com06.Com06_ForSql(PI_Struct.DENPYO_YMD, False) & "', "
            ' The N prefix makes these Unicode literals. It is used for KARI_KMK, KARI_HJO,
            ' KARI_BMN, their KASI_ counterparts, TEKIYOU, MEMO and the _BUN_KMK columns; the
            ' other strings are plain literals.
            strSQL += " N'" & Com06.Com06_ForSql(PI_Struct.KARI_KMK, False) & "', "
            strSQL += " N'" & Com06.Com06_ForSql(PI_Struct.KARI_HJO, False) & "', "
            strSQL += " N'" & Com06.Com06_ForSql(PI_Struct.KARI_BMN, False) & "', "
            strSQL += " '" & Com06.Com06_ForSql(PI_Struct.KARI_ZEIKBN, False) & "', "
            strSQL += " '" & Com06.Com06_ForSql(PI_Struct.KARI_GAK, False) & "', "
            strSQL += " '" & Com06.Com06_ForSql(PI_Struct.KARI_ZEI, False) & "', "
            strSQL += " N'" & Com06.Com06_ForSql(PI_Struct.KASI_KMK, False) & "', "
            strSQL += " N'" & Com06.Com06_ForSql(PI_Struct.KASI_HJO, False) & "', "
            strSQL += " N'" & Com06.Com06_ForSql(PI_Struct.KASI_BMN, False) & "', "
            strSQL += " '" & Com06.Com06_ForSql(PI_Struct.KASI_ZEIKBN, False) & "', "
            strSQL += " '" & Com06.Com06_ForSql(PI_Struct.KASI_GAK, False) & "', "
            strSQL += " '" & Com06.Com06_ForSql(PI_Struct.KASI_ZEI, False) & "', "
            strSQL += " N'" & Com06.Com06_ForSql(PI_Struct.TEKIYOU, False) & "', "
            strSQL += " '" & Com06.Com06_ForSql(PI_Struct.BANGOU, False) & "', "
            strSQL += " '" & Com06.Com06_ForSql(PI_Struct.KIJITU, False) & "', "
            strSQL += " " & PI_Struct.TORI_TYPE & ", "
            strSQL += " '" & Com06.Com06_ForSql(PI_Struct.SEISEIMOTO, False) & "', "
            strSQL += " " & PI_Struct.FUSEN1 & ", "
            strSQL += " " & PI_Struct.FUSEN2 & ", "
            strSQL += " '" & Com06.Com06_ForSql(PI_Struct.TYOUSEI, False) & "', "
            strSQL += " N'" & Com06.Com06_ForSql(PI_Struct.MEMO, False) & "', "
            strSQL += " " & PI_Struct.KARI_HJO_FL & ", "
            strSQL += " " & PI_Struct.KASI_HJO_FL & ", "
            strSQL += " " & PI_Struct.KARI_BMN_FL & ", "
            strSQL += " " & PI_Struct.KASI_BMN_FL & ", "
            strSQL += " " & PI_Struct.KARI_BUN_FL & ", "
            strSQL += " " & PI_Struct.KASI_BUN_FL & ", "
            strSQL += " N'" & Com06.Com06_ForSql(PI_Struct.KARI_BUN_KMK1, False) & "', "
            strSQL += " N'" & Com06.Com06_ForSql(PI_Struct.KARI_BUN_KMK2, False) & "', "
            strSQL += " N'" & Com06.Com06_ForSql(PI_Struct.KASI_BUN_KMK1, False) & "', "
            strSQL += " N'" & Com06.Com06_ForSql(PI_Struct.KASI_BUN_KMK2, False) & "', "
            strSQL += " " & PI_Struct.KARI_ZEI_ZERO_FL & ", "
            strSQL += " " & PI_Struct.KASI_ZEI_ZERO_FL & ", "
            ' Both TRK_YMD and MNT_YMD take PI_MntYmd, so a new row has equal creation and
            ' maintenance times. The structure's own date fields are not used.
            strSQL += " '" & Com06.Com06_ForSql(PI_MntYmd, False) & "', "
            strSQL += " '" & Com06.Com06_ForSql(PI_MntYmd, False) & "', "
            strSQL += " '" & Com06.Com06_ForSql(PI_Struct.INPMAN, False) & "', "
            ' CNTER always starts at 0, whatever value the structure holds. The first update then
            ' raises it to 1.
            strSQL += " " & 0 & " "
            strSQL += ") "

            ' Success is judged only by the returned status; the affected-row count in ln is not
            ' examined.
            err = m_Com01.RunSql(strSQL, ln)

            If err <> Com01Def.Com01Err.Ok Then
                ' PrKeyErr means a row with the same key already exists. For example, two
                ' terminals that both read a category with no row may both try to add one, and the
                ' second insert is refused.
                If err = Com01Def.Com01Err.PrKeyErr Then
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf &
                                "(弥生仕訳マスタ　転記種類[" & PI_Struct.TENKI_KBN & "]　伝区コード[" & PI_Struct.DENKU_CD & "])"
                ElseIf err = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf &
                                "(弥生仕訳マスタ　転記種類[" & PI_Struct.TENKI_KBN & "]　伝区コード[" & PI_Struct.DENKU_CD & "])"
                ElseIf err <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "弥生仕訳マスタの追加に失敗しました。" & vbCrLf &
                                "(弥生仕訳マスタ　転記種類[" & PI_Struct.TENKI_KBN & "]　伝区コード[" & PI_Struct.DENKU_CD & "])"
                End If
                Exit Try
            End If

            Insert_C81_YAYOI = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + st.GetFrame(0).GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 弥生仕訳マスタテーブル編集
    ''' </summary>
    Public Function Update_C81_YAYOI(ByRef PI_Struct As YayoiJournalRecord, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer

        ' Update_C81_YAYOI sets every non-key column. The three key columns and TRK_YMD are left
        ' as stored.
        Update_C81_YAYOI = -255

        Try

            Dim err As Com01Def.Com01Err
            Dim strSQL As String
            Dim ln As Integer

            PO_ErrMsg = ""

            strSQL = ""
            strSQL += "UPDATE C81_YAYOI SET "
            strSQL += " SIKIBETU_FL = '" & Com06.Com06_ForSql(PI_Struct.SIKIBETU_FL, False) & "', "
            strSQL += " DENPYO_NO = '" & Com06.Com06_ForSql(PI_Struct.DENPYO_NO, False) & "', "
            strSQL += " KESSAN = '" & Com06.Com06_ForSql(PI_Struct.KESSAN, False) & "', "
            strSQL += " DENPYO_YMD = '" & Com06.Com06_ForSql(PI_Struct.DENPYO_YMD, False) & "', "
            strSQL += " KARI_KMK = N'" & Com06.Com06_ForSql(PI_Struct.KARI_KMK, False) & "', "
            strSQL += " KARI_HJO = N'" & Com06.Com06_ForSql(PI_Struct.KARI_HJO, False) & "', "
            strSQL += " KARI_BMN = N'" & Com06.Com06_ForSql(PI_Struct.KARI_BMN, False) & "', "
            strSQL += " KARI_ZEIKBN = '" & Com06.Com06_ForSql(PI_Struct.KARI_ZEIKBN, False) & "', "
            strSQL += " KARI_GAK = '" & Com06.Com06_ForSql(PI_Struct.KARI_GAK, False) & "', "
            strSQL += " KARI_ZEI = '" & Com06.Com06_ForSql(PI_Struct.KARI_ZEI, False) & "', "
            strSQL += " KASI_KMK = N'" & Com06.Com06_ForSql(PI_Struct.KASI_KMK, False) & "', "
            strSQL += " KASI_HJO = N'" & Com06.Com06_ForSql(PI_Struct.KASI_HJO, False) & "', "
            strSQL += " KASI_BMN = N'" & Com06.Com06_ForSql(PI_Struct.KASI_BMN, False) & "', "
            strSQL += " KASI_ZEIKBN = '" & Com06.Com06_ForSql(PI_Struct.KASI_ZEIKBN, False) & "', "
            strSQL += " KASI_GAK = '" & Com06.Com06_ForSql(PI_Struct.KASI_GAK, False) & "', "
            strSQL += " KASI_ZEI = '" & Com06.Com06_ForSql(PI_Struct.KASI_ZEI, False) & "', "
            strSQL += " TEKIYOU = N'" & Com06.Com06_ForSql(PI_Struct.TEKIYOU, False) & "', "
            strSQL += " BANGOU = '" & Com06.Com06_ForSql(PI_Struct.BANGOU, False) & "', "
            strSQL += " KIJITU = '" & Com06.Com06_ForSql(PI_Struct.KIJITU, False) & "', "
            strSQL += " TORI_TYPE = " & PI_Struct.TORI_TYPE & ", "
            strSQL += " SEISEIMOTO = '" & Com06.Com06_ForSql(PI_Struct.SEISEIMOTO, False) & "', "
            strSQL += " FUSEN1 = " & PI_Struct.FUSEN1 & ", "
            strSQL += " FUSEN2 = " & PI_Struct.FUSEN2 & ", "
            strSQL += " TYOUSEI = '" & Com06.Com06_ForSql(PI_Struct.TYOUSEI, False) & "', "
            strSQL += " MEMO = N'" & Com06.Com06_ForSql(PI_Struct.MEMO, False) & "', "
            strSQL += " KARI_HJO_FL = " & PI_Struct.KARI_HJO_FL & ", "
            strSQL += " KASI_HJO_FL = " & PI_Struct.KASI_HJO_FL & ", "
            strSQL += " KARI_BMN_FL = " & PI_Struct.KARI_BMN_FL & ", "
            strSQL += " KASI_BMN_FL = " & PI_Struct.KASI_BMN_FL & ", "
            strSQL += " KARI_BUN_FL = " & PI_Struct.KARI_BUN_FL & ", "
            strSQL += " KASI_BUN_FL = " & PI_Struct.KASI_BUN_FL & ", "
            strSQL += " KARI_BUN_KMK1 = N'" & Com06.Com06_ForSql(PI_Struct.KARI_BUN_KMK1, False) & "', "
            strSQL += " KARI_BUN_KMK2 = N'" & Com06.Com06_ForSql(PI_Struct.KARI_BUN_KMK2, False) & "', "
            strSQL += " KASI_BUN_KMK1 = N'" & Com06.Com06_ForSql(PI_Struct.KASI_BUN_KMK1, False) & "', "
            strSQL += " KASI_BUN_KMK2 = N'" & Com06.Com06_ForSql(PI_Struct.KASI_BUN_KMK2, False) & "', "
            strSQL += " KARI_ZEI_ZERO_FL = " & PI_Struct.KARI_ZEI_ZERO_FL & ", "
            strSQL += " KASI_ZEI_ZERO_FL = " & PI_Struct.KASI_ZEI_ZERO_FL & ", "
            strSQL += " MNT_YMD = '" & Com06.Com06_ForSql(PI_MntYmd, False) & "', "
            strSQL += " INPMAN = '" & Com06.Com06_ForSql(PI_Struct.INPMAN, False) & "', "
            ' The increment is computed in SQL from the stored value, not taken from the
            ' structure. Each successful update therefore advances the version by exactly one, for
            ' example from 3 to 4, and any copy still holding 3 then fails the Lock_C81_YAYOI
            ' check.
            strSQL += " CNTER = (CNTER + 1) "
            strSQL += "WHERE "
            strSQL += " TENKI_KBN = " & PI_Struct.TENKI_KBN & " AND "
            strSQL += " DENKU_CD = '" & Com06.Com06_ForSql(PI_Struct.DENKU_CD, False) & "' AND "
            strSQL += " KAISYA_CD = '" & Com06.Com06_ForSql(PI_Struct.KAISYA_CD, False) & "' "

            err = m_Com01.RunSql(strSQL, ln)

            If err = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf &
                            "(弥生仕訳マスタ　転記種類[" & PI_Struct.TENKI_KBN & "]　伝区コード[" & PI_Struct.DENKU_CD & "])"
                Exit Try
            ElseIf err <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "弥生仕訳マスタの更新に失敗しました。" & vbCrLf &
                            "(弥生仕訳マスタ　転記種類[" & PI_Struct.TENKI_KBN & "]　伝区コード[" & PI_Struct.DENKU_CD & "])"
                Exit Try
            End If

            ' An update that matched no row counts as failure, so a missing row is not silently
            ' reported as success.
            If ln = 0 Then
                PO_ErrMsg = "更新データがありませんでした。" & vbCrLf &
                            "(弥生仕訳マスタ　転記種類[" & PI_Struct.TENKI_KBN & "]　伝区コード[" & PI_Struct.DENKU_CD & "])"
                Exit Try
            End If

            Update_C81_YAYOI = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + st.GetFrame(0).GetMethod.Name
        End Try

    End Function


    ''' <summary>
    ''' 弥生仕訳マスタテーブル削除
    ''' </summary>
    Public Function Delete_C81_YAYOI(ByVal PI_KaisyaCd As String, ByVal PI_TenkiKbn As Integer, ByVal PI_DenkuCd As String, ByRef PO_ErrMsg As String) As Integer

        ' Delete_C81_YAYOI deletes by the three key columns and checks only the returned status. A
        ' delete that matches no row still returns 0.
        Delete_C81_YAYOI = -255

        Try

            Dim err As Com01Def.Com01Err
            Dim strSQL As String
            Dim ln As Integer

            PO_ErrMsg = ""

            strSQL = ""
            strSQL += "DELETE FROM C81_YAYOI "
            strSQL += "WHERE "
            strSQL += " TENKI_KBN = " & PI_TenkiKbn & " AND "
            strSQL += " DENKU_CD = '" & Com06.Com06_ForSql(PI_DenkuCd, False) & "' AND "
            strSQL += " KAISYA_CD = '" & Com06.Com06_ForSql(PI_KaisyaCd, False) & "' "

            err = m_Com01.RunSql(strSQL, ln)

            If err <> Com01Def.Com01Err.Ok Then
                If err = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf &
                                "(弥生仕訳マスタ　転記種類[" & PI_TenkiKbn & "]　伝区コード[" & PI_DenkuCd & "])"
                Else
                    PO_ErrMsg = "弥生仕訳マスタの更新に失敗しました。" & vbCrLf &
                                "(弥生仕訳マスタ　転記種類[" & PI_TenkiKbn & "]　伝区コード[" & PI_DenkuCd & "])"
                End If
                Exit Try
            End If

            Delete_C81_YAYOI = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + st.GetFrame(0).GetMethod.Name
        End Try

    End Function

End Class
