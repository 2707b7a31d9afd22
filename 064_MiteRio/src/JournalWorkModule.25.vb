' Writes the results of a journal run back to the database and to text files. The Update_
' functions each run one UPDATE that sets TENSO_FL and increments CNTER on a header or log table,
' for rows whose DATA_NO matches a pending row in the WF24_SIWAKE_NYK, WF24_SIWAKE_SIR or
' WF24_SIWAKE_SHA work table for the current company. Insert_C33_KOUSIN records the run's
' settings, and MakeSiwakeTxt writes g_SiwakeByKessan to one file per group. Each function starts
' its result at -255, returns C_NORMAL only when every step succeeds, and passes the reason for a
' failure back in PO_ErrMsg. Each database function also advances the shared m_Step_UpdateDb
' progress on PI_frmSyori.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Text


Partial Module JournalWorkModule

    '-------------------------------------------------------------------------------
    '　機　能：SQLの文字列リテラル用に引用符をエスケープする
    '-------------------------------------------------------------------------------
    Private Function QuoteSqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

#Region "売掛の更新処理"
    '-------------------------------------------------------------------------------
    '　機　能：売掛の「仕訳済フラグ」を更新する
    '　返り値：0 = 正常終了、0<>異常終了
    '-------------------------------------------------------------------------------
    Private Function Update_DR71_NYUKN_HD_LOG_All(ByRef PI_frmSyori As FRM_COM09_001 _
            , ByRef PO_ErrMsg As String) As Integer

        ' The -255 default is what the caller gets on any Exit Function before the last line. The
        ' failure reason is left in PO_ErrMsg.
        Update_DR71_NYUKN_HD_LOG_All = -255
        Try
            PO_ErrMsg = ""

            '---------------------------------------------------------------------------
            'データベースの更新　DRの方
            '---------------------------------------------------------------------------
            Dim nRtn As Com01Def.Com01Err
            Dim sSql As String = ""

            sSql = ""
            sSql = sSql & "UPDATE DR71_NYUKN_HD_LOG "
            sSql = sSql & "SET "
            ' Writes the literal 1 into TENSO_FL, while the filter below compares with genmTensoFl
            ' members. CNTER goes up by one on each affected row every time this runs.
            sSql = sSql & " TENSO_FL = " & 1 & ", "
            sSql = sSql & " CNTER = CNTER + 1 "
            sSql = sSql & "FROM "
            sSql = sSql & " DR71_NYUKN_HD_LOG AS NHL "
            ' The join limits the update to log rows whose DATA_NO appears in the receipt work
            ' table. Only DATA_NO is matched, not MNT_YMD, so every log row sharing that number is
            ' updated.
            sSql = sSql & " INNER JOIN WF24_SIWAKE_NYK AS SW ON "
            sSql = sSql & "  (NHL.KAISYA_CD = '" & QuoteSqlText(FK01.gstrKaiCd) & "' AND "
            sSql = sSql & "   NHL.DATA_NO = SW.DATA_NO) "
            sSql = sSql & "WHERE "
            ' Enum members are concatenated as their numeric values. Only work rows whose TENSO_FL
            ' is Mi or Henko select log rows.
            sSql = sSql & " SW.TENSO_FL IN (" & genmTensoFl.Mi & ", " & genmTensoFl.Henko & ") AND "
            sSql = sSql & " NHL.KAISYA_CD = '" & QuoteSqlText(FK01.gstrKaiCd) & "' "
            nRtn = FK01.gcnnMain.RunSql(sSql, 0)
            ' LockErr gets a message saying another terminal, or this one, is processing. Any
            ' other non-Ok code falls to the generic failure message.
            If nRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                        & vbNewLine & "(入金履歴データヘッダ)"
                Exit Function
            ElseIf nRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "入金履歴データヘッダの更新に失敗しました。"
                Exit Function
            End If


        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame
            ' Frame 0 of a stack trace built here is this function itself. The message therefore
            ' adds the module type name and this function's name under the exception text.
            st = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                        & vbNewLine & vbNewLine _
                        & st.GetMethod().ReflectedType.ToString _
                        & vbNewLine _
                        & st.GetMethod().Name
            Exit Function
        Finally
            ' Finally runs after success, after an early Exit Function and after a caught
            ' exception alike. The update step's bar therefore moves 100 for every call, whatever
            ' the outcome.
            m_Step_UpdateDb.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)
        End Try

        ' Reached only when the Try block finished without leaving early.
        Update_DR71_NYUKN_HD_LOG_All = C_NORMAL

    End Function
