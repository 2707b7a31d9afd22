' Reads one supplier master record by code, and inserts or updates a supplier record, through the
' shared database object m_Com01. The read puts the code into the shared condition object m_Joken,
' builds the SQL with FncMakeSqlRead and copies the first returned row into the caller's structure
' with SetToStruct. FncInsert and FncUpdate each run a fixed chain of steps. Insert starts with a
' case-insensitive duplicate check and update starts with a record lock. Both then copy from
' SIHSK, write the master row, run FncCopyToSirsk, add a residual-only payment entry for parent
' records, and write history. Each public method starts at -255, returns 0 only after its last
' step succeeds, and reports failures through PO_ErrMsg.
Imports System.Text

Partial Public Class CLS_M42_Sirsk

    '****************************************************************
    'COM DB操作オブジェクト
    '****************************************************************

    ''' <summary>
    ''' １レコード読み込み
    ''' </summary>
    Public Function GetOneSirsk_Imp( _
    ByVal PI_Cd As String, _
    ByRef PO_Data As gtypSirsk, _
    ByRef PO_ErrMsg As String, _
    Optional ByRef PI_SiyoKbn As MstDef.defFindSiyoKbn = MstDef.defFindSiyoKbn.All _
    ) As Integer
        Dim WK_Com01Err As Com01Def.Com01Err
        Dim WK_SQL As String
        Dim WK_DS As DataSet = Nothing

        ' -255 is the result for every path that does not set another value, including an adapter
        ' failure and any exception caught below.
        GetOneSirsk_Imp = -255

        Try
            'エラーメッセージ初期化
            PO_ErrMsg = ""

            '条件初期化
            m_Joken.Initialize()
            ' Initialize runs before these assignments so that values left in the shared m_Joken
            ' by an earlier call cannot change this read, because FncMakeSqlRead builds its SQL
            ' from m_Joken.
            m_Joken.Cd1 = PI_Cd
            m_Joken.Cd2 = PI_Cd
            m_Joken.SiyoKbn = PI_SiyoKbn

            'SQL文
            WK_SQL = ""
            WK_SQL = FncMakeSqlRead()

            '読み込み実行
            WK_DS = New DataSet
            WK_Com01Err = m_Com01.ExecuteAdapter(WK_SQL, WK_DS, "")
            ' A negative adapter result counts as a read failure, and the function keeps its -255
            ' result.
            If WK_Com01Err < 0 Then
                PO_ErrMsg = "仕入先マスタの読み込みに失敗しました。"
                GoTo PROC_EXIT
            End If

            ' Inv is treated as "no matching record" and gives 15 rather than an error code, with
            ' PO_Data left unchanged. Callers must therefore check for 15 separately from 0 before
            ' using PO_Data.
            If WK_Com01Err = Com01Def.Com01Err.Inv Then
                GetOneSirsk_Imp = 15
                WK_DS.Dispose()
                ' Clearing the variable after disposal keeps the Finally block from disposing the
                ' same DataSet a second time.
                WK_DS = Nothing
                GoTo PROC_EXIT
            End If

            '格納
            SetToStruct(WK_DS.Tables(0).Rows(0), PO_Data)

            '終了
            WK_DS.Dispose()
            ' The DataSet is released as soon as its row has been copied into PO_Data, and the
            ' variable is cleared so Finally skips it.
            WK_DS = Nothing

            ' 0 is set only after SetToStruct has filled PO_Data from row 0, so a zero result
            ' means the caller's structure holds the record.
            GetOneSirsk_Imp = 0
            GoTo PROC_EXIT

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message combines the
            ' exception text with the method's reflected type and its name.
            Dim WK_MyFram As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
            WK_MyFram.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
            WK_MyFram.GetFrame(0).GetMethod.Name
            GoTo PROC_EXIT

        Finally
            ' This cleanup only matters when an exception left the DataSet alive. Errors during
            ' disposal are swallowed so they cannot replace the result already set.
            Try
                If WK_DS IsNot Nothing Then
                    WK_DS.Dispose()
                End If
            Catch ex As Exception
                ' throw away
            End Try
        End Try

' Every exit jumps here. A GoTo out of the Try still runs the Finally block first.
PROC_EXIT:
    End Function

    ''' <summary>
    ''' SQL追加
    ''' </summary>
    Public Function FncInsert(ByRef PI_Struct As gtypSirsk _
        , ByRef PI_CanCommit As Boolean _
        , ByRef PO_ErrMsg As String _
        ) As Integer
        Dim Canceled As Boolean
        Dim RtnInt As Integer

        ' Because the result starts at -255, every early exit leaves FncInsert non-zero, which is
        ' what the Finally block uses to decide on a rollback.
        FncInsert = -255

        Try
            PO_ErrMsg = ""

            '重複確認
            RtnInt = CheckCd_Lower(PI_Struct.CD, PO_ErrMsg)
            ' The duplicate check runs before any transaction is opened, so a failure here needs
            ' no rollback. A result of -100 means a code differing only in letter case already
            ' exists. Any other negative result keeps the message set by CheckCd_Lower.
            If RtnInt < 0 Then
                If RtnInt = -100 Then
                    PO_ErrMsg = "大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません"
                End If
                GoTo PROC_EXIT
            End If

            'トランザクション開始
            If PI_CanCommit = True Then
                ' A transaction is opened here only when PI_CanCommit is True. Otherwise the
                ' caller owns the transaction, and this method neither commits nor rolls back.
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    GoTo PROC_EXIT
                End If
                ' Canceled marks a transaction opened by this call that is not yet committed, and
                ' Finally reads it.
                Canceled = True '抜けた時ロールバックするエリア
            End If

            '子から自身にコピー
            RtnInt = FncSetFromSihsk(PI_Struct, PO_ErrMsg)
            ' This step runs before the master insert, so the inserted row carries whatever
            ' FncSetFromSihsk writes into PI_Struct.
            If RtnInt < 0 Then
                GoTo PROC_EXIT
            End If

            'マスタ追加
            RtnInt = FncInsertMyMaster(PI_Struct, PO_ErrMsg)
            ' Specific codes from FncInsertMyMaster, such as -100 for a duplicate key or -115 for
            ' a lock, are not passed on. FncInsert still returns -255, with the detailed text in
            ' PO_ErrMsg.
            If RtnInt < 0 Then
                GoTo PROC_EXIT
            End If

            '仕入先差出人から請求親にセット
            RtnInt = FncCopyToSirsk(PI_Struct, PO_ErrMsg)
            ' This runs only after the master row exists, and its failure rolls back the insert as
            ' well when this method owns the transaction.
            If RtnInt < 0 Then
                GoTo PROC_EXIT
            End If


            '親のときは支払を自動的に残のみとする
            If PI_Struct.OYA_FL = FKDef.genmOyaFl.Oya Then
                ' For a parent record, the residual entry is keyed by SIHSK_CD. The True argument
                ' distinguishes the insert path from the False used in FncUpdate.
                RtnInt = FncInsertZan(PI_Struct.SIHSK_CD, True, PO_ErrMsg)
                If RtnInt < 0 Then
                    GoTo PROC_EXIT
                End If
            End If


            '履歴追加
            RtnInt = FncInsertRireki(PI_Struct.CD, MstDef.defLogFl.Add, 0, PO_ErrMsg)
            ' The history row is written with counter 0, which matches the CNTER value of 0 that
            ' FncInsertMyMaster stores for a new record.
            If RtnInt < 0 Then
                GoTo PROC_EXIT
            End If

            'コミット
            If PI_CanCommit = True Then
                m_Com01.Commit()
                ' Clearing Canceled after the commit makes Finally skip the rollback.
                Canceled = False
            End If

            FncInsert = 0
            GoTo PROC_EXIT

        Catch ex As Exception
            Dim WK_MyFram As New StackTrace(0)
            ' Unlike the read method, this message uses the method's full signature text rather
            ' than its type and name.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
            WK_MyFram.GetFrame(0).GetMethod.ToString
            GoTo PROC_EXIT

        Finally
            ' A rollback happens only when all three conditions hold: the result is not 0, this
            ' call opened the transaction, and it was not committed. For example, if
            ' FncInsertRireki fails, FncInsert is still -255 and Canceled is True, so the master
            ' insert is undone.
            If FncInsert <> 0 And PI_CanCommit = True And Canceled = True Then
                m_Com01.RollBack()
                Canceled = False
            End If
        End Try

