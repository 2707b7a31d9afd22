' Reads and writes the M66_RATE monthly rate master for the logged-in company. All results go into
' the shared DataSet m_dsRate, keyed by table name. FncReadRate fills "rate" with one row per
' non-JPY currency, holding this month's and last month's rates. FncKousinRate later writes each
' row's KON_RATE back for the same month, so it depends on FncReadRate having run first. It works
' inside one transaction, starts by locking the month's rows through FncLockMyRec, and updates
' each rate, inserting it when no row exists. FncReadRate_Rireki fills the history or output
' table.
Option Strict On
Option Explicit On

Module RateRepository

    ''' <summary>
    ''' Each read drops its own table before refilling it, so each table holds only the rows of its
    ''' latest query.
    ''' </summary>
    Public m_dsRate As New DataSet

    ''' <summary>
    ''' 月別レートの取得を行う
    ''' </summary>
    ''' <param name="PI_Ym">年月度（年月）</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=成功、-255=失敗</returns>
    Public Function FncReadRate(ByVal PI_Ym As String, ByRef PO_ErrMsg As String) As Integer

        Dim iRtn As Com01Def.Com01Err '戻り値
        Dim strSQL As String

        ' The result stays -255 on every early exit and on exceptions; only a complete run sets 0.
        FncReadRate = -255

        Try

            PO_ErrMsg = ""

            strSQL = ""
            strSQL = "SELECT "
            strSQL &= " TU.TUKA_CD, " '//通貨コード
            strSQL &= " TU.TUKA_NM, " '//通貨名
            ' The left joins with IsNull give currencies that have no rate row a rate of 0, so
            ' each of the company's currencies still appears.
            strSQL &= " IsNull(KON.RATE, 0) AS KON_RATE, " '//当月レート
            strSQL &= " IsNull(ZEN.RATE, 0) AS ZEN_RATE " '//前月レート
            strSQL &= "FROM "
            strSQL &= " M65_TUKA AS TU "

            strSQL &= "LEFT JOIN M66_RATE AS KON ON "
            strSQL &= " KON.YM = " & "'" & Replace(PI_Ym, "'", "''") & "'" & " AND "
            strSQL &= " KON.TUKA_CD = TU.TUKA_CD AND KON.KAISYA_CD = " & "'" & Replace(gstrKaiCd, "'", "''") & "'"

            strSQL &= "LEFT JOIN M66_RATE AS ZEN ON "
            ' PI_Ym must be yyyyMM, since "01" is appended to make a yyyyMMdd date. For example
            ' "202401" becomes 2024-01-01, goes back one month, and gives "202312". The invariant
            ' format keeps the digits Gregorian.
            strSQL &= " ZEN.YM = " & "'" & Com06_ToDate(PI_Ym & "01", Com06.DATESTR_TYPE.YMD).AddMonths(-1).ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "'" & " AND "
            strSQL &= " ZEN.TUKA_CD = TU.TUKA_CD AND ZEN.KAISYA_CD = " & "'" & Replace(gstrKaiCd, "'", "''") & "'"

            strSQL &= "WHERE "
            strSQL &= " TU.TUKA_CD <> 'JPY' AND "
            strSQL &= " TU.KAISYA_CD = " & "'" & Replace(gstrKaiCd, "'", "''") & "' "
            strSQL &= "ORDER BY TU.TUKA_CD "

            If m_dsRate.Tables("rate") IsNot Nothing Then
                m_dsRate.Tables.Remove("rate")
            End If

            iRtn = gcnnMain.ExecuteAdapter(strSQL, m_dsRate, "rate")
            ' A negative code is a failure; Inv means no currency rows matched. Both return -255,
            ' each with its own message.
            If iRtn < 0 Then
                PO_ErrMsg = "月別レートの取得に失敗しました"
                Exit Function
            ElseIf iRtn = Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "通貨が登録されていません"
                Exit Function
            End If

            FncReadRate = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' 月別レートの更新を行う
    ''' </summary>
    ''' <param name="PI_Ym">年月度（年月）</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=成功、0以外=失敗</returns>
    Public Function FncKousinRate(ByVal PI_Ym As String, ByRef PO_ErrMsg As String) As Integer

        Dim iCnt As Integer
        Dim strSQL As String
        Dim iRtn As Com01Def.Com01Err
        Dim iRtnCnt As Integer

        ' The Finally block rolls back whenever this value is nonzero, so every early exit and
        ' exception undoes the writes done so far.
        FncKousinRate = -255

        Try

            PO_ErrMsg = ""

            'トランザクションの開始
            iRtn = gcnnMain.BeginTrans
            If iRtn <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            End If

            'カウンター更新
            If m_frmSyori IsNot Nothing Then
                ' The row count becomes the progress maximum; the progress form is optional and
                ' skipped when not set.
                m_frmSyori.SetBarValue(m_dsRate.Tables("rate").Rows.Count, 0, 0)
            End If

            'ロック処理
            iRtnCnt = FncLockMyRec(PI_Ym, PO_ErrMsg)
            If iRtnCnt <> 0 Then
                FncKousinRate = iRtnCnt
                Exit Function
            End If

            Dim dataRow As DataRow
            For iCnt = 0 To m_dsRate.Tables("rate").Rows.Count - 1
                dataRow = m_dsRate.Tables("rate").Rows(iCnt)

                '月別レートマスタの更新を行う
                strSQL = "UPDATE M66_RATE SET "
                ' Every row is written, including unchanged ones and rates of 0.
                strSQL &= " RATE = " & CDec(dataRow.Item("KON_RATE")) & ", "
                strSQL &= " MNT_YMD = " & "'" & gcnnMain.GetSvrTime(False) & "',"
                strSQL &= " INPMAN = " & "'" & Replace(gstrInpMan, "'", "''") & "', "
                ' CNTER goes up by one on each update.
                strSQL &= " CNTER = (CNTER + 1) "
                strSQL &= "WHERE "
                strSQL &= " TUKA_CD = " & "'" & Replace(CStr(dataRow.Item("TUKA_CD")), "'", "''") & "'" & " AND "
                strSQL &= " YM = " & "'" & Replace(PI_Ym, "'", "''") & "'" & " AND "
                strSQL &= " KAISYA_CD = " & "'" & Replace(gstrKaiCd, "'", "''") & "'"

                iRtn = gcnnMain.RunSql(strSQL, iRtnCnt)
                ' An Ok result with affected rows skips the insert, while Ok with zero rows falls
                ' through to the INSERT. Inv also skips it. LockErr returns -115.
                Select Case iRtn
                    Case Com01Def.Com01Err.Ok
                        If iRtnCnt <> 0 Then GoTo UPD
                    Case Com01Def.Com01Err.LockErr
                        PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                        PO_ErrMsg &= "(月別レートマスタ)"
                        FncKousinRate = -115
                        Exit Function
                    Case Com01Def.Com01Err.Inv
                        GoTo UPD
                    Case Else
                        PO_ErrMsg = "月別レートマスタの更新に失敗しました"
                        Exit Function
                End Select

                '月別レートマスタの追加を行う
                strSQL = "INSERT INTO M66_RATE ("
                strSQL &= " KAISYA_CD, TUKA_CD, YM, RATE, TRK_YMD, MNT_YMD, INPMAN"
                strSQL &= ") VALUES ("
                strSQL &= " " & "'" & Replace(gstrKaiCd, "'", "''") & "'" & ", "
                strSQL &= " " & "'" & Replace(CStr(dataRow.Item("TUKA_CD")), "'", "''") & "'" & ", "
                strSQL &= " " & "'" & Replace(PI_Ym, "'", "''") & "'" & ", "
                strSQL &= CDec(dataRow.Item("KON_RATE")) & ", "
                ' The server time is fetched separately for the registration and maintenance
                ' dates.
                strSQL &= " " & "'" & gcnnMain.GetSvrTime(False) & "'" & ", "
                strSQL &= " " & "'" & gcnnMain.GetSvrTime(False) & "'" & ", "
                strSQL &= " " & "'" & Replace(gstrInpMan, "'", "''") & "') "

                iRtn = gcnnMain.RunSql(strSQL, iRtnCnt)
                If iRtn = 0 Then
                Else
                    PO_ErrMsg = "月別レートマスタの追加に失敗しました"
                    Exit Function
                End If

