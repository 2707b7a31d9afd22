' Builds the journal work tables and looks up posting-history timestamps. MakeWkData_Sha first
' writes normal payment journal rows. Only when output is "unissued" and red/black posting is on,
' it adds reversing rows: one set for changed payment documents and one for deleted ones. Each
' reversing row gets the latest posted MNT_YMD from Seek_DR81_SHA_HD_LOG. The four Seek functions
' share one pattern over different history header tables, and Insert_WF24_SIWAKE_URI_Kuro fills
' the sales work table with a single INSERT…SELECT. All of them read module state (g_nOutKbn,
' gunyAKAKUROTENKI_KBN, gstrKaiCd, the voucher dates). They return 0 on success and -255 by
' default, and only MakeWkData_Sha advances the shared m_Step_MakeWk progress counter.
Partial Module JournalWorkModule

#Region "モジュール変数定義"
    '出力区分

    '売上仕訳情報抽出条件
#End Region

    '支払仕訳ワーク作成(黒)
    'Return値 0:成功  0以外:エラー
    Private Function MakeWkData_Sha(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_ErrMsg As String) As Integer
        ' Starts at -255 so any GoTo EXIT_FUNCTION before the success line returns an error. Only
        ' the cancel path replaces it, with -100.
        MakeWkData_Sha = -255
        Dim typCom01Err As Com01Def.Com01Err
        Dim DS_WK As DataSet = Nothing
        Dim DS_LogData As DataSet = Nothing
        Dim sSql As String
        ' Reused across loop iterations. Each Seek call clears it first, so a failed lookup never
        ' leaves the previous document's timestamp in place.
        Dim sMntYmd As String = ""

        Try
            PO_ErrMsg = ""

            '支払仕訳ワークテーブル作成（黒）
            If Insert_WF24_SIWAKE_SHA_Kuro(PO_ErrMsg) <> 0 Then
                ' The result stays -255, and PO_ErrMsg keeps whatever text the insert routine set.
                GoTo EXIT_FUNCTION
            End If
            ' Each completed pass adds 100 to the shared progress value. This function therefore
            ' adds 100 when the reversing branch is skipped and 300 when it runs.
            m_Step_MakeWk.PbrVal += 100 '③＋100
            PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)

            '出力区分が「未処理分」の場合、且つあか・くろ併用の場合
            If g_nOutKbn = genmOutKbn.Unissued And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then

                '---------------------------------------------------------------------
                'あか仕訳印字データテーブル作成（仕入データでデータ区分：通常）
                '---------------------------------------------------------------------
                '仕訳印字データ（あか）作成

                '処理対象データ取得用SQL文の作成（支払仕訳ワーク）
                sSql = ""
                ' DISTINCT gives one row per document even when the work table holds many lines
                ' for it. Without it, each document would be reversed once per line.
                sSql = sSql & "SELECT "
                sSql = sSql & " DISTINCT SW.DATA_NO "
                sSql = sSql & "FROM "
                sSql = sSql & " WF24_SIWAKE_SHA AS SW "
                sSql = sSql & "WHERE "
                sSql = sSql & " SW.LOG_FL = " & FKDef.genmLogKbn.Cur & " AND "
                sSql = sSql & " SW.TENSO_FL = " & CStr(FKDef.genmTensoFl.Henko) & " AND "
                sSql = sSql & " SW.DATA_KBN = " & enmDataKbn.Real & " "

                '読込結果をバインド
                DS_WK = New DataSet
                ' Inv, which the Seek functions treat as "no rows", is accepted alongside Ok. The
                ' loop then just runs over whatever rows came back, and zero rows means no
                ' reversing rows.
                typCom01Err = FK01.gcnnMain.ExecuteAdapter(sSql, DS_WK, "")
                Select Case typCom01Err
                    Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    Case Else
                        PO_ErrMsg = "大臣仕訳ワーク(支払)の読み込みに失敗しました。"
                        GoTo EXIT_FUNCTION
                End Select

                '対象件数分繰り返し
                For nRowCnt As Integer = 0 To DS_WK.Tables(0).Rows.Count - 1
                    '支払データヘッダー履歴 更新が管理にある場合の印字用データを取得
                    If Seek_DR81_SHA_HD_LOG(CInt(DS_WK.Tables(0).Rows(nRowCnt).Item("DATA_NO")), sMntYmd, PO_ErrMsg) <> 0 Then
                        GoTo EXIT_FUNCTION
                    End If
                    'あか仕訳印字データテーブル作成（仕入データでデータ区分：通常）
                    If Insert_WF24_SIWAKE_SHA_Aka(CInt(DS_WK.Tables(0).Rows(nRowCnt).Item("DATA_NO")), sMntYmd, enmDataKbn.Rireki_NotDel, PO_ErrMsg, "") <> 0 Then
                        GoTo EXIT_FUNCTION
                    End If

                    'ｶﾚﾝﾄ行／全体行で、進行状況更新
                    PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal + CInt(((nRowCnt + 1) * 100) / DS_WK.Tables(0).Rows.Count), m_Step_MakeWk.PbrMax)
                    ' Lets the form repaint and register a click on the cancel button during a
                    ' long loop.
                    Application.DoEvents()

                    ' Cancelling stops at the next row boundary. This function does not remove
                    ' reversing rows that were already inserted.
                    If PI_frmSyori.CancelClicked Then
                        ' -100 lets the caller tell a user cancel apart from a failure (-255).
                        MakeWkData_Sha = -100
                        PO_ErrMsg = "処理を中止しました。"
                        GoTo EXIT_FUNCTION
                    End If
                Next

                ' The counter is only raised here, so the next loop's per-row values start from
                ' the end of this pass.
                m_Step_MakeWk.PbrVal += 100 '③＋100
                PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)

                '----------------------------------------------------------------
                'あか仕訳印字データテーブル作成（支払データでデータ区分：消費税）
                '----------------------------------------------------------------
                '処理対象データ取得用SQL文の作成（支払履歴データヘッダ）
                sSql = ""
                ' This pass finds documents whose history headers are marked deleted. There is no
                ' DISTINCT, so a DATA_NO with several deleted history rows is processed once per
                ' row.
                sSql = sSql & "SELECT "
                sSql = sSql & " SHL.DATA_NO, SHL.MNT_YMD "
                sSql = sSql & "FROM "
                sSql = sSql & " DR81_SHA_HD_LOG AS SHL "
                sSql = sSql & "WHERE "
                sSql = sSql & " SHL.LOG_FL = " & FKDef.genmLogKbn.Delete & " AND "
                sSql = sSql & " SHL.TENSO_FL = " & CStr(FKDef.genmTensoFl.Henko) & " AND "
                ' Single quotes in the company code are doubled so the value stays inside the SQL
                ' string literal.
                sSql = sSql & " SHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

                '読込結果をバインド
                DS_LogData = New DataSet
                ' As in the first pass, Ok and Inv both continue, and Inv simply yields no
                ' iterations.
                typCom01Err = FK01.gcnnMain.ExecuteAdapter(sSql, DS_LogData, "")
                Select Case typCom01Err
                    Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    Case Else
                        PO_ErrMsg = "支払履歴データヘッダの読み込みに失敗しました。"
                        GoTo EXIT_FUNCTION
                End Select

                '対象件数分繰り返し
                For nRowCnt As Integer = 0 To DS_LogData.Tables(0).Rows.Count - 1
                    '支払データヘッダー履歴 更新が管理にある場合の印字用データを取得
                    If Seek_DR81_SHA_HD_LOG(CInt(DS_LogData.Tables(0).Rows(nRowCnt).Item("DATA_NO")), sMntYmd, PO_ErrMsg) <> 0 Then
                        GoTo EXIT_FUNCTION
                    End If
                    'あか仕訳印字データテーブル作成（支払データでデータ区分：消費税）
                    If Insert_WF24_SIWAKE_SHA_Aka(CInt(DS_LogData.Tables(0).Rows(nRowCnt).Item("DATA_NO")), sMntYmd, enmDataKbn.Rireki_Del, PO_ErrMsg, CDate(DS_LogData.Tables(0).Rows(nRowCnt).Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss.fff", System.Globalization.DateTimeFormatInfo.InvariantInfo)) <> 0 Then
                        GoTo EXIT_FUNCTION
                    End If

                    'ｶﾚﾝﾄ行／全体行で、進行状況更新
                    PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal + CInt(((nRowCnt + 1) * 100) / DS_LogData.Tables(0).Rows.Count), m_Step_MakeWk.PbrMax)
                    Application.DoEvents()

                    ' The cancel check mirrors the first loop, and rows inserted so far are
                    ' likewise kept.
                    If PI_frmSyori.CancelClicked Then
                        MakeWkData_Sha = -100
                        PO_ErrMsg = "処理を中止しました。"
                        GoTo EXIT_FUNCTION
                    End If
                Next
                ' Brings the progress total to the full 300 added by this function when the
                ' reversing branch runs.
                m_Step_MakeWk.PbrVal += 100 '③＋100
                PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)
            End If

            ' Reached only when every step succeeded, or when the reversing branch was skipped.
            MakeWkData_Sha = 0

