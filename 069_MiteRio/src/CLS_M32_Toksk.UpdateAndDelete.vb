' Updates and deletes rows of table M32_TOKSK. Each row is identified by TOKSK_CD together with
' the company code in gstrKaiCd. A group of columns (SIME_TYPE, the KAISYU_CD and SIME_YMD fields,
' the JIDO_ fields and others) is kept in step between a row and the rows whose SEQSK_CD points at
' it. FncSetFromSeqsk pulls that group into a record from the row its SEQSK_CD names, and
' FncCopyToToksk pushes it out to every row naming it. FncDelete runs a fixed sequence inside an
' optional transaction: check, lock, history, delete, related deletes, commit. Every method
' returns 0 on success and a negative code on failure (-115 on a lock conflict, -255 otherwise),
' and explains the failure in PO_ErrMsg.
Option Strict Off
Option Explicit On

Imports System.Text

Partial Public Class CLS_M32_Toksk

    ''' <summary>
    ''' Overwrites every listed column of the row matched by PI_Struct.CD and gstrKaiCd with values
    ''' from PI_Struct, which is not modified. It returns 0 only when the statement succeeds and
    ''' affects exactly one row, -115 on LockErr, and otherwise keeps -255 with PO_ErrMsg filled.
    ''' </summary>
    Function FncUpdateMyMaster(ByRef PI_Struct As gtypToksk, ByRef PO_ErrMsg As String) As Integer
        Dim iKensu As Integer
        Dim iErr As Com01Def.Com01Err
        Dim iSqlStr As New StringBuilder()
        Dim iRtn As Integer = -255

        Try
            PO_ErrMsg = ""
            iSqlStr.Length = 0
            iSqlStr.AppendLine("UPDATE M32_TOKSK SET ")
            ' Text values pass through Com06_ForSql before being placed between quotes. The N
            ' prefix makes the literal a Unicode (national character) string in SQL Server syntax.
            ' Columns written without N get plain quoted literals.
            iSqlStr.AppendLine(" TOKSK_KM = N'" & Com06_ForSql(PI_Struct.KM, False) & "', ")
            iSqlStr.AppendLine(" TOKSK_NM1 = N'" & Com06_ForSql(PI_Struct.NM1, False) & "', ")
            iSqlStr.AppendLine(" TOKSK_NM2 = N'" & Com06_ForSql(PI_Struct.NM2, False) & "', ")
            iSqlStr.AppendLine(" KEISYO_NM = N'" & Com06_ForSql(PI_Struct.KEISYO_NM, False) & "', ")
            iSqlStr.AppendLine(" TOKSK_RM = N'" & Com06_ForSql(PI_Struct.RM, False) & "', ")
            iSqlStr.AppendLine(" YAYOI_HJO = N'" & Com06_ForSql(PI_Struct.YAYOI_HJO, False) & "', ")
            iSqlStr.AppendLine(" BUGYO_TORISK = '" & Com06_ForSql(PI_Struct.BUGYO_TORISK, False) & "', ")
            iSqlStr.AppendLine(" DAIJIN_HJO = '" & Com06_ForSql(PI_Struct.DAIJIN_HJO, False) & "', ")
            iSqlStr.AppendLine(" TIKU_CD = '" & Com06_ForSql(PI_Struct.TIKU_CD, False) & "', ")
            iSqlStr.AppendLine(" POST_NO = N'" & Com06_ForSql(PI_Struct.POST_NO, False) & "', ")
            iSqlStr.AppendLine(" ADR1 = N'" & Com06_ForSql(PI_Struct.ADR1, False) & "', ")
            iSqlStr.AppendLine(" ADR2 = N'" & Com06_ForSql(PI_Struct.ADR2, False) & "', ")
            iSqlStr.AppendLine(" ADR3 = N'" & Com06_ForSql(PI_Struct.ADR3, False) & "', ")
            iSqlStr.AppendLine(" ADR4 = N'" & Com06_ForSql(PI_Struct.ADR4, False) & "', ")
            iSqlStr.AppendLine(" TELNO = N'" & Com06_ForSql(PI_Struct.TELNO, False) & "', ")
            iSqlStr.AppendLine(" FAXNO = N'" & Com06_ForSql(PI_Struct.FAXNO, False) & "', ")
            iSqlStr.AppendLine(" MAIL = N'" & Com06_ForSql(PI_Struct.MAIL, False) & "', ")
            iSqlStr.AppendLine(" URL = N'" & Com06_ForSql(PI_Struct.URL, False) & "', ")
            iSqlStr.AppendLine(" GOTANTOU = N'" & Com06_ForSql(PI_Struct.GOTANTOU, False) & "', ")
            ' Numeric and flag values are written unquoted, so their string form must be a valid
            ' SQL number. For example, SIME_TYPE 2 produces "SIME_TYPE = 2, ".
            iSqlStr.AppendLine(" SIME_TYPE = " & CType(PI_Struct.SIME_TYPE, String) & ", ")
            iSqlStr.AppendLine(" KAISYU_CD_TUDO = '" & Com06_ForSql(PI_Struct.KAISYU_CD_TUDO, False) & "', ")
            ' The SIME_YMD values are joined with & and converted implicitly, which Option Strict
            ' Off permits. They go in unquoted, like the other numbers.
            iSqlStr.AppendLine(" SIME_YMD1 = " & PI_Struct.SIME_YMD1 & ", ")
            iSqlStr.AppendLine(" KAISYU_CD1 = '" & Com06_ForSql(PI_Struct.KAISYU_CD1, False) & "', ")
            iSqlStr.AppendLine(" SIME_YMD2 = " & PI_Struct.SIME_YMD2 & ", ")
            iSqlStr.AppendLine(" KAISYU_CD2 = '" & Com06_ForSql(PI_Struct.KAISYU_CD2, False) & "', ")
            iSqlStr.AppendLine(" SIME_YMD3 = " & PI_Struct.SIME_YMD3 & ", ")
            iSqlStr.AppendLine(" KAISYU_CD3 = '" & Com06_ForSql(PI_Struct.KAISYU_CD3, False) & "', ")
            iSqlStr.AppendLine(" CHUKET_MD = '" & Com06_ForSql(PI_Struct.CHUKET_MD, False) & "', ")
            iSqlStr.AppendLine(" CHUKET_KAISYU_CD = '" & Com06_ForSql(PI_Struct.CHUKET_KAISYU_CD, False) & "', ")
            iSqlStr.AppendLine(" HONKET_MD = '" & Com06_ForSql(PI_Struct.HONKET_MD, False) & "', ")
            iSqlStr.AppendLine(" HONKET_KAISYU_CD = '" & Com06_ForSql(PI_Struct.HONKET_KAISYU_CD, False) & "', ")
            iSqlStr.AppendLine(" GENKAKE_FL = " & CType(PI_Struct.GENKAKE_FL, String) & ", ")
            iSqlStr.AppendLine(" TESUURYO_FL = " & CType(PI_Struct.TESUURYO_FL, String) & ", ")
            iSqlStr.AppendLine(" TEGATA_SITE = " & PI_Struct.TEGATA_SITE & ", ")
            iSqlStr.AppendLine(" MIT_PRN_FL = " & CType(PI_Struct.MIT_PRN_FL, String) & ", ")
            iSqlStr.AppendLine(" NHN_PRN_FL = " & CType(PI_Struct.NHN_PRN_FL, String) & ", ")
            iSqlStr.AppendLine(" GAI_JYU_PRN_FL = " & CType(PI_Struct.GAI_JYU_PRN_FL, String) & ", ")
            iSqlStr.AppendLine(" UNSOU_CD = '" & Com06_ForSql(PI_Struct.UNSOU_CD, False) & "', ")
            iSqlStr.AppendLine(" SOUFU_CD = '" & Com06_ForSql(PI_Struct.SOUFU_CD, False) & "', ")
            iSqlStr.AppendLine(" SEK_PRN_FL = " & CType(PI_Struct.SEK_PRN_FL, String) & ", ")
            iSqlStr.AppendLine(" TOKSK_SYUBETU = " & CType(PI_Struct.TOKSK_SYUBETU, String) & ", ")
            iSqlStr.AppendLine(" TOKSK_KBN1 = '" & Com06_ForSql(PI_Struct.TOKSK_KBN1, False) & "', ")
            iSqlStr.AppendLine(" TOKSK_KBN2 = '" & Com06_ForSql(PI_Struct.TOKSK_KBN2, False) & "', ")
            iSqlStr.AppendLine(" TOKSK_KBN3 = '" & Com06_ForSql(PI_Struct.TOKSK_KBN3, False) & "', ")
            iSqlStr.AppendLine(" TOKSK_KBN4 = '" & Com06_ForSql(PI_Struct.TOKSK_KBN4, False) & "', ")
            iSqlStr.AppendLine(" TOKSK_KBN5 = '" & Com06_ForSql(PI_Struct.TOKSK_KBN5, False) & "', ")
            iSqlStr.AppendLine(" KNG_HSU_FL = " & CType(PI_Struct.KNG_HSU_FL, String) & ", ")
            iSqlStr.AppendLine(" JIGYOU_CD = '" & Com06_ForSql(PI_Struct.JIGYOU_CD, False) & "', ")
            iSqlStr.AppendLine(" EIG_TNT_CD = '" & Com06_ForSql(PI_Struct.EIG_TNT_CD, False) & "', ")
            iSqlStr.AppendLine(" GAIKOKU_FL = " & CType(PI_Struct.GAIKOKU_FL, String) & ", ")
            iSqlStr.AppendLine(" TOKSK_BNR_CD1 = '" & Com06_ForSql(PI_Struct.TOKSK_BNR_CD1, False) & "', ")
            iSqlStr.AppendLine(" TOKSK_BNR_CD2 = '" & Com06_ForSql(PI_Struct.TOKSK_BNR_CD2, False) & "', ")
            iSqlStr.AppendLine(" TOKSK_BNR_CD3 = '" & Com06_ForSql(PI_Struct.TOKSK_BNR_CD3, False) & "', ")
            iSqlStr.AppendLine(" TOKSK_BNR_CD4 = '" & Com06_ForSql(PI_Struct.TOKSK_BNR_CD4, False) & "', ")
            iSqlStr.AppendLine(" TOKSK_BNR_CD5 = '" & Com06_ForSql(PI_Struct.TOKSK_BNR_CD5, False) & "', ")
            iSqlStr.AppendLine(" OYA_FL = " & CType(PI_Struct.OYA_FL, String) & ", ")
            iSqlStr.AppendLine(" SEQSK_CD = '" & Com06_ForSql(PI_Struct.SEQSK_CD, False) & "', ")
            iSqlStr.AppendLine(" NYUKIN_GRP_KBN = N'" & Com06_ForSql(PI_Struct.NYUKIN_GRP_KBN, False) & "', ")
            iSqlStr.AppendLine(" TKA_SYURUI = " & CType(PI_Struct.TKA_SYURUI, String) & ", ")
            ' TKA_KAKE_RATE is concatenated in its default string form with no quotes. A
            ' fractional rate therefore appears exactly as .NET formats it.
            iSqlStr.AppendLine(" TKA_KAKE_RATE = " & PI_Struct.TKA_KAKE_RATE & ", ")
            iSqlStr.AppendLine(" TAX_PROC_FL = " & CType(PI_Struct.TAX_PROC_FL, String) & ", ")
            iSqlStr.AppendLine(" TAX_HSU_FL = " & CType(PI_Struct.TAX_HSU_FL, String) & ", ")
            iSqlStr.AppendLine(" KOZA_CD = '" & Com06_ForSql(PI_Struct.KOZA_CD, False) & "', ")
            iSqlStr.AppendLine(" SOUSAI_SIRSK_CD = '" & Com06_ForSql(PI_Struct.SOUSAI_SIRSK_CD, False) & "', ")
            iSqlStr.AppendLine(" IRAININ_NM = N'" & Com06_ForSql(PI_Struct.IRAININ_NM, False) & "', ")
            iSqlStr.AppendLine(" JIDO_HIKI_YOUHI = " & PI_Struct.JIDO_HIKI_YOUHI & ", ")
            iSqlStr.AppendLine(" JIDO_HIKI_KOZA_FL = " & PI_Struct.JIDO_HIKI_KOZA_FL & ", ")
            iSqlStr.AppendLine(" JIDO_BANK_CD = '" & Com06_ForSql(PI_Struct.JIDO_BANK_CD, False) & "', ")
            iSqlStr.AppendLine(" JIDO_BANK_NM = '" & Com06_ForSql(PI_Struct.JIDO_BANK_NM, False) & "', ")
            iSqlStr.AppendLine(" JIDO_SITEN_CD = '" & Com06_ForSql(PI_Struct.JIDO_SITEN_CD, False) & "', ")
            iSqlStr.AppendLine(" JIDO_SITEN_NM = '" & Com06_ForSql(PI_Struct.JIDO_SITEN_NM, False) & "', ")
            iSqlStr.AppendLine(" JIDO_KOZA_SYU = " & CType(PI_Struct.JIDO_KOZA_SYU, String) & ", ")
            iSqlStr.AppendLine(" JIDO_KOZA_NO = '" & Com06_ForSql(PI_Struct.JIDO_KOZA_NO, False) & "', ")
            iSqlStr.AppendLine(" JIDO_MEIGI = '" & Com06_ForSql(PI_Struct.JIDO_MEIGI, False) & "', ")
            ' The YSN day fields are quoted text, while the matching YSN amount fields on the
            ' following lines are bare numbers.
            iSqlStr.AppendLine(" YSN_T_DAY  = '" & Com06_ForSql(PI_Struct.YSN_T_DAY, False) & "', ")
            iSqlStr.AppendLine(" YSN_T_GAK  = " & PI_Struct.YSN_T_GAK & ", ")
            iSqlStr.AppendLine(" YSN_R_DAY  = '" & Com06_ForSql(PI_Struct.YSN_R_DAY, False) & "', ")
            iSqlStr.AppendLine(" YSN_R_GAK  = " & PI_Struct.YSN_R_GAK & ", ")
            iSqlStr.AppendLine(" TUKA_CD = '" & Com06_ForSql(PI_Struct.TUKA_CD, False) & "', ")
            iSqlStr.AppendLine(" BIKOU = N'" & Com06_ForSql(PI_Struct.BIKOU, False) & "', ")
            iSqlStr.AppendLine(" BIKOU2 = N'" & Com06_ForSql(PI_Struct.BIKOU2, False) & "', ")
            iSqlStr.AppendLine(" BIKOU3 = N'" & Com06_ForSql(PI_Struct.BIKOU3, False) & "', ")
            ' WR_USER_NAME is written only when it is non-blank after trimming. An empty or
            ' all-space value leaves the stored name unchanged. A Nothing value throws at Trim,
            ' ends in the Catch, and returns -255.
            If PI_Struct.WR_USER_NAME.Trim() <> "" Then
                iSqlStr.AppendLine(" WR_USER_NAME  = '" & Com06_ForSql(PI_Struct.WR_USER_NAME, False) & "', ")
            End If
            iSqlStr.AppendLine(" SIYO_KBN = " & CType(PI_Struct.SIYO_KBN, String) & ", ")
            ' In VB, Nothing compares equal to "", so a missing MNT_YMD also takes the Else
            ' branch. That branch stamps the server time from gcnnMain.GetSvrTime, and the result
            ' is not passed through Com06_ForSql.
            If PI_Struct.MNT_YMD <> "" Then
                iSqlStr.AppendLine(" MNT_YMD = '" & Com06_ForSql(PI_Struct.MNT_YMD, False) & "', ")
            Else
                iSqlStr.AppendLine(" MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "',")
            End If
            iSqlStr.AppendLine(" INPMAN = '" & Com06_ForSql(PI_Struct.INPMAN, False) & "', ")
            ' CNTER is raised by the database itself rather than set from the record, so each
            ' successful update adds exactly one to the stored value. As the last SET item it
            ' carries no trailing comma.
            iSqlStr.AppendLine(" CNTER = (CNTER + 1) ")
            iSqlStr.AppendLine("WHERE ")
            ' The row key is the code plus the company. gstrKaiCd is inserted as-is without
            ' Com06_ForSql.
            iSqlStr.AppendLine(" TOKSK_CD = '" & Com06_ForSql(PI_Struct.CD, False) & "' AND ")
            iSqlStr.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            ' After RunSql returns, iKensu is read as the number of rows the statement affected.
            iErr = m_Com01.RunSql(iSqlStr.ToString(), iKensu)
            ' Select Case takes the first matching branch, so LockErr must be listed before the
            ' catch-all "Is <> Ok". LockErr yields -115, and any other error leaves -255.
            Select Case iErr
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(" & "得意先マスタ　得意先コード" & "[" & PI_Struct.CD & "]" & ")"
                    iRtn = -115
                    GoTo exit_Renamed
                Case Is <> Com01Def.Com01Err.Ok
                    PO_ErrMsg = "得意先マスタの更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(" & "得意先マスタ　得意先コード" & "[" & PI_Struct.CD & "]" & ")"
                    GoTo exit_Renamed
            End Select

            ' Both zero rows (no such code for this company) and more than one row count as
            ' failure and return -255.
            If iKensu <> 1 Then
                PO_ErrMsg = "更新データがありませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(" & "得意先マスタ　得意先コード" & "[" & PI_Struct.CD & "]" & ")"
                GoTo exit_Renamed
            End If

            iRtn = 0

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is the current method, so the message holds the
            ' exception text plus this class and method name. The return value stays -255.
            Dim stkTrace As New StackTrace()
            Dim stkFrame As StackFrame = stkTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stkFrame.GetMethod.ReflectedType.ToString & vbCrLf & stkFrame.GetMethod.Name
        End Try
' Every GoTo lands here, so the return value is whatever code was set just before the jump.
exit_Renamed:

        Return iRtn
    End Function

    ''' <summary>
    ''' PI_CanCommit decides whether this method owns a transaction. When it is False, the caller is
    ''' expected to have begun one and to commit or roll back itself. On success the record, its
    ''' history entry and the FncDeleteOtherMst work all happen in that order; any failure returns
    ''' before commit.
    ''' </summary>
    Function FncDelete(ByVal PI_Cd As String, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim iErr As Com01Def.Com01Err
        Dim iCommitFl As Boolean = False
        Dim iSQLStr As New StringBuilder()
        Dim iRtn As Integer
        Dim iLocal_RtnVal As Integer = -255

        Try
            PO_ErrMsg = ""
            '削除可能チェック
            iRtn = FncDeleteCheck(PI_Cd, PO_ErrMsg)
            If iRtn < 0 Then GoTo exit_Renamed
            If iRtn = 15 Then
                iLocal_RtnVal = -105
                GoTo exit_Renamed
            End If

            ' iCommitFl records that this call actually began the transaction, so the Finally
            ' block rolls back only a transaction it opened.
            If PI_CanCommit = True Then
                iErr = m_Com01.BeginTrans()
                If iErr <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    GoTo exit_Renamed
                End If
                iCommitFl = True
            End If

            '行ロックとってから！！！
            iRtn = FncLockMyRec(PI_Cd, PO_ErrMsg, -1)
            If iRtn <> 0 Then
                iLocal_RtnVal = iRtn
                GoTo exit_Renamed
            End If

            '履歴追加（DBに削除前のレコードイメージと新データとして同じ値を設定し、Logmodeにdel-flでInsertする） 
            iRtn = FncInsertRireki(PI_Cd, MstDef.defLogFl.Del, -1, PO_ErrMsg)
            If iRtn < 0 Then GoTo exit_Renamed

            iSQLStr.Length = 0
            iSQLStr.AppendLine("DELETE FROM M32_TOKSK ")
            iSQLStr.AppendLine("WHERE ")
            iSQLStr.AppendLine(" TOKSK_CD = '" & Com06_ForSql(PI_Cd, False) & "' AND ")
            iSQLStr.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
            ' The affected-row count is not examined, so a DELETE that matches no row still
            ' continues as a success.
            iErr = m_Com01.RunSql(iSQLStr.ToString(), 0)
            Select Case iErr
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(" & "得意先マスタ　得意先コード" & "[" & PI_Cd & "]" & ")"
                    iLocal_RtnVal = -115
                    GoTo exit_Renamed
                Case Is <> Com01Def.Com01Err.Ok
                    PO_ErrMsg = "得意先マスタの更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(" & "得意先マスタ　得意先コード" & "[" & PI_Cd & "]" & ")"
                    GoTo exit_Renamed
            End Select

            'モドルのリレーション１対多削除
            iRtn = FncDeleteOtherMst(PI_Cd, PO_ErrMsg)
            If iRtn < 0 Then GoTo exit_Renamed

            If PI_CanCommit = True Then
                ' Clearing iCommitFl after the commit keeps the Finally block from issuing a
                ' rollback on a finished transaction.
                m_Com01.Commit()
                iCommitFl = False
            End If

            iLocal_RtnVal = 0

        Catch ex As Exception
            Dim stkTrace As New StackTrace()
            Dim stkFrame As StackFrame = stkTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stkFrame.GetMethod.ReflectedType.ToString & vbCrLf & stkFrame.GetMethod.Name
        Finally
            ' Finally runs on every exit, including GoTo out of the Try and exceptions. For
            ' example, if BeginTrans succeeded and the lock then returned -115, this condition
            ' holds, the rollback runs, and -115 is returned.
            If iLocal_RtnVal <> 0 And PI_CanCommit = True And iCommitFl = True Then
                m_Com01.RollBack()
                iCommitFl = False
            End If
        End Try
exit_Renamed:
        Return iLocal_RtnVal
    End Function
    ''' <summary>
    ''' For a row whose OYA_FL is not genmOyaFl.Oya, fills PI_Struct's shared group from the row
    ''' named by SEQSK_CD, overwriting what the caller set. A record flagged Oya returns 0
    ''' untouched. A failed lookup returns -255.
    ''' </summary>
    Private Function FncSetFromSeqsk(ByRef PI_Struct As gtypToksk, ByRef PO_ErrMsg As String) As Integer
        Dim iRtn As Integer = -255
        Try
            PO_ErrMsg = ""
            If PI_Struct.OYA_FL = FKDef.genmOyaFl.Oya Then
                iRtn = 0
                GoTo exit_Renamed
            End If
            ' The lines below take their values from m_myData after this call, so any nonzero
            ' result must stop here before stale data is copied. The lookup searches across all
            ' SIYO_KBN values.
            If GetOneToksk(PI_Struct.SEQSK_CD, PO_ErrMsg, MstDef.defFindSiyoKbn.All) <> 0 Then
                PO_ErrMsg = "請求先の取得に失敗しました"
                GoTo exit_Renamed
            End If
            ' Besides the codes, the *_NM name fields are copied too. FncCopyToToksk does not
            ' write those name fields to the table.
            PI_Struct.NYUKIN_GRP_KBN = m_myData.NYUKIN_GRP_KBN
            PI_Struct.SIME_TYPE = m_myData.SIME_TYPE
            PI_Struct.KAISYU_CD_TUDO = m_myData.KAISYU_CD_TUDO
            PI_Struct.KAISYU_NM_TUDO = m_myData.KAISYU_NM_TUDO
            PI_Struct.SIME_YMD1 = m_myData.SIME_YMD1
            PI_Struct.KAISYU_CD1 = m_myData.KAISYU_CD1
            PI_Struct.KAISYU_NM1 = m_myData.KAISYU_NM1
            PI_Struct.SIME_YMD2 = m_myData.SIME_YMD2
            PI_Struct.KAISYU_CD2 = m_myData.KAISYU_CD2
            PI_Struct.KAISYU_NM2 = m_myData.KAISYU_NM2
            PI_Struct.SIME_YMD3 = m_myData.SIME_YMD3
            PI_Struct.KAISYU_CD3 = m_myData.KAISYU_CD3
            PI_Struct.KAISYU_NM3 = m_myData.KAISYU_NM3
            PI_Struct.CHUKET_MD = m_myData.CHUKET_MD
            PI_Struct.CHUKET_KAISYU_CD = m_myData.CHUKET_KAISYU_CD
            PI_Struct.CHUKET_KAISYU_NM = m_myData.CHUKET_KAISYU_NM
            PI_Struct.HONKET_MD = m_myData.HONKET_MD
            PI_Struct.HONKET_KAISYU_CD = m_myData.HONKET_KAISYU_CD
            PI_Struct.HONKET_KAISYU_NM = m_myData.HONKET_KAISYU_NM
            PI_Struct.YAYOI_HJO = m_myData.YAYOI_HJO
            PI_Struct.BUGYO_TORISK = m_myData.BUGYO_TORISK
            PI_Struct.DAIJIN_HJO = m_myData.DAIJIN_HJO
            PI_Struct.SEK_PRN_FL = m_myData.SEK_PRN_FL
            PI_Struct.TOKSK_SYUBETU = m_myData.TOKSK_SYUBETU
            PI_Struct.TESUURYO_FL = m_myData.TESUURYO_FL
            PI_Struct.TEGATA_SITE = m_myData.TEGATA_SITE
            PI_Struct.KOZA_CD = m_myData.KOZA_CD
            PI_Struct.IRAININ_NM = m_myData.IRAININ_NM
            '自動引落項目
            PI_Struct.JIDO_HIKI_YOUHI = m_myData.JIDO_HIKI_YOUHI
            PI_Struct.JIDO_HIKI_KOZA_FL = m_myData.JIDO_HIKI_KOZA_FL
            PI_Struct.JIDO_BANK_CD = m_myData.JIDO_BANK_CD
            PI_Struct.JIDO_BANK_NM = m_myData.JIDO_BANK_NM
            PI_Struct.JIDO_SITEN_CD = m_myData.JIDO_SITEN_CD
            PI_Struct.JIDO_SITEN_NM = m_myData.JIDO_SITEN_NM
            PI_Struct.JIDO_KOZA_SYU = m_myData.JIDO_KOZA_SYU
            PI_Struct.JIDO_KOZA_NO = m_myData.JIDO_KOZA_NO
            PI_Struct.JIDO_MEIGI = m_myData.JIDO_MEIGI
            ' These fields are cleared rather than inherited, so a record saved afterwards through
            ' FncUpdateMyMaster stores empty strings and zeros for them.
            PI_Struct.YSN_T_DAY = ""
            PI_Struct.YSN_T_GAK = 0
            PI_Struct.YSN_R_DAY = ""
            PI_Struct.YSN_R_GAK = 0
            PI_Struct.SOUSAI_SIRSK_CD = ""
            iRtn = 0
        Catch ex As Exception
            Dim stkTrace As New StackTrace()
            Dim stkFrame As StackFrame = stkTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stkFrame.GetMethod.ReflectedType.ToString & vbCrLf & stkFrame.GetMethod.Name
        End Try