PROC_EXIT:
    End Function

    ''' <summary>
    ''' SQL追加
    ''' </summary>
    Private Function FncInsertMyMaster(ByRef PI_Struct As gtypSirsk _
        , ByRef PO_ErrMsg As String _
        ) As Integer
        Dim WK_Com01Err As Com01Def.Com01Err
        Dim WK_Sql As StringBuilder = New StringBuilder()

        ' The Catch block does not set a result, so an exception while building or running the SQL
        ' returns -255.
        FncInsertMyMaster = -255

        Try
            PO_ErrMsg = ""

            'SQL
            WK_Sql.Length = 0
            ' The column list and the VALUES list below are matched by position only. Any column
            ' added or removed here needs a value at the same place below, or values will land in
            ' the wrong columns.
            WK_Sql.AppendLine("INSERT INTO M42_SIRSK (")
            WK_Sql.AppendLine(" KAISYA_CD, ")
            WK_Sql.AppendLine(" SIRSK_CD, ")
            WK_Sql.AppendLine(" SIRSK_KM, ")
            WK_Sql.AppendLine(" SIRSK_NM1, ")
            WK_Sql.AppendLine(" SIRSK_NM2, ")
            WK_Sql.AppendLine(" KEISYO_NM, ")
            WK_Sql.AppendLine(" SIRSK_RM, ")
            WK_Sql.AppendLine(" YAYOI_HJO, ")
            WK_Sql.AppendLine(" BUGYO_TORISK, ")
            WK_Sql.AppendLine(" DAIJIN_HJO, ")
            WK_Sql.AppendLine(" TIKU_CD, ")
            WK_Sql.AppendLine(" POST_NO, ")
            WK_Sql.AppendLine(" ADR1, ")
            WK_Sql.AppendLine(" ADR2, ")
            WK_Sql.AppendLine(" ADR3, ")
            WK_Sql.AppendLine(" ADR4, ")
            WK_Sql.AppendLine(" TELNO, ")
            WK_Sql.AppendLine(" FAXNO, ")
            WK_Sql.AppendLine(" MAIL, ")
            WK_Sql.AppendLine(" URL, ")
            WK_Sql.AppendLine(" GOTANTOU, ")
            WK_Sql.AppendLine(" SIME_TYPE, ")
            WK_Sql.AppendLine(" KAISYU_CD_TUDO, ")
            WK_Sql.AppendLine(" SIME_YMD1, ")
            WK_Sql.AppendLine(" KAISYU_CD1, ")
            WK_Sql.AppendLine(" SIME_YMD2, ")
            WK_Sql.AppendLine(" KAISYU_CD2, ")
            WK_Sql.AppendLine(" SIME_YMD3, ")
            WK_Sql.AppendLine(" KAISYU_CD3, ")
            WK_Sql.AppendLine(" GENKAKE_FL, ")
            WK_Sql.AppendLine(" TESUURYO_FL, ")
            WK_Sql.AppendLine(" TEGATA_SITE, ")
            WK_Sql.AppendLine(" CHU_PRN_FL, ")
            WK_Sql.AppendLine(" SIRSK_SYUBETU, ")
            WK_Sql.AppendLine(" SIRSK_KBN1, ")
            WK_Sql.AppendLine(" SIRSK_KBN2, ")
            WK_Sql.AppendLine(" SIRSK_KBN3, ")
            WK_Sql.AppendLine(" SIRSK_KBN4, ")
            WK_Sql.AppendLine(" SIRSK_KBN5, ")
            WK_Sql.AppendLine(" KNG_HSU_FL, ")
            WK_Sql.AppendLine(" JIGYOU_CD, ")
            WK_Sql.AppendLine(" EIG_TNT_CD, ")
            WK_Sql.AppendLine(" GAIKOKU_FL, ")
            WK_Sql.AppendLine(" SIRSK_BNR_CD1, ")
            WK_Sql.AppendLine(" SIRSK_BNR_CD2, ")
            WK_Sql.AppendLine(" SIRSK_BNR_CD3, ")
            WK_Sql.AppendLine(" SIRSK_BNR_CD4, ")
            WK_Sql.AppendLine(" SIRSK_BNR_CD5, ")
            WK_Sql.AppendLine(" OYA_FL, ")
            WK_Sql.AppendLine(" SIHSK_CD, ")
            WK_Sql.AppendLine(" TKA_SYURUI, ")
            WK_Sql.AppendLine(" TKA_KAKE_RATE, ")
            WK_Sql.AppendLine(" TAX_PROC_FL, ")
            WK_Sql.AppendLine(" TAX_HSU_FL, ")
            WK_Sql.AppendLine(" KOZA_CD, ")
            WK_Sql.AppendLine(" SOUSAI_TOKSK_CD, ")
            WK_Sql.AppendLine(" TUKA_CD, ")
            WK_Sql.AppendLine(" BIKOU, ")
            WK_Sql.AppendLine(" BIKOU2, ")
            WK_Sql.AppendLine(" BIKOU3, ")

            WK_Sql.AppendLine(" FB_FL, ")
            WK_Sql.AppendLine(" FB_BANK_CD, ")
            WK_Sql.AppendLine(" FB_BANK_NM, ")
            WK_Sql.AppendLine(" FB_BANK_KN, ")
            WK_Sql.AppendLine(" FB_SITEN_CD, ")
            WK_Sql.AppendLine(" FB_SITEN_NM, ")
            WK_Sql.AppendLine(" FB_SITEN_KN, ")
            WK_Sql.AppendLine(" FB_KOZA_NO, ")
            WK_Sql.AppendLine(" FB_KOZA_SYU, ")
            WK_Sql.AppendLine(" FB_KOZA_KN, ")
            WK_Sql.AppendLine(" FB_TAKO_FL, ")
            WK_Sql.AppendLine(" FB_TESURYO_FL, ")
            WK_Sql.AppendLine(" FB_TESURYO, ")
            WK_Sql.AppendLine(" FB_FURI_HOU_FL, ")

            WK_Sql.AppendLine(" SIYO_KBN, ")
            WK_Sql.AppendLine(" TRK_YMD, ")
            WK_Sql.AppendLine(" MNT_YMD, ")
            WK_Sql.AppendLine(" INPMAN, ")
            WK_Sql.AppendLine(" CNTER ")
            WK_Sql.AppendLine(") VALUES (")

            ' The company code comes from FK01.gstrKaiCd rather than from PI_Struct, so every row
            ' is written under the current company.
            WK_Sql.AppendLine("'" & FK01.gstrKaiCd & "', ") '"KAISYA_CD" 
            ' Text values pass through Com06_ForSql and are wrapped in single quotes. Columns
            ' given an N prefix are written as Unicode string literals.
            WK_Sql.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.CD, False) & "', ") '"SIRSK_CD" 
            WK_Sql.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.KM, False) & "', ") '"SIRSK_KM" 
            WK_Sql.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.NM1, False) & "', ") '"SIRSK_NM1" 
            WK_Sql.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.NM2, False) & "', ") '"SIRSK_NM2" 
            WK_Sql.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.KEISYO_NM, False) & "', ") '"KEISYO_NM" 
            WK_Sql.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.RM, False) & "', ") '"SIRSK_RM" 
            WK_Sql.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.YAYOI_HJO, False) & "', ") '"YAYOI_HJO" 
            WK_Sql.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.BUGYO_TORISK, False) & "', ") '"BUGYO_TORISK" 
            WK_Sql.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.DAIJIN_HJO, False) & "', ") '"DAIJIN_HJO" 
            WK_Sql.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.TIKU_CD, False) & "', ") '"TIKU_CD" 
            WK_Sql.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.POST_NO, False) & "', ") '"POST_NO" 
            WK_Sql.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.ADR1, False) & "', ") '"ADR1" 
            WK_Sql.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.ADR2, False) & "', ") '"ADR2" 
            WK_Sql.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.ADR3, False) & "', ") '"ADR3" 
            WK_Sql.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.ADR4, False) & "', ") '"ADR4" 
            WK_Sql.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.TELNO, False) & "', ") '"TELNO" 
            WK_Sql.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.FAXNO, False) & "', ") '"FAXNO" 
            WK_Sql.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.MAIL, False) & "', ") '"MAIL" 
            WK_Sql.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.URL, False) & "', ") '"URL" 
            WK_Sql.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.GOTANTOU, False) & "', ") '"GOTANTOU" 
            ' Numeric fields are appended unquoted in their string form. For example, a SIME_TYPE
            ' of 1 produces "1, " in the statement.
            WK_Sql.AppendLine("" & PI_Struct.SIME_TYPE & ", ") '"SIME_TYPE" 
            WK_Sql.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.KAISYU_CD_TUDO, False) & "', ") '"KAISYU_CD_TUDO" 
            WK_Sql.AppendLine("" & PI_Struct.SIME_YMD1 & ", ") '"SIME_YMD1" 
            WK_Sql.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.KAISYU_CD1, False) & "', ") '"KAISYU_CD1" 
            WK_Sql.AppendLine("" & PI_Struct.SIME_YMD2 & ", ") '"SIME_YMD2" 
            WK_Sql.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.KAISYU_CD2, False) & "', ") '"KAISYU_CD2" 
            WK_Sql.AppendLine("" & PI_Struct.SIME_YMD3 & ", ") '"SIME_YMD3" 
            WK_Sql.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.KAISYU_CD3, False) & "', ") '"KAISYU_CD3" 
            WK_Sql.AppendLine("" & PI_Struct.GENKAKE_FL & ", ") '"GENKAKE_FL" 
            WK_Sql.AppendLine("" & PI_Struct.TESUURYO_FL & ", ") '"TESUURYO_FL" 
            WK_Sql.AppendLine("" & PI_Struct.TEGATA_SITE & ", ") '"TEGATA_SITE" 
            WK_Sql.AppendLine("" & PI_Struct.CHU_PRN_FL & ", ") '"CHU_PRN_FL" 
            WK_Sql.AppendLine("" & PI_Struct.SIRSK_SYUBETU & ", ") '"SIRSK_SYUBETU" 
            WK_Sql.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.SIRSK_KBN1, False) & "', ") '"SIRSK_KBN1" 
            WK_Sql.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.SIRSK_KBN2, False) & "', ") '"SIRSK_KBN2" 
            WK_Sql.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.SIRSK_KBN3, False) & "', ") '"SIRSK_KBN3" 
            WK_Sql.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.SIRSK_KBN4, False) & "', ") '"SIRSK_KBN4" 
            WK_Sql.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.SIRSK_KBN5, False) & "', ") '"SIRSK_KBN5" 
            WK_Sql.AppendLine("" & PI_Struct.KNG_HSU_FL & ", ") '"KNG_HSU_FL" 
            WK_Sql.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.JIGYOU_CD, False) & "', ") '"JIGYOU_CD" 
            WK_Sql.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.EIG_TNT_CD, False) & "', ") '"EIG_TNT_CD" 
            WK_Sql.AppendLine("" & PI_Struct.GAIKOKU_FL & ", ") '"GAIKOKU_FL" 
            WK_Sql.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.SIRSK_BNR_CD1, False) & "', ") '"SIRSK_BNR_CD1" 
            WK_Sql.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.SIRSK_BNR_CD2, False) & "', ") '"SIRSK_BNR_CD2" 
            WK_Sql.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.SIRSK_BNR_CD3, False) & "', ") '"SIRSK_BNR_CD3" 
            WK_Sql.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.SIRSK_BNR_CD4, False) & "', ") '"SIRSK_BNR_CD4" 
            WK_Sql.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.SIRSK_BNR_CD5, False) & "', ") '"SIRSK_BNR_CD5" 
            WK_Sql.AppendLine("" & PI_Struct.OYA_FL & ", ") '"OYA_FL" 
            WK_Sql.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.SIHSK_CD, False) & "', ") '"SIHSK_CD" 
            WK_Sql.AppendLine("" & PI_Struct.TKA_SYURUI & ", ") '"TKA_SYURUI" 
            WK_Sql.AppendLine("" & PI_Struct.TKA_KAKE_RATE & ", ") '"TKA_KAKE_RATE" 
            WK_Sql.AppendLine("" & PI_Struct.TAX_PROC_FL & ", ") '"TAX_PROC_FL" 
            WK_Sql.AppendLine("" & PI_Struct.TAX_HSU_FL & ", ") '"TAX_HSU_FL" 
            WK_Sql.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.KOZA_CD, False) & "', ") '"KOZA_CD" 
            WK_Sql.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.SOUSAI_TOKSK_CD, False) & "', ") '"SOUSAI_TOKSK_CD" 
            WK_Sql.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.TUKA_CD, False) & "', ") '"TUKA_CD" 
            WK_Sql.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.BIKOU, False) & "', ") '"BIKOU" 
            WK_Sql.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.BIKOU2, False) & "', ") '"BIKOU2" 
            WK_Sql.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.BIKOU3, False) & "', ") '"BIKOU3" 

            WK_Sql.AppendLine("" & PI_Struct.FB_FL & ", ") '"FB_FL" 
            WK_Sql.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.FB_BANK_CD, False) & "', ") '"FB_BANK_CD" 
            WK_Sql.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.FB_BANK_NM, False) & "', ") '"FB_BANK_NM" 
            WK_Sql.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.FB_BANK_KN, False) & "', ") '"FB_BANK_KN" 
            WK_Sql.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.FB_SITEN_CD, False) & "', ") '"FB_SITEN_CD" 
            WK_Sql.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.FB_SITEN_NM, False) & "', ") '"FB_SITEN_NM" 
            WK_Sql.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.FB_SITEN_KN, False) & "', ") '"FB_SITEN_KN" 
            WK_Sql.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.FB_KOZA_NO, False) & "', ") '"FB_KOZA_NO" 
            WK_Sql.AppendLine("" & PI_Struct.FB_KOZA_SYU & ", ") '"FB_KOZA_SYU" 
            WK_Sql.AppendLine("N'" & Com06.Com06_ForSql(PI_Struct.FB_KOZA_KN, False) & "', ") '"FB_KOZA_KN" 
            WK_Sql.AppendLine("" & PI_Struct.FB_TAKO_FL & ", ") '"FB_TAKO_FL" 
            WK_Sql.AppendLine("" & PI_Struct.FB_TESURYO_FL & ", ") '"FB_TESURYO_FL" 
            WK_Sql.AppendLine("" & PI_Struct.FB_TESURYO & ", ") '"FB_TESURYO" 
            WK_Sql.AppendLine("" & PI_Struct.FB_FURI_HOU_FL & ", ") '"FB_FURI_HOU_FL" 

            WK_Sql.AppendLine("" & PI_Struct.SIYO_KBN & ", ") '"SIYO_KBN" 
            ' An empty TRK_YMD is replaced by the server time from GetSvrTime. MNT_YMD below
            ' follows the same rule, so a new record with both dates empty gets server-time stamps
            ' for both.
            If PI_Struct.TRK_YMD <> "" Then
                WK_Sql.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.TRK_YMD, False) & "', ") '"TRK_YMD" 
            Else
                WK_Sql.AppendLine(" '" & FK01.gcnnMain.GetSvrTime(False) & "',") '"TRK_YMD" 
            End If
            If PI_Struct.MNT_YMD <> "" Then
                WK_Sql.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.MNT_YMD, False) & "', ") '"MNT_YMD" 
            Else
                WK_Sql.AppendLine(" '" & FK01.gcnnMain.GetSvrTime(False) & "',") '"MNT_YMD" 
            End If
            WK_Sql.AppendLine("'" & Com06.Com06_ForSql(PI_Struct.INPMAN, False) & "', ") '"INPMAN" 
            ' CNTER always starts at 0 for a new row. FncUpdate later passes this counter to
            ' FncLockMyRec and uses CNTER+1 for its history entries.
            WK_Sql.AppendLine("0 ") '"CNTER" 

            WK_Sql.AppendLine(") ")

            '書込み実行
            WK_Com01Err = m_Com01.RunSql(WK_Sql.ToString, 0)
            ' RunSql results are mapped as follows: Ok gives 0, PrKeyErr gives -100, LockErr gives
            ' -115, and any other result keeps -255. Each failure message includes the supplier
            ' code.
            Select Case WK_Com01Err
                Case Com01Def.Com01Err.Ok
                    GoTo PROC_NORMAL

                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため、登録できませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(仕入先マスタ　仕入先コード[" & PI_Struct.CD & "])"
                    FncInsertMyMaster = -100
                    GoTo PROC_EXIT

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(仕入先マスタ　仕入先コード[" & PI_Struct.CD & "])"
                    FncInsertMyMaster = -115
                    GoTo PROC_EXIT

                Case Else
                    PO_ErrMsg = "仕入先マスタの追加に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(仕入先マスタ　仕入先コード[" & PI_Struct.CD & "])"
                    GoTo PROC_EXIT

            End Select

' Only the Ok case reaches this label, so it is the single place where the result becomes 0.
PROC_NORMAL:
            FncInsertMyMaster = 0

        Catch ex As Exception
            ' No result is assigned here, so an exception returns -255 with the message carrying
            ' the exception text and the method's type and name.
            Dim WK_MyFram As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
            WK_MyFram.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
            WK_MyFram.GetFrame(0).GetMethod.Name
        End Try

PROC_EXIT:
    End Function

    ''' <summary>
    ''' SQL更新
    ''' </summary>
    Public Function FncUpdate(ByRef PI_Struct As gtypSirsk _
        , ByRef PI_CanCommit As Boolean _
        , ByRef PO_ErrMsg As String _
        ) As Integer
        Dim Canceled As Boolean
        Dim WK_ReturnCode As Integer
        ' As in FncInsert, the -255 default is what lets the Finally block detect any early exit.
        FncUpdate = -255

        Try
            PO_ErrMsg = ""
            'トランザクション開始
            If PI_CanCommit = True Then
                ' The transaction opens before the lock, so the lock taken by FncLockMyRec falls
                ' inside the same transaction when this method owns it.
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    GoTo PROC_EXIT
                End If
                Canceled = True '抜けた時ロールバックするエリア
            End If

            'ロック
            WK_ReturnCode = FncLockMyRec(PI_Struct.CD, PO_ErrMsg, PI_Struct.CNTER)
            ' Unlike the later steps, any non-zero lock result, positive included, is returned to
            ' the caller unchanged. Finally then rolls back because the result is not 0.
            If WK_ReturnCode <> 0 Then
                FncUpdate = WK_ReturnCode
                GoTo PROC_EXIT
            End If

            '変更前を履歴に書き込む
            WK_ReturnCode = FncInsertRireki(PI_Struct.CD, MstDef.defLogFl.UpdBefore, PI_Struct.CNTER + 1, PO_ErrMsg)
            ' The before-image history is written before FncUpdateMyMaster changes the row, and
            ' the after-image is written at the end. Both use CNTER+1, which pairs the two
            ' entries.
            If WK_ReturnCode < 0 Then
                GoTo PROC_EXIT
            End If

            '子から自身にコピー
            WK_ReturnCode = FncSetFromSihsk(PI_Struct, PO_ErrMsg)
            ' As in the insert path, this copy runs before the master write, so the update stores
            ' the values FncSetFromSihsk put into PI_Struct.
            If WK_ReturnCode < 0 Then
                GoTo PROC_EXIT
            End If

            'マスタ更新
            WK_ReturnCode = FncUpdateMyMaster(PI_Struct, PO_ErrMsg)
            ' A failure here returns -255 regardless of the code FncUpdateMyMaster produced, and
            ' the history entry already written is rolled back with the rest when this method owns
            ' the transaction.
            If WK_ReturnCode < 0 Then
                GoTo PROC_EXIT
            End If

            '仕入先差出人から請求親にセット
            WK_ReturnCode = FncCopyToSirsk(PI_Struct, PO_ErrMsg)
            If WK_ReturnCode < 0 Then
                GoTo PROC_EXIT
            End If


            '親のときは支払を自動的に残のみとする
            If PI_Struct.OYA_FL = FKDef.genmOyaFl.Oya Then
                ' The False argument marks the update path for FncInsertZan, in contrast to the
                ' True passed on insert.
                WK_ReturnCode = FncInsertZan(PI_Struct.SIHSK_CD, False, PO_ErrMsg)
                If WK_ReturnCode < 0 Then
                    GoTo PROC_EXIT
                End If
            End If


            '変更後を履歴に書き込む
            WK_ReturnCode = FncInsertRireki(PI_Struct.CD, MstDef.defLogFl.UpdAfter, PI_Struct.CNTER + 1, PO_ErrMsg)
            ' The after-image is written last so that it reflects every change made by the earlier
            ' steps.
            If WK_ReturnCode < 0 Then
                GoTo PROC_EXIT
            End If

            'コミット
            If PI_CanCommit = True Then
                m_Com01.Commit()
                ' Clearing Canceled after the commit stops Finally from rolling back committed
                ' work.
                Canceled = False
            End If

            FncUpdate = 0
            GoTo PROC_EXIT

        Catch ex As Exception
            Dim WK_MyFram As New StackTrace(0)
            ' The message carries the exception text plus the full method signature, and the
            ' result stays -255.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
            WK_MyFram.GetFrame(0).GetMethod.ToString
            GoTo PROC_EXIT

        Finally
            ' The rollback runs only when this call opened the transaction and did not reach the
            ' commit. A caller that passed PI_CanCommit as False must roll back by itself after a
            ' non-zero result.
            If FncUpdate <> 0 And PI_CanCommit = True And Canceled = True Then
                m_Com01.RollBack()
                Canceled = False
            End If

        End Try

' All exits from FncUpdate land here after the Finally block has run.
PROC_EXIT:
    End Function


End Class