#End Region

#Region "買掛の更新処理"
    '-------------------------------------------------------------------------------
    '　機　能：買掛の「仕訳済フラグ」を更新する
    '　返り値：0 = 正常終了、0<>異常終了
    '-------------------------------------------------------------------------------
    Private Function Update_D31_SIR_HD_All(ByRef PI_frmSyori As FRM_COM09_001 _
            , ByRef PO_ErrMsg As String) As Integer

        ' Same result convention as the other update functions: -255 unless the statement runs
        ' with an Ok code.
        Update_D31_SIR_HD_All = -255
        Try
            PO_ErrMsg = ""

            '---------------------------------------------------------------------------
            'データベースの更新　統合INの方
            '---------------------------------------------------------------------------
            Dim nRtn As Com01Def.Com01Err
            Dim sSql As String = ""

            sSql = ""
            sSql = sSql & "UPDATE D31_SIR_HD "
            sSql = sSql & "SET "
            ' Sets TENSO_FL to the literal 1 on purchase header rows selected through
            ' WF24_SIWAKE_SIR.
            sSql = sSql & " TENSO_FL = " & 1 & ", "
            sSql = sSql & " CNTER = CNTER + 1 "
            sSql = sSql & "FROM "
            sSql = sSql & " D31_SIR_HD AS SH "
            sSql = sSql & " INNER JOIN WF24_SIWAKE_SIR AS SW ON "
            sSql = sSql & "  (SH.KAISYA_CD = '" & QuoteSqlText(FK01.gstrKaiCd) & "' AND "
            ' Unlike the log-table updates, the header match needs both DATA_NO and MNT_YMD to
            ' agree. A header whose MNT_YMD differs from the work row is left alone.
            sSql = sSql & "   SH.DATA_NO = SW.DATA_NO AND "
            sSql = sSql & "   SH.MNT_YMD = SW.MNT_YMD) "
            sSql = sSql & "WHERE"
            ' A work row qualifies only if three tests all hold: DATA_KBN is Real, TENSO_FL is Mi
            ' or Henko, and KEIJO_FL is Sumi.
            sSql = sSql & " SW.DATA_KBN = " & enmDataKbn.Real & " AND "
            sSql = sSql & " SW.TENSO_FL IN (" & genmTensoFl.Mi & ", " & genmTensoFl.Henko & ") AND "
            sSql = sSql & " SW.KEIJO_FL = " & genmKeijoFl.Sumi & " AND "
            ' The company code is tested in both the ON clause and the WHERE clause, so only the
            ' current company's headers are touched.
            sSql = sSql & " SH.KAISYA_CD = '" & QuoteSqlText(FK01.gstrKaiCd) & "' "
            nRtn = FK01.gcnnMain.RunSql(sSql, 0)
            If nRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                        & vbNewLine & "(仕入データヘッダ)"
                Exit Function
            ElseIf nRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "仕入データヘッダの更新に失敗しました。"
                Exit Function
            End If


        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame
            st = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                        & vbNewLine & vbNewLine _
                        & st.GetMethod().ReflectedType.ToString _
                        & vbNewLine _
                        & st.GetMethod().Name
            Exit Function
        Finally
            ' As in the other update functions, the progress moves 100 here on every exit path.
            m_Step_UpdateDb.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)
        End Try

        Update_D31_SIR_HD_All = C_NORMAL

    End Function
    '-------------------------------------------------------------------------------
    '　機　能：買掛の「仕訳済フラグ」を更新する
    '　返り値：0 = 正常終了、0<>異常終了
    '-------------------------------------------------------------------------------
    Private Function Update_DR31_SIR_HD_LOG_All(ByRef PI_frmSyori As FRM_COM09_001 _
            , ByRef PO_ErrMsg As String) As Integer

        ' Returns -255 on any failure and C_NORMAL only after an Ok result.
        Update_DR31_SIR_HD_LOG_All = -255
        Try
            PO_ErrMsg = ""

            '---------------------------------------------------------------------------
            'データベースの更新　DRの方
            '---------------------------------------------------------------------------
            Dim nRtn As Com01Def.Com01Err
            Dim sSql As String = ""

            sSql = ""
            sSql = sSql & "UPDATE DR31_SIR_HD_LOG "
            sSql = sSql & "SET "
            ' Sets the literal 1 on purchase log rows, mirroring the D31_SIR_HD update but against
            ' the log table.
            sSql = sSql & " TENSO_FL = " & 1 & ", "
            sSql = sSql & " CNTER = CNTER + 1 "
            sSql = sSql & "FROM "
            sSql = sSql & " DR31_SIR_HD_LOG AS SHL "
            sSql = sSql & " INNER JOIN WF24_SIWAKE_SIR AS SW ON "
            sSql = sSql & "  (SHL.KAISYA_CD = '" & QuoteSqlText(FK01.gstrKaiCd) & "' AND "
            ' Matched by DATA_NO alone, with no MNT_YMD or DATA_KBN test, so every log row for a
            ' qualifying DATA_NO is flagged.
            sSql = sSql & "   SHL.DATA_NO = SW.DATA_NO) "
            sSql = sSql & "WHERE "
            sSql = sSql & " SW.TENSO_FL IN (" & genmTensoFl.Mi & ", " & genmTensoFl.Henko & ") AND "
            sSql = sSql & " SW.KEIJO_FL = " & genmKeijoFl.Sumi & " AND " '確定された仕入のみ
            sSql = sSql & " SHL.KAISYA_CD = '" & QuoteSqlText(FK01.gstrKaiCd) & "' "
            nRtn = FK01.gcnnMain.RunSql(sSql, 0)
            If nRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                        & vbNewLine & "(仕入履歴データヘッダ)"
                Exit Function
            ElseIf nRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "仕入履歴データヘッダの更新に失敗しました。"
                Exit Function
            End If


        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame
            st = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                        & vbNewLine & vbNewLine _
                        & st.GetMethod().ReflectedType.ToString _
                        & vbNewLine _
                        & st.GetMethod().Name
            Exit Function
        Finally
            ' Progress advances 100 whether the update succeeded or not.
            m_Step_UpdateDb.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)
        End Try

        Update_DR31_SIR_HD_LOG_All = C_NORMAL

    End Function
    '-------------------------------------------------------------------------------
    '　機　能：買掛の「仕訳済フラグ」を更新する
    '　返り値：0 = 正常終了、0<>異常終了
    '-------------------------------------------------------------------------------
    Private Function Update_D31_SIR_HD_All_Off(ByRef PI_frmSyori As FRM_COM09_001 _
            , ByRef PO_ErrMsg As String) As Integer

        ' Result stays -255 unless the statement completes with Ok.
        Update_D31_SIR_HD_All_Off = -255
        Try
            PO_ErrMsg = ""

            '---------------------------------------------------------------------------
            'データベースの更新　統合INの方
            '---------------------------------------------------------------------------
            Dim nRtn As Com01Def.Com01Err
            Dim sSql As String = ""

            sSql = ""
            sSql = sSql & "UPDATE D31_SIR_HD "
            sSql = sSql & "SET "
            ' Unlike Update_D31_SIR_HD_All, this writes genmTensoFl.Mi rather than the literal 1,
            ' and CNTER is still incremented.
            sSql = sSql & " TENSO_FL = " & genmTensoFl.Mi & ", "
            sSql = sSql & " CNTER = CNTER + 1 "
            sSql = sSql & "FROM "
            sSql = sSql & " D31_SIR_HD AS SH "
            sSql = sSql & " INNER JOIN WF24_SIWAKE_SIR AS SW ON "
            sSql = sSql & "  (SH.KAISYA_CD = '" & QuoteSqlText(FK01.gstrKaiCd) & "' AND "
            ' The join is the same DATA_NO plus MNT_YMD match used by Update_D31_SIR_HD_All.
            sSql = sSql & "   SH.DATA_NO = SW.DATA_NO AND "
            sSql = sSql & "   SH.MNT_YMD = SW.MNT_YMD) "
            sSql = sSql & "WHERE"
            sSql = sSql & " SW.DATA_KBN = " & enmDataKbn.Real & " AND "
            ' Selects a different set of work rows from Update_D31_SIR_HD_All: TENSO_FL must be
            ' exactly Henko, and KEIJO_FL must be Mi instead of Sumi.
            sSql = sSql & " SW.TENSO_FL = " & genmTensoFl.Henko & " AND "
            sSql = sSql & " SW.KEIJO_FL = " & genmKeijoFl.Mi & " AND "
            sSql = sSql & " SH.KAISYA_CD = '" & QuoteSqlText(FK01.gstrKaiCd) & "' "
            nRtn = FK01.gcnnMain.RunSql(sSql, 0)
            If nRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                        & vbNewLine & "(仕入データヘッダ)"
                Exit Function
            ElseIf nRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "仕入データヘッダの更新に失敗しました。"
                Exit Function
            End If


        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame
            st = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                        & vbNewLine & vbNewLine _
                        & st.GetMethod().ReflectedType.ToString _
                        & vbNewLine _
                        & st.GetMethod().Name
            Exit Function
        Finally
            ' The progress step is counted here too, on every exit path.
            m_Step_UpdateDb.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)
        End Try

        Update_D31_SIR_HD_All_Off = C_NORMAL

    End Function