' After each row the progress bar advances and DoEvents lets a Cancel click be handled. Cancelling
' returns -255, so every row written in this run is rolled back.
UPD:
                'カウンター更新
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.CountUp(1)
                    Application.DoEvents()

                    If m_frmSyori.CancelClicked Then
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If
                End If

            Next

            'コミットする
            gcnnMain.Commit()
            FncKousinRate = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod.Name
        Finally
            ' Also reached on exceptions, since the result is then still -255.
            If FncKousinRate <> 0 Then
                gcnnMain.RollBack()         '更新に失敗した場合はロールバックする
            End If
        End Try
    End Function

    ''' <summary>
    ''' 排他制御を行う
    ''' </summary>
    ''' <param name="PI_Ym">対象年月度</param>
    ''' <param name="PO_ErrMsg">メッセージ</param>
    ''' <returns>0:正常終了 0以外:失敗</returns>
    Private Function FncLockMyRec(ByVal PI_Ym As String, ByRef PO_ErrMsg As String) As Integer

        Dim iRtn As Com01Def.Com01Err
        Dim strSQL As String
        Dim dst As DataSet = Nothing

        FncLockMyRec = -255

        Try

            PO_ErrMsg = ""

            strSQL = ""
            ' The UPDLOCK hint holds update locks on all of the month's rows for this company
            ' until the transaction ends. The returned data is discarded; only the lock matters.
            strSQL = "SELECT CNTER FROM M66_RATE WITH (UPDLOCK) "
            strSQL &= "WHERE "
            strSQL &= " YM = " & "'" & Replace(PI_Ym, "'", "''") & "'" & " AND "
            strSQL &= " KAISYA_CD = " & "'" & Replace(gstrKaiCd, "'", "''") & "' "

            dst = New DataSet
            iRtn = gcnnMain.ExecuteAdapter(strSQL, dst, "")
            Select Case iRtn
                ' No matching rows (Inv) still counts as success, e.g. the first save of a new
                ' month.
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    GoTo ok
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                    PO_ErrMsg &= "(月別レートマスタ　指定月[" & PI_Ym & "])"
                    Exit Function
            End Select

            ' Any other return code ends up here as a generic lock failure.
            PO_ErrMsg = "月別レートマスタのロックに失敗しました。"
            PO_ErrMsg &= "(月別レートマスタ　指定月[" & PI_Ym & "])"
            Exit Function

