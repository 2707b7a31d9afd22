' Maintains data tied to a supplier code. It deletes the supplier's rows from dependent tables,
' writes a history copy of the supplier master row, reads payee balance records joined with the
' supplier master, and creates payee balance rows. All SQL is built as text, with single quotes
' doubled and every statement limited to the current company code gstrKaiCd. The SQL runs through
' m_Com01.ExecuteAdapter or RunSql, and their Com01Err results are turned into integer return
' codes: 0 for success, -255 by default on failure, and 15 when a read finds no rows. Error text
' goes back through PO_ErrMsg. Both GetSihskZan overloads share FncMakeSqlReadZan, and only the
' first one converts rows through SetToStructZan into m_zanList.
Option Strict Off
Option Explicit On
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

Partial Public Class CLS_M42_Sirsk

    ''' <summary>
    ''' 仕入先コードに該当する仕入先別印刷用商品マスタ、商品別単価マスタ、支払先残高マスタ、
    ''' 支払締切データ、仕入先仕入支払累計、仕入先支払累計、決済予定データ、
    ''' 仕入先前払累計のデータを削除する
    ''' </summary>
    ''' <param name="PI_DelCd">[I/ ] 削除する仕入先コード</param>
    ''' <param name="PO_ErrMsg">[ /O] エラーメッセージ</param>
    ''' <returns>0=正常終了／<0=エラー終了</returns>
    Public Function FncDeleteOtherMst(ByRef PI_DelCd As String, ByRef PO_ErrMsg As String) As Integer

        Dim ds As DataSet = Nothing
        ' retc starts at -255 and becomes 0 only after the loop has handled every table in
        ' ArrList. Any Exit Try or exception therefore leaves -255 for the caller.
        Dim retc As Integer = -255
        Dim sql As String
        Dim ComErr As Com01Def.Com01Err
        ' Each entry holds a table name, the Japanese label used in error messages, and the key
        ' column compared with PI_DelCd. The loop below processes the entries in the order they
        ' are added.
        Dim ArrList As New List(Of typDelCheck)
        Dim DelCheck As typDelCheck

        Try

            '初期化
            PO_ErrMsg = ""

            '▼削除対象のテーブル一覧（配列を追加）
            DelCheck = New typDelCheck
            DelCheck.SetValue("M10_SIRSK_HIN_INSATU", "仕入先別印刷用商品コードマスタ", "SIRSK_CD")
            ArrList.Add(DelCheck)
            DelCheck = New typDelCheck
            DelCheck.SetValue("M55_SIRSK_HIN_TNK", "仕入先商品別単価マスタ", "SIRSK_CD")
            ArrList.Add(DelCheck)
            DelCheck = New typDelCheck
            DelCheck.SetValue("M64_SIHSK_ZAN", "支払先残高マスタ", "SIHSK_CD")
            ArrList.Add(DelCheck)
            DelCheck = New typDelCheck
            DelCheck.SetValue("LS10_SIHA", "支払締切データ", "SIHSK_CD")
            ArrList.Add(DelCheck)
            DelCheck = New typDelCheck
            ' R21, R22 and R24 are each added twice, once keyed on SIRSK_CD and once on SIHSK_CD.
            ' This removes rows where the code appears in either column, not just one.
            DelCheck.SetValue("R21_SIRSHA", "仕入先仕入支払累計", "SIRSK_CD")
            ArrList.Add(DelCheck)
            DelCheck = New typDelCheck
            DelCheck.SetValue("R21_SIRSHA", "仕入先仕入支払累計", "SIHSK_CD")
            ArrList.Add(DelCheck)
            DelCheck = New typDelCheck
            DelCheck.SetValue("R22_SIHA", "仕入先支払累計", "SIRSK_CD")
            ArrList.Add(DelCheck)
            DelCheck = New typDelCheck
            DelCheck.SetValue("R22_SIHA", "仕入先支払累計", "SIHSK_CD")
            ArrList.Add(DelCheck)
            DelCheck = New typDelCheck
            DelCheck.SetValue("R23_KESAI_YOTEI", "決済予定データ", "SIHSK_CD")
            ArrList.Add(DelCheck)
            DelCheck = New typDelCheck
            DelCheck.SetValue("R24_SIRSHAMAE", "仕入先前払累計", "SIRSK_CD")
            ArrList.Add(DelCheck)
            DelCheck = New typDelCheck
            DelCheck.SetValue("R24_SIRSHAMAE", "仕入先前払累計", "SIHSK_CD")
            ArrList.Add(DelCheck)

            'マスタ削除
            For i As Integer = 0 To ArrList.Count - 1

                '削除マスタのロック
                sql = ""
                ' The SELECT WITH (UPDLOCK) takes update locks on the matching rows before the
                ' DELETE runs. Quotes in the code are doubled, so A'B becomes 'A''B'. The
                ' KAISYA_CD filter keeps both statements inside the current company.
                sql = "SELECT " & ArrList(i).ColNm & " FROM " & ArrList(i).tblNm & " WITH (UPDLOCK) WHERE "
                sql = sql & " " & ArrList(i).ColNm & " = '" & Replace(PI_DelCd, "'", "''") & "' AND "
                sql = sql & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

                'ロックできない場合はエラー終了する
                If Not ds Is Nothing Then ds.Dispose()
                ' Each table gets a new DataSet, and the previous one is disposed first. The
                ' Finally block disposes whichever DataSet is left after the last pass or an early
                ' exit.
                ds = New DataSet
                ComErr = m_Com01.ExecuteAdapter(sql, ds, "")
                ' The lock query has three outcomes. 0 runs the DELETE. Inv skips this table and
                ' moves to the next entry. Any other code stops the loop with a message naming the
                ' table.
                If ComErr = 0 Then
                    '削除SQL実行
                    sql = ""
                    sql = "DELETE FROM " & ArrList(i).tblNm & " WHERE "
                    sql = sql & " " & ArrList(i).ColNm & " = '" & Replace(PI_DelCd, "'", "''") & "' AND "
                    sql = sql & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
                    ' RunSql gets 0 as its second argument, so no affected-row count is read back
                    ' here. Any non-negative result is treated as success.
                    ComErr = m_Com01.RunSql(sql, 0)
                    If ComErr >= 0 Then
                        'ＯＫの場合
                    Else
                        'ロックエラーでない場合
                        PO_ErrMsg = ArrList(i).tblJpnNm & "からの削除に失敗しました(仕入先コード[" & PI_DelCd & "])"
                        ' Exit Try leaves the loop with retc still -255. Deletes already run for
                        ' earlier entries in ArrList are not undone by this method.
                        Exit Try
                    End If
                ElseIf ComErr = Com01Def.Com01Err.Inv Then
                    'ロックできなくても存在しない
                Else
                    'ロックできなかった場合、またはロックエラー
                    PO_ErrMsg = ArrList(i).tblJpnNm & "からの削除に失敗しました(仕入先コード[" & PI_DelCd & "])"
                    Exit Try
                End If
            Next

            ' Reached only when every entry ended either in a successful DELETE or in the Inv
            ' skip.
            retc = 0

        Catch ex As Exception

            ' The message joins the exception text with the declaring type and name of the current
            ' method, taken from frame 0 of a new StackTrace. The other methods here build their
            ' message the same way.
            Dim CurStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & CurStack.GetMethod().ReflectedType.ToString() & vbCrLf & CurStack.GetMethod().Name

        Finally

            ' Disposal has its own Try, so an error while disposing cannot change retc or
            ' PO_ErrMsg.
            Try

                If Not ds Is Nothing Then
                    ds.Dispose()
                End If

            Catch ex As Exception
                'ログなし
            End Try
        End Try

        Return retc

    End Function

    ''' <summary>
    ''' 仕入先マスタの履歴追加
    ''' </summary>
    ''' <param name="PI_SirskCd">[I/ ] 仕入先コード</param>
    ''' <param name="PI_LogKbn">[I/ ] ログ区分</param>
    ''' <param name="PI_NewCnter">[I/ ] カウンター（新）</param>
    ''' <param name="PO_ErrMsg">[ /O] エラーメッセージ</param>
    ''' <returns>0=正常終了／<0=エラー終了</returns>
    Private Function FncInsertRireki(ByVal PI_SirskCd As String, _
                                     ByVal PI_LogKbn As MstDef.defLogFl, _
                                     ByVal PI_NewCnter As Integer, _
                                     ByRef PO_ErrMsg As String) As Integer

        Dim sb As New System.Text.StringBuilder
        ' rtn returns 0 on success, -100 for a duplicate primary key and -115 for a lock error.
        ' Any other nonzero RunSql result leaves the default -255.
        Dim rtn As Integer = -255
        Dim comErr As Com01Def.Com01Err

        Try

            PO_ErrMsg = ""
            sb.Length = 0

            'SQL作成
            sb.AppendLine("INSERT INTO MR42_SIRSK_LOG (")
            ' The INSERT column list and the SELECT list below are matched by position. Adding,
            ' removing or reordering a column means making the same change in both lists, or
            ' values land in the wrong columns.
            sb.AppendLine(" KAISYA_CD, ")
            sb.AppendLine(" LOG_FL, ")
            sb.AppendLine(" NEW_CNTER, ")
            sb.AppendLine(" SIRSK_CD, ")
            sb.AppendLine(" SIRSK_KM, ")
            sb.AppendLine(" SIRSK_NM1, ")
            sb.AppendLine(" SIRSK_NM2, ")
            sb.AppendLine(" KEISYO_NM, ")
            sb.AppendLine(" SIRSK_RM, ")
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
            sb.AppendLine(" GENKAKE_FL, ")
            sb.AppendLine(" TESUURYO_FL, ")
            sb.AppendLine(" TEGATA_SITE, ")
            sb.AppendLine(" CHU_PRN_FL, ")
            sb.AppendLine(" SIRSK_SYUBETU, ")
            sb.AppendLine(" SIRSK_KBN1, ")
            sb.AppendLine(" SIRSK_KBN2, ")
            sb.AppendLine(" SIRSK_KBN3, ")
            sb.AppendLine(" SIRSK_KBN4, ")
            sb.AppendLine(" SIRSK_KBN5, ")
            sb.AppendLine(" KNG_HSU_FL, ")
            sb.AppendLine(" JIGYOU_CD, ")
            sb.AppendLine(" EIG_TNT_CD, ")
            sb.AppendLine(" GAIKOKU_FL, ")
            sb.AppendLine(" SIRSK_BNR_CD1, ")
            sb.AppendLine(" SIRSK_BNR_CD2, ")
            sb.AppendLine(" SIRSK_BNR_CD3, ")
            sb.AppendLine(" SIRSK_BNR_CD4, ")
            sb.AppendLine(" SIRSK_BNR_CD5, ")
            sb.AppendLine(" OYA_FL, ")
            sb.AppendLine(" SIHSK_CD, ")
            sb.AppendLine(" TKA_SYURUI, ")
            sb.AppendLine(" TKA_KAKE_RATE, ")
            sb.AppendLine(" TAX_PROC_FL, ")
            sb.AppendLine(" TAX_HSU_FL, ")
            sb.AppendLine(" KOZA_CD, ")
            sb.AppendLine(" SOUSAI_TOKSK_CD, ")
            sb.AppendLine(" TUKA_CD, ")
            sb.AppendLine(" BIKOU, ")
            sb.AppendLine(" BIKOU2, ")
            sb.AppendLine(" BIKOU3, ")
            sb.AppendLine(" FB_FL, ")
            sb.AppendLine(" FB_BANK_CD, ")
            sb.AppendLine(" FB_BANK_NM, ")
            sb.AppendLine(" FB_BANK_KN, ")
            sb.AppendLine(" FB_SITEN_CD, ")
            sb.AppendLine(" FB_SITEN_NM, ")
            sb.AppendLine(" FB_SITEN_KN, ")
            sb.AppendLine(" FB_KOZA_NO, ")
            sb.AppendLine(" FB_KOZA_SYU, ")
            sb.AppendLine(" FB_KOZA_KN, ")
            sb.AppendLine(" FB_TAKO_FL, ")
            sb.AppendLine(" FB_TESURYO_FL, ")
            sb.AppendLine(" FB_TESURYO, ")
            sb.AppendLine(" FB_FURI_HOU_FL, ")
            sb.AppendLine(" SIYO_KBN, ")
            sb.AppendLine(" SHA_SIM_YMD, ")
            sb.AppendLine(" SHA_FL, ")
            sb.AppendLine(" TRK_YMD, ")
            sb.AppendLine(" MNT_YMD, ")
            sb.AppendLine(" INPMAN, ")
            sb.AppendLine(" CNTER ")
            sb.AppendLine(") ")
            ' INSERT ... SELECT copies the M42_SIRSK row as it stands when this runs. Only
            ' KAISYA_CD, LOG_FL, NEW_CNTER and, for delete logs, MNT_YMD are supplied from this
            ' code.
            sb.AppendLine(" SELECT ")
            sb.AppendLine("'" & Replace(gstrKaiCd, "'", "''") & "', ")
            ' PI_LogKbn is converted to text and placed unquoted in the SELECT as the LOG_FL
            ' value.
            sb.AppendLine(" " & CType(PI_LogKbn, String) & ", ")
            ' -1 is a sentinel meaning NEW_CNTER copies the master's own CNTER. Any other value,
            ' for example 7, is written as the literal 7.
            If PI_NewCnter = -1 Then
                'マスタのカウンターをカウントアップしない
                sb.AppendLine(" CNTER, ")
            Else
                sb.AppendLine(" " & CType(PI_NewCnter, String) & ", ")
            End If
            sb.AppendLine(" SIRSK_CD, ")
            sb.AppendLine(" SIRSK_KM, ")
            sb.AppendLine(" SIRSK_NM1, ")
            sb.AppendLine(" SIRSK_NM2, ")
            sb.AppendLine(" KEISYO_NM, ")
            sb.AppendLine(" SIRSK_RM, ")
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
            sb.AppendLine(" GENKAKE_FL, ")
            sb.AppendLine(" TESUURYO_FL, ")
            sb.AppendLine(" TEGATA_SITE, ")
            sb.AppendLine(" CHU_PRN_FL, ")
            sb.AppendLine(" SIRSK_SYUBETU, ")
            sb.AppendLine(" SIRSK_KBN1, ")
            sb.AppendLine(" SIRSK_KBN2, ")
            sb.AppendLine(" SIRSK_KBN3, ")
            sb.AppendLine(" SIRSK_KBN4, ")
            sb.AppendLine(" SIRSK_KBN5, ")
            sb.AppendLine(" KNG_HSU_FL, ")
            sb.AppendLine(" JIGYOU_CD, ")
            sb.AppendLine(" EIG_TNT_CD, ")
            sb.AppendLine(" GAIKOKU_FL, ")
            sb.AppendLine(" SIRSK_BNR_CD1, ")
            sb.AppendLine(" SIRSK_BNR_CD2, ")
            sb.AppendLine(" SIRSK_BNR_CD3, ")
            sb.AppendLine(" SIRSK_BNR_CD4, ")
            sb.AppendLine(" SIRSK_BNR_CD5, ")
            sb.AppendLine(" OYA_FL, ")
            sb.AppendLine(" SIHSK_CD, ")
            sb.AppendLine(" TKA_SYURUI, ")
            sb.AppendLine(" TKA_KAKE_RATE, ")
            sb.AppendLine(" TAX_PROC_FL, ")
            sb.AppendLine(" TAX_HSU_FL, ")
            sb.AppendLine(" KOZA_CD, ")
            sb.AppendLine(" SOUSAI_TOKSK_CD, ")
            sb.AppendLine(" TUKA_CD, ")
            sb.AppendLine(" BIKOU, ")
            sb.AppendLine(" BIKOU2, ")
            sb.AppendLine(" BIKOU3, ")
            sb.AppendLine(" FB_FL, ")
            sb.AppendLine(" FB_BANK_CD, ")
            sb.AppendLine(" FB_BANK_NM, ")
            sb.AppendLine(" FB_BANK_KN, ")
            sb.AppendLine(" FB_SITEN_CD, ")
            sb.AppendLine(" FB_SITEN_NM, ")
            sb.AppendLine(" FB_SITEN_KN, ")
            sb.AppendLine(" FB_KOZA_NO, ")
            sb.AppendLine(" FB_KOZA_SYU, ")
            sb.AppendLine(" FB_KOZA_KN, ")
            sb.AppendLine(" FB_TAKO_FL, ")
            sb.AppendLine(" FB_TESURYO_FL, ")
            sb.AppendLine(" FB_TESURYO, ")
            sb.AppendLine(" FB_FURI_HOU_FL, ")
            sb.AppendLine(" SIYO_KBN, ")
            sb.AppendLine(" SHA_SIM_YMD, ")
            sb.AppendLine(" SHA_FL, ")
            sb.AppendLine(" TRK_YMD, ")
            ' For a delete log, MNT_YMD becomes the server time from gcnnMain.GetSvrTime(False),
            ' written as a quoted literal. Other log kinds keep the master's stored MNT_YMD.
            If PI_LogKbn = MstDef.defLogFl.Del Then
                sb.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "',")
            Else
                sb.AppendLine(" MNT_YMD, ")
            End If

            sb.AppendLine(" INPMAN, ")
            sb.AppendLine(" CNTER ")
            sb.AppendLine("FROM M42_SIRSK ")
            sb.AppendLine("WHERE ")
            ' The master rows are selected by supplier code and company. These two conditions
            ' decide which row the log copies.
            sb.AppendLine(" SIRSK_CD = '" & Replace(PI_SirskCd, "'", "''") & "' AND ")
            sb.AppendLine(" KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

            'SQL実行
            comErr = m_Com01.RunSql(sb.ToString, 0)
            ' The three branches set distinct messages, each ending with the supplier code. Only
            ' comErr = 0 yields a return of 0.
            If comErr = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(" & "仕入先マスタ履歴　仕入先コード[" & PI_SirskCd & "]" & ")"
                rtn = -100
            ElseIf comErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(" & "仕入先マスタ履歴　仕入先コード[" & PI_SirskCd & "]" & ")"
                rtn = -115
            ElseIf comErr <> 0 Then
                PO_ErrMsg = "仕入先マスタ履歴の追加に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(" & "仕入先マスタ履歴　仕入先コード[" & PI_SirskCd & "]" & ")"
            Else
                rtn = 0
            End If

        Catch ex As Exception

            Dim CurStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & CurStack.GetMethod().ReflectedType.ToString() & vbCrLf & CurStack.GetMethod().Name

        End Try

        Return rtn

    End Function

    ' SELECT支払先残高テーブル全件
    Public Function GetSihskZan(ByRef PI_SihskCdFr As String _
                              , ByRef PI_SihskCdTo As String _
                              , ByVal PI_SirskType As enmSirskType _
                              , ByRef PO_ErrMsg As String) As Integer

        Dim retc As Integer = -255
        Dim sql As String

        Dim ComErr As Com01Def.Com01Err
        Dim ds As DataSet = Nothing
        Dim wStruct As gtypSihskZan = New gtypSihskZan

        Try

            PO_ErrMsg = ""
            ' m_zanList is replaced before the query runs. After a failure or a no-row result, the
            ' caller therefore sees an empty list rather than rows from an earlier call.
            m_zanList = New List(Of gtypSihskZan)

            'SQL作成
            sql = ""
            ' The range and type filters are the same as in the DataSet overload, because both
            ' build their SQL with FncMakeSqlReadZan.
            sql = FncMakeSqlReadZan(PI_SihskCdFr, PI_SihskCdTo, PI_SirskType)
            'SQL実行
            ds = New DataSet
            ComErr = m_Com01.ExecuteAdapter(sql, ds, "")
            ' A negative ComErr means the read failed, and retc stays -255. This check runs before
            ' the Inv test.
            If ComErr < 0 Then
                PO_ErrMsg = "支払先残高マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf ComErr = Com01Def.Com01Err.Inv Then
                ' 15 separates "no matching rows" from both success and failure, and m_zanList
                ' stays empty in that case.
                retc = 15
                ds.Dispose()
                ds = Nothing
                Exit Try
            End If

            ' Every row of the first result table is converted into wStruct by SetToStructZan and
            ' appended. The list keeps the ORDER BY order from FncMakeSqlReadZan.
            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                SetToStructZan(ds.Tables(0).Rows(i), wStruct)
                m_zanList.Add(wStruct)
            Next

            ' Setting ds to Nothing after disposing stops the Finally block from disposing the
            ' same DataSet a second time.
            ds.Dispose()
            ds = Nothing

            retc = 0

        Catch ex As Exception

            Dim CurStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & CurStack.GetMethod().ReflectedType.ToString() & vbCrLf & CurStack.GetMethod().Name

        Finally

            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception
                'ログなし

            End Try
        End Try

        Return retc

    End Function


    ' SELECT支払先残高テーブル全件
    Public Function GetSihskZan(ByRef PI_SihskCdFr As String _
                              , ByRef PI_SihskCdTo As String _
                              , ByVal PI_SirskType As enmSirskType _
                              , ByRef PO_Ds As DataSet _
                              , ByRef PI_TableNm As String _
                              , ByRef PO_ErrMsg As String) As Integer

        Dim retc As Integer = -255
        Dim sql As String

        Dim ComErr As Com01Def.Com01Err

        Try

            PO_ErrMsg = ""

            ' The caller owns this DataSet and must supply it. This overload fills table
            ' PI_TableNm in it, never disposes it, and leaves m_zanList unchanged.
            If PO_Ds Is Nothing Then
                PO_ErrMsg = "支払先残高データを設定するDataSetがNothingです"
                Exit Try
            End If

            'SQL作成
            sql = ""
            sql = FncMakeSqlReadZan(PI_SihskCdFr, PI_SihskCdTo, PI_SirskType)
            'SQL実行
            ComErr = m_Com01.ExecuteAdapter(sql, PO_Ds, PI_TableNm)
            If ComErr < 0 Then
                PO_ErrMsg = "支払先残高マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf ComErr = Com01Def.Com01Err.Inv Then
                ' As in the other overload, 15 means no matching rows. Whatever ExecuteAdapter
                ' left in PO_Ds is not cleared here.
                retc = 15
                Exit Try
            End If

            retc = 0

        Catch ex As Exception

            Dim CurStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & CurStack.GetMethod().ReflectedType.ToString() & vbCrLf & CurStack.GetMethod().Name

        End Try

        Return retc

    End Function
    ''' <summary>
    ''' 読み込み用SQL作成
    ''' </summary>
    ''' <returns>SQL文</returns>
    Private Function FncMakeSqlReadZan(ByRef PI_SihskCdFr As String _
                                     , ByRef PI_SihskCdTo As String _
                                     , ByVal PI_SirskType As enmSirskType _
                                      ) As String
        ' The result returns supplier name and closing-day columns alongside the balance dates,
        ' amounts and CNTER. Every column named here must match one that SetToStructZan reads.
        Dim w_strSql As New System.Text.StringBuilder

        w_strSql.Length = 0
        w_strSql.AppendLine("SELECT ")
        w_strSql.AppendLine(" SK.SIRSK_CD , ")
        w_strSql.AppendLine(" SK.SIRSK_NM1, SK.SIRSK_NM2, SK.SIRSK_RM, ")
        w_strSql.AppendLine(" SK.SIME_TYPE, SK.SIME_YMD1, SK.SIME_YMD2, SK.SIME_YMD3, ")
        w_strSql.AppendLine(" ZN.ST_KAZN_YMD, ZN.ST_KAZN_KIN, ZN.ST_MIZN_KIN, ")
        w_strSql.AppendLine(" ZN.ST_MAZN_YMD, ZN.ST_MAZN_KIN, ")
        w_strSql.AppendLine(" ZN.ST_SHZN_YMD, ZN.ST_SHZN_KIN, ")
        w_strSql.AppendLine(" ZN.CNTER ")
        w_strSql.AppendLine("FROM ")
        w_strSql.AppendLine(" M42_SIRSK AS SK ")
        ' The inner join pairs each balance row with the supplier whose SIRSK_CD equals the
        ' balance row's SIHSK_CD, within the same company. Suppliers without a balance row are
        ' left out.
        w_strSql.AppendLine(" INNER JOIN M64_SIHSK_ZAN AS ZN ON ")
        w_strSql.AppendLine("  ZN.SIHSK_CD = SK.SIRSK_CD AND ")
        w_strSql.AppendLine("  ZN.KAISYA_CD = SK.KAISYA_CD ")
        w_strSql.AppendLine("WHERE ")
        ' OnlySihsk keeps suppliers that are their own payee, and OnlySirsk keeps those paid
        ' through another code. Any other enmSirskType value adds no condition.
        If PI_SirskType = enmSirskType.OnlySihsk Then
            ' 支払先のみ
            w_strSql.AppendLine(" SK.SIRSK_CD = SK.SIHSK_CD AND ")
        ElseIf PI_SirskType = enmSirskType.OnlySirsk Then
            w_strSql.AppendLine(" SK.SIRSK_CD <> SK.SIHSK_CD AND ")
        End If
        ' Both bounds are inclusive, and an empty string leaves that side open. For example, Fr
        ' "100" and To "" adds only SK.SIRSK_CD >= '100'.
        If PI_SihskCdFr <> "" Then
            w_strSql.AppendLine(" SK.SIRSK_CD >= '" & Replace(PI_SihskCdFr, "'", "''") & "' AND ")
        End If
        If PI_SihskCdTo <> "" Then
            w_strSql.AppendLine(" SK.SIRSK_CD <= '" & Replace(PI_SihskCdTo, "'", "''") & "' AND ")
        End If

        ' Every optional clause above ends with AND, and this company condition is always added
        ' last. The WHERE clause is therefore complete whichever optional clauses are left out.
        w_strSql.AppendLine(" SK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
        ' The join makes ZN.SIHSK_CD equal to SK.SIRSK_CD, so rows come out in supplier code
        ' order.
        w_strSql.AppendLine("ORDER BY ZN.SIHSK_CD ASC ")

        Return w_strSql.ToString()

    End Function
    ''' <summary>
    ''' Every column read here must appear in the SELECT from FncMakeSqlReadZan. DataRow.Item throws
    ''' when a named column is missing.
    ''' </summary>
    Private Sub SetToStructZan(ByRef PI_DataRow As DataRow, ByRef PO_Struct As gtypSihskZan)

        ' GetSihskZan reuses one wStruct for every row, so it is reset before each row is filled.
        PO_Struct.Initialize()

        With PI_DataRow
            ' With Option Strict Off, the Object values from Item are assigned with implicit
            ' conversions at run time.
            PO_Struct.CD = .Item("SIRSK_CD")
            PO_Struct.NM1 = .Item("SIRSK_NM1")
            PO_Struct.NM2 = .Item("SIRSK_NM2")
            PO_Struct.RM = .Item("SIRSK_RM")
            PO_Struct.SIME_TYPE = .Item("SIME_TYPE")
            PO_Struct.SIME_YMD1 = .Item("SIME_YMD1")           ' 締日1
            PO_Struct.SIME_YMD2 = .Item("SIME_YMD2")           ' 締日2
            PO_Struct.SIME_YMD3 = .Item("SIME_YMD3")           ' 締日3
            ' The three date columns go through Com06_99toDD before being stored. The amount,
            ' code, name and CNTER values are assigned as read.
            PO_Struct.ST_KAZN_YMD = Com06_99toDD(.Item("ST_KAZN_YMD"))
            PO_Struct.ST_KAZN_KIN = .Item("ST_KAZN_KIN")
            PO_Struct.ST_MIZN_KIN = .Item("ST_MIZN_KIN")
            PO_Struct.ST_MAZN_YMD = Com06_99toDD(.Item("ST_MAZN_YMD"))
            PO_Struct.ST_MAZN_KIN = .Item("ST_MAZN_KIN")
            PO_Struct.ST_SHZN_YMD = Com06_99toDD(.Item("ST_SHZN_YMD"))
            PO_Struct.ST_SHZN_KIN = .Item("ST_SHZN_KIN")
            PO_Struct.CNTER = .Item("CNTER")
        End With

    End Sub
    ''' <summary>
    ''' 支払先残高マスタの追加
    ''' </summary>
    ''' <param name="PI_SihskCd">[I/ ] 支払先コード</param>
    ''' <param name="PI_DelExistData">[I/ ] True=既存のレコードを削除してから新規で追加する／False=削除しない</param>
    ''' <param name="PO_ErrMsg">[ /O] エラーメッセージ</param>
    ''' <returns>0=正常終了／<0=エラー終了</returns>
    Private Function FncInsertZan(ByRef PI_SihskCd As String _
                                , ByRef PI_DelExistData As Boolean _
                                , ByRef PO_ErrMsg As String) As Integer

        Dim _RecodeCount As Integer
        Dim sql As String
        Dim ComErr As Com01Def.Com01Err
        ' retc stays -255 unless the method reaches one of the two assignments of 0.
        Dim retc As Integer = -255
        Dim rtn As Integer

        Try

            PO_ErrMsg = ""

            ' The result of FncLockZanMyRec, called with -1, chooses the path. 0 leads to the
            ' delete-or-skip branch, -255 is a failure, and any other value goes straight to the
            ' INSERT.
            rtn = FncLockZanMyRec(PI_SihskCd, PO_ErrMsg, -1)
            If rtn = 0 Then
                ' When PI_DelExistData is False on the 0 path, the method returns 0 without
                ' inserting. The existing record is kept.
                If PI_DelExistData = True Then
                    sql = "DELETE FROM M64_SIHSK_ZAN WHERE "
                    sql = sql & " SIHSK_CD = '" & Replace(PI_SihskCd, "'", "''") & "' AND "
                    sql = sql & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'"
                    ' A successful delete goes on to the INSERT below. A lock error and any other
                    ' failure stop with different messages.
                    ComErr = m_Com01.RunSql(sql, _RecodeCount)
                    If ComErr = Com01Def.Com01Err.LockErr Then
                        PO_ErrMsg = "支払先残高マスタの削除に失敗しました。ロックエラー　"
                        PO_ErrMsg = PO_ErrMsg & "(" & "支払先残高マスタ　支払先コード[" & PI_SihskCd & "]" & ")"
                        Exit Try
                    ElseIf ComErr <> 0 Then
                        PO_ErrMsg = "支払先残高マスタの削除に失敗しました。"
                        PO_ErrMsg = PO_ErrMsg & "(" & "支払先残高マスタ　支払先コード[" & PI_SihskCd & "]" & ")"
                        Exit Try
                    End If
                Else
                    retc = 0
                    Exit Try
                End If
            ElseIf rtn = -255 Then
                PO_ErrMsg = "支払先残高マスタの存在チェックに失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(" & "支払先残高マスタ　支払先コード[" & PI_SihskCd & "]" & ")"
                Exit Try
            End If

            ' Clears any message FncLockZanMyRec may have written for a return code that still
            ' leads on to the INSERT.
            PO_ErrMsg = ""

            ' Only these five columns are given values. TRK_YMD and MNT_YMD are copied from
            ' M42_SIRSK rows whose SIHSK_CD is this payee code, and INPMAN comes from gstrInpMan.
            sql = "INSERT INTO M64_SIHSK_ZAN("
            sql = sql & " KAISYA_CD, "
            sql = sql & " SIHSK_CD, "
            sql = sql & " TRK_YMD, "
            sql = sql & " MNT_YMD, "
            sql = sql & " INPMAN "
            sql = sql & ") "
            sql = sql & " SELECT "
            sql = sql & "'" & Replace(gstrKaiCd, "'", "''") & "', "
            sql = sql & "'" & Replace(PI_SihskCd, "'", "''") & "', "
            sql = sql & " TRK_YMD, "
            sql = sql & " MNT_YMD, "
            sql = sql & "'" & Replace(gstrInpMan, "'", "''") & "'"
            sql = sql & "FROM M42_SIRSK "
            sql = sql & "WHERE "
            sql = sql & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            sql = sql & " SIHSK_CD = '" & Replace(PI_SihskCd, "'", "''") & "' "
            ' The number of inserted rows is returned through _RecodeCount and checked below.
            ComErr = m_Com01.RunSql(sql, _RecodeCount)

            ' Success needs ComErr 0 and exactly one inserted row. A count of 0, when no supplier
            ' row names this payee, or 2, when two do, is reported as a failure.
            If ComErr = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "支払先残高マスタの追加に失敗しました。キー重複エラー　"
                PO_ErrMsg = PO_ErrMsg & "(" & "支払先残高マスタ　支払先コード[" & PI_SihskCd & "]" & ")"
                Exit Try
            ElseIf ComErr = 0 Then
                '成功
                If _RecodeCount <> 1 Then
                    PO_ErrMsg = "支払先残高マスタの追加に失敗しました。処理件数＝０　"
                    PO_ErrMsg = PO_ErrMsg & "(" & "支払先残高マスタ　支払先コード[" & PI_SihskCd & "]" & ")"
                    Exit Try
                End If
            Else
                '失敗
                PO_ErrMsg = "支払先残高マスタの追加に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(" & "支払先残高マスタ　支払先コード[" & PI_SihskCd & "]" & ")"
                Exit Try
            End If

            ' Reached only after exactly one balance row was inserted for the payee code.
            retc = 0

        Catch ex As Exception

            Dim CurStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & CurStack.GetMethod().ReflectedType.ToString() & vbCrLf & CurStack.GetMethod().Name

        End Try

        Return retc

    End Function


End Class