#End Region

#Region "支払の更新処理"
    '-------------------------------------------------------------------------------
    '　機　能：支払の「仕訳済フラグ」を更新する
    '　返り値：0 = 正常終了、0<>異常終了
    '-------------------------------------------------------------------------------
    Private Function Update_D81_SHA_HD_All(ByRef PI_frmSyori As FRM_COM09_001 _
            , ByRef PO_ErrMsg As String) As Integer

        ' Returns -255 on failure and C_NORMAL only after an Ok result.
        Update_D81_SHA_HD_All = -255
        Try
            PO_ErrMsg = ""

            '---------------------------------------------------------------------------
            'データベースの更新　統合INの方
            '---------------------------------------------------------------------------
            Dim nRtn As Com01Def.Com01Err
            Dim sSql As String = ""

            sSql = ""
            sSql = sSql & "UPDATE D81_SHA_HD "
            sSql = sSql & "SET "
            ' Sets the literal 1 on payment header rows selected through WF24_SIWAKE_SHA.
            sSql = sSql & " TENSO_FL = " & 1 & ", "
            sSql = sSql & " CNTER = CNTER + 1 "
            sSql = sSql & "FROM "
            sSql = sSql & " D81_SHA_HD AS SH "
            sSql = sSql & " INNER JOIN WF24_SIWAKE_SHA AS SW ON "
            sSql = sSql & "  (SH.KAISYA_CD = '" & QuoteSqlText(FK01.gstrKaiCd) & "' AND "
            ' The header match uses both DATA_NO and MNT_YMD, as the purchase header update does.
            sSql = sSql & "   SH.DATA_NO = SW.DATA_NO AND "
            sSql = sSql & "   SH.MNT_YMD = SW.MNT_YMD) "
            sSql = sSql & "WHERE"
            ' A work row needs DATA_KBN Real and TENSO_FL Mi or Henko. There is no KEIJO_FL test
            ' here, unlike the purchase header update.
            sSql = sSql & " SW.DATA_KBN = " & enmDataKbn.Real & " AND "
            sSql = sSql & " SW.TENSO_FL IN (" & genmTensoFl.Mi & ", " & genmTensoFl.Henko & ") AND "
            sSql = sSql & " SH.KAISYA_CD = '" & QuoteSqlText(FK01.gstrKaiCd) & "' "
            nRtn = FK01.gcnnMain.RunSql(sSql, 0)
            If nRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                        & vbNewLine & "(支払データヘッダ)"
                Exit Function
            ElseIf nRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "支払データヘッダの更新に失敗しました。"
                Exit Function
            End If


        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame
            st = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                        & vbNewLine & vbNewLine _
                        & st.GetMethod().ReflectedType.ToString _
                        & vbNewLine _
                        & st.GetMethod().Name
            Exit Function
        Finally
            ' The progress advances 100 on every exit.
            m_Step_UpdateDb.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)
        End Try

        Update_D81_SHA_HD_All = C_NORMAL

    End Function
    '-------------------------------------------------------------------------------
    '　機　能：支払の「仕訳済フラグ」を更新する
    '　返り値：0 = 正常終了、0<>異常終了
    '-------------------------------------------------------------------------------
    Private Function Update_DR81_SHA_HD_LOG_All(ByRef PI_frmSyori As FRM_COM09_001 _
            , ByRef PO_ErrMsg As String) As Integer

        ' Returns -255 on failure and C_NORMAL only after an Ok result.
        Update_DR81_SHA_HD_LOG_All = -255
        Try
            PO_ErrMsg = ""

            '---------------------------------------------------------------------------
            'データベースの更新　DRの方
            '---------------------------------------------------------------------------
            Dim nRtn As Com01Def.Com01Err
            Dim sSql As String = ""

            sSql = ""
            sSql = sSql & "UPDATE DR81_SHA_HD_LOG "
            sSql = sSql & "SET "
            ' Sets the literal 1 on payment log rows.
            sSql = sSql & " TENSO_FL = " & 1 & ", "
            sSql = sSql & " CNTER = CNTER + 1 "
            sSql = sSql & "FROM "
            sSql = sSql & " DR81_SHA_HD_LOG AS SHL "
            sSql = sSql & " INNER JOIN WF24_SIWAKE_SHA AS SW ON "
            sSql = sSql & "  (SHL.KAISYA_CD = '" & QuoteSqlText(FK01.gstrKaiCd) & "' AND "
            ' Matched on DATA_NO alone, with no DATA_KBN or KEIJO_FL filter, so every log row for
            ' a qualifying payment number is flagged.
            sSql = sSql & "   SHL.DATA_NO = SW.DATA_NO) "
            sSql = sSql & "WHERE "
            sSql = sSql & " SW.TENSO_FL IN (" & genmTensoFl.Mi & ", " & genmTensoFl.Henko & ") AND "
            sSql = sSql & " SHL.KAISYA_CD = '" & QuoteSqlText(FK01.gstrKaiCd) & "' "
            nRtn = FK01.gcnnMain.RunSql(sSql, 0)
            If nRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                        & vbNewLine & "(支払履歴データヘッダ)"
                Exit Function
            ElseIf nRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "支払履歴データヘッダの更新に失敗しました。"
                Exit Function
            End If


        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame
            st = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                        & vbNewLine & vbNewLine _
                        & st.GetMethod().ReflectedType.ToString _
                        & vbNewLine _
                        & st.GetMethod().Name
            Exit Function
        Finally
            ' The progress advances 100 on every exit.
            m_Step_UpdateDb.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)
        End Try

        Update_DR81_SHA_HD_LOG_All = C_NORMAL

    End Function
