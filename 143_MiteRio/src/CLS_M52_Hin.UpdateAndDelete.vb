' Changes, deletes and reads items in M52_HIN, always limited to the current company given by
' gstrKaiCd. FncUpdate and FncDelete take the same route: they check the input, may begin a
' transaction, lock the row through FncLockMyRec, write history rows through FncInsertRireki, run
' their SQL statement and then commit. PI_CanCommit decides whether the method owns the
' transaction. When it is False, the caller must already hold one open and must roll it back on a
' failed return. Each method jumps to EndPath on its first failure so that Finally can release
' resources, and reports the outcome through an integer code plus a message in PO_ErrMsg.
Imports System.Text

Partial Public Class CLS_M52_Hin

    '===============================================================================
    ' 機能      : 更新処理
    '
    ' 返り      : 0:   成功
    '           : マイナス:   失敗
    '
    ' 機能説明  : 商品マスタを更新する
    '===============================================================================
    Public Function FncUpdate(ByRef PI_Struct As gtypHin, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Const ThisMethodName As String = "FncUpdate"
        Dim strSQL As New StringBuilder
        Dim lngCnt As Integer
        Dim RtCom01 As Com01Def.Com01Err
        Dim blnTrans As Boolean = False '自身でBEGIN TRANしたか
        Dim RtnVal As Integer
        ' -255 is the default failure code. It stays in place for any failure that sets no code of
        ' its own, including exceptions. Only the last step of the Try sets 0.
        Dim OprtCode As Integer = -255

        Try
            PO_ErrMsg = ""

            '-------------------------------------------------------
            ' 引数チェック
            '-------------------------------------------------------
            RtnVal = StructCheck(PI_Struct, PO_ErrMsg)
            ' StructCheck fills PO_ErrMsg itself. This failure happens before any transaction is
            ' opened, so there is nothing to roll back.
            If RtnVal < 0 Then
                GoTo EndPath
            End If

            '-------------------------------------------------------
            ' トランザクション開始
            '-------------------------------------------------------
            If PI_CanCommit = True Then
                RtCom01 = m_Com01.BeginTrans
                If RtCom01 <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    GoTo EndPath
                End If
                ' The flag is set only after BeginTrans succeeds, so Finally rolls back only a
                ' transaction that this call began.
                blnTrans = True
            End If

            '-------------------------------------------------------
            ' ロック
            '-------------------------------------------------------
            RtnVal = FncLockMyRec(PI_Struct.CD, PO_ErrMsg, PI_Struct.CNTER)
            If RtnVal <> 0 Then
                ' The lock's own code (-100, -150 or -255) goes straight back to the caller.
                OprtCode = RtnVal
                GoTo EndPath
            End If

            '-------------------------------------------------------
            ' 履歴書込み
            '-------------------------------------------------------
            RtnVal = FncInsertRireki(PI_Struct.CD, MstDef.defLogFl.UpdBefore, PI_Struct.CNTER + 1, PO_ErrMsg)
            If RtnVal < 0 Then
                GoTo EndPath
            End If

            '-------------------------------------------------------
            ' 更新
            '-------------------------------------------------------
            '初期化
            strSQL.Length = 0

            ' Text values pass through Com06_ForSql before they are placed between quotes. Numeric
            ' fields such as LOT_FL are concatenated unchanged. Free-text columns use N'...'
            ' literals so that Unicode characters are kept.
            strSQL.AppendLine("UPDATE M52_HIN SET ")
            strSQL.AppendLine(" HIN_KM = N'" & Com06_ForSql(PI_Struct.KM, False) & "', ")
            strSQL.AppendLine(" HIN_NM = N'" & Com06_ForSql(PI_Struct.NM1, False) & "', ")
            strSQL.AppendLine(" HIN_NM2 = N'" & Com06_ForSql(PI_Struct.NM2, False) & "', ")
            strSQL.AppendLine(" HIN_RM = N'" & Com06_ForSql(PI_Struct.RM, False) & "', ")
            strSQL.AppendLine(" JIGYOU_CD = '" & Com06_ForSql(PI_Struct.JIGYOU_CD, False) & "', ")
            strSQL.AppendLine(" SOUKO_CD = '" & Com06_ForSql(PI_Struct.SOUKO_CD, False) & "', ")
            strSQL.AppendLine(" LOT_FL = " & PI_Struct.LOT_FL & ", ")
            strSQL.AppendLine(" HIN_BNR_CD1 = '" & Com06_ForSql(PI_Struct.HIN_BNR_CD1, False) & "', ")
            strSQL.AppendLine(" HIN_BNR_CD2 = '" & Com06_ForSql(PI_Struct.HIN_BNR_CD2, False) & "', ")
            strSQL.AppendLine(" HIN_BNR_CD3 = '" & Com06_ForSql(PI_Struct.HIN_BNR_CD3, False) & "', ")
            strSQL.AppendLine(" HIN_BNR_CD4 = '" & Com06_ForSql(PI_Struct.HIN_BNR_CD4, False) & "', ")
            strSQL.AppendLine(" HIN_BNR_CD5 = '" & Com06_ForSql(PI_Struct.HIN_BNR_CD5, False) & "', ")
            strSQL.AppendLine(" HIN_BNR_CD6 = '" & Com06_ForSql(PI_Struct.HIN_BNR_CD6, False) & "', ")
            strSQL.AppendLine(" TUKA_CD = '" & Com06_ForSql(PI_Struct.TUKA_CD, False) & "', ")
            strSQL.AppendLine(" SYOKEIHI_FL = " & PI_Struct.SYOKEIHI_FL & ", ")

            strSQL.AppendLine(" BUGYO_KARI_KMK = '" & Com06_ForSql(PI_Struct.BUGYO_KARI_KMK, False) & "', ")
            strSQL.AppendLine(" BUGYO_KARI_HJO_FL = " & PI_Struct.BUGYO_KARI_HJO_FL & ", ")
            strSQL.AppendLine(" BUGYO_KARI_HJO = '" & Com06_ForSql(PI_Struct.BUGYO_KARI_HJO, False) & "', ")
            strSQL.AppendLine(" YAYOI_KARI_KMK = '" & Com06_ForSql(PI_Struct.YAYOI_KARI_KMK, False) & "', ")
            strSQL.AppendLine(" YAYOI_KARI_HJO_FL = " & PI_Struct.YAYOI_KARI_HJO_FL & ", ")
            strSQL.AppendLine(" YAYOI_KARI_HJO = '" & Com06_ForSql(PI_Struct.YAYOI_KARI_HJO, False) & "', ")
            strSQL.AppendLine(" DAIJIN_KARI_KMK = '" & Com06_ForSql(PI_Struct.DAIJIN_KARI_KMK, False) & "', ")
            strSQL.AppendLine(" DAIJIN_KARI_HJO_FL = " & PI_Struct.DAIJIN_KARI_HJO_FL & ", ")
            strSQL.AppendLine(" DAIJIN_KARI_HJO = '" & Com06_ForSql(PI_Struct.DAIJIN_KARI_HJO, False) & "', ")

            strSQL.AppendLine(" ZAIKO_YOUHI = " & PI_Struct.ZAIKO_YOUHI & ", ")
            strSQL.AppendLine(" KAKERITU_YOUHI = " & PI_Struct.KAKERITU_YOUHI & ", ")

            strSQL.AppendLine(" HIN_SYU_CD_HTU = '" & Com06_ForSql(PI_Struct.HIN_SYU_CD_HTU, False) & "', ")
            strSQL.AppendLine(" HIN_SYU_CD_SIR = '" & Com06_ForSql(PI_Struct.HIN_SYU_CD_SIR, False) & "', ")
            strSQL.AppendLine(" HIN_SYU_CD_JYU = '" & Com06_ForSql(PI_Struct.HIN_SYU_CD_JYU, False) & "', ")
            strSQL.AppendLine(" HIN_SYU_CD_URI = '" & Com06_ForSql(PI_Struct.HIN_SYU_CD_URI, False) & "', ")
            strSQL.AppendLine(" HIN_SYU_CD_NSK = '" & Com06_ForSql(PI_Struct.HIN_SYU_CD_NSK, False) & "', ")
            strSQL.AppendLine(" HIN_SYU_CD_PRD = '" & Com06_ForSql(PI_Struct.HIN_SYU_CD_PRD, False) & "', ")

            strSQL.AppendLine(" HIN_KBN1 = '" & Com06_ForSql(PI_Struct.HIN_KBN1, False) & "', ")
            strSQL.AppendLine(" HIN_KBN2 = '" & Com06_ForSql(PI_Struct.HIN_KBN2, False) & "', ")
            strSQL.AppendLine(" HIN_KBN3 = '" & Com06_ForSql(PI_Struct.HIN_KBN3, False) & "', ")
            strSQL.AppendLine(" HIN_KBN4 = '" & Com06_ForSql(PI_Struct.HIN_KBN4, False) & "', ")
            strSQL.AppendLine(" HIN_KBN5 = '" & Com06_ForSql(PI_Struct.HIN_KBN5, False) & "', ")
            strSQL.AppendLine(" KAZEI_URICD = '" & Com06_ForSql(PI_Struct.KAZEI_URICD, False) & "', ")
            strSQL.AppendLine(" KAZEI_SIRCD = '" & Com06_ForSql(PI_Struct.KAZEI_SIRCD, False) & "', ")
            strSQL.AppendLine(" TANA_HOU = " & PI_Struct.TANA_HOU & ", ")
            strSQL.AppendLine(" GENKA_HOU = " & PI_Struct.GENKA_HOU & ", ")

            strSQL.AppendLine(" HGEN_TNK_NUKI = " & PI_Struct.HGEN_TNK_NUKI & ", ")
            strSQL.AppendLine(" HGEN_JUR_TNK_NUKI = " & PI_Struct.HGEN_JUR_TNK_NUKI & ", ")
            strSQL.AppendLine(" HSIR_TNK_NUKI = " & PI_Struct.HSIR_TNK_NUKI & ", ")
            strSQL.AppendLine(" HSIR_TNK_KOMI = " & PI_Struct.HSIR_TNK_KOMI & ", ")
            strSQL.AppendLine(" HSIR_JUR_TNK_NUKI = " & PI_Struct.HSIR_JUR_TNK_NUKI & ", ")
            strSQL.AppendLine(" HSIR_JUR_TNK_KOMI = " & PI_Struct.HSIR_JUR_TNK_KOMI & ", ")
            strSQL.AppendLine(" ZAIKO_TNK_NUKI = " & PI_Struct.ZAIKO_TNK_NUKI & ", ")
            strSQL.AppendLine(" ZAIKO_TNK_KOMI = " & PI_Struct.ZAIKO_TNK_KOMI & ", ")
            strSQL.AppendLine(" ZAIKO_CASE_TNK_NUKI = " & PI_Struct.ZAIKO_CASE_TNK_NUKI & ", ")
            strSQL.AppendLine(" ZAIKO_CASE_TNK_KOMI = " & PI_Struct.ZAIKO_CASE_TNK_KOMI & ", ")
            strSQL.AppendLine(" ZAIKO_JUR_TNK_NUKI = " & PI_Struct.ZAIKO_JUR_TNK_NUKI & ", ")
            strSQL.AppendLine(" ZAIKO_JUR_TNK_KOMI = " & PI_Struct.ZAIKO_JUR_TNK_KOMI & ", ")

            strSQL.AppendLine(" HURI_TNK_NUKI = " & PI_Struct.HURI_TNK_NUKI & ", ")
            strSQL.AppendLine(" HURI_TNK_KOMI = " & PI_Struct.HURI_TNK_KOMI & ", ")
            strSQL.AppendLine(" HURI_CASE_TNK_NUKI = " & PI_Struct.HURI_CASE_TNK_NUKI & ", ")
            strSQL.AppendLine(" HURI_CASE_TNK_KOMI = " & PI_Struct.HURI_CASE_TNK_KOMI & ", ")
            strSQL.AppendLine(" HURI_JUR_TNK_NUKI = " & PI_Struct.HURI_JUR_TNK_NUKI & ", ")
            strSQL.AppendLine(" HURI_JUR_TNK_KOMI = " & PI_Struct.HURI_JUR_TNK_KOMI & ", ")

            strSQL.AppendLine(" URI_TNK1_NUKI = " & PI_Struct.URI_TNK1_NUKI & ", ")
            strSQL.AppendLine(" URI_TNK1_KOMI = " & PI_Struct.URI_TNK1_KOMI & ", ")
            strSQL.AppendLine(" URI_TNK2_NUKI = " & PI_Struct.URI_TNK2_NUKI & ", ")
            strSQL.AppendLine(" URI_TNK2_KOMI = " & PI_Struct.URI_TNK2_KOMI & ", ")
            strSQL.AppendLine(" URI_TNK3_NUKI = " & PI_Struct.URI_TNK3_NUKI & ", ")
            strSQL.AppendLine(" URI_TNK3_KOMI = " & PI_Struct.URI_TNK3_KOMI & ", ")
            strSQL.AppendLine(" URI_TNK4_NUKI = " & PI_Struct.URI_TNK4_NUKI & ", ")
            strSQL.AppendLine(" URI_TNK4_KOMI = " & PI_Struct.URI_TNK4_KOMI & ", ")
            strSQL.AppendLine(" URI_CASE_TNK1_NUKI = " & PI_Struct.URI_CASE_TNK1_NUKI & ", ")
            strSQL.AppendLine(" URI_CASE_TNK1_KOMI = " & PI_Struct.URI_CASE_TNK1_KOMI & ", ")
            strSQL.AppendLine(" URI_CASE_TNK2_NUKI = " & PI_Struct.URI_CASE_TNK2_NUKI & ", ")
            strSQL.AppendLine(" URI_CASE_TNK2_KOMI = " & PI_Struct.URI_CASE_TNK2_KOMI & ", ")
            strSQL.AppendLine(" URI_CASE_TNK3_NUKI = " & PI_Struct.URI_CASE_TNK3_NUKI & ", ")
            strSQL.AppendLine(" URI_CASE_TNK3_KOMI = " & PI_Struct.URI_CASE_TNK3_KOMI & ", ")
            strSQL.AppendLine(" URI_CASE_TNK4_NUKI = " & PI_Struct.URI_CASE_TNK4_NUKI & ", ")
            strSQL.AppendLine(" URI_CASE_TNK4_KOMI = " & PI_Struct.URI_CASE_TNK4_KOMI & ", ")
            strSQL.AppendLine(" URI_JUR_TNK1_NUKI = " & PI_Struct.URI_JUR_TNK1_NUKI & ", ")
            strSQL.AppendLine(" URI_JUR_TNK1_KOMI = " & PI_Struct.URI_JUR_TNK1_KOMI & ", ")
            strSQL.AppendLine(" URI_JUR_TNK2_NUKI = " & PI_Struct.URI_JUR_TNK2_NUKI & ", ")
            strSQL.AppendLine(" URI_JUR_TNK2_KOMI = " & PI_Struct.URI_JUR_TNK2_KOMI & ", ")
            strSQL.AppendLine(" URI_JUR_TNK3_NUKI = " & PI_Struct.URI_JUR_TNK3_NUKI & ", ")
            strSQL.AppendLine(" URI_JUR_TNK3_KOMI = " & PI_Struct.URI_JUR_TNK3_KOMI & ", ")
            strSQL.AppendLine(" URI_JUR_TNK4_NUKI = " & PI_Struct.URI_JUR_TNK4_NUKI & ", ")
            strSQL.AppendLine(" URI_JUR_TNK4_KOMI = " & PI_Struct.URI_JUR_TNK4_KOMI & ", ")

            strSQL.AppendLine(" TANI_NM = N'" & Com06_ForSql(PI_Struct.TANI_NM, False) & "', ")
            strSQL.AppendLine(" TOKSK_CD = '" & Com06_ForSql(PI_Struct.TOKSK_CD, False) & "', ")
            strSQL.AppendLine(" SIRSK_CD = '" & Com06_ForSql(PI_Struct.SIRSK_CD, False) & "', ")

            strSQL.AppendLine(" HATU_LOTTO = " & PI_Struct.HATU_LOTTO & ", ")
            strSQL.AppendLine(" LEAD_TIME = " & PI_Struct.LEAD_TIME & ", ")
            strSQL.AppendLine(" TANKA_FL = '" & Com06_ForSql(PI_Struct.TANKA_FL, False) & "', ")
            strSQL.AppendLine(" G_TANKA_FL =  '" & Com06_ForSql(PI_Struct.G_TANKA_FL, False) & "', ")
            strSQL.AppendLine(" ZAI_TANKA_FL = '" & Com06_ForSql(PI_Struct.ZAI_TANKA_FL, False) & "', ")

            strSQL.AppendLine(" HIRI_SUR = " & PI_Struct.HIRI_SUR & ", ")
            strSQL.AppendLine(" CASE_TANI_NM = N'" & Com06_ForSql(PI_Struct.CASE_TANI_NM, False) & "', ")
            strSQL.AppendLine(" TANI_JUR = " & PI_Struct.TANI_JUR & ", ")
            strSQL.AppendLine(" JUR_TANI_NM = N'" & Com06_ForSql(PI_Struct.JUR_TANI_NM, False) & "', ")

            strSQL.AppendLine(" KNG_HSU_FL = " & PI_Struct.KNG_HSU_FL & ", ")

            strSQL.AppendLine(" BIKOU = N'" & Com06_ForSql(PI_Struct.BIKOU, False) & "', ")
            strSQL.AppendLine(" BIKOU2 = N'" & Com06_ForSql(PI_Struct.BIKOU2, False) & "', ")
            strSQL.AppendLine(" BIKOU3 = N'" & Com06_ForSql(PI_Struct.BIKOU3, False) & "', ")

            strSQL.AppendLine(" SIYO_KBN = " & PI_Struct.SIYO_KBN & ", ")

            ' An empty MNT_YMD falls back to the server's current time from gcnnMain.GetSvrTime,
            ' so the stamp does not depend on the client clock.
            If PI_Struct.MNT_YMD <> "" Then
                strSQL.AppendLine(" MNT_YMD = '" & Com06_ForSql(PI_Struct.MNT_YMD, False) & "', ")
            Else
                strSQL.AppendLine(" MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "',")
            End If

            ' An empty INPMAN falls back to the global gstrInpMan.
            If PI_Struct.INPMAN <> "" Then
                strSQL.AppendLine(" INPMAN = '" & Com06_ForSql(PI_Struct.INPMAN, False) & "', ")
            Else
                strSQL.AppendLine(" INPMAN = '" & Com06_ForSql(gstrInpMan, False) & "', ")
            End If

            ' The counter is raised inside SQL. With the earlier read of 7, the row ends at 8,
            ' which matches the PI_Struct.CNTER + 1 handed to both history calls.
            strSQL.AppendLine(" CNTER = (CNTER + 1) ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" HIN_CD = '" & Com06_ForSql(PI_Struct.CD, False) & "' AND ")
            ' Filtering on KAISYA_CD limits the statement to the current company, so the same
            ' HIN_CD under another company is left untouched.
            strSQL.AppendLine(" KAISYA_CD = '" & Com06_ForSql(gstrKaiCd, False) & "' ")

            RtCom01 = m_Com01.RunSql(strSQL.ToString, lngCnt)
            ' A lock timeout becomes -115. Any other result that is not Ok keeps -255.
            Select Case RtCom01
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(商品マスタ　商品コード[" & PI_Struct.CD & "])"
                    OprtCode = -115
                    GoTo EndPath
                Case Is <> Com01Def.Com01Err.Ok
                    PO_ErrMsg = "商品マスタの更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(商品マスタ　商品コード[" & PI_Struct.CD & "])"
                    GoTo EndPath
                Case Else
                    ' Exactly one row must change. Zero rows ends with -255, and Finally rolls
                    ' back the transaction if this call began it.
                    If lngCnt <> 1 Then
                        PO_ErrMsg = "更新データがありませんでした。"
                        PO_ErrMsg = PO_ErrMsg & "(商品マスタ　商品コード[" & PI_Struct.CD & "])"
                        GoTo EndPath
                    End If
            End Select

            '-------------------------------------------------------
            ' 履歴書込み
            '-------------------------------------------------------
            RtnVal = FncInsertRireki(PI_Struct.CD, MstDef.defLogFl.UpdAfter, PI_Struct.CNTER + 1, PO_ErrMsg)
            If RtnVal < 0 Then
                GoTo EndPath
            End If

            '-------------------------------------------------------
            ' トランザクション終了
            '-------------------------------------------------------
            If PI_CanCommit = True Then
                ' Commit runs only after the lock, both history rows and the update have
                ' succeeded. Clearing blnTrans keeps Finally from attempting a rollback.
                m_Com01.Commit()
                blnTrans = False
            End If

            ' This is the only place that sets success, and Finally uses this value as its single
            ' success test.
            OprtCode = 0
EndPath:
        Catch ex As Exception
            ' GetFrame(0) is the frame of the method that creates the StackTrace, so the message
            ' ends with this class name and method name.
            Dim stTrace As New System.Diagnostics.StackTrace
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name

        Finally
            ' On success nothing happens here. On any failure, including an exception, the
            ' rollback runs only when the method owns the transaction and actually began it.
            If OprtCode = 0 Then
            Else
                If PI_CanCommit = True Then
                    If blnTrans = True Then
                        m_Com01.RollBack()
                        blnTrans = False
                    End If
                End If
            End If
        End Try
        FncUpdate = OprtCode
    End Function

    '===============================================================================
    ' 機能      : 削除処理
    '
    ' 返り      : 0:   成功
    '           : マイナス:   失敗
    '
    ' 機能説明  : 商品マスタを削除する
    '===============================================================================
    Public Function FncDelete(ByVal PI_Cd As String, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Const ThisMethodName As String = "FncDelete"

        Dim RtnVal As Integer
        Dim strSQL As String
        Dim lngCnt As Integer
        Dim RtCom01 As Com01Def.Com01Err
        Dim blnTrans As Boolean = False  '自身でBEGIN TRANしたか
        Dim OprtCode As Integer = -255

        Try
            PO_ErrMsg = ""

            '-------------------------------------------------------
            ' 削除前チェック
            '-------------------------------------------------------
            RtnVal = FncDeleteCheck(PI_Cd, PO_ErrMsg)
            If RtnVal < 0 Then
                GoTo EndPath
            ElseIf RtnVal = 15 Then
                OprtCode = -105
                GoTo EndPath
            End If

            '-------------------------------------------------------
            ' トランザクション開始
            '-------------------------------------------------------
            If PI_CanCommit = True Then
                RtCom01 = m_Com01.BeginTrans
                If RtCom01 <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    GoTo EndPath
                End If
                blnTrans = True
            End If

            '-------------------------------------------------------
            ' ロック
            '-------------------------------------------------------
            RtnVal = FncLockMyRec(PI_Cd, PO_ErrMsg)
            If RtnVal <> 0 Then
                OprtCode = RtnVal
                GoTo EndPath
            End If

            '-------------------------------------------------------
            ' 履歴書込み
            '-------------------------------------------------------
            RtnVal = FncInsertRireki(PI_Cd, MstDef.defLogFl.Del, -1, PO_ErrMsg)
            If RtnVal < 0 Then
                GoTo EndPath
            End If

            '-------------------------------------------------------
            ' 削除
            '-------------------------------------------------------
            '初期化
            strSQL = ""

            strSQL = "DELETE FROM M52_HIN "

            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " HIN_CD = '" & Com06_ForSql(PI_Cd, False) & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & Com06_ForSql(gstrKaiCd, False) & "' "

            ' The affected row count is not tested here. The lock step above has already stopped
            ' with -150 if the row was missing.
            RtCom01 = m_Com01.RunSql(strSQL, lngCnt)
            Select Case RtCom01
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(商品マスタ　商品コード[" & PI_Cd & "])"
                    OprtCode = -115
                    GoTo EndPath
                Case Is <> Com01Def.Com01Err.Ok
                    PO_ErrMsg = "商品マスタの更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(商品マスタ　商品コード[" & PI_Cd & "])"
                    GoTo EndPath
            End Select

            '-------------------------------------------------------
            ' 他のマスタから削除
            '-------------------------------------------------------
            RtnVal = FncDeleteOtherMst(PI_Cd, PO_ErrMsg)
            If RtnVal < 0 Then
                GoTo EndPath
            End If

            '-------------------------------------------------------
            ' トランザクション終了
            '-------------------------------------------------------
            If PI_CanCommit = True Then
                ' Commit runs only after the M52_HIN delete and the cleanup of the other masters
                ' have both succeeded.
                m_Com01.Commit()
                blnTrans = False
            End If

            OprtCode = 0
EndPath:
        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name

        Finally
            ' Same rule as FncUpdate: the rollback happens only on failure, and only for a
            ' transaction this call began.
            If OprtCode = 0 Then
            Else
                If PI_CanCommit = True Then
                    If blnTrans = True Then
                        m_Com01.RollBack()
                        blnTrans = False
                    End If
                End If
            End If
        End Try
        FncDelete = OprtCode
    End Function

    '===============================================================================
    ' 機能      : 指定された商品マスタをロックする
    '
    ' 返り      : 0:   成功
    '           : マイナス:   失敗
    '
    ' 機能説明  : 自分がロックする
    '
    ' 備考      : 実行箇所はトランザクション内かどうかを確認して下さい。
    '===============================================================================
    Public Function FncLockMyRec(ByVal PI_Cd As String, ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = -1) As Integer
        Const ThisMethodName As String = "LockMyHin"

        Dim strSQL As String
        Dim RtCom01 As Com01Def.Com01Err
        Dim dstRead As DataSet = Nothing
        Dim OprtCode As Integer = -255

        Try
            PO_ErrMsg = ""

            '-------------------------------------------------------
            ' 検索
            '-------------------------------------------------------
            '初期化
            strSQL = ""

            ' WITH (UPDLOCK) is a SQL Server hint. It keeps an update lock on the selected row
            ' until the surrounding transaction ends, so the row stays held only when this runs
            ' inside a transaction, as FncUpdate and FncDelete arrange.
            strSQL = "SELECT CNTER FROM M52_HIN WITH (UPDLOCK) "

            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " HIN_CD = '" & Com06_ForSql(PI_Cd, False) & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & Com06_ForSql(gstrKaiCd, False) & "' "

            dstRead = New DataSet
            RtCom01 = m_Com01.ExecuteAdapter(strSQL, dstRead, "")
            ' A lock timeout here returns -255 with its own message, not the -115 that the UPDATE
            ' and DELETE statements use.
            Select Case RtCom01
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                    PO_ErrMsg = PO_ErrMsg & "(商品マスタ　商品コード[" & PI_Cd & "])"
                    GoTo EndPath
                Case Com01Def.Com01Err.Ok
                    ' -1 is the value that skips the counter check, and FncDelete relies on that.
                    ' The check reads only the first returned row: a caller value of 7 against a
                    ' stored 8 gives -100.
                    If PI_OldCnter <> -1 Then
                        If CInt(dstRead.Tables(0).Rows(0)("CNTER")) <> PI_OldCnter Then
                            PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                            PO_ErrMsg = PO_ErrMsg & "(商品マスタ　商品コード[" & PI_Cd & "])"
                            OprtCode = -100
                            GoTo EndPath
                        End If
                    End If
                ' Inv is treated as no matching row, meaning the item is gone. The result is -150.
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "他の端末または他の処理により削除されています。"
                    PO_ErrMsg = PO_ErrMsg & "(商品マスタ　商品コード[" & PI_Cd & "])"
                    OprtCode = -150
                    GoTo EndPath
                Case Else
                    PO_ErrMsg = "ロックに失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(商品マスタ　商品コード[" & PI_Cd & "])"
                    GoTo EndPath
            End Select

            ' The dataset is disposed here and set to Nothing so that Finally skips a second
            ' dispose.
            dstRead.Dispose()
            dstRead = Nothing

            OprtCode = 0
EndPath:
        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name

        Finally
            ' Errors during disposal are swallowed so they cannot replace the return code or the
            ' message.
            Try
                If dstRead IsNot Nothing Then
                    dstRead.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        FncLockMyRec = OprtCode
    End Function

    '===============================================================================
    ' 機能      : 倉庫指定ありの商品データ取得
    '
    ' 返り      : 0:   成功
    '           : 15:  該当データなし
    '           : マイナス:   失敗
    '===============================================================================
    Public Function GetHinWithSouko(ByRef PO_DataList As List(Of gtypHin), ByRef PO_ErrMsg As String) As Integer
        Const ThisMethodName As String = "GetHinWithSouko"
        Dim strSQL As String
        Dim dstRead As DataSet = Nothing
        Dim RtCom01 As Com01Def.Com01Err
        Dim i As Integer
        Dim udType As New gtypHin

        ' -255 is the result for every path that never reaches a later assignment, including
        ' exceptions.
        GetHinWithSouko = -255

        Try

            PO_ErrMsg = ""
            ' The caller must supply the list. It is cleared first so entries from an earlier call
            ' do not stay behind.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "商品データを設定するリストがNothingです"
                GoTo EndPath
            Else
                PO_DataList.Clear()
            End If

            '-------------------------------------------------------
            ' 検索
            '-------------------------------------------------------
            '初期化
            strSQL = ""

            ' FncMakeSqlRead(True) supplies the query. The grouping below depends on rows with the
            ' same HIN_CD arriving next to each other.
            strSQL = FncMakeSqlRead(True)

            dstRead = New DataSet
            RtCom01 = m_Com01.ExecuteAdapter(strSQL, dstRead, "")

            ' Only negative codes count as failures here. Inv passes this check and is turned into
            ' 15 after the loop.
            If RtCom01 < 0 Then
                PO_ErrMsg = "商品マスタの読み込みに失敗しました。"
                GoTo EndPath
            End If

            For i = 0 To dstRead.Tables(0).Rows.Count - 1

                ' A new HIN_CD starts a new entry through SetToStruct. A row that repeats the
                ' previous HIN_CD only appends its SOHN_SOUKO_CD and SOHN_SOUKO_RM to udType. For
                ' example, rows A/S1, A/S2, B/S1 start two entries, and the second row appends S2
                ' to udType.TrkSoukoCd.
                If i = 0 _
                    Or (i <> 0 And udType.CD <> CStr(dstRead.Tables(0).Rows(i)("HIN_CD"))) Then
                    SetToStruct(dstRead.Tables(0).Rows(i), udType)
                    PO_DataList.Add(udType)
                Else
                    With dstRead.Tables(0)
                        udType.TrkSoukoCd.Add(CStr(.Rows(i)("SOHN_SOUKO_CD")))
                        udType.TrkSoukoRm.Add(CStr(.Rows(i)("SOHN_SOUKO_RM")))
                    End With
                End If
            Next i

            dstRead.Dispose()
            dstRead = Nothing

            ' Inv is reported as 15 (no matching data) instead of 0, after the dataset has been
            ' released.
            If RtCom01 = Com01Def.Com01Err.Inv Then
                GetHinWithSouko = 15
                GoTo EndPath
            End If

            ' 0 is reached only when the read succeeded and was not Inv.
            GetHinWithSouko = 0
EndPath:
        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name

        Finally
            Try
                If dstRead IsNot Nothing Then
                    dstRead.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function
End Class
