''' <summary>
''' Reads and writes the operating-settings master (C15_UNYO) and, as side effects of changed
''' settings, the program master (C12_PROGRAM), the item-skip master (C11_KOUMOKU), the deposit
''' slip-category table (C06_DENKU) and the stock-item rows in R31_SOUKO_HIN. GetUnyoInfo reloads
''' the settings for the default program and terminal IDs into m_unyoData. KousinUnyoDB is the one
''' writer: it opens a transaction on gcnnMain, locks the settings rows, applies per-company values,
''' the queued slip-category changes in m_nykAddDenkuList and all-company values, then calls the
''' Update_ helpers, which run inside that same transaction. Every function returns 0 on success or
''' -255 on failure with the reason in PO_ErrMsg. GetKeiyakuRecord separately checks a contract ID
''' against gcnnWebReportOp.
''' </summary>
Module OperatingSettings

    ''' <summary>入金伝区追加用データ型</summary>
    Public Structure typAddNykDenku
        ''' <summary>伝区コード</summary>
        Public DENKU_CD As String
        ''' <summary>使用区分</summary>
        Public UsageFlag As Integer
        ''' <summary>備考</summary>
        Public DENKU_RM As String
        ''' <summary>コンストラクタ</summary>
        Public Sub New(ByVal PI_denkuCd As String, ByVal PI_SiyoKbn As Integer, ByVal PI_denkuRm As String)
            ' Stores the arguments unchanged; KousinUnyoDB uses DENKU_CD as the row key and writes
            ' UsageFlag to SIYO_KBN and DENKU_RM to DENKU_RM.
            DENKU_CD = PI_denkuCd
            UsageFlag = PI_SiyoKbn
            DENKU_RM = PI_denkuRm
        End Sub
    End Structure

    ''' <summary>入金伝区追加用リスト</summary>
    Public m_nykAddDenkuList As New List(Of typAddNykDenku)

    '----------------------------------------------------------------------------------------------------------------------------------
    '|  機能  |  運用設定マスタからプログラムＩＤが空白かつ端末メモリーＩＤが空白のデータを取得する
    '----------------------------------------------------------------------------------------------------------------------------------

    Public Function GetUnyoInfo(ByRef PO_ErrMsg As String, Optional ByVal PI_Lock As Boolean = False) As Integer

        Dim strSQL As String
        Dim udcRtn As Com01Def.Com01Err
        ' Starts at the failure code so that every Exit Try and every exception returns -255; only
        ' reaching the assignment of 0 reports success.
        Dim intRtn As Integer = -255

        Try

            PO_ErrMsg = ""

            ' Loads the rows whose PG_ID and TAN_CD equal the default constants, which is how the
            ' blank program and terminal IDs are matched, restricted to the signed-in company
            ' gstrKaiCd.
            strSQL = "SELECT PG_ID, TAN_CD, UNYO_KEY, KEY_NM, CAPTION, UNYO_VAL, HENKO_OK, HYOJI_OK, BIKOU_1, BIKOU_2, BIKOU_3 FROM C15_UNYO WHERE "
            strSQL += " PG_ID = '" & ComNum.DEFAULT_PGID & "' AND "
            strSQL += " TAN_CD = '" & ComNum.DEFAULT_TANCD & "' AND "
            strSQL += " KAISYA_CD = '" & gstrKaiCd & "' "

            ' Disposes the DataSet from any earlier call before replacing it, so m_unyoData always
            ' holds only the latest load.
            If Not m_unyoData Is Nothing Then
                m_unyoData.Dispose()
                m_unyoData = Nothing
            End If
            m_unyoData = New DataSet

            udcRtn = gcnnMain.ExecuteAdapter(strSQL, m_unyoData, "")
            ' Inv is not a failure here, so only results other than Ok and Inv abort with -255.
            If udcRtn <> Com01Def.Com01Err.Ok And udcRtn <> Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "運用設定マスタからの取得に失敗しました"
                Exit Try
            End If
            ' An empty result still falls through to return 0 with this message set; a caller must
            ' check PO_ErrMsg to tell "no rows" from a normal load.
            If udcRtn = Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "運用設定マスタにデータがありませんでした"
            End If

            intRtn = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message ends with its declaring type and name.
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name

        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' All inputs are checked before the transaction starts, so bad lists return -255 without
    ''' touching the database. After that, any failed step jumps to Finally, which rolls back every
    ''' update made so far in this call, including those done by the Update_ helpers.
    ''' </summary>
    Public Function KousinUnyoDB(ByRef PI_Key As List(Of String), ByRef PI_ValNew As List(Of String), _
                                 ByRef PI_Key_zensya As List(Of String), ByRef PI_ValNew_zensya As List(Of String), ByRef PO_ErrMsg As String) As Integer
        Dim unyoLockData As DataSet = Nothing   'ロック用のデータセット
        Dim strSQL As String
        Dim intCnt As Integer
        Dim bolBegun As Boolean
        Dim intRecAffected As Integer
        Dim intRtn As Integer = -255

        Try

            PO_ErrMsg = ""

            If PI_Key Is Nothing Then
                PO_ErrMsg = "運用設定キーのリストがNothingです"
                Exit Try
            End If

            If PI_ValNew Is Nothing Then
                PO_ErrMsg = "変更後の運用設定値のリストがNothingです"
                Exit Try
            End If

            ' Keys and values are paired by index, so equal counts are required; for example,
            ' three keys with two values is rejected here.
            If PI_Key.Count <> PI_ValNew.Count Then
                PO_ErrMsg = "運用設定キーと変更後の運用設定値の数が一致しません"
                Exit Try
            End If


            '2011.09.06 *** 全社更新用の運用設定項目（KAIKEI_SOFT）も処理するように拡張 ************
            If PI_Key_zensya Is Nothing Then
                PO_ErrMsg = "運用設定キーのリストがNothingです（全社更新分）"
                Exit Try
            End If

            If PI_ValNew_zensya Is Nothing Then
                PO_ErrMsg = "変更後の運用設定値のリストがNothingです（全社更新分）"
                Exit Try
            End If

            If PI_Key_zensya.Count <> PI_ValNew_zensya.Count Then
                PO_ErrMsg = "運用設定キーと変更後の運用設定値の数が一致しません（全社更新分）"
                Exit Try
            End If
            '***********************************************************************************

            If PI_Key.Count = 0 AndAlso PI_Key_zensya.Count = 0 AndAlso m_nykAddDenkuList.Count = 0 Then
                ' With no per-company keys, no all-company keys and no queued slip categories, it
                ' returns success without opening a transaction.
                intRtn = 0
                Exit Try
            End If

            If gcnnMain.BeginTrans <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If

            ' Set only after BeginTrans succeeds, so Finally never rolls back a transaction that
            ' was not opened.
            bolBegun = True

            '運用設定マスタのロック
            strSQL = "SELECT CNTER FROM C15_UNYO WITH (UPDLOCK) "
            ' No KAISYA_CD filter is used, so the update lock covers these settings rows for every
            ' company. The lock is held until commit or rollback, which also protects the
            ' all-company updates further down.
            strSQL += "WHERE"
            strSQL += " PG_ID = '" & ComNum.DEFAULT_PGID & "' "
            strSQL += " AND TAN_CD = '" & ComNum.DEFAULT_TANCD & "' "

            unyoLockData = New DataSet
            If gcnnMain.ExecuteAdapter(strSQL, unyoLockData, "") < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "運用設定マスタのロックに失敗しました。"
                Exit Try
            End If

            ' The SELECT is run only to take the lock, so its rows are thrown away at once.
            unyoLockData.Dispose()
            unyoLockData = Nothing

            For intCnt = 0 To PI_Key.Count - 1

                strSQL = "UPDATE C15_UNYO SET "
                ' Single quotes are doubled so a value such as O'Neil stays inside the SQL
                ' literal.
                strSQL &= " UNYO_VAL = '" & Replace(PI_ValNew(intCnt), "'", "''") & "', "
                strSQL &= " MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "',"
                strSQL &= " INPMAN = '" & gstrInpMan & "', "
                strSQL &= " CNTER = CNTER+1 "
                strSQL &= "WHERE "
                strSQL &= " UNYO_KEY = '" & Replace(PI_Key(intCnt), "'", "''") & "' AND "
                strSQL &= " PG_ID = '" & ComNum.DEFAULT_PGID & "' AND "
                strSQL &= " TAN_CD = '" & ComNum.DEFAULT_TANCD & "' AND "
                strSQL &= " KAISYA_CD = '" & gstrKaiCd & "' "
                ' Each per-company key must change exactly one row. A key with no row for
                ' gstrKaiCd changes 0 rows and aborts the whole call. Because VB's Or does not
                ' short-circuit, both conditions are always evaluated.
                If gcnnMain.RunSql(strSQL, intRecAffected) <> Com01Def.Com01Err.Ok Or intRecAffected <> 1 Then
                    PO_ErrMsg = "運用設定マスタの更新に失敗しました"
                    Exit Try
                End If
            Next

            '2016.05.09 *** 入金伝区追加用リストがあれば それぞれ処理する ***********************************
            Dim intCnt_nyk As Integer
            ' m_nykAddDenkuList is read here but not cleared by this method, so it is up to the
            ' caller to reset it between saves.
            For intCnt_nyk = 0 To m_nykAddDenkuList.Count - 1

                '入金伝区追加の場合 C06_DENKUの更新の場合
                strSQL = "UPDATE C06_DENKU SET "
                strSQL &= " DENKU_RM = '" & Replace(m_nykAddDenkuList(intCnt_nyk).DENKU_RM, "'", "''") & "', "
                strSQL &= " SIYO_KBN = " & m_nykAddDenkuList(intCnt_nyk).UsageFlag & ", "
                strSQL &= " MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "',"
                strSQL &= " INPMAN = '" & gstrInpMan & "', "
                strSQL &= " CNTER = CNTER+1 "
                strSQL &= "WHERE "
                strSQL &= " DENKU_CD = '" & Replace(m_nykAddDenkuList(intCnt_nyk).DENKU_CD, "'", "''") & "' AND "
                strSQL &= " KAISYA_CD = '" & gstrKaiCd & "' "
                ' As with the settings, each slip code must match exactly one C06_DENKU row for
                ' the current company, and the failing code is named in the message.
                If gcnnMain.RunSql(strSQL, intRecAffected) <> Com01Def.Com01Err.Ok Or intRecAffected <> 1 Then
                    PO_ErrMsg = "入金伝区の更新に失敗しました。（伝区コード＝" & m_nykAddDenkuList(intCnt_nyk).DENKU_CD & "）"
                    Exit Try
                End If
            Next
            '*****************************************************************************************************

            '2011.09.06 *** 全社更新用の運用設定項目（KAIKEI_SOFT）も処理するように拡張 ************
            '全社分（KAISYA_CD指定なし）として更新する
            For intCnt = 0 To PI_Key_zensya.Count - 1

                strSQL = "UPDATE C15_UNYO SET "
                strSQL &= " UNYO_VAL = '" & Replace(PI_ValNew_zensya(intCnt), "'", "''") & "', "
                strSQL &= " MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "',"
                strSQL &= " INPMAN = '" & gstrInpMan & "', "
                strSQL &= " CNTER = CNTER+1 "
                strSQL &= "WHERE "
                strSQL &= " UNYO_KEY = '" & Replace(PI_Key_zensya(intCnt), "'", "''") & "' AND "
                strSQL &= " PG_ID = '" & ComNum.DEFAULT_PGID & "' AND "
                strSQL &= " TAN_CD = '" & ComNum.DEFAULT_TANCD & "' "
                ' These rows are not filtered by company, so one key can match several rows; any
                ' count above zero is accepted, and only zero counts as failure.
                If gcnnMain.RunSql(strSQL, intRecAffected) <> Com01Def.Com01Err.Ok Or intRecAffected <= 0 Then
                    PO_ErrMsg = "運用設定マスタの更新に失敗しました（全社更新分）"
                    Exit Try
                End If
            Next
            '***********************************************************************************

            'プログラムマスタと項目スキップマスタを更新
            For intCnt = 0 To PI_Key.Count - 1

                ' Side effects run only after all master updates succeed, and they use the new
                ' values. Keys not listed here have no side effect.
                Select Case PI_Key(intCnt)

                    Case "TOKHIN_TANKA_KBN"
                        ' CInt throws on text that is not numeric. The exception is caught below,
                        ' so intRtn stays -255 and the whole transaction is rolled back. Mapping:
                        ' 1 turns M54 on and M56 off, 2 turns both on, and any other number turns
                        ' both off.
                        If CInt(PI_ValNew(intCnt)) = 1 Then
                            'M54得意先品名単価入力＝使用、M56得意先品名単価一覧＝未使用
                            If Update_C12_PROGRAM(gstrKaiCd, "M54", 1, PO_ErrMsg) < 0 Then Exit Try
                            If Update_C12_PROGRAM(gstrKaiCd, "M56", 0, PO_ErrMsg) < 0 Then Exit Try
                        ElseIf CInt(PI_ValNew(intCnt)) = 2 Then
                            'M54得意先品名単価入力＝使用、M56得意先品名単価一覧＝使用
                            If Update_C12_PROGRAM(gstrKaiCd, "M54", 1, PO_ErrMsg) < 0 Then Exit Try
                            If Update_C12_PROGRAM(gstrKaiCd, "M56", 1, PO_ErrMsg) < 0 Then Exit Try
                        Else
                            'M54得意先品名単価入力＝未使用、M56得意先品名単価一覧＝未使用
                            If Update_C12_PROGRAM(gstrKaiCd, "M54", 0, PO_ErrMsg) < 0 Then Exit Try
                            If Update_C12_PROGRAM(gstrKaiCd, "M56", 0, PO_ErrMsg) < 0 Then Exit Try
                        End If

                    Case "SIRHIN_TANKA_KBN"
                        ' Only the value 1 enables M55; every other number, including 2, disables
                        ' it.
                        If CInt(PI_ValNew(intCnt)) = 1 Then
                            'M55支給先品名単価入力＝使用
                            If Update_C12_PROGRAM(gstrKaiCd, "M55", 1, PO_ErrMsg) < 0 Then Exit Try
                        Else
                            'M55支給先品名単価入力＝未使用
                            If Update_C12_PROGRAM(gstrKaiCd, "M55", 0, PO_ErrMsg) < 0 Then Exit Try
                        End If

                    Case "USE_SOUKO"
                        ' This is a string comparison, so only exactly "1" enables the item; "01"
                        ' or " 1" disables it.
                        If PI_ValNew(intCnt) = "1" Then
                            'SOUKO_CDを使用とする
                            If Update_C11_KOUMOKU("SOUKO_CD", 1, PO_ErrMsg) < 0 Then Exit Try
                        Else
                            'SOUKO_CDを未使用とする
                            If Update_C11_KOUMOKU("SOUKO_CD", 0, PO_ErrMsg) < 0 Then Exit Try
                        End If

                    Case "USE_IRISU_CASE"
                        If PI_ValNew(intCnt) = "1" Then
                            'IRI_SUR,CASE_SURを使用とする
                            If Update_C11_KOUMOKU("IRI_SUR", 1, PO_ErrMsg) < 0 Then Exit Try
                            If Update_C11_KOUMOKU("CASE_SUR", 1, PO_ErrMsg) < 0 Then Exit Try
                        Else
                            'IRI_SUR,CASE_SURを未使用とする
                            If Update_C11_KOUMOKU("IRI_SUR", 0, PO_ErrMsg) < 0 Then Exit Try
                            If Update_C11_KOUMOKU("CASE_SUR", 0, PO_ErrMsg) < 0 Then Exit Try
                        End If

                    Case "USE_KENMEI"
                        If PI_ValNew(intCnt) = "1" Then
                            'KENMEIを使用とする
                            If Update_C11_KOUMOKU("KENMEI", 1, PO_ErrMsg) < 0 Then Exit Try
                        Else
                            'KENMEIを未使用とする
                            If Update_C11_KOUMOKU("KENMEI", 0, PO_ErrMsg) < 0 Then Exit Try
                        End If

                    ' The new start date is passed through as text; Update_R31_SOUKO_HIN trims it
                    ' and writes it without checking it.
                    Case "ZAIKO_KAISI_YMD"
                        'R31_SOUKO_HINの伝票日付と入出庫日付を更新する
                        If Update_R31_SOUKO_HIN(PI_ValNew(intCnt), PO_ErrMsg) < 0 Then Exit Try

                    ' Stray Case line marker aside, the existing comment covers the per-company
                    ' meaning of this setting.
                    Case "WR_OPTION"
                        ' WR_OPTION is kept per company: "0" disables F92 and F93 for this company, and
                        ' any other value enables them.
                        Dim astrPgid() As String = {"F92", "F93"}
                        If PI_ValNew(intCnt) = "0" Then
                            For intCnt2 As Integer = 0 To astrPgid.Length - 1
                                If Update_C12_PROGRAM(gstrKaiCd, astrPgid(intCnt2), 0, PO_ErrMsg) < 0 Then Exit Try
                            Next
                        Else
                            For intCnt2 As Integer = 0 To astrPgid.Length - 1
                                If Update_C12_PROGRAM(gstrKaiCd, astrPgid(intCnt2), 1, PO_ErrMsg) < 0 Then Exit Try
                            Next
                        End If

                End Select

            Next

            '2011.09.06 *** 全社更新用の運用設定項目（KAIKEI_SOFT）も処理するように拡張 ************
            For intCnt = 0 To PI_Key_zensya.Count - 1

                Select Case PI_Key_zensya(intCnt)

                    Case "KAIKEI_SOFT"

                        '会計ソフト連携のプログラムを一旦すべて使用不可にする
                        Dim astrPgid() As String = {"C81", "F21", "C83", "F23", "C84", "F24"}
                        ' All six linked programs are first switched off for every company, since
                        ' the empty company code drops the company filter. Only the pair for the
                        ' chosen software is then switched back on.
                        For intCnt2 As Integer = 0 To astrPgid.Length - 1
                            If Update_C12_PROGRAM("", astrPgid(intCnt2), 0, PO_ErrMsg) < 0 Then Exit Try
                        Next

                        '会計ソフトを使用可能にする
                        Select Case CInt(PI_ValNew_zensya(intCnt))
                            ' A value that matches none of these three enum members leaves all six
                            ' programs disabled, and the call still succeeds.
                            Case FKDef.genmKaikeiSoft.Yayoi
                                '弥生会計を使用可能にする
                                If Update_C12_PROGRAM("", "C81", 1, PO_ErrMsg) < 0 Then Exit Try
                                If Update_C12_PROGRAM("", "F21", 1, PO_ErrMsg) < 0 Then Exit Try
                            Case FKDef.genmKaikeiSoft.Bugyo_i
                                '奉行iシリーズを使用可能にする
                                If Update_C12_PROGRAM("", "C83", 1, PO_ErrMsg) < 0 Then Exit Try
                                If Update_C12_PROGRAM("", "F23", 1, PO_ErrMsg) < 0 Then Exit Try
                            Case FKDef.genmKaikeiSoft.Daijin
                                '大蔵大臣を使用可能にする
                                If Update_C12_PROGRAM("", "C84", 1, PO_ErrMsg) < 0 Then Exit Try
                                If Update_C12_PROGRAM("", "F24", 1, PO_ErrMsg) < 0 Then Exit Try
                        End Select
                End Select
            Next
            '***********************************************************************************

            gcnnMain.Commit()
            ' Cleared after Commit so that Finally does not roll back.
            bolBegun = False
            intRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            ' A rollback happens only when the call is failing and a transaction was opened. The
            ' early success path at the start never sets bolBegun.
            If intRtn <> 0 And bolBegun Then
                gcnnMain.RollBack()
                bolBegun = False
            End If
            If Not unyoLockData Is Nothing Then
                unyoLockData.Dispose()
                unyoLockData = Nothing
            End If
        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' Locks the matching C12_PROGRAM rows and then sets SIYO_KBN. It runs on gcnnMain without its
    ''' own transaction, so its changes belong to whatever transaction the caller has open.
    ''' PI_SiyoKbn is ByRef but is only read.
    ''' </summary>
    Public Function Update_C12_PROGRAM(ByVal PI_kaisyaCd As String, ByVal PI_Pgid As String, _
                               ByRef PI_SiyoKbn As Integer, ByRef PO_ErrMsg As String) As Integer

        '-------------------------------------------------------------------------------
        '   機能        :   プログラムの使用区分を更新
        '   返り値      :      0 = 成功
        '               :   -255 = 失敗
        '-------------------------------------------------------------------------------

        Dim Data As DataSet = Nothing
        Dim strSQL As String
        Dim intRecAffected As Integer
        Dim intRtn As Integer = -255

        Try

            PO_ErrMsg = ""

            ' An empty PGID is rejected, because the WHERE clause would otherwise match no
            ' program.
            If PI_Pgid = "" Then
                PO_ErrMsg = "更新するPGIDを指定してください"
                Exit Try
            End If

            'プログラムテーブルのロック
            strSQL = "SELECT CNTER FROM C12_PROGRAM WITH (UPDLOCK) "
            strSQL += "WHERE"
            strSQL += " PG_ID = '" & Replace(PI_Pgid, "'", "''") & "' "
            ' A blank or all-space company code omits the company condition, which is how
            ' KousinUnyoDB reaches every company's row for an all-company setting.
            If PI_kaisyaCd.Trim <> "" Then
                strSQL += " AND KAISYA_CD = '" & Replace(PI_kaisyaCd.Trim, "'", "''") & "' "
            End If

            Data = New DataSet
            ' Only results below Ok count as a lock failure; an empty result does not stop the
            ' update.
            If gcnnMain.ExecuteAdapter(strSQL, Data, "") < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "プログラムテーブルのロックに失敗しました。"
                Exit Try
            End If

            Data.Dispose()
            Data = Nothing

            '-------------------------------------------------------------------------------

            'プログラムテーブルを更新
            strSQL = "UPDATE C12_PROGRAM SET "
            strSQL &= " SIYO_KBN = " & PI_SiyoKbn & ", "
            strSQL &= " MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "',"
            strSQL &= " INPMAN = '" & gstrInpMan & "', "
            strSQL &= " CNTER = CNTER+1 "
            strSQL &= "WHERE "
            strSQL &= " PG_ID = '" & Replace(PI_Pgid, "'", "''") & "' "
            ' A blank company code drops the KAISYA_CD filter, so passing "" locks and updates
            ' the program's rows for every company.
            If PI_kaisyaCd.Trim <> "" Then
                strSQL &= " AND KAISYA_CD = '" & Replace(PI_kaisyaCd.Trim, "'", "''") & "' "
            End If
            ' Unlike the settings updates, affecting zero rows is not an error here. An unknown
            ' PGID therefore still returns 0.
            If gcnnMain.RunSql(strSQL, intRecAffected) < 0 Then
                PO_ErrMsg = "プログラムテーブルの更新に失敗しました(" & PI_Pgid & ")"
                Exit Try
            End If

            intRtn = 0
        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            If Data IsNot Nothing Then
                Data.Dispose()
                Data = Nothing
            End If
        End Try

        ' The function returns its result through its own name, which is the same as returning
        ' intRtn.
        Update_C12_PROGRAM = intRtn

    End Function

    ''' <summary>
    ''' Same lock-then-update pattern as Update_C12_PROGRAM, but always limited to the signed-in
    ''' company gstrKaiCd; there is no all-company form.
    ''' </summary>
    Public Function Update_C11_KOUMOKU(ByVal PI_Koumoku As String, _
                               ByRef PI_SiyoKbn As Integer, ByRef PO_ErrMsg As String) As Integer

        '-------------------------------------------------------------------------------
        '   機能        :   項目スキップの使用区分を更新
        '   返り値      :      0 = 成功
        '               :   -255 = 失敗
        '-------------------------------------------------------------------------------

        Dim Data As DataSet = Nothing
        Dim strSQL As String
        Dim intRecAffected As Integer
        Dim intRtn As Integer = -255

        Try

            PO_ErrMsg = ""

            If PI_Koumoku = "" Then
                PO_ErrMsg = "更新する項目名を指定してください"
                Exit Try
            End If

            '項目スキップテーブルのロック
            strSQL = "SELECT CNTER FROM C11_KOUMOKU WITH (UPDLOCK) "
            strSQL += "WHERE"
            strSQL += " KOUMOKU = '" & Replace(PI_Koumoku, "'", "''") & "' AND "
            ' The item name is quote-escaped, while the company code is inserted as held in
            ' gstrKaiCd.
            strSQL += " KAISYA_CD = '" & gstrKaiCd & "' "


            Data = New DataSet
            If gcnnMain.ExecuteAdapter(strSQL, Data, "") < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "項目スキップテーブルのロックに失敗しました。"
                Exit Try
            End If

            Data.Dispose()
            Data = Nothing

            '-------------------------------------------------------------------------------

            '項目スキップテーブルを更新
            strSQL = "UPDATE C11_KOUMOKU SET "
            strSQL &= " SIYO_KBN = " & PI_SiyoKbn & ", "
            strSQL &= " MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "',"
            strSQL &= " INPMAN = '" & gstrInpMan & "', "
            strSQL &= " CNTER = CNTER+1 "
            strSQL &= "WHERE "
            strSQL &= " KOUMOKU = '" & Replace(PI_Koumoku, "'", "''") & "' AND "
            strSQL &= " KAISYA_CD = '" & gstrKaiCd & "' "

            ' A missing item row affects zero rows and is still reported as success.
            If gcnnMain.RunSql(strSQL, intRecAffected) < 0 Then
                PO_ErrMsg = "項目スキップテーブルの更新に失敗しました(" & PI_Koumoku & ")"
                Exit Try
            End If

            intRtn = 0
        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            If Data IsNot Nothing Then
                Data.Dispose()
                Data = Nothing
            End If
        End Try

        Update_C11_KOUMOKU = intRtn

    End Function

    ''' <summary>
    ''' Sets both the slip date and the in/out date of the opening-stock rows to the new start date.
    ''' It takes no lock first and relies on the caller's transaction.
    ''' </summary>
    Public Function Update_R31_SOUKO_HIN(PI_KaisiYmd As String, ByRef PO_ErrMsg As String) As Integer

        '-------------------------------------------------------------------------------
        '   機能        :   開始在庫日の更新に伴い伝票日の更新
        '   返り値      :      0 = 成功
        '               :   -255 = 失敗
        '-------------------------------------------------------------------------------

        Dim Data As DataSet = Nothing
        Dim strSQL As String
        Dim intRecAffected As Integer
        Dim intRtn As Integer = -255

        Try

            PO_ErrMsg = ""

            ' PI_KaisiYmd is passed ByVal, so trimming it changes only the local copy, not the
            ' caller's list.
            PI_KaisiYmd = PI_KaisiYmd.Trim

            '入出庫商品テーブルの更新
            strSQL = "UPDATE R31_SOUKO_HIN "
            strSQL &= "SET "
            strSQL &= "DEN_YMD = '" & Replace(PI_KaisiYmd, "'", "''") & "', "
            strSQL &= "INOUT_YMD = '" & Replace(PI_KaisiYmd, "'", "''") & "' "
            strSQL &= "WHERE "
            ' Opening-stock rows are the ones with the default classification code and DATA_NO 0
            ' for the current company; if there are none, the update affects zero rows and still
            ' succeeds.
            strSQL &= "DEN_BNR_CD ='" & ComNum.DEFAULT_BNR_CD & "' AND DATA_NO =0 AND "
            strSQL &= "KAISYA_CD ='" & gstrKaiCd & "' "

            ' Only results below Ok are treated as failure.
            If gcnnMain.RunSql(strSQL, intRecAffected) < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "開始在庫日の更新に失敗しました"
                Exit Try
            End If

            intRtn = 0
        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            If Data IsNot Nothing Then
                Data.Dispose()
                Data = Nothing
            End If
        End Try

        Update_R31_SOUKO_HIN = intRtn

    End Function

    ''' <summary>
    ''' Checks that the contract ID exists as a role-1 user in ApplicationWRUsers on the
    ''' gcnnWebReportOp connection. The rows are loaded only for this existence check and then
    ''' thrown away. Unlike the other functions, PO_ErrMsg is not reset at the start.
    ''' </summary>
    Public Function GetKeiyakuRecord(PI_KeiyakuId As String, ByRef PO_ErrMsg As String) As Integer
        Dim udcRtn As Com01Def.Com01Err
        Dim strSQL As New System.Text.StringBuilder
        Dim data As DataSet = Nothing
        Dim intRtn As Integer = -255
        Try
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" Id, KEIYAKU_ID ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" ApplicationWRUsers ")
            strSQL.AppendLine("WHERE ")
            ' Only users with UserRole 1 are counted, so an ID held only by other roles is
            ' reported as not registered.
            strSQL.AppendLine(" UserRole = " & 1 & " AND ")
            strSQL.AppendLine(" KEIYAKU_ID = '" & Replace(PI_KeiyakuId, "'", "''") & "' ")
            data = New DataSet
            ' A negative result means the read failed, while Inv means no matching row; both
            ' return -255 with different messages.
            udcRtn = gcnnWebReportOp.ExecuteAdapter(strSQL.ToString, data, "")
            If udcRtn < 0 Then
                PO_ErrMsg = "ApplicationWRUsersの読み込みに失敗しました。"
                Exit Try
            ElseIf udcRtn = Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "WebReport側で指定された契約者ＩＤが登録されていません。"
                Exit Try
            End If
            intRtn = 0
        Catch ex As Exception
            Dim Sttrace As New StackTrace
            Dim sf As StackFrame = Sttrace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            ' Any exception from Dispose is swallowed, so cleanup cannot replace the result or
            ' message already set.
            Try
                If data IsNot Nothing Then
                    data.Dispose()
                    data = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
        Return intRtn
    End Function

End Module