' The label sits inside the Try, so every early exit still passes through Finally and disposes the
' datasets.
EXIT_FUNCTION:

        Catch ex As Exception
            ' The StackTrace is built inside the catch, so frame 0 is this method. The message
            ' names this function, not the place where the exception was thrown.
            Dim STrace As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & STrace.GetMethod().ReflectedType.ToString() & vbCrLf & STrace.GetMethod().Name
        Finally
            ' Both datasets may still be Nothing if the branch never ran. Any disposal error is
            ' swallowed so it cannot overwrite the result or message already set.
            Try
                If Not DS_WK Is Nothing Then
                    DS_WK.Dispose()
                    DS_WK = Nothing
                End If
                If Not DS_LogData Is Nothing Then
                    DS_LogData.Dispose()
                    DS_LogData = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try


    End Function

    '売上データヘッダー 履歴に読込
    'Return値   0:データあり    0以外:データなし・エラー
    Private Function Seek_DR11_URI_HD_LOG(ByVal PI_DataNo As Integer, ByRef PO_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 with PO_MntYmd filled, 15 when no matching history row exists, or -255 on a
        ' read error or exception.
        Seek_DR11_URI_HD_LOG = -255
        Dim typCom01Err As Com01Def.Com01Err
        Dim DS_LogData As DataSet = Nothing
        Dim sSql As String
        Dim dYMDHMSFFF As DateTime

        Try
            ' Both outputs are cleared up front, so every non-zero return leaves PO_MntYmd empty.
            PO_MntYmd = ""
            PO_ErrMsg = ""

            'データ読込用SQL文の作成
            sSql = ""
            ' TOP 1 together with ORDER BY MNT_YMD DESC picks the most recent qualifying history
            ' row when a document has several.
            sSql = sSql & "SELECT TOP 1 "
            sSql = sSql & " UHL.MNT_YMD "
            sSql = sSql & "FROM "
            sSql = sSql & " DR11_URI_HD_LOG AS UHL "
            sSql = sSql & "WHERE "
            ' DATA_NO is an Integer, so it is embedded directly without quoting.
            sSql = sSql & " UHL.DATA_NO = " & CStr(PI_DataNo) & " AND "
            sSql = sSql & " UHL.TENSO_FL = " & CStr(genmTensoFl.Sumi) & " AND "
            ' Sales and purchase history also require KEIJO_FL = Sumi. Receipt and payment history
            ' filter only on TENSO_FL and company.
            sSql = sSql & " UHL.KEIJO_FL = " & CStr(genmKeijoFl.Sumi) & " AND "
            sSql = sSql & " UHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
            sSql = sSql & "ORDER BY "
            sSql = sSql & " UHL.MNT_YMD DESC "

            '読込結果をバインド
            DS_LogData = New DataSet
            typCom01Err = FK01.gcnnMain.ExecuteAdapter(sSql, DS_LogData, "")
            Select Case typCom01Err
                ' Ok means at least one row came back, so Rows(0) below exists.
                Case Com01Def.Com01Err.Ok
                    ' --------------------------------
                    ' ﾚｺｰﾄﾞ存在

                Case Com01Def.Com01Err.Inv
                    ' --------------------------------
                    ' ﾚｺｰﾄﾞなし
                    Seek_DR11_URI_HD_LOG = 15
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                "転記後修正/削除した売上データの履歴データが削除されています。" & vbCrLf & _
                                "（売上データNo＝" & CStr(PI_DataNo) & "）" & vbCrLf & _
                                "システム管理者に連絡して下さい。"
                    GoTo EXIT_FUNCTION
                ' Any other status leaves the -255 default.
                Case Else
                    PO_ErrMsg = "売上履歴データヘッダの読み込みに失敗しました。"
                    GoTo EXIT_FUNCTION
            End Select
            ' MNT_YMD is converted implicitly to DateTime. A NULL value would throw and be
            ' reported through the catch block.
            dYMDHMSFFF = DS_LogData.Tables(0).Rows(0).Item("MNT_YMD")
            ' The fixed format with milliseconds and the invariant culture produces the same text
            ' whatever the machine's regional settings are.
            PO_MntYmd = dYMDHMSFFF.ToString("yyyy/MM/dd HH:mm:ss.fff", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            Seek_DR11_URI_HD_LOG = 0
EXIT_FUNCTION:

        Catch ex As Exception
            Dim STrace As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' The error text is the exception message followed by the declaring type and method
            ' name of this function.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & STrace.GetMethod().ReflectedType.ToString() & vbCrLf & STrace.GetMethod().Name
        Finally
            Try
                If Not DS_LogData Is Nothing Then
                    DS_LogData.Dispose()
                    DS_LogData = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

    End Function

    '入金データヘッダー 履歴に読込
    'Return値   0:データあり    0以外:データなし・エラー
    Private Function Seek_DR71_NYUKN_HD_LOG(ByVal PI_DataNo As Integer, ByRef PO_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' Same contract as the sales lookup: 0 with a timestamp, 15 when no row exists, -255 on
        ' error.
        Seek_DR71_NYUKN_HD_LOG = -255
        Dim typCom01Err As Com01Def.Com01Err
        Dim DS_LogData As DataSet = Nothing
        Dim sSql As String
        Dim dYMDHMSFFF As DateTime

        Try
            PO_MntYmd = ""
            PO_ErrMsg = ""

            'データ読込用SQL文の作成
            sSql = ""
            ' Returns only the newest MNT_YMD for the document.
            sSql = sSql & "SELECT TOP 1 "
            sSql = sSql & " NHL.MNT_YMD "
            sSql = sSql & "FROM "
            sSql = sSql & " DR71_NYUKN_HD_LOG AS NHL "
            sSql = sSql & "WHERE "
            sSql = sSql & " NHL.DATA_NO = " & CStr(PI_DataNo) & " AND "
            ' Only the posted flag and company restrict rows here, so history rows in any KEIJO_FL
            ' state qualify.
            sSql = sSql & " NHL.TENSO_FL = " & CStr(genmTensoFl.Sumi) & " AND "
            sSql = sSql & " NHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
            sSql = sSql & "ORDER BY "
            sSql = sSql & " NHL.MNT_YMD DESC "

            '読込結果をバインド
            DS_LogData = New DataSet
            ' The status codes are handled exactly as in the sales lookup.
            typCom01Err = FK01.gcnnMain.ExecuteAdapter(sSql, DS_LogData, "")
            Select Case typCom01Err
                Case Com01Def.Com01Err.Ok
                    ' --------------------------------
                    ' ﾚｺｰﾄﾞ存在

                Case Com01Def.Com01Err.Inv
                    ' --------------------------------
                    ' ﾚｺｰﾄﾞなし
                    Seek_DR71_NYUKN_HD_LOG = 15
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                "転記後修正/削除した入金データの履歴データが削除されています。" & vbCrLf & _
                                "（入金データNo＝" & CStr(PI_DataNo) & "）" & vbCrLf & _
                                "システム管理者に連絡して下さい。"
                    GoTo EXIT_FUNCTION
                Case Else
                    PO_ErrMsg = "入金履歴データヘッダの読み込みに失敗しました。"
                    GoTo EXIT_FUNCTION
            End Select
            ' Rows(0) is safe to read only because the Ok branch is the only path that reaches
            ' this line.
            dYMDHMSFFF = DS_LogData.Tables(0).Rows(0).Item("MNT_YMD")
            ' The output uses the same text form as the other lookups, so callers can treat the
            ' results alike.
            PO_MntYmd = dYMDHMSFFF.ToString("yyyy/MM/dd HH:mm:ss.fff", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            Seek_DR71_NYUKN_HD_LOG = 0
EXIT_FUNCTION:

        Catch ex As Exception
            Dim STrace As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & STrace.GetMethod().ReflectedType.ToString() & vbCrLf & STrace.GetMethod().Name
        Finally
            Try
                If Not DS_LogData Is Nothing Then
                    DS_LogData.Dispose()
                    DS_LogData = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

    End Function

    '仕入データヘッダー 履歴に読込
    'Return値   0:データあり    0以外:データなし・エラー
    Private Function Seek_DR31_SIR_HD_LOG(ByVal PI_DataNo As Integer, ByRef PO_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' Same contract as the other lookups: 0, 15 when the row is missing, -255 on error.
        Seek_DR31_SIR_HD_LOG = -255
        Dim typCom01Err As Com01Def.Com01Err
        Dim DS_LogData As DataSet = Nothing
        Dim sSql As String
        Dim dYMDHMSFFF As DateTime

        Try
            PO_MntYmd = ""
            PO_ErrMsg = ""

            'データ読込用SQL文の作成
            sSql = ""
            ' Returns the newest MNT_YMD among qualifying purchase history rows.
            sSql = sSql & "SELECT TOP 1 "
            sSql = sSql & " SHL.MNT_YMD "
            sSql = sSql & "FROM "
            sSql = sSql & " DR31_SIR_HD_LOG AS SHL "
            sSql = sSql & "WHERE "
            ' Same rules as the sales lookup, including KEIJO_FL = Sumi. Only the table and
            ' message differ.
            sSql = sSql & " SHL.DATA_NO = " & CStr(PI_DataNo) & " AND "
            sSql = sSql & " SHL.TENSO_FL = " & CStr(genmTensoFl.Sumi) & " AND "
            sSql = sSql & " SHL.KEIJO_FL = " & CStr(genmKeijoFl.Sumi) & " AND "
            ' Company is always the last condition, so no trailing AND is left dangling.
            sSql = sSql & " SHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
            sSql = sSql & "ORDER BY "
            sSql = sSql & " SHL.MNT_YMD DESC "

            '読込結果をバインド
            DS_LogData = New DataSet
            ' Ok and Inv are split so that an empty result becomes code 15, not a success.
            typCom01Err = FK01.gcnnMain.ExecuteAdapter(sSql, DS_LogData, "")
            Select Case typCom01Err
                Case Com01Def.Com01Err.Ok
                    ' --------------------------------
                    ' ﾚｺｰﾄﾞ存在

                Case Com01Def.Com01Err.Inv
                    ' --------------------------------
                    ' ﾚｺｰﾄﾞなし
                    Seek_DR31_SIR_HD_LOG = 15
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                "転記後修正/削除した仕入データの履歴データが削除されています。" & vbCrLf & _
                                "（仕入データNo＝" & CStr(PI_DataNo) & "）" & vbCrLf & _
                                "システム管理者に連絡して下さい。"
                    GoTo EXIT_FUNCTION
                Case Else
                    PO_ErrMsg = "仕入履歴データヘッダの読み込みに失敗しました。"
                    GoTo EXIT_FUNCTION
            End Select
            ' Reached only after Ok, so at least one row exists.
            dYMDHMSFFF = DS_LogData.Tables(0).Rows(0).Item("MNT_YMD")
            ' The string form matches the one the payment pass passes to the reversing insert.
            PO_MntYmd = dYMDHMSFFF.ToString("yyyy/MM/dd HH:mm:ss.fff", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            Seek_DR31_SIR_HD_LOG = 0
EXIT_FUNCTION:

        Catch ex As Exception
            Dim STrace As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & STrace.GetMethod().ReflectedType.ToString() & vbCrLf & STrace.GetMethod().Name
        Finally
            Try
                If Not DS_LogData Is Nothing Then
                    DS_LogData.Dispose()
                    DS_LogData = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

    End Function

    '支払データヘッダー 履歴に読込
    'Return値   0:データあり    0以外:データなし・エラー
    Private Function Seek_DR81_SHA_HD_LOG(ByVal PI_DataNo As Integer, ByRef PO_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' This lookup is used by MakeWkData_Sha for both reversing passes.
        Seek_DR81_SHA_HD_LOG = -255
        Dim typCom01Err As Com01Def.Com01Err
        Dim DS_LogData As DataSet = Nothing
        Dim sSql As String
        Dim dYMDHMSFFF As DateTime

        Try
            PO_MntYmd = ""
            PO_ErrMsg = ""

            'データ読込用SQL文の作成
            sSql = ""
            ' Picks the latest posted payment history row for the document.
            sSql = sSql & "SELECT TOP 1 "
            sSql = sSql & " SHL.MNT_YMD "
            sSql = sSql & "FROM "
            sSql = sSql & " DR81_SHA_HD_LOG AS SHL "
            sSql = sSql & "WHERE "
            sSql = sSql & " SHL.DATA_NO = " & CStr(PI_DataNo) & " AND "
            ' Payment history, like receipt history, is filtered only on the posted flag and
            ' company, with no KEIJO_FL condition.
            sSql = sSql & " SHL.TENSO_FL = " & CStr(genmTensoFl.Sumi) & " AND "
            sSql = sSql & " SHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
            sSql = sSql & "ORDER BY "
            sSql = sSql & " SHL.MNT_YMD DESC "

            '読込結果をバインド
            DS_LogData = New DataSet
            ' Ok continues, Inv becomes 15, and anything else becomes -255.
            typCom01Err = FK01.gcnnMain.ExecuteAdapter(sSql, DS_LogData, "")
            Select Case typCom01Err
                Case Com01Def.Com01Err.Ok
                    ' --------------------------------
                    ' ﾚｺｰﾄﾞ存在

                Case Com01Def.Com01Err.Inv
                    ' --------------------------------
                    ' ﾚｺｰﾄﾞなし
                    Seek_DR81_SHA_HD_LOG = 15
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                "転記後修正/削除した支払データの履歴データが削除されています。" & vbCrLf & _
                                "（支払データNo＝" & CStr(PI_DataNo) & "）" & vbCrLf & _
                                "システム管理者に連絡して下さい。"
                    GoTo EXIT_FUNCTION
                Case Else
                    PO_ErrMsg = "支払履歴データヘッダの読み込みに失敗しました。"
                    GoTo EXIT_FUNCTION
            End Select
            ' Rows(0) is safe to read because only the Ok branch gets here.
            dYMDHMSFFF = DS_LogData.Tables(0).Rows(0).Item("MNT_YMD")
            ' The caller passes this string straight into the reversing insert.
            PO_MntYmd = dYMDHMSFFF.ToString("yyyy/MM/dd HH:mm:ss.fff", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            Seek_DR81_SHA_HD_LOG = 0
EXIT_FUNCTION:

        Catch ex As Exception
            Dim STrace As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & STrace.GetMethod().ReflectedType.ToString() & vbCrLf & STrace.GetMethod().Name
        Finally
            Try
                If Not DS_LogData Is Nothing Then
                    DS_LogData.Dispose()
                    DS_LogData = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

    End Function

    '仕訳印字データテーブル作成 (売上データ)
    'Return値   0:成功   0以外:失敗
    Private Function Insert_WF24_SIWAKE_URI_Kuro(ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 when the INSERT…SELECT succeeds, even if it copies zero rows, and -255 on any
        ' failure.
        Insert_WF24_SIWAKE_URI_Kuro = -255

        Try
            PO_ErrMsg = ""

            Dim typCom01Err As Com01Def.Com01Err
            Dim sSql As String = ""
            ' The INSERT column list and the SELECT list below are matched by position. Adding or
            ' reordering a column in one list without the other shifts every following value.
            sSql = sSql & "INSERT INTO WF24_SIWAKE_URI ("
            sSql = sSql & " DATA_KBN, "
            sSql = sSql & " DATA_NO, "
            sSql = sSql & " MEI_SEQ,"
            sSql = sSql & " DEN_YMD, "
            sSql = sSql & " DEN_NO, "
            sSql = sSql & " TOKSK_CD, "
            sSql = sSql & " TAX_PROC_FL, "
            sSql = sSql & " M32_DAIJIN_HJO, "
            sSql = sSql & " M28_DAIJIN_BMN, "
            sSql = sSql & " TEKI_NM1, "
            sSql = sSql & " TEKI_NM2, "
            sSql = sSql & " KEIJO_FL, "
            sSql = sSql & " TENSO_FL, "
            sSql = sSql & " LOG_FL, "
            sSql = sSql & " MNT_YMD, "
            sSql = sSql & " DENKU_CD, "
            sSql = sSql & " DENKU_RM, "
            sSql = sSql & " ZEIDEN_FL, "
            sSql = sSql & " GENKAKE_FL, "
            sSql = sSql & " SUR_FUGO, "
            sSql = sSql & " TANKA_FUGO, "
            sSql = sSql & " KNG_FUGO, "
            sSql = sSql & " DAIJIN_ZEIKBN, "
            sSql = sSql & " KIN, "
            sSql = sSql & " ZEIOFF, "
            sSql = sSql & " ZEI, "
            sSql = sSql & " IKKATUZEI,"
            sSql = sSql & " KARI_KMK, "
            sSql = sSql & " KASI_KMK, "
            sSql = sSql & " KARI_ZEI_KMK, "
            sSql = sSql & " KASI_ZEI_KMK, "
            sSql = sSql & " KARI_ZEI_HJO_FL, "
            sSql = sSql & " KASI_ZEI_HJO_FL "
            sSql = sSql & ") "
            sSql = sSql & "SELECT "
            ' Every row written here gets DATA_KBN Real, which distinguishes it from
            ' history-derived rows.
            sSql = sSql & " " & CStr(enmDataKbn.Real) & " AS DATA_KBN, "
            sSql = sSql & " UH.DATA_NO, "
            sSql = sSql & " UB.MEI_SEQ,"
            sSql = sSql & " UH.DEN_YMD, "
            sSql = sSql & " UH.DEN_NO, "
            sSql = sSql & " UH.TOKSK_CD, "
            sSql = sSql & " UH.TAX_PROC_FL, "
            ' Aliases carry the customer and department master codes into the work columns named
            ' after those master tables.
            sSql = sSql & " TK.DAIJIN_HJO AS M32_DAIJIN_HJO, "
            sSql = sSql & " BK.DAIJIN_BMN AS M28_DAIJIN_BMN, "
            sSql = sSql & " UH.TEKI_NM1, "
            sSql = sSql & " UH.TEKI_NM2, "
            sSql = sSql & " UH.KEIJO_FL, "
            sSql = sSql & " UH.TENSO_FL, "
            ' Rows written here are tagged LOG_FL = Cur. The reversing passes select on that
            ' value to find normal entries.
            sSql = sSql & " " & CStr(FKDef.genmLogKbn.Cur) & " AS LOG_FL, "
            sSql = sSql & " UH.MNT_YMD, "
            sSql = sSql & " UB.DENKU_CD, "
            sSql = sSql & " DK.DENKU_RM, "
            sSql = sSql & " DK.ZEIDEN_FL, "
            sSql = sSql & " DK.GENKAKE_FL, "
            sSql = sSql & " DK.SUR_FUGO, "
            sSql = sSql & " DK.TANKA_FUGO, "
            sSql = sSql & " DK.KNG_FUGO, "
            ' Tax class comes through a LEFT JOIN. A line whose KAZEI_CD has no tax header gets a
            ' single space instead of NULL.
            sSql = sSql & " ISNULL(KH.DAIJIN_ZEIKBN, ' ') AS DAIJIN_ZEIKBN, "
            sSql = sSql & " UB.KIN, "
            sSql = sSql & " UB.ZEIOFF, "
            sSql = sSql & " UB.ZEI, "
            sSql = sSql & " UB.IKKATUZEI, "
            sSql = sSql & " DSM.KARI_KMK, "
            sSql = sSql & " DSM.KASI_KMK, "
            ' The tax accounts reuse the same debit and credit accounts as the main entry, with
            ' both tax-subsidiary flags fixed at 1.
            sSql = sSql & " DSM.KARI_KMK AS KARI_ZEI_KMK, "
            sSql = sSql & " DSM.KASI_KMK AS KASI_ZEI_KMK, "
            sSql = sSql & " 1 AS KARI_ZEI_HJO_FL, "
            sSql = sSql & " 1 AS KASI_ZEI_HJO_FL "
            sSql = sSql & "FROM "
            ' Header and body join on company and DATA_NO, giving one output row per body line.
            sSql = sSql & " D11_URI_HD AS UH "
            sSql = sSql & " INNER JOIN D12_URI_BD AS UB ON "
            sSql = sSql & "  (UH.KAISYA_CD = UB.KAISYA_CD AND "
            sSql = sSql & "   UH.DATA_NO = UB.DATA_NO) "
            ' These are inner joins, so a line whose voucher type, mapping, customer or department
            ' has no matching master row is silently left out.
            sSql = sSql & " INNER JOIN C06_DENKU AS DK ON "
            sSql = sSql & "  (UB.KAISYA_CD = DK.KAISYA_CD AND "
            sSql = sSql & "   UB.DENKU_CD = DK.DENKU_CD) "
            ' The tax header join matches on the tax code alone, not on company.
            sSql = sSql & " LEFT JOIN M01_KAZEI_HD AS KH ON "
            sSql = sSql & "  (UB.KAZEI_CD = KH.KAZEI) "
            sSql = sSql & " INNER JOIN C84_DAIJIN AS DSM ON "
            sSql = sSql & "  (DK.KAISYA_CD = DSM.KAISYA_CD AND "
            sSql = sSql & "   DK.DENKU_CD = DSM.DENKU_CD) "
            sSql = sSql & " INNER JOIN M32_TOKSK AS TK ON "
            sSql = sSql & "  (UH.KAISYA_CD = TK.KAISYA_CD AND "
            sSql = sSql & "   UH.TOKSK_CD = TK.TOKSK_CD) "
            sSql = sSql & " INNER JOIN M28_BUKA AS BK ON "
            sSql = sSql & "  (UH.KAISYA_CD = BK.KAISYA_CD AND "
            sSql = sSql & "   UH.BUKA_CD = BK.BUKA_CD) "
            sSql = sSql & "WHERE "
            ' Only voucher types flagged for journal output are copied.
            sSql = sSql & " DK.SIWAKE_FL = " & CStr(genmSiwakeFl.Ari) & " AND "

            ' For Sumi output only posted, booked (KEIJO_FL Sumi) lines are taken.
            If g_nOutKbn = genmOutKbn.Sumi Then
                ' Under Sumi output both flags must be Sumi, so this picks lines that are already
                ' posted and booked.
                sSql = sSql & " UH.TENSO_FL = " & CStr(genmTensoFl.Sumi) & " AND "

                sSql = sSql & " UH.KEIJO_FL = " & CStr(genmKeijoFl.Sumi) & " AND "


            Else

                ' Both branches below add only conditions ending in AND, so the date,
                ' transfer-type and company conditions that follow still apply to every row.
                If gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                    '併用処理
                    '-----------------------------------------------------------------------------------
                    ' 転記区分分岐によって、併用に必要なデータ(仕入・売上ヘッダーを　仕入データヘッダー
                    ' 留め置き分も含めて抽出する
                    '-----------------------------------------------------------------------------------
                    sSql = sSql & " ("
                    ' With red/black posting, lines not yet posted with KEIJO_FL = Sumi are taken,
                    ' and so are Henko lines still KEIJO_FL Mi. The outer parentheses keep the OR
                    ' from escaping the other AND conditions.
                    sSql = sSql & " ("
                    ' This side of the OR picks booked lines that have not been fully posted,
                    ' including Henko lines that are booked.
                    sSql = sSql & " UH.TENSO_FL <> " & CStr(genmTensoFl.Sumi) & " AND "
                    sSql = sSql & " UH.KEIJO_FL = " & CStr(genmKeijoFl.Sumi) & " "
                    sSql = sSql & " ) OR ( "

                    '-----------------------------------------------------------------------------------
                    ' 転記区分(未転記・転記済み)によって、併用でありながら未転記分のデータを
                    ' 抽出しなければならい場合の処理
                    '-----------------------------------------------------------------------------------
                    sSql = sSql & " UH.TENSO_FL = " & CStr(genmTensoFl.Henko) & " AND "

                    sSql = sSql & " UH.KEIJO_FL = " & CStr(genmKeijoFl.Mi) & " "
                    sSql = sSql & " )"
                    sSql = sSql & " ) AND "
                Else
                    '通常処理
                    '-----------------------------------------------------------------------------------
                    ' 転記区分(未転記・転記済み)によって、併用ない場合に通常処理
                    '-----------------------------------------------------------------------------------
                    sSql = sSql & " UH.TENSO_FL <> " & CStr(genmTensoFl.Sumi) & " AND "
                    sSql = sSql & " UH.KEIJO_FL = " & CStr(genmKeijoFl.Sumi) & " AND "
                End If

            End If


            ' With Voucher, DEN_YMD is filtered by an inclusive range where either end may be
            ' blank. With any other value, SIME_YMD must equal the converted From value and
            ' VoucherDateTo is ignored. Both blank means no date filter.
            If g_nSyutuKjn = genmSyutuKjn.Voucher Then          ' 「伝票日付基準」の指定

                '伝票日付From
                If VoucherDateFrom.Trim <> "" Then
                    ' DEN_YMD is compared against the text exactly as entered. The ranges work
                    ' only when the text is in the same sortable form as the column.
                    sSql = sSql & " UH.DEN_YMD >= '" & Replace(VoucherDateFrom, "'", "''") & "' AND "
                End If
                '伝票日付To
                If VoucherDateTo.Trim <> "" Then
                    sSql = sSql & " UH.DEN_YMD <= '" & Replace(VoucherDateTo, "'", "''") & "' AND "
                End If

            Else                                                    ' 「締日付基準」の指定

                '締日付From
                If VoucherDateFrom.Trim <> "" Then
                    ' The From value goes through Com06_DDto99 before it is matched exactly
                    ' against SIME_YMD.
                    sSql = sSql & " UH.SIME_YMD = '" & Replace(Com06_DDto99(VoucherDateFrom), "'", "''") & "' AND "
                End If

            End If

            '転記区分
            sSql = sSql & " DSM.TENKI_KBN = " & CStr(g_nUriTenkiKbn) & " AND "
            ' Company is the closing condition and carries no trailing AND, which keeps the WHERE
            ' clause well-formed after every branch above.
            sSql = sSql & " UH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ' The whole copy runs as a single statement, so rows are selected and inserted on the
            ' server without a loop.
            typCom01Err = FK01.gcnnMain.RunSql(sSql, 0)
            Select Case typCom01Err
                ' A duplicate key, for example the same line already present in the work table,
                ' lands here.
                Case Com01Def.Com01Err.PrKeyErr
                    '主キーエラー
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & _
                                "(大臣仕訳ワーク(売上))"
                    GoTo EXIT_FUNCTION
                Case Com01Def.Com01Err.LockErr
                    'ロックエラー
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & _
                                "(大臣仕訳ワーク(売上))"
                    GoTo EXIT_FUNCTION
                Case Com01Def.Com01Err.Ok
                    '成功
                Case Else
                    ' Any other status, apart from a lock error, reports a generic insert failure
                    ' and keeps -255.
                    PO_ErrMsg = "大臣仕訳ワーク(売上)の追加に失敗しました。"
                    GoTo EXIT_FUNCTION
            End Select

            Insert_WF24_SIWAKE_URI_Kuro = 0
EXIT_FUNCTION:

        Catch ex As Exception
            ' There is no Finally here because this function holds no dataset to dispose.
            Dim STrace As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & STrace.GetMethod().ReflectedType.ToString() & vbCrLf & STrace.GetMethod().Name
        End Try

    End Function

End Module