ok:
            dst.Dispose()
            dst = Nothing

            FncLockMyRec = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod.Name
        Finally
            ' On the success path dst is already Nothing, so this only disposes it after a failure
            ' or exception.
            Try
                If dst IsNot Nothing Then
                    dst.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function

    ''' <summary>
    ''' 代行PGのために用意。履歴タブ、通常は出力タブで使用
    ''' </summary>
    ''' <param name="PI_TukaCd">通貨コード（空白の場合は全通貨）</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PI_IsOutput">True=出力タブ用のテーブルに取得する</param>
    ''' <returns>0=成功、15=該当なし、-255=失敗</returns>
    Public Function FncReadRate_Rireki(ByVal PI_TukaCd As String, ByRef PO_ErrMsg As String, Optional ByVal PI_IsOutput As Boolean = False) As Integer

        Dim iRtn As Com01Def.Com01Err '戻り値
        Dim strSQL As String

        FncReadRate_Rireki = -255

        Try
            'タブによってテーブル名を変える
            Dim tblNm As String
            ' The output tab and the history tab keep separate tables, so loading one does not
            ' replace the other.
            If PI_IsOutput Then
                tblNm = C_TBL_OUTPUT
            Else
                tblNm = C_TBL_RIREKI
            End If

            PO_ErrMsg = ""

            strSQL = ""
            strSQL = "SELECT RA.TUKA_CD, RA.YM, RA.RATE "
            strSQL &= "FROM "
            strSQL &= " M66_RATE AS RA "
            strSQL &= "WHERE "

            '呼び出し元に通貨コードが渡されれば条件指定（履歴タブ）
            If Not PI_TukaCd.Trim = "" Then
                strSQL &= " RA.TUKA_CD = " & "'" & Replace(PI_TukaCd, "'", "''") & "'" & " AND "
            End If

            'ログインした会社の情報のみ抽出
            strSQL &= " RA.KAISYA_CD = " & "'" & Replace(gstrKaiCd, "'", "''") & "'"

            ' Rows are grouped by currency, with the newest month first within each.
            strSQL &= "ORDER BY RA.TUKA_CD ASC, RA.YM DESC "


            If m_dsRate.Tables(tblNm) IsNot Nothing Then
                m_dsRate.Tables.Remove(tblNm)
            End If


            iRtn = gcnnMain.ExecuteAdapter(strSQL, m_dsRate, tblNm)
            If iRtn < 0 Then
                PO_ErrMsg = "月別レートマスタの取得に失敗しました"
                Exit Function
            ElseIf iRtn = Com01Def.Com01Err.Inv Then
                ' No matching rows returns 15 with an empty message, kept apart from the -255
                ' failure.
                FncReadRate_Rireki = 15
                Exit Function
            End If

            FncReadRate_Rireki = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod.Name
        End Try
    End Function

End Module
