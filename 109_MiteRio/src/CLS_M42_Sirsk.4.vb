' Writes rows of M42_SIRSK for the session's company code gstrKaiCd: a full update of one row, a
' delete run as a locked sequence, and the copying of a fixed set of fields between a row and the
' rows that name it in SIHSK_CD. FncDelete calls its steps in order: delete check, optional
' transaction start, FncLockMyRec, history write, DELETE, and related cleanup. FncCopyToSirsk
' locks the dependent rows through FncLockChildRec before it updates them. CNTER, which each full
' update increments, lets FncLockMyRec spot data that changed since a caller read it. Every method
' clears PO_ErrMsg at the start and returns 0 or fncOk on success. Negative codes mark failures:
' -115 a lock conflict, -150 a vanished row, -100 a changed row, -255 anything else.
Option Strict On
Option Explicit On

Imports MiteRio.MstDef
Imports System.Text

Partial Public Class CLS_M42_Sirsk

#Region "更新・追加よう関数"
    ''' <summary>仕入先マスタに更新 </summary>
    ''' <param name="PI_Struct">[IN]更新データ</param>
    ''' <param name="PO_ErrMsg">[OUT]エラーメッセージ</param>
    ''' <returns>0=正常、0以外=異常</returns>
    ''' <remarks></remarks>
    Public Function FncUpdateMyMaster(ByRef PI_Struct As gtypSirsk, ByRef PO_ErrMsg As String) As Integer

        Dim strSqlBuf As New StringBuilder
        Dim res As Integer
        Dim rst As Com01Def.Com01Err

        ' The default of -255 covers an SQL error, a wrong row count and an exception. Only one
        ' matched row gives 0, and a lock conflict gives -115.
        FncUpdateMyMaster = -255

        Try

            PO_ErrMsg = ""

            strSqlBuf.Length = 0
            ' Every editable column of the row is rewritten. Text values pass through Com06_ForSql
            ' before they are quoted, and N-prefixed literals go to the server as Unicode. Numeric
            ' fields are joined without quotes.
            strSqlBuf.AppendLine("UPDATE M42_SIRSK SET ")
            strSqlBuf.AppendLine(" SIRSK_KM = N'" & Com06_ForSql(PI_Struct.KM, False) & "', ")
            strSqlBuf.AppendLine(" SIRSK_NM1 = N'" & Com06_ForSql(PI_Struct.NM1, False) & "', ")
            strSqlBuf.AppendLine(" SIRSK_NM2 = N'" & Com06_ForSql(PI_Struct.NM2, False) & "', ")
            strSqlBuf.AppendLine(" KEISYO_NM = N'" & Com06_ForSql(PI_Struct.KEISYO_NM, False) & "', ")
            strSqlBuf.AppendLine(" SIRSK_RM = N'" & Com06_ForSql(PI_Struct.RM, False) & "', ")
            strSqlBuf.AppendLine(" YAYOI_HJO = N'" & Com06_ForSql(PI_Struct.YAYOI_HJO, False) & "', ")
            strSqlBuf.AppendLine(" BUGYO_TORISK = '" & Com06_ForSql(PI_Struct.BUGYO_TORISK, False) & "', ")
            strSqlBuf.AppendLine(" DAIJIN_HJO = '" & Com06_ForSql(PI_Struct.DAIJIN_HJO, False) & "', ")
            strSqlBuf.AppendLine(" TIKU_CD = '" & Com06_ForSql(PI_Struct.TIKU_CD, False) & "', ")
            strSqlBuf.AppendLine(" POST_NO = N'" & Com06_ForSql(PI_Struct.POST_NO, False) & "', ")
            strSqlBuf.AppendLine(" ADR1 = N'" & Com06_ForSql(PI_Struct.ADR1, False) & "', ")
            strSqlBuf.AppendLine(" ADR2 = N'" & Com06_ForSql(PI_Struct.ADR2, False) & "', ")
            strSqlBuf.AppendLine(" ADR3 = N'" & Com06_ForSql(PI_Struct.ADR3, False) & "', ")
            strSqlBuf.AppendLine(" ADR4 = N'" & Com06_ForSql(PI_Struct.ADR4, False) & "', ")
            strSqlBuf.AppendLine(" TELNO = N'" & Com06_ForSql(PI_Struct.TELNO, False) & "', ")
            strSqlBuf.AppendLine(" FAXNO = N'" & Com06_ForSql(PI_Struct.FAXNO, False) & "', ")
            strSqlBuf.AppendLine(" MAIL = N'" & Com06_ForSql(PI_Struct.MAIL, False) & "', ")
            strSqlBuf.AppendLine(" URL = N'" & Com06_ForSql(PI_Struct.URL, False) & "', ")
            strSqlBuf.AppendLine(" GOTANTOU = N'" & Com06_ForSql(PI_Struct.GOTANTOU, False) & "', ")
            strSqlBuf.AppendLine(" SIME_TYPE = " & PI_Struct.SIME_TYPE & ", ")
            strSqlBuf.AppendLine(" KAISYU_CD_TUDO = '" & Com06_ForSql(PI_Struct.KAISYU_CD_TUDO, False) & "', ")
            strSqlBuf.AppendLine(" SIME_YMD1 = " & PI_Struct.SIME_YMD1 & ", ")
            strSqlBuf.AppendLine(" KAISYU_CD1 = '" & Com06_ForSql(PI_Struct.KAISYU_CD1, False) & "', ")
            strSqlBuf.AppendLine(" SIME_YMD2 = " & PI_Struct.SIME_YMD2 & ", ")
            strSqlBuf.AppendLine(" KAISYU_CD2 = '" & Com06_ForSql(PI_Struct.KAISYU_CD2, False) & "', ")
            strSqlBuf.AppendLine(" SIME_YMD3 = " & PI_Struct.SIME_YMD3 & ", ")
            strSqlBuf.AppendLine(" KAISYU_CD3 = '" & Com06_ForSql(PI_Struct.KAISYU_CD3, False) & "', ")
            strSqlBuf.AppendLine(" GENKAKE_FL = " & PI_Struct.GENKAKE_FL & ", ")
            strSqlBuf.AppendLine(" TESUURYO_FL = " & PI_Struct.TESUURYO_FL & ", ")
            strSqlBuf.AppendLine(" TEGATA_SITE = " & PI_Struct.TEGATA_SITE & ", ")
            strSqlBuf.AppendLine(" CHU_PRN_FL = " & PI_Struct.CHU_PRN_FL & ", ")
            strSqlBuf.AppendLine(" SIRSK_SYUBETU = " & PI_Struct.SIRSK_SYUBETU & ", ")
            strSqlBuf.AppendLine(" SIRSK_KBN1 = '" & Com06_ForSql(PI_Struct.SIRSK_KBN1, False) & "', ")
            strSqlBuf.AppendLine(" SIRSK_KBN2 = '" & Com06_ForSql(PI_Struct.SIRSK_KBN2, False) & "', ")
            strSqlBuf.AppendLine(" SIRSK_KBN3 = '" & Com06_ForSql(PI_Struct.SIRSK_KBN3, False) & "', ")
            strSqlBuf.AppendLine(" SIRSK_KBN4 = '" & Com06_ForSql(PI_Struct.SIRSK_KBN4, False) & "', ")
            strSqlBuf.AppendLine(" SIRSK_KBN5 = '" & Com06_ForSql(PI_Struct.SIRSK_KBN5, False) & "', ")
            strSqlBuf.AppendLine(" KNG_HSU_FL = " & PI_Struct.KNG_HSU_FL & ", ")
            strSqlBuf.AppendLine(" JIGYOU_CD = '" & Com06_ForSql(PI_Struct.JIGYOU_CD, False) & "', ")
            strSqlBuf.AppendLine(" EIG_TNT_CD = '" & Com06_ForSql(PI_Struct.EIG_TNT_CD, False) & "', ")
            strSqlBuf.AppendLine(" GAIKOKU_FL = " & PI_Struct.GAIKOKU_FL & ", ")
            strSqlBuf.AppendLine(" SIRSK_BNR_CD1 = '" & Com06_ForSql(PI_Struct.SIRSK_BNR_CD1, False) & "', ")
            strSqlBuf.AppendLine(" SIRSK_BNR_CD2 = '" & Com06_ForSql(PI_Struct.SIRSK_BNR_CD2, False) & "', ")
            strSqlBuf.AppendLine(" SIRSK_BNR_CD3 = '" & Com06_ForSql(PI_Struct.SIRSK_BNR_CD3, False) & "', ")
            strSqlBuf.AppendLine(" SIRSK_BNR_CD4 = '" & Com06_ForSql(PI_Struct.SIRSK_BNR_CD4, False) & "', ")
            strSqlBuf.AppendLine(" SIRSK_BNR_CD5 = '" & Com06_ForSql(PI_Struct.SIRSK_BNR_CD5, False) & "', ")
            strSqlBuf.AppendLine(" OYA_FL = " & PI_Struct.OYA_FL & ", ")
            strSqlBuf.AppendLine(" SIHSK_CD = '" & Com06_ForSql(PI_Struct.SIHSK_CD, False) & "', ")
            strSqlBuf.AppendLine(" TKA_SYURUI = " & PI_Struct.TKA_SYURUI & ", ")
            strSqlBuf.AppendLine(" TKA_KAKE_RATE = " & PI_Struct.TKA_KAKE_RATE & ", ")
            strSqlBuf.AppendLine(" TAX_PROC_FL = " & PI_Struct.TAX_PROC_FL & ", ")
            strSqlBuf.AppendLine(" TAX_HSU_FL = " & PI_Struct.TAX_HSU_FL & ", ")
            strSqlBuf.AppendLine(" KOZA_CD = '" & Com06_ForSql(PI_Struct.KOZA_CD, False) & "', ")
            strSqlBuf.AppendLine(" SOUSAI_TOKSK_CD = '" & Com06_ForSql(PI_Struct.SOUSAI_TOKSK_CD, False) & "', ")
            strSqlBuf.AppendLine(" TUKA_CD = '" & Com06_ForSql(PI_Struct.TUKA_CD, False) & "', ")
            strSqlBuf.AppendLine(" BIKOU = N'" & Com06_ForSql(PI_Struct.BIKOU, False) & "', ")
            strSqlBuf.AppendLine(" BIKOU2 = N'" & Com06_ForSql(PI_Struct.BIKOU2, False) & "', ")
            strSqlBuf.AppendLine(" BIKOU3 = N'" & Com06_ForSql(PI_Struct.BIKOU3, False) & "', ")
            strSqlBuf.AppendLine(" FB_FL = " & PI_Struct.FB_FL & ", ")
            strSqlBuf.AppendLine(" FB_BANK_CD = '" & Com06_ForSql(PI_Struct.FB_BANK_CD, False) & "', ")
            strSqlBuf.AppendLine(" FB_BANK_NM = N'" & Com06_ForSql(PI_Struct.FB_BANK_NM, False) & "', ")
            strSqlBuf.AppendLine(" FB_BANK_KN = N'" & Com06_ForSql(PI_Struct.FB_BANK_KN, False) & "', ")
            strSqlBuf.AppendLine(" FB_SITEN_CD = '" & Com06_ForSql(PI_Struct.FB_SITEN_CD, False) & "', ")
            strSqlBuf.AppendLine(" FB_SITEN_NM = N'" & Com06_ForSql(PI_Struct.FB_SITEN_NM, False) & "', ")
            strSqlBuf.AppendLine(" FB_SITEN_KN = N'" & Com06_ForSql(PI_Struct.FB_SITEN_KN, False) & "', ")
            strSqlBuf.AppendLine(" FB_KOZA_NO = '" & Com06_ForSql(PI_Struct.FB_KOZA_NO, False) & "', ")
            strSqlBuf.AppendLine(" FB_KOZA_SYU = " & PI_Struct.FB_KOZA_SYU & ", ")
            strSqlBuf.AppendLine(" FB_KOZA_KN = N'" & Com06_ForSql(PI_Struct.FB_KOZA_KN, False) & "', ")
            strSqlBuf.AppendLine(" FB_TAKO_FL = " & PI_Struct.FB_TAKO_FL & ", ")
            strSqlBuf.AppendLine(" FB_TESURYO_FL = " & PI_Struct.FB_TESURYO_FL & ", ")
            strSqlBuf.AppendLine(" FB_TESURYO = '" & PI_Struct.FB_TESURYO & "', ")
            strSqlBuf.AppendLine(" FB_FURI_HOU_FL = " & PI_Struct.FB_FURI_HOU_FL & ", ")
            strSqlBuf.AppendLine(" SIYO_KBN = " & PI_Struct.SIYO_KBN & ", ")
            ' A non-empty MNT_YMD from the caller is kept. When it is empty, the value from
            ' gcnnMain.GetSvrTime(False) is written instead.
            If PI_Struct.MNT_YMD <> "" Then
                strSqlBuf.AppendLine(" MNT_YMD = '" & Com06_ForSql(PI_Struct.MNT_YMD, False) & "', ")
            Else
                strSqlBuf.AppendLine(" MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "',")
            End If
            strSqlBuf.AppendLine(" INPMAN = '" & Com06_ForSql(PI_Struct.INPMAN, False) & "', ")
            ' CNTER is raised by one on each successful update, so FncLockMyRec can compare it
            ' with a caller's earlier reading.
            strSqlBuf.AppendLine(" CNTER = (CNTER + 1) ")

            strSqlBuf.AppendLine("WHERE ")
            ' The row is found by its code together with the session company code, so the same
            ' code under another company is never touched.
            strSqlBuf.AppendLine(" SIRSK_CD = '" & Com06_ForSql(PI_Struct.CD, False) & "' AND ")
            strSqlBuf.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            ' res receives the affected-row count, which is checked below.
            rst = m_Com01.RunSql(strSqlBuf.ToString, res)

            ' A lock conflict is tested first so that it gets its own code, -115. Other failures
            ' keep -255 and get a message that names the code.
            If (rst <> Com01Def.Com01Err.LockErr) Then

                If (rst <> Com01Def.Com01Err.Ok) Then

                    PO_ErrMsg = "仕入先マスタの更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(仕入先マスタ　仕入先コード[" & PI_Struct.CD & "])"

                ElseIf (res <> 1) Then
                    ' Any count other than one, including zero when the row is gone, is reported
                    ' as failure.
                    PO_ErrMsg = "更新データがありませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(仕入先マスタ　仕入先コード[" & PI_Struct.CD & "])"
                Else
                    FncUpdateMyMaster = 0
                    GoTo ExitFunction
                End If

            Else
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(仕入先マスタ　仕入先コード[" & PI_Struct.CD & "])"
                FncUpdateMyMaster = -115
                GoTo ExitFunction
            End If

            'SQLエラー
            GoTo ExitFunction

        Catch exp As Exception
            ' The return value stays -255, and the exception text is joined with the class and
            ' method name.
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = exp.Message & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetMethod.Name
        End Try

ExitFunction:

    End Function
#End Region

    ''' <summary>仕入先マスタ項目削除</summary>
    ''' <param name="PI_Cd">[IN]削除する支払先コード</param>
    ''' <param name="PI_CanCommit">[IN]主トランザクション中か否か</param>
    ''' <param name="PO_ErrMsg">[OUT]エラーメッセージ</param>
    ''' <returns>0=正常、0<異常</returns>
    ''' <remarks></remarks>
    Public Function FncDelete(ByVal PI_Cd As String, _
                      ByRef PI_CanCommit As Boolean, _
                      ByRef PO_ErrMsg As String) As Integer

        Dim Sts As Com01Def.Com01Err
        Dim strSqlBuf As String
        Dim boolBeginTrn As Boolean = False
        Dim iRet As Integer

        ' -255 covers failures with no specific code. The delete check's 15 becomes -105, a lock
        ' failure passes FncLockMyRec's code through, and a lock conflict on the DELETE gives
        ' -115.
        FncDelete = -255

        Try

            PO_ErrMsg = ""

            'データチェック（存在チェック）
            iRet = FncDeleteCheck(PI_Cd, PO_ErrMsg)
            ' A negative check result ends with -255 and the check's message. Only the value 15 is
            ' mapped to -105; any other non-negative result lets deletion proceed.
            If iRet < 0 Then
                Exit Try
            ElseIf iRet = 15 Then
                FncDelete = -105
                Exit Try
            End If

            ' With PI_CanCommit True this method owns the transaction. Otherwise it runs in the
            ' caller's transaction and leaves commit and rollback to the caller.
            If PI_CanCommit Then
                Sts = m_Com01.BeginTrans
                If (Sts <> Com01Def.Com01Err.Ok) Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                boolBeginTrn = True
            End If

            '排他制御
            iRet = FncLockMyRec(PI_Cd, PO_ErrMsg, -1)
            If iRet <> 0 Then
                FncDelete = iRet
                Exit Try
            End If

            '履歴出力
            iRet = FncInsertRireki(PI_Cd, defLogFl.Del, -1, PO_ErrMsg)
            If iRet < 0 Then
                Exit Try
            End If

            ' The DELETE uses the same code and company key as the lock taken above.
            strSqlBuf = "" : strSqlBuf = "DELETE FROM M42_SIRSK "
            strSqlBuf = strSqlBuf & "WHERE "
            strSqlBuf = strSqlBuf & " SIRSK_CD = '" & Com06_ForSql(PI_Cd, False) & "' AND "
            strSqlBuf = strSqlBuf & " KAISYA_CD = '" & gstrKaiCd & "' "
            '
            Sts = m_Com01.RunSql(strSqlBuf, 0)
            ' The row count is not checked, because FncLockMyRec has already returned -150 if the
            ' row was missing.
            If (Sts <> Com01Def.Com01Err.Ok) Then
                If (Sts = Com01Def.Com01Err.LockErr) Then
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(仕入先マスタ　仕入先コード[" & PI_Cd & "])"
                    FncDelete = -115
                    Exit Try
                End If
                PO_ErrMsg = "仕入先マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(仕入先マスタ　仕入先コード[" & PI_Cd & "])"
                Exit Try
            End If

            'その他関連テーブル削除
            iRet = FncDeleteOtherMst(PI_Cd, PO_ErrMsg)
            ' The related-table cleanup runs in the same transaction. If it fails, the master
            ' DELETE is rolled back too whenever this method owns the transaction.
            If iRet < 0 Then
                Exit Try
            End If

            ' Commit happens only when this method began the transaction. Clearing boolBeginTrn
            ' keeps Finally from rolling back afterwards.
            If PI_CanCommit Then
                m_Com01.Commit()
                boolBeginTrn = False
            End If

            FncDelete = 0

        Catch exp As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            ' Unlike the other handlers, this one adds the method's signature text rather than the
            ' class and method name.
            PO_ErrMsg = exp.Message & vbCrLf & vbCrLf & objStack.GetMethod.ToString

        Finally

            ' Every early exit leaves FncDelete non-zero, so Finally rolls back the transaction
            ' this method opened. Since boolBeginTrn is set only after this method's own
            ' BeginTrans, a caller-owned transaction is never rolled back here.
            If (FncDelete <> 0) And (PI_CanCommit) And (boolBeginTrn) Then
                m_Com01.RollBack()
                boolBeginTrn = False
            End If

        End Try
    End Function
#Region "内部処理"
    ''' <summary>自支払先より仕入先の設定</summary>
    ''' <param name="PI_Struct">[IN/OUT]更新データ</param>
    ''' <param name="PO_ErrMsg">[OUT]エラーメッセージ</param>
    ''' <returns>0=正常、0<異常</returns>
    ''' <remarks></remarks>
    Private Function FncSetFromSihsk(ByRef PI_Struct As gtypSirsk, _
                                     ByRef PO_ErrMsg As String) As Integer
        ' Fills the given structure in place from the row named in its SIHSK_CD, so the caller's
        ' copy of PI_Struct changes.
        FncSetFromSihsk = -255

        Try 'Err
            PO_ErrMsg = ""

            ' A row whose OYA_FL equals FKDef.genmOyaFl.Oya keeps its own values and returns fncOk
            ' without any lookup.
            If PI_Struct.OYA_FL = FKDef.genmOyaFl.Oya Then
                FncSetFromSihsk = fncOk
                Exit Try
            End If

            ' The lookup uses defFindSiyoKbn.All, and the fields below are read from m_myData. The
            ' copy therefore relies on this call leaving the referenced row in m_myData. On
            ' failure its message is replaced.
            If GetOneSirsk(PI_Struct.SIHSK_CD, PO_ErrMsg, defFindSiyoKbn.All) <> fncOk Then
                PO_ErrMsg = "支払先の取得に失敗しました"
                Exit Try
            End If

            '必要フィールドのみコピー
            PI_Struct.GAIKOKU_FL = m_myData.GAIKOKU_FL
            PI_Struct.SIME_TYPE = m_myData.SIME_TYPE
            PI_Struct.KAISYU_CD_TUDO = m_myData.KAISYU_CD_TUDO
            PI_Struct.KAISYU_NM_TUDO = m_myData.KAISYU_NM_TUDO
            PI_Struct.SIME_YMD1 = m_myData.SIME_YMD1
            PI_Struct.KAISYU_CD1 = m_myData.KAISYU_CD1
            PI_Struct.SIME_YMD2 = m_myData.SIME_YMD2
            PI_Struct.KAISYU_CD2 = m_myData.KAISYU_CD2
            PI_Struct.SIME_YMD3 = m_myData.SIME_YMD3
            PI_Struct.KAISYU_CD3 = m_myData.KAISYU_CD3
            PI_Struct.YAYOI_HJO = m_myData.YAYOI_HJO
            PI_Struct.BUGYO_TORISK = m_myData.BUGYO_TORISK
            PI_Struct.DAIJIN_HJO = m_myData.DAIJIN_HJO
            PI_Struct.SIRSK_SYUBETU = m_myData.SIRSK_SYUBETU
            ' SOUSAI_TOKSK_CD is cleared rather than copied, so a row that takes its values from
            ' another never keeps its own value for this field.
            PI_Struct.SOUSAI_TOKSK_CD = ""

            FncSetFromSihsk = fncOk

        Catch exp As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = exp.Message & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetMethod.Name

        End Try

    End Function
    ''' <summary>自支払先より仕入先へのコピー</summary>
    ''' <param name="PI_Struct">[IN/OUT]更新データ</param>
    ''' <param name="PO_ErrMsg">[OUT]エラーメッセージ</param>
    ''' <returns>0=正常、0<異常</returns>
    ''' <remarks></remarks>
    Private Function FncCopyToSirsk(ByRef PI_Struct As gtypSirsk, _
                                    ByRef PO_ErrMsg As String) As Integer

        Dim res As Integer
        Dim strSqlBuf As New StringBuilder
        Dim rst As Com01Def.Com01Err
        Dim iLockChildRec As Integer

        ' Works in the direction opposite to FncSetFromSihsk. A row with non-zero OYA_FL pushes
        ' its values to every other row whose SIHSK_CD equals its CD.
        FncCopyToSirsk = -255

        Try

            PO_ErrMsg = ""

            ' OYA_FL = 0 means there is nothing to push, so success is returned without locking.
            If PI_Struct.OYA_FL = 0 Then
                FncCopyToSirsk = fncOk
                Exit Try
            End If

            ' The lock and the UPDATE below both select children by the parent's own CD, so the
            ' locked rows are the updated rows.
            iLockChildRec = FncLockChildRec(PI_Struct.CD, PO_ErrMsg)

            'ロック出来ていない場合は抜ける
            If iLockChildRec = 15 Then
                ' 15 from FncLockChildRec means no other row refers to this code, so nothing is
                ' updated and the result is success.
                FncCopyToSirsk = fncOk
                Exit Try
            ElseIf iLockChildRec <> fncOk Then
                ' Any other non-fncOk lock result, including a lock conflict, ends with -255 and
                ' the lock method's message.
                Exit Try
            End If

            strSqlBuf.Length = 0
            strSqlBuf.AppendLine("UPDATE M42_SIRSK SET ")
            strSqlBuf.AppendLine(" SIME_TYPE = " & PI_Struct.SIME_TYPE & ", ")
            strSqlBuf.AppendLine(" KAISYU_CD_TUDO = '" & Com06_ForSql(PI_Struct.KAISYU_CD_TUDO, False) & "', ")
            strSqlBuf.AppendLine(" SIME_YMD1 = " & PI_Struct.SIME_YMD1 & ", ")
            strSqlBuf.AppendLine(" KAISYU_CD1 = '" & Com06_ForSql(PI_Struct.KAISYU_CD1, False) & "', ")
            strSqlBuf.AppendLine(" SIME_YMD2 = " & PI_Struct.SIME_YMD2 & ", ")
            strSqlBuf.AppendLine(" KAISYU_CD2 = '" & Com06_ForSql(PI_Struct.KAISYU_CD2, False) & "', ")
            strSqlBuf.AppendLine(" SIME_YMD3 = " & PI_Struct.SIME_YMD3 & ", ")
            strSqlBuf.AppendLine(" KAISYU_CD3 = '" & Com06_ForSql(PI_Struct.KAISYU_CD3, False) & "', ")
            strSqlBuf.AppendLine(" YAYOI_HJO = '" & Com06_ForSql(PI_Struct.YAYOI_HJO, False) & "', ")
            strSqlBuf.AppendLine(" BUGYO_TORISK = '" & Com06_ForSql(PI_Struct.BUGYO_TORISK, False) & "', ")
            strSqlBuf.AppendLine(" DAIJIN_HJO = '" & Com06_ForSql(PI_Struct.DAIJIN_HJO, False) & "', ")
            ' Only these columns change in the dependent rows. CNTER and MNT_YMD keep their
            ' values.
            strSqlBuf.AppendLine(" SIRSK_SYUBETU = " & PI_Struct.SIRSK_SYUBETU & " ")

            strSqlBuf.AppendLine("WHERE ")
            ' The row itself is excluded even if its SIHSK_CD holds its own code, matching the
            ' rows that FncLockChildRec locked.
            strSqlBuf.AppendLine(" SIRSK_CD <> '" & Com06_ForSql(PI_Struct.CD, False) & "' AND ")
            strSqlBuf.AppendLine(" SIHSK_CD = '" & Com06_ForSql(PI_Struct.CD, False) & "' AND ")
            strSqlBuf.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            ' res is not checked, so zero updated rows still counts as success.
            rst = m_Com01.RunSql(strSqlBuf.ToString, res)

            If (rst <> Com01Def.Com01Err.LockErr) Then

                If (rst <> Com01Def.Com01Err.Ok) Then

                    PO_ErrMsg = "仕入先マスタの更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(支払先項目コピー　支払先コード[" & PI_Struct.SIHSK_CD & "])"

                Else
                    FncCopyToSirsk = fncOk
                    GoTo ExitFunction
                End If

            Else
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(支払先項目コピー　支払先コード[" & PI_Struct.SIHSK_CD & "])"
                FncCopyToSirsk = -115
                GoTo ExitFunction
            End If

            'SQLエラー
            GoTo ExitFunction

        Catch exp As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = exp.Message & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetMethod.Name
        End Try

ExitFunction:

    End Function
#End Region
#Region "排他"
    ''' <summary>仕入先の存在判定と排他</summary>
    ''' <param name="PI_Cd">[IN]仕入先コード</param>
    ''' <param name="PO_ErrMsg">[OUT]エラーメッセージ</param>
    ''' <param name="PI_OldCnter">[IN]比較用前回CNTER</param>
    ''' <returns>0=正常、<0=エラー</returns>
    ''' <remarks></remarks>
    Public Function FncLockMyRec(ByVal PI_Cd As String, _
                                 ByRef PO_ErrMsg As String, _
                        Optional ByVal PI_OldCnter As Integer = -1 _
                                 ) As Integer
        Dim strSqlBuf As String
        Dim Sts As Com01Def.Com01Err
        Dim AdoDs As DataSet = Nothing

        ' Returns 0 when the row is locked and, if asked, unchanged. Otherwise it returns -150 for
        ' a missing row, -100 for a changed CNTER, or -255 for a lock conflict or other failure.
        FncLockMyRec = -255

        Try
            PO_ErrMsg = ""

            ' UPDLOCK holds an update lock on the row until the surrounding transaction ends, so
            ' it protects a later write only when the call runs inside a transaction.
            strSqlBuf = "" : strSqlBuf = "SELECT CNTER FROM M42_SIRSK WITH (UPDLOCK) "
            strSqlBuf = strSqlBuf & "WHERE "
            strSqlBuf = strSqlBuf & " SIRSK_CD = '" & Com06_ForSql(PI_Cd, False) & "' AND "
            strSqlBuf = strSqlBuf & " KAISYA_CD = '" & gstrKaiCd & "' "

            '
            AdoDs = New DataSet
            ' The status is mapped as follows: LockErr gives -255 with a busy message, Inv is
            ' treated as a deleted row and gives -150, and any other failure gives -255.
            Sts = m_Com01.ExecuteAdapter(strSqlBuf, AdoDs, "")
            If (Sts = Com01Def.Com01Err.LockErr) Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                PO_ErrMsg = PO_ErrMsg & "(仕入先マスタ　仕入先コード[" & PI_Cd & "])"
                Exit Try
            ElseIf (Sts = Com01Def.Com01Err.Inv) Then
                PO_ErrMsg = "他の端末または他の処理により削除されています。"
                PO_ErrMsg = PO_ErrMsg & "(仕入先マスタ　仕入先コード[" & PI_Cd & "])"
                FncLockMyRec = -150
                Exit Try
            ElseIf (Sts <> Com01Def.Com01Err.Ok) Then
                PO_ErrMsg = "ロックに失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(仕入先マスタ　仕入先コード[" & PI_Cd & "])"
                Exit Try
            End If

            '前回と違うデータがあるかチェック
            If PI_OldCnter <> -1 Then
                If (CInt(AdoDs.Tables(0).Rows(0).Item("CNTER"))) <> PI_OldCnter Then
                    PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                    PO_ErrMsg = PO_ErrMsg & "(仕入先マスタ　仕入先コード[" & PI_Cd & "])"
                    FncLockMyRec = -100
                    Exit Try
                End If
            End If

            ' On success the DataSet is disposed and cleared so that Finally does not dispose it
            ' again. Early exits leave the disposal to Finally.
            AdoDs.Dispose() : AdoDs = Nothing
            FncLockMyRec = 0

        Catch exp As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = exp.Message & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetMethod.Name

        Finally
            Try
                If (Not AdoDs Is Nothing) Then AdoDs.Dispose()
            Catch exp As Exception
            End Try
        End Try

    End Function
    ''' <summary>支払先側の排他</summary>
    ''' <param name="PI_SihskCd">[IN]排他対象支払先コード</param>
    ''' <param name="PO_ErrMsg">[OUT]エラーメッセージ</param>
    ''' <returns>0=正常、0<異常</returns>
    ''' <remarks></remarks>
    Public Function FncLockChildRec(ByVal PI_SihskCd As String, _
                                    ByRef PO_ErrMsg As String _
                                 ) As Integer
        Dim strSqlBuf As String
        Dim Sts As Com01Def.Com01Err
        Dim AdoDs As DataSet = Nothing

        ' Locks every other row whose SIHSK_CD is the given code. It returns 0 when locked, 15
        ' with an empty message when ExecuteAdapter reports Inv, and -255 with a message
        ' otherwise.
        FncLockChildRec = -255

        Try
            PO_ErrMsg = ""

            ' PI_SihskCd is ByVal, so trimming changes only the local copy. The trimmed value is
            ' used in both conditions and in the messages.
            PI_SihskCd = PI_SihskCd.Trim

            strSqlBuf = "" : strSqlBuf = "SELECT CNTER FROM M42_SIRSK WITH (UPDLOCK) "
            strSqlBuf = strSqlBuf & "WHERE "
            strSqlBuf = strSqlBuf & " SIHSK_CD = '" & Com06_ForSql(PI_SihskCd, False) & "' AND "
            ' The row that owns the code is excluded, matching the WHERE of the UPDATE in
            ' FncCopyToSirsk.
            strSqlBuf = strSqlBuf & " SIRSK_CD <> '" & Com06_ForSql(PI_SihskCd, False) & "' AND "
            strSqlBuf = strSqlBuf & " KAISYA_CD = '" & gstrKaiCd & "' "

            AdoDs = New DataSet
            Sts = m_Com01.ExecuteAdapter(strSqlBuf, AdoDs, "")
            If (Sts = Com01Def.Com01Err.LockErr) Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                PO_ErrMsg = PO_ErrMsg & "(仕入先マスタ　支払先コード[" & PI_SihskCd & "])"
                Exit Try
            ElseIf (Sts <> Com01Def.Com01Err.Ok) Then
                ' Inv is not treated as an error. FncCopyToSirsk reads 15 as nothing to copy, so
                ' no message is set.
                If (Sts = Com01Def.Com01Err.Inv) Then
                    FncLockChildRec = 15
                    Exit Try
                End If
                PO_ErrMsg = "仕入先マスタのロックに失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(仕入先マスタ　支払先コード[" & PI_SihskCd & "])"
                Exit Try
            End If

            AdoDs.Dispose() : AdoDs = Nothing
            FncLockChildRec = 0

        Catch exp As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = exp.Message & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetMethod.Name

        Finally
            Try
                If (Not AdoDs Is Nothing) Then AdoDs.Dispose()
            Catch exp As Exception
            End Try
        End Try

    End Function
#End Region
End Class