#End Region

#Region "仕訳作成更新履歴テーブルの更新(INSERT)"
    '-------------------------------------------------------------------------------
    '　機　能：仕訳データ更新履歴テーブルにレコードを追加する
    '　返り値：0 = 正常終了、0<>異常終了
    '-------------------------------------------------------------------------------
    Public Function Insert_C33_KOUSIN(ByRef PI_frmSyori As FRM_COM09_001 _
            , ByVal PI_UpdateYmd As String _
            , ByRef PO_ErrMsg As String) As Integer

        ' Adds one history row describing this run's settings. Result stays -255 unless the INSERT
        ' returns Ok.
        Insert_C33_KOUSIN = -255
        Try
            PO_ErrMsg = ""

            Dim nRtn As Com01Def.Com01Err
            Dim sSql As String = ""

            sSql = ""
            ' The 18 columns listed here must stay in the same order as the 18 values built below.
            ' Adding or moving one without the other shifts every later value into the wrong
            ' column.
            sSql = sSql & "INSERT INTO C33_KOUSIN ("
            sSql = sSql & " KAISYA_CD, "
            sSql = sSql & " UPDATE_YMD, "
            sSql = sSql & " OUTKBN, "
            sSql = sSql & " SYUTUKJN, "
            sSql = sSql & " KIKAN_FROM, "
            sSql = sSql & " KIKAN_TO, "
            sSql = sSql & " TENKIKBN_URI, "
            sSql = sSql & " TENKIKBN_NYK, "
            sSql = sSql & " TENKIKBN_SIR, "
            sSql = sSql & " TENKIKBN_SHA, "
            sSql = sSql & " FUKUGOU_URI, "
            sSql = sSql & " FUKUGOU_NYK, "
            sSql = sSql & " FUKUGOU_SIR, "
            sSql = sSql & " FUKUGOU_SHA, "
            sSql = sSql & " TEKIYOU_URI, "
            sSql = sSql & " TEKIYOU_NYK, "
            sSql = sSql & " TEKIYOU_SIR, "
            sSql = sSql & " TEKIYOU_SHA "
            sSql = sSql & ") VALUES ("
            sSql = sSql & " '" & QuoteSqlText(FK01.gstrKaiCd) & "', "
            ' PI_UpdateYmd is stored as a quoted text literal. It is also quoted back in every
            ' error message below.
            sSql = sSql & " '" & QuoteSqlText(PI_UpdateYmd) & "', "
            ' Numeric settings such as g_nOutKbn are concatenated unquoted as numbers.
            sSql = sSql & " " & g_nOutKbn & ", "
            sSql = sSql & " " & g_nSyutuKjn & ", "
            ' Only the Voucher basis stores a full range. Otherwise KIKAN_FROM holds
            ' VoucherDateFrom passed through DateConverter.Com06_DDto99, and KIKAN_TO is
            ' written as an empty literal.
            If g_nSyutuKjn = genmSyutuKjn.Voucher Then
                sSql = sSql & " '" & QuoteSqlText(VoucherDateFrom) & "', "
                sSql = sSql & " '" & QuoteSqlText(VoucherDateTo) & "', "
            Else
                sSql = sSql & " '" & QuoteSqlText(Com06.Com06_DDto99(VoucherDateFrom)) & "', "
                sSql = sSql & " '', "
            End If
            sSql = sSql & " " & g_nUriTenkiKbn & ", "
            sSql = sSql & " " & g_nNykTenkiKbn & ", "
            sSql = sSql & " " & g_nSirTenkiKbn & ", "
            sSql = sSql & " " & g_nShaTenkiKbn & ", "
            ' CInt of True is -1 in Visual Basic, so multiplying by -1 stores 1 for True and 0 for
            ' False. For example, g_bUriFukugou True gives -1, which is written as 1.
            sSql = sSql & " " & CInt(g_bUriFukugou) * -1 & ", "
            sSql = sSql & " " & CInt(ReceiptCombined) * -1 & ", "
            sSql = sSql & " " & CInt(PurchaseCombined) * -1 & ", "
            sSql = sSql & " " & CInt(PayableCombined) * -1 & ", "
            ' The four description-mode values are also written as bare numbers, in the same
            ' sales, receipt, purchase, payment order as the columns.
            sSql = sSql & " " & g_nUriTekiyou & ", "
            sSql = sSql & " " & DepositDescriptionMode & ", "
            sSql = sSql & " " & PurchaseRemark & ", "
            sSql = sSql & " " & PayableRemark & " "
            sSql = sSql & ") "

            nRtn = FK01.gcnnMain.RunSql(sSql, 0)
            ' PrKeyErr means a row with the same key was already registered. The message names the
            ' company code and PI_UpdateYmd so the clashing row can be found.
            If nRtn = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" _
                        & vbNewLine & "(仕訳作成更新履歴" & _
                        "　会社コード[" & FK01.gstrKaiCd & "]" & _
                        "　処理日時[" & PI_UpdateYmd & "])"
                Exit Function
            ElseIf nRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                        & vbNewLine & "(仕訳作成更新履歴" & _
                        "　会社コード[" & FK01.gstrKaiCd & "]" & _
                        "　処理日時[" & PI_UpdateYmd & "])"
                Exit Function
            ElseIf nRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "仕訳作成更新履歴の追加に失敗しました。" _
                        & vbNewLine & "(仕訳作成更新履歴" & _
                        "　会社コード[" & FK01.gstrKaiCd & "]" & _
                        "　処理日時[" & PI_UpdateYmd & "])"
                Exit Function
            End If


        Catch ex As System.Exception
            Dim st As System.Diagnostics.StackFrame
            st = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                       & vbNewLine & vbNewLine _
                       & st.GetMethod().ReflectedType.ToString _
                       & vbNewLine _
                       & st.GetMethod().Name
            Exit Function
        Finally
            ' The insert counts as one more 100-unit step on the same m_Step_UpdateDb bar as the
            ' update functions.
            m_Step_UpdateDb.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)
        End Try

        Insert_C33_KOUSIN = C_NORMAL

    End Function
