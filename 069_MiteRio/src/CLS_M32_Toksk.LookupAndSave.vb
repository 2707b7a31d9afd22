' Reads and writes customer master (M32_TOKSK) records for the partial class CLS_M32_Toksk. Both
' lookups put their search conditions into the shared m_Joken, build SQL with FncMakeSqlRead and
' run it through m_Com01.ExecuteAdapter. GetOneToksk fills the class fields m_myData and m_myOya,
' with m_myOya holding the billing parent. GetOneToksk_Imp fills a structure the caller passes in.
' FncInsert and FncUpdate run a fixed chain of helper steps: billing-parent settings, the master
' write, a copy to the customer trade master, balance rows for a parent and history rows. When
' PI_CanCommit is True they open the transaction themselves and roll it back in Finally on
' failure; every public method returns 0 on success and puts its error text in PO_ErrMsg.
Imports LornefenCmDB

Partial Public Class CLS_M32_Toksk

#Region "変数"

#End Region

#Region "得意先を１件取得する"
    ''' <summary>
    ''' 得意先を１件取得する
    ''' </summary>
    ''' <param name="PI_Cd">得意先CD</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PI_SiyoKbn">使用区分</param>
    ''' <returns>0:正常終了,0以外:エラー(=Com01Defの定数)</returns>
    Public Function GetOneToksk(ByVal PI_Cd As String, _
                                ByRef PO_ErrMsg As String, _
                                Optional ByRef PI_SiyoKbn As MstDef.defFindSiyoKbn = MstDef.defFindSiyoKbn.All _
                                ) As Integer

        ' rtn holds ExecuteAdapter's result. A negative value means the read failed and
        ' Com01Err.Inv means no rows matched; any other value is taken as rows found.
        Dim rtn As Com01Def.Com01Err
        Dim strSql As String = ""
        Dim ds As DataSet = Nothing
        Dim dr As DataRow = Nothing
        ' Starts as failure, so every Exit Try that does not set FncRtn returns -255.
        Dim FncRtn As Integer = -255

        Try

            ' Clearing the message first means that a success, and also the no-data return of 15,
            ' hand back an empty PO_ErrMsg.
            PO_ErrMsg = ""

            '条件をセット
            m_Joken.Initialize()
            ' The same code goes in as both ends of the range, so the read is limited to one
            ' customer code.
            m_Joken.Cd1 = PI_Cd                         'コード
            m_Joken.Cd2 = PI_Cd                         'コード
            m_Joken.SiyoKbn = PI_SiyoKbn                '使用区分

            'SQL文作成読込
            strSql = ""
            ' FncMakeSqlRead takes no arguments, so the conditions placed in m_Joken just above
            ' are the only input prepared for this read.
            strSql = FncMakeSqlRead()
            ds = New DataSet

            rtn = m_Com01.ExecuteAdapter(strSql, ds, "")
            ' A failed read and an exception both return -255, but a missing customer returns 15
            ' with no message. Callers can therefore tell "not found" from "failed" by the return
            ' value alone.
            If rtn < 0 Then
                PO_ErrMsg = "得意先マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf rtn = Com01Def.Com01Err.Inv Then
                'データなし
                FncRtn = 15
                ' The DataSet is set to Nothing after Dispose so the Finally block does not
                ' dispose it again.
                ds.Dispose()
                ds = Nothing
                Exit Try
            End If

            '読み込んだ値を設定
            m_myData.Initialize(False)
            ' Only the first row is used.
            dr = ds.Tables(0).Rows(0)
            ' m_myData is reset with Initialize(False) just above and then filled from the first
            ' row. Reaching this point means ExecuteAdapter returned neither a negative value nor
            ' Inv; a result with no rows would throw here and end in the Catch with -255.
            SetToStruct(dr, m_myData)
            ds.Dispose()
            ds = Nothing

            '請求先の入手
            If m_myData.OYA_FL = FKDef.genmOyaFl.Oya Then
                ' A customer flagged as its own parent (OYA_FL = Oya) needs no second read. After
                ' any successful call, m_myOya therefore holds the billing parent: either this
                ' customer or the row read by SEQSK_CD below.
                m_myOya = m_myData
            Else
                '条件をセット
                m_Joken.Initialize()
                ' The parent's code, SEQSK_CD, goes in as both range ends. SiyoKbn is not set
                ' again after Initialize, so this read does not apply PI_SiyoKbn and uses whatever
                ' Initialize leaves in m_Joken.
                m_Joken.Cd1 = m_myData.SEQSK_CD         'コード
                m_Joken.Cd2 = m_myData.SEQSK_CD         'コード

                'SQL文作成読込
                strSql = ""
                strSql = FncMakeSqlRead()
                ds = New DataSet

                rtn = m_Com01.ExecuteAdapter(strSql, ds, "")
                If rtn < 0 Then
                    ' A missing or unreadable billing parent returns -255 with a message, unlike a
                    ' missing customer, which returns 15. On these paths m_myData already holds
                    ' the customer's row.
                    PO_ErrMsg = "得意先マスタの読み込みに失敗しました。（請求先取得）"
                    Exit Try
                ElseIf rtn = Com01Def.Com01Err.Inv Then
                    'データなし
                    PO_ErrMsg = "得意先マスタの請求先がありませんでした。"
                    Exit Try
                End If

                '読み込んだ値を設定
                m_myOya.Initialize(False)
                ' The parent's first row is mapped into m_myOya after m_myOya is reset, in the
                ' same way as the customer row above.
                dr = ds.Tables(0).Rows(0)
                SetToStruct(dr, m_myOya)
                ds.Dispose()
                ds = Nothing

            End If

            'データあり
            FncRtn = 0

        Catch ex As Exception
            ' GetFrame(0) is this method, so the message names the class and method where the
            ' exception was caught.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            Try
                If ds IsNot Nothing Then
                    ' This disposes only a DataSet that an earlier path left undisposed. Any
                    ' exception from Dispose is swallowed, so the return value decided above still
                    ' comes back.
                    ds.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try
        ' 0 means found, with m_myData and m_myOya filled; 15 means the customer code is not
        ' found; -255 means a failed read, a missing billing parent or an exception. For example,
        ' a child customer whose SEQSK_CD has no row returns -255 with the 請求先 message.
        Return FncRtn
    End Function

    ''' <summary>
    ''' 得意先を１件取得する【実コードのみ取得】
    ''' </summary>
    ''' <param name="PI_Cd">得意先CD</param>
    ''' <param name="PO_Data">得意先データ</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PI_SiyoKbn">使用区分</param>
    ''' <returns>0:正常終了,0以外:エラー(=Com01Defの定数)</returns>
    Public Function GetOneToksk_Imp(ByVal PI_Cd As String, _
                                    ByRef PO_Data As gtypToksk, _
                                    ByRef PO_ErrMsg As String, _
                                    Optional ByRef PI_SiyoKbn As MstDef.defFindSiyoKbn = MstDef.defFindSiyoKbn.All _
                                    ) As Integer

        Dim rtn As Com01Def.Com01Err
        Dim strSql As String = ""
        Dim ds As DataSet = Nothing
        Dim dr As DataRow = Nothing
        ' Only two places change FncRtn from -255: the no-data branch (15) and the end of the Try
        ' (0). All other exits return -255.
        Dim FncRtn As Integer = -255

        Try

            PO_ErrMsg = ""

            '条件をセット
            m_Joken.Initialize()
            ' This method reads one code as a single-code range, as GetOneToksk does, but it looks
            ' up no billing parent and leaves m_myData and m_myOya untouched; m_Joken is the only
            ' class state it changes.
            m_Joken.Cd1 = PI_Cd                         'コード
            m_Joken.Cd2 = PI_Cd                         'コード
            m_Joken.SiyoKbn = PI_SiyoKbn                '使用区分

            '指定された構造体の初期化
            PO_Data.Initialize(False)

            'SQL文作成読込
            strSql = ""
            strSql = FncMakeSqlRead()
            ds = New DataSet

            ' The search conditions are shared through m_Joken, so this call overwrites any
            ' conditions a previous read left behind.
            rtn = m_Com01.ExecuteAdapter(strSql, ds, "")
            If rtn < 0 Then
                PO_ErrMsg = "得意先マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf rtn = Com01Def.Com01Err.Inv Then
                'データなし
                FncRtn = 15
                ds.Dispose()
                ds = Nothing
                Exit Try
            End If

            '読み込んだ値を設定
            dr = ds.Tables(0).Rows(0)
            ' The first row is mapped straight into the caller's ByRef structure; no class field
            ' receives a copy.
            SetToStruct(dr, PO_Data)
            ds.Dispose()
            ds = Nothing

            'データあり
            FncRtn = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try
        ' The return codes match GetOneToksk: 0 found, 15 not found, -255 for a read failure or
        ' exception. There is no billing-parent case.
        Return FncRtn
    End Function
#End Region

#Region "データの追加"
    ''' <summary>
    ''' データの追加
    ''' </summary>
    ''' <param name="PI_Struct">得意先構造体</param>
    ''' <param name="PI_CanCommit">コミット・ロールバックを行う場合True</param>
    ''' <param name="PO_ErrMsg">メッセージ</param>
    ''' <returns>0:正常終了,0 以外:エラー (=Com01Defの定数)</returns>
    Public Function FncInsert( _
                            ByRef PI_Struct As gtypToksk, _
                            ByVal PI_CanCommit As Boolean, _
                            ByRef PO_ErrMsg As String _
                            ) As Integer

        ' TranStart is True only after BeginTrans has succeeded here. Finally tests it, so a
        ' failure before or during BeginTrans never calls RollBack.
        Dim TranStart As Boolean = False
        Dim rtn As Integer

        ' FncRtn becomes 0 only after the last step. Any failure returns -255, including
        ' CheckCd_Lower's -100 and FncInsertMyMaster's -100 or -115, which are not copied into
        ' FncRtn; only PO_ErrMsg tells these cases apart.
        Dim FncRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            '得意先コードの大文字・小文字チェック
            rtn = CheckCd_Lower(PI_Struct.CD, PO_ErrMsg)
            If rtn < 0 Then
                If rtn = -100 Then
                    '大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません
                    PO_ErrMsg = "大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません"
                End If
                Exit Try
            End If

            ' With PI_CanCommit False, the caller owns the transaction. A failure then leaves any
            ' partial writes in place for the caller to roll back.
            If PI_CanCommit = True Then
                'トランザクション開始 
                If m_Com01.BeginTrans <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                TranStart = True
            End If

            '請求先からの設定
            rtn = FncSetFromSeqsk(PI_Struct, PO_ErrMsg)
            If rtn < 0 Then
                Exit Try
            End If

            '自社マスタへのINSERT
            rtn = FncInsertMyMaster(PI_Struct, PO_ErrMsg)
            If rtn < 0 Then
                Exit Try
            End If

            '得意先取引マスタへのINSERT
            rtn = FncCopyToToksk(PI_Struct, PO_ErrMsg)
            If rtn < 0 Then
                Exit Try
            End If

            '親の場合は残高をINSERT
            If PI_Struct.OYA_FL = FKDef.genmOyaFl.Oya Then
                ' The second argument is True here and False in FncUpdate, so the balance rows are
                ' added differently for a new parent than for an updated one.
                rtn = FncInsertZan(PI_Struct.SEQSK_CD, True, PO_ErrMsg)
                If rtn < 0 Then
                    Exit Try
                End If
            End If

            'RIREKIへのINSERT
            rtn = FncInsertRireki(PI_Struct.CD, MstDef.defLogFl.Add, 0, PO_ErrMsg)
            If rtn < 0 Then
                Exit Try
            End If

            'コミット
            If PI_CanCommit = True Then
                ' Clearing TranStart here, and setting FncRtn to 0 right after, keeps Finally from
                ' calling RollBack once the work is committed.
                m_Com01.Commit()
                TranStart = False
            End If

            FncRtn = 0

        Catch ex As Exception
            ' An exception leaves FncRtn at -255, so Finally rolls back whenever this method
            ' opened the transaction.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            '処理失敗の場合、ロールバック 
            If FncRtn <> 0 And PI_CanCommit = True And TranStart = True Then
                'ロールバック
                m_Com01.RollBack()   'ロールバック
                TranStart = False
            End If
        End Try
        ' The result is 0 only when every step has passed and, if PI_CanCommit was True, the
        ' commit has been issued; otherwise it is -255.
        Return FncRtn
    End Function

    ''' <summary>
    ''' Builds and runs the INSERT for one customer row in M32_TOKSK under the current company code
    ''' gstrKaiCd.
    ''' </summary>
    Private Function FncInsertMyMaster(ByRef PI_Struct As gtypToksk, _
                                       ByRef PO_ErrMsg As String) _
                                       As Integer

        '自社マスタへのINSERT実行 

        Dim sb As New System.Text.StringBuilder
        ' -255 covers every failure except the two RunSql results below that map to -100 and -115.
        Dim FncRtn As Integer = -255
        Dim rtn As Com01Def.Com01Err

        Try
            ' The whole INSERT is built as one SQL string with every value inlined: KAISYA_CD from
            ' gstrKaiCd and the rest from PI_Struct. This method neither begins nor commits a
            ' transaction, so it runs inside whatever transaction its caller holds.
            PO_ErrMsg = ""
            sb.Length = 0

            sb.AppendLine("INSERT INTO M32_TOKSK (")
            sb.AppendLine(" KAISYA_CD, ")
            sb.AppendLine(" TOKSK_CD, ")
            sb.AppendLine(" TOKSK_KM, ")
            sb.AppendLine(" TOKSK_NM1, ")
            sb.AppendLine(" TOKSK_NM2, ")
            sb.AppendLine(" KEISYO_NM, ")
            sb.AppendLine(" TOKSK_RM, ")
            sb.AppendLine(" YAYOI_HJO, ")
            sb.AppendLine(" BUGYO_TORISK, ")
            sb.AppendLine(" DAIJIN_HJO, ")
            sb.AppendLine(" TIKU_CD, ")
            sb.AppendLine(" POST_NO, ")
            sb.AppendLine(" ADR1, ")
            sb.AppendLine(" ADR2, ")
            sb.AppendLine(" ADR3, ")
            sb.AppendLine(" ADR4, ")
            sb.AppendLine(" TELNO, ")
            sb.AppendLine(" FAXNO, ")
            sb.AppendLine(" MAIL, ")
            sb.AppendLine(" URL, ")
            sb.AppendLine(" GOTANTOU, ")
            sb.AppendLine(" SIME_TYPE, ")
            sb.AppendLine(" KAISYU_CD_TUDO, ")
            sb.AppendLine(" SIME_YMD1, ")
            sb.AppendLine(" KAISYU_CD1, ")
            sb.AppendLine(" SIME_YMD2, ")
            sb.AppendLine(" KAISYU_CD2, ")
            sb.AppendLine(" SIME_YMD3, ")
            sb.AppendLine(" KAISYU_CD3, ")
            sb.AppendLine(" CHUKET_MD, ")
            sb.AppendLine(" CHUKET_KAISYU_CD, ")
            sb.AppendLine(" HONKET_MD, ")
            sb.AppendLine(" HONKET_KAISYU_CD, ")
            sb.AppendLine(" GENKAKE_FL, ")
            sb.AppendLine(" TESUURYO_FL, ")
            sb.AppendLine(" TEGATA_SITE, ")
            sb.AppendLine(" MIT_PRN_FL, ")
            sb.AppendLine(" NHN_PRN_FL, ")
            sb.AppendLine(" GAI_JYU_PRN_FL, ")
            sb.AppendLine(" UNSOU_CD, ")
            sb.AppendLine(" SOUFU_CD, ")
            sb.AppendLine(" SEK_PRN_FL, ")
            sb.AppendLine(" TOKSK_SYUBETU, ")
            sb.AppendLine(" TOKSK_KBN1, ")
            sb.AppendLine(" TOKSK_KBN2, ")
            sb.AppendLine(" TOKSK_KBN3, ")
            sb.AppendLine(" TOKSK_KBN4, ")
            sb.AppendLine(" TOKSK_KBN5, ")
            sb.AppendLine(" KNG_HSU_FL, ")
            sb.AppendLine(" JIGYOU_CD, ")
            sb.AppendLine(" EIG_TNT_CD, ")
            sb.AppendLine(" GAIKOKU_FL, ")
            sb.AppendLine(" TOKSK_BNR_CD1, ")
            sb.AppendLine(" TOKSK_BNR_CD2, ")
            sb.AppendLine(" TOKSK_BNR_CD3, ")
            sb.AppendLine(" TOKSK_BNR_CD4, ")
            sb.AppendLine(" TOKSK_BNR_CD5, ")
            sb.AppendLine(" OYA_FL, ")
            sb.AppendLine(" SEQSK_CD, ")
            sb.AppendLine(" NYUKIN_GRP_KBN, ")
            sb.AppendLine(" TKA_SYURUI, ")
            sb.AppendLine(" TKA_KAKE_RATE, ")
            sb.AppendLine(" TAX_PROC_FL, ")
            sb.AppendLine(" TAX_HSU_FL, ")
            sb.AppendLine(" KOZA_CD, ")
            sb.AppendLine(" SOUSAI_SIRSK_CD, ")
            sb.AppendLine(" IRAININ_NM, ")
            sb.AppendLine(" JIDO_HIKI_YOUHI, ")
            sb.AppendLine(" JIDO_HIKI_KOZA_FL, ")
            sb.AppendLine(" JIDO_BANK_CD, ")
            sb.AppendLine(" JIDO_BANK_NM, ")
            sb.AppendLine(" JIDO_SITEN_CD, ")
            sb.AppendLine(" JIDO_SITEN_NM, ")
            sb.AppendLine(" JIDO_KOZA_SYU, ")
            sb.AppendLine(" JIDO_KOZA_NO, ")
            sb.AppendLine(" JIDO_MEIGI, ")
            sb.AppendLine(" YSN_T_DAY, ")
            sb.AppendLine(" YSN_T_GAK, ")
            sb.AppendLine(" YSN_R_DAY, ")
            sb.AppendLine(" YSN_R_GAK, ")
            sb.AppendLine(" TUKA_CD, ")
            sb.AppendLine(" BIKOU, ")
            sb.AppendLine(" BIKOU2, ")
            sb.AppendLine(" BIKOU3, ")
            sb.AppendLine(" WR_USER_NAME, ")
            sb.AppendLine(" SIYO_KBN, ")
            sb.AppendLine(" TRK_YMD, ")
            sb.AppendLine(" MNT_YMD, ")
            sb.AppendLine(" INPMAN, ")
            sb.AppendLine(" CNTER ")
            ' Each value below must stay in the same order as the column list above; adding a
            ' column means adding it in both places.
            sb.AppendLine(") VALUES (")
            ' The company code is quoted directly. All other string values below pass through
            ' Com06.Com06_ForSql with False before quoting.
            sb.AppendLine("'" & gstrKaiCd & "', ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.CD, False) & "', ")
            ' N'' literals are used for text columns that may hold characters outside the code
            ' page; the plain '' ones are codes.
            sb.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.KM, False) & "', ")
            sb.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.NM1, False) & "', ")
            sb.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.NM2, False) & "', ")
            sb.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.KEISYO_NM, False) & "', ")
            sb.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.RM, False) & "', ")
            sb.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.YAYOI_HJO, False) & "', ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.BUGYO_TORISK, False) & "', ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.DAIJIN_HJO, False) & "', ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.TIKU_CD, False) & "', ")
            sb.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.POST_NO, False) & "', ")
            sb.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.ADR1, False) & "', ")
            sb.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.ADR2, False) & "', ")
            sb.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.ADR3, False) & "', ")
            sb.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.ADR4, False) & "', ")
            sb.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.TELNO, False) & "', ")
            sb.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.FAXNO, False) & "', ")
            sb.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.MAIL, False) & "', ")
            sb.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.URL, False) & "', ")
            sb.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.GOTANTOU, False) & "', ")
            ' Numeric fields are appended unquoted, so an empty or non-numeric value here would
            ' make the statement invalid.
            sb.AppendLine(PI_Struct.SIME_TYPE & ", ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.KAISYU_CD_TUDO, False) & "', ")
            ' Numeric and quoted values alternate by column type. For example, SIME_YMD1 = 20
            ' yields the line "20, ", while KAISYU_CD1 yields its Com06_ForSql result wrapped in
            ' single quotes.
            sb.AppendLine(PI_Struct.SIME_YMD1 & ", ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.KAISYU_CD1, False) & "', ")
            sb.AppendLine(PI_Struct.SIME_YMD2 & ", ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.KAISYU_CD2, False) & "', ")
            sb.AppendLine(PI_Struct.SIME_YMD3 & ", ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.KAISYU_CD3, False) & "', ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.CHUKET_MD, False) & "', ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.CHUKET_KAISYU_CD, False) & "', ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.HONKET_MD, False) & "', ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.HONKET_KAISYU_CD, False) & "', ")
            sb.AppendLine(PI_Struct.GENKAKE_FL & ", ")
            sb.AppendLine(PI_Struct.TESUURYO_FL & ", ")
            sb.AppendLine(PI_Struct.TEGATA_SITE & ", ")
            sb.AppendLine(PI_Struct.MIT_PRN_FL & ", ")
            sb.AppendLine(PI_Struct.NHN_PRN_FL & ", ")
            sb.AppendLine(PI_Struct.GAI_JYU_PRN_FL & ", ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.UNSOU_CD, False) & "', ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.SOUFU_CD, False) & "', ")
            sb.AppendLine(PI_Struct.SEK_PRN_FL & ", ")
            sb.AppendLine(PI_Struct.TOKSK_SYUBETU & ", ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.TOKSK_KBN1, False) & "', ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.TOKSK_KBN2, False) & "', ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.TOKSK_KBN3, False) & "', ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.TOKSK_KBN4, False) & "', ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.TOKSK_KBN5, False) & "', ")
            sb.AppendLine(PI_Struct.KNG_HSU_FL & ", ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.JIGYOU_CD, False) & "', ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.EIG_TNT_CD, False) & "', ")
            sb.AppendLine(PI_Struct.GAIKOKU_FL & ", ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.TOKSK_BNR_CD1, False) & "', ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.TOKSK_BNR_CD2, False) & "', ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.TOKSK_BNR_CD3, False) & "', ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.TOKSK_BNR_CD4, False) & "', ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.TOKSK_BNR_CD5, False) & "', ")
            ' OYA_FL is written as a number. GetOneToksk and FncInsert later compare it with
            ' FKDef.genmOyaFl.Oya to decide whether the record is its own billing parent.
            sb.AppendLine(PI_Struct.OYA_FL & ", ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.SEQSK_CD, False) & "', ")
            sb.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.NYUKIN_GRP_KBN, False) & "', ")
            sb.AppendLine(PI_Struct.TKA_SYURUI & ", ")
            sb.AppendLine(PI_Struct.TKA_KAKE_RATE & ", ")
            sb.AppendLine(PI_Struct.TAX_PROC_FL & ", ")
            sb.AppendLine(PI_Struct.TAX_HSU_FL & ", ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.KOZA_CD, False) & "', ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.SOUSAI_SIRSK_CD, False) & "', ")
            sb.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.IRAININ_NM, False) & "', ")
            sb.AppendLine(PI_Struct.JIDO_HIKI_YOUHI & ", ")
            sb.AppendLine(PI_Struct.JIDO_HIKI_KOZA_FL & ", ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.JIDO_BANK_CD, False) & "', ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.JIDO_BANK_NM, False) & "', ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.JIDO_SITEN_CD, False) & "', ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.JIDO_SITEN_NM, False) & "', ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.JIDO_KOZA_SYU, False) & "', ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.JIDO_KOZA_NO, False) & "', ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.JIDO_MEIGI, False) & "', ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.YSN_T_DAY, False) & "', ")
            sb.AppendLine(PI_Struct.YSN_T_GAK & ", ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.YSN_R_DAY, False) & "', ")
            sb.AppendLine(PI_Struct.YSN_R_GAK & ", ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.TUKA_CD, False) & "', ")
            sb.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.BIKOU, False) & "', ")
            sb.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.BIKOU2, False) & "', ")
            sb.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.BIKOU3, False) & "', ")
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.WR_USER_NAME, False) & "', ")
            sb.AppendLine(PI_Struct.SIYO_KBN & ", ")
            ' An empty registration or maintenance date falls back to the server time, so the row
            ' never gets a client-side timestamp unless the caller supplied one.
            If PI_Struct.TRK_YMD <> "" Then
                sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.TRK_YMD, False) & "', ")
            Else
                ' The server time is quoted without passing through Com06_ForSql. Each empty date
                ' makes its own GetSvrTime(False) call, so a record with both dates empty gets two
                ' separate server-time reads.
                sb.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "',")
            End If
            If PI_Struct.MNT_YMD <> "" Then
                sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.MNT_YMD, False) & "', ")
            Else
                sb.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "',")
            End If
            ' INPMAN is the last quoted value. Its trailing comma comes before the literal CNTER
            ' value, which is the final column in the list.
            sb.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.INPMAN, False) & "', ")
            ' A new record starts with counter 0; FncUpdate locks against this counter.
            sb.AppendLine("0 ")

            sb.AppendLine(") ")

            '得意先マスタ(M32_TOKSK)更新
            rtn = m_Com01.RunSql(sb.ToString, 0)
            ' Result codes are mapped for the caller: -100 for a duplicate key, -115 for a lock
            ' conflict, and -255 for any other failure.
            If rtn = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(得意先マスタ　得意先コード[" & PI_Struct.CD & "])"
                FncRtn = -100
                Exit Try
            ElseIf rtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(得意先マスタ　得意先コード[" & PI_Struct.CD & "])"
                FncRtn = -115
                Exit Try
            ElseIf rtn <> 0 Then
                PO_ErrMsg = "得意先マスタの追加に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(得意先マスタ　得意先コード[" & PI_Struct.CD & "])"
                Exit Try
            End If

            ' 0 is reached only when RunSql returned exactly 0; any other code takes one of the
            ' branches above.
            FncRtn = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod.Name
        End Try
        ' The result is 0, -100, -115 or -255, with PO_ErrMsg describing any failure.
        Return FncRtn
    End Function