exit_Renamed:
        Return iRtn
    End Function
    ''' <summary>
    ''' When PI_Struct.OYA_FL is nonzero, copies the shared group from PI_Struct onto every other
    ''' row in the company whose SEQSK_CD equals PI_Struct.CD. When OYA_FL is 0 it returns 0 without
    ''' touching the table.
    ''' </summary>
    Private Function FncCopyToToksk(ByRef PI_Struct As gtypToksk, ByRef PO_ErrMsg As String) As Integer
        Dim iKensu As Integer
        Dim iErr As Com01Def.Com01Err
        Dim iSQLStr As New StringBuilder()
        Dim iRtn As Integer
        Dim iLocal_RtnVal As Integer = -255
        Try
            PO_ErrMsg = ""
            If PI_Struct.OYA_FL = 0 Then
                iLocal_RtnVal = 0
                GoTo exit_Renamed
            End If
            ' A lock result of 15 is treated as nothing to update and returns 0. Any other nonzero
            ' result returns -255 rather than passing the code through.
            iRtn = FncLockChildRec(PI_Struct.CD, PO_ErrMsg)
            If iRtn = 15 Then
                iLocal_RtnVal = 0
                GoTo exit_Renamed
            ElseIf iRtn <> 0 Then
                GoTo exit_Renamed
            End If
            iSQLStr.Length = 0
            iSQLStr.AppendLine("UPDATE M32_TOKSK SET ")
            iSQLStr.AppendLine(" NYUKIN_GRP_KBN = '" & Com06_ForSql(PI_Struct.NYUKIN_GRP_KBN, False) & "', ")
            iSQLStr.AppendLine(" SIME_TYPE = " & CType(PI_Struct.SIME_TYPE, String) & ", ")
            iSQLStr.AppendLine(" KAISYU_CD_TUDO = '" & Com06_ForSql(PI_Struct.KAISYU_CD_TUDO, False) & "', ")
            iSQLStr.AppendLine(" SIME_YMD1 = " & PI_Struct.SIME_YMD1 & ", ")
            iSQLStr.AppendLine(" KAISYU_CD1 = '" & Com06_ForSql(PI_Struct.KAISYU_CD1, False) & "', ")
            iSQLStr.AppendLine(" SIME_YMD2 = " & PI_Struct.SIME_YMD2 & ", ")
            iSQLStr.AppendLine(" KAISYU_CD2 = '" & Com06_ForSql(PI_Struct.KAISYU_CD2, False) & "', ")
            iSQLStr.AppendLine(" SIME_YMD3 = " & PI_Struct.SIME_YMD3 & ", ")
            iSQLStr.AppendLine(" KAISYU_CD3 = '" & Com06_ForSql(PI_Struct.KAISYU_CD3, False) & "', ")
            iSQLStr.AppendLine(" CHUKET_MD = '" & Com06_ForSql(PI_Struct.CHUKET_MD, False) & "', ")
            iSQLStr.AppendLine(" CHUKET_KAISYU_CD = '" & Com06_ForSql(PI_Struct.CHUKET_KAISYU_CD, False) & "', ")
            iSQLStr.AppendLine(" HONKET_MD = '" & Com06_ForSql(PI_Struct.HONKET_MD, False) & "', ")
            iSQLStr.AppendLine(" HONKET_KAISYU_CD = '" & Com06_ForSql(PI_Struct.HONKET_KAISYU_CD, False) & "', ")
            iSQLStr.AppendLine(" YAYOI_HJO = '" & Com06_ForSql(PI_Struct.YAYOI_HJO, False) & "', ")
            iSQLStr.AppendLine(" BUGYO_TORISK = '" & Com06_ForSql(PI_Struct.BUGYO_TORISK, False) & "', ")
            iSQLStr.AppendLine(" DAIJIN_HJO = '" & Com06_ForSql(PI_Struct.DAIJIN_HJO, False) & "', ")
            iSQLStr.AppendLine(" SEK_PRN_FL = " & CType(PI_Struct.SEK_PRN_FL, String) & ", ")
            iSQLStr.AppendLine(" TOKSK_SYUBETU = " & CType(PI_Struct.TOKSK_SYUBETU, String) & ", ")
            iSQLStr.AppendLine(" TESUURYO_FL = " & CType(PI_Struct.TESUURYO_FL, String) & ", ")
            iSQLStr.AppendLine(" TEGATA_SITE = " & PI_Struct.TEGATA_SITE & ", ")
            iSQLStr.AppendLine(" KOZA_CD = '" & Com06_ForSql(PI_Struct.KOZA_CD, False) & "', ")
            iSQLStr.AppendLine(" IRAININ_NM = '" & Com06_ForSql(PI_Struct.IRAININ_NM, False) & "', ")
            '自動引落項目
            iSQLStr.AppendLine(" JIDO_HIKI_YOUHI = " & PI_Struct.JIDO_HIKI_YOUHI & ", ")
            iSQLStr.AppendLine(" JIDO_HIKI_KOZA_FL = " & PI_Struct.JIDO_HIKI_KOZA_FL & ", ")
            iSQLStr.AppendLine(" JIDO_BANK_CD = '" & Com06_ForSql(PI_Struct.JIDO_BANK_CD, False) & "', ")
            iSQLStr.AppendLine(" JIDO_BANK_NM = '" & Com06_ForSql(PI_Struct.JIDO_BANK_NM, False) & "', ")
            iSQLStr.AppendLine(" JIDO_SITEN_CD = '" & Com06_ForSql(PI_Struct.JIDO_SITEN_CD, False) & "', ")
            iSQLStr.AppendLine(" JIDO_SITEN_NM = '" & Com06_ForSql(PI_Struct.JIDO_SITEN_NM, False) & "', ")
            iSQLStr.AppendLine(" JIDO_KOZA_SYU = " & CType(PI_Struct.JIDO_KOZA_SYU, String) & ", ")
            iSQLStr.AppendLine(" JIDO_KOZA_NO = '" & Com06_ForSql(PI_Struct.JIDO_KOZA_NO, False) & "', ")
            ' This is the last SET item, so it has no trailing comma before WHERE.
            iSQLStr.AppendLine(" JIDO_MEIGI = '" & Com06_ForSql(PI_Struct.JIDO_MEIGI, False) & "' ")
            iSQLStr.AppendLine("WHERE ")
            ' The TOKSK_CD <> condition excludes the row itself. For example, parent A with rows B
            ' and C whose SEQSK_CD is 'A' updates only B and C, even if A's own SEQSK_CD is also
            ' 'A'.
            iSQLStr.AppendLine(" TOKSK_CD <> '" & Com06_ForSql(PI_Struct.CD, False) & "' AND ")
            iSQLStr.AppendLine(" SEQSK_CD = '" & Com06_ForSql(PI_Struct.CD, False) & "' AND ")
            iSQLStr.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
            ' iKensu is not checked afterwards, so zero matching rows still ends with 0.
            iErr = m_Com01.RunSql(iSQLStr.ToString(), iKensu)
            Select Case iErr
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(" & "請求先項目コピー　請求先コード" & "[" & PI_Struct.SEQSK_CD & "]" & ")"
                    iLocal_RtnVal = -115
                    GoTo exit_Renamed
                Case Is <> Com01Def.Com01Err.Ok
                    PO_ErrMsg = "得意先マスタの更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(" & "請求先項目コピー　請求先コード" & "[" & PI_Struct.SEQSK_CD & "]" & ")"
                    GoTo exit_Renamed
            End Select
            ' Success is reached only after the lock and the UPDATE both passed. Every earlier
            ' exit keeps -255 unless LockErr set -115.
            iLocal_RtnVal = 0
        Catch ex As Exception
            Dim stkTrace As New StackTrace()
            Dim stkFrame As StackFrame = stkTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stkFrame.GetMethod.ReflectedType.ToString & vbCrLf & stkFrame.GetMethod.Name
        End Try
exit_Renamed:
        Return iLocal_RtnVal
    End Function
End Class