#End Region

#Region "仕訳データ、追加ファイル出力"
    '-------------------------------------------------------------------------------
    '　機　能：仕訳データ、追加ファイルを出力する
    '　返り値：0 = 正常終了、0<>異常終了
    '-------------------------------------------------------------------------------
    Private Function MakeSiwakeTxt(ByRef PI_frmSyori As FRM_COM09_001 _
            , ByVal PI_SyoriTime As String _
            , ByRef PO_ErrMsg As String) As Integer

        ' -255 is the default failure result, -100 marks a user cancel, and C_NORMAL is set only
        ' after every group has been written.
        MakeSiwakeTxt = -255

        ' The writer is declared outside Try so that Finally can close a file still open after an
        ' early exit.
        Dim writer As StreamWriter = Nothing
        Dim sLine As String = ""

        Try
            PO_ErrMsg = ""

            With m_Step_WriteTxt
                ' The max is rebuilt from zero each call. Both g_SiwakeByKessan and each Siwake
                ' array are read from index 1, so a group adds Length-1. For example, groups with
                ' Siwake lengths 4 and 3 give PbrMax 3+2=5, which PbrVal reaches after the last
                ' line.
                .PbrVal = 0
                .PbrMax = 0
                For k As Integer = 1 To g_SiwakeByKessan.Length - 1
                    .PbrMax += g_SiwakeByKessan(k).Siwake.Length - 1
                Next
            End With

            '追加ファイル出力
            For k As Integer = 1 To g_SiwakeByKessan.Length - 1
                ' Append is False, so any existing file at FullPath is overwritten. Text is
                ' written in Encoding.Default, the platform's default encoding.
                writer = My.Computer.FileSystem.OpenTextFileWriter(g_SiwakeByKessan(k).FullPath, False, Encoding.Default)

                With g_SiwakeByKessan(k)

                    For i As Integer = 1 To .Siwake.Length - 1
                        ' The line formatter returns the text through sLine (ByRef) and an error
                        ' through PO_ErrMsg. On a non-normal return this exits with -255, and
                        ' Finally closes the partly written file.
                        If MakeLineString_For_SiwakeTxt(.Siwake(i) _
                                                        , sLine _
                                                        , PO_ErrMsg) <> C_NORMAL Then
                            Exit Function
                        End If

                        ' One line is written per Siwake entry, in array order.
                        writer.WriteLine(sLine)

                        With m_Step_WriteTxt
                            .PbrVal += 1
                            PI_frmSyori.ShowProgress(.StepNo, .PbrVal, .PbrMax)
                        End With
                        ' DoEvents lets the form handle pending messages, such as a press of its
                        ' cancel button, before CancelClicked is read on the next line.
                        System.Windows.Forms.Application.DoEvents()

                        If PI_frmSyori.CancelClicked = True Then
                            ' -100 lets the caller tell a user cancel apart from the -255 failure
                            ' result. Lines already written stay in the file, which Finally
                            ' closes.
                            MakeSiwakeTxt = -100
                            PO_ErrMsg = "処理を中止しました。" '処理を中止しました。
                            Exit Function
                        End If
                    Next i

                    ' Each group's file is closed before the next one is opened. Setting the
                    ' writer to Nothing leaves nothing for Finally to close after a normal finish.
                    writer.Close()
                    writer = Nothing

                End With
            Next k


            ' Set inside Try, so any exception thrown after this point would still be caught and
            ' reported through PO_ErrMsg.
            MakeSiwakeTxt = C_NORMAL

        Catch ex As Exception
            Dim st As StackFrame
            st = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                        & vbNewLine & vbNewLine _
                        & st.GetMethod().ReflectedType.ToString _
                        & vbNewLine _
                        & st.GetMethod().Name
            Exit Function
        Finally
            ' The inner Try swallows any exception from Close, including the one raised when
            ' writer is already Nothing. Cleanup therefore never replaces the result or PO_ErrMsg
            ' set above.
            Try
                writer.Close()
                writer = Nothing
            Catch

            End Try
        End Try

    End Function
#End Region

End Module