#End Region

#Region "データの更新"
    ''' <summary>
    ''' データの更新
    ''' </summary>
    ''' <param name="PI_Struct">得意先構造体</param>
    ''' <param name="PI_CanCommit">コミット・ロールバックを行う場合True</param>
    ''' <param name="PO_ErrMsg">メッセージ</param>
    ''' <returns>0:正常終了,0 以外:エラー (=Com01Defの定数)</returns>
    Public Function FncUpdate(ByRef PI_Struct As gtypToksk, _
                                    ByVal PI_CanCommit As Boolean, _
                                    ByRef PO_ErrMsg As String _
                                    ) As Integer


        ' Set only once this method has begun a transaction itself; it decides whether Finally
        ' rolls back.
        Dim TranStart As Boolean = False
        ' rtn holds each helper's result. The lock's result is the one passed back as this
        ' method's return value.
        Dim rtn As Integer
        Dim FncRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            ' With PI_CanCommit True, the lock and every write below fall inside this method's
            ' transaction; otherwise they fall inside the caller's.
            If PI_CanCommit = True Then
                'トランザクション開始 
                If m_Com01.BeginTrans <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                TranStart = True
            End If

            '対象データロック
            rtn = FncLockMyRec(PI_Struct.CD, PO_ErrMsg, PI_Struct.CNTER)
            ' Any nonzero result from the lock aborts, and it is passed back unchanged. The later
            ' steps abort only on negative results, so a positive result from them is treated as
            ' success.
            If rtn <> 0 Then
                FncRtn = rtn
                Exit Try
            End If

            '請求先からの設定
            rtn = FncSetFromSeqsk(PI_Struct, PO_ErrMsg)
            If rtn < 0 Then
                Exit Try
            End If

            '履歴テーブルのINSERT
            rtn = FncInsertRireki(PI_Struct.CD, MstDef.defLogFl.UpdBefore, PI_Struct.CNTER + 1, PO_ErrMsg)
            If rtn < 0 Then
                Exit Try
            End If

            '自社マスタの更新
            rtn = FncUpdateMyMaster(PI_Struct, PO_ErrMsg)
            If rtn < 0 Then
                Exit Try
            End If

            '得意先取引マスタへのINSERT
            rtn = FncCopyToToksk(PI_Struct, PO_ErrMsg)
            If rtn < 0 Then
                Exit Try
            End If

            '親の場合は残高をINSERT
            If PI_Struct.OYA_FL = FKDef.genmOyaFl.Oya Then
                ' A customer whose OYA_FL is not Oya skips the balance step entirely on update.
                rtn = FncInsertZan(PI_Struct.SEQSK_CD, False, PO_ErrMsg)
                If rtn < 0 Then
                    Exit Try
                End If
            End If

            '履歴テーブルのINSERT
            rtn = FncInsertRireki(PI_Struct.CD, MstDef.defLogFl.UpdAfter, PI_Struct.CNTER + 1, PO_ErrMsg)
            If rtn < 0 Then
                Exit Try
            End If

            'コミット
            If PI_CanCommit = True Then
                ' Clearing TranStart after the commit, together with FncRtn becoming 0, keeps
                ' Finally from rolling back committed work.
                m_Com01.Commit()
                TranStart = False
            End If

            FncRtn = 0

        Catch ex As Exception
            ' An exception leaves FncRtn at -255, so a transaction this method opened is rolled
            ' back in Finally.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            '処理失敗の場合、ロールバック 
            If FncRtn <> 0 And PI_CanCommit = True And TranStart = True Then
                'ロールバック
                m_Com01.RollBack()   'ロールバック
                TranStart = False
            End If
        End Try
        ' The result is 0 on success, the lock's own nonzero code if locking failed, or -255 for
        ' any other failure or exception.
        Return FncRtn
    End Function
#End Region
End Class
