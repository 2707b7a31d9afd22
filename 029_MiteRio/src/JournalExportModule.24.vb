' Marks transfer state on the sales, receipt, purchase and payment header tables and their history
' (log) tables, and records one settings row for a journal-creation run. Each private updater
' builds a single UPDATE ... FROM statement. The statement joins a header table to its
' WF21_SIWAKE_* work table on DATA_NO, and also on MNT_YMD for the non-log tables, limited to the
' company in gstrKaiCd. It sets TENSO_FL to 1, or back to 0 in the _All_Off variants, and adds one
' to CNTER. All functions share one contract: return -255 unless RunSql reports Ok, and leave a
' user-facing message in PO_ErrMsg. Each Finally adds 100 to m_Step_UpdateDb.PbrVal and repaints
' the progress form, so every call advances the shared bar once, whether it succeeds or fails.
' Insert_C33_KOUSIN writes one C33_KOUSIN row from module-wide option values and reports
' duplicate-key and lock conflicts separately.
Option Strict Off
Option Explicit On

Partial Module JournalExportModule

#Region "モジュール変数"

#End Region

#Region "関数（共通）"

    '********************************************************************************
    '*  処理概要   :  売上履歴データヘッダ(更新 全件版)
    '*  返  却  値 :  0=正常終了、0<エラー
    '*  引      数 :  PI_frmSyori:処理画面Object
    '*                PO_ErrMsg:エラーメッセージ　(キャプションに"メッセージ"を表示)
    '*  備      考 :
    '*
    '********************************************************************************
    Private Function Update_DR11_URI_HD_LOG_All(ByRef PI_frmSyori As FRM_COM09_001, _
                                                ByRef PO_ErrMsg As String _
    ) As Integer
        Dim sSql As String
        Dim rtn As Com01Def.Com01Err
        Dim nCount As Integer

        ' Pessimistic default: the result becomes 0 only after RunSql returns Ok, so every early
        ' Exit Function and every caught exception leaves -255 for the caller.
        Update_DR11_URI_HD_LOG_All = -255
        Try

            PO_ErrMsg = ""

            sSql = ""
            ' The UPDATE ... FROM join form means only history rows that have a matching
            ' WF21_SIWAKE_URI row are touched; other rows keep their flag and counter unchanged.
            sSql = sSql & "UPDATE DR11_URI_HD_LOG "
            sSql = sSql & "SET "
            ' The flag is written as a literal, so every matched row ends at TENSO_FL = 1 whatever
            ' value it held before.
            sSql = sSql & " TENSO_FL = " & 1 & ", "
            ' CNTER is bumped on every matched row, including rows already at 1, so running this
            ' step twice raises the counter by two.
            sSql = sSql & " CNTER = CNTER + 1 "
            sSql = sSql & "FROM "
            sSql = sSql & " DR11_URI_HD_LOG AS UHL "
            sSql = sSql & " INNER JOIN WF21_SIWAKE_URI AS SW ON "
            ' gstrKaiCd is embedded as a string literal with single quotes doubled, so a code like
            ' A'B becomes 'A''B' and cannot close the literal early. The same company test is
            ' repeated in WHERE, which for an inner join selects the same rows.
            sSql = sSql & "  (UHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            ' History rows join on DATA_NO only, unlike the D11/D71/D31/D81 updaters that also
            ' match MNT_YMD. Every log row that shares a data number with a qualifying work row is
            ' marked, regardless of its maintenance date.
            sSql = sSql & "   UHL.DATA_NO = SW.DATA_NO) "
            sSql = sSql & "WHERE "
            ' Work rows with TENSO_FL 0 or 2 qualify, and rows at any other value are ignored.
            ' KEIJO_FL must also be 1, and no DATA_KBN condition is applied for the history table.
            sSql = sSql & " SW.TENSO_FL IN (" & 0 & ", " & 2 & ") AND "
            sSql = sSql & " SW.KEIJO_FL = " & 1 & " AND "
            sSql = sSql & " UHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ' Success depends only on the status code RunSql returns, so a statement that matches
            ' no rows still ends with a result of 0.
            rtn = gcnnMain.RunSql(sSql, nCount)
            ' LockErr gets its own message pointing at concurrent processing on this or another
            ' terminal. Ok falls through to the success assignment, and every other status code
            ' takes the generic failure message.
            Select Case rtn
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                              & vbNewLine & "(売上履歴データヘッダ)"
                    ' Exit Function inside Try still runs the Finally block, so the progress bar
                    ' advances even when the update is blocked by a lock.
                    Exit Function
                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "売上履歴データヘッダの更新に失敗しました。"
                    Exit Function
            End Select

            Update_DR11_URI_HD_LOG_All = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the method that creates it, so the message ends with
            ' this module's type name and this function's name. The exception is not rethrown, and
            ' the caller sees only -255 plus this text.
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & _
                        New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            '   処理中画面にその時点での処理ステップと状況を表示
            '   一覧作成_プログレス表示更新
            m_Step_UpdateDb.PbrVal = m_Step_UpdateDb.PbrVal + 100
            ' This runs on every exit path with a fixed step of 100. A run that calls three of
            ' these functions moves PbrVal from 0 to 300, and the bar reaches PbrMax only if that
            ' maximum was sized for the number of calls made.
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)
        End Try

    End Function

    '********************************************************************************
    '*  処理概要   :  売上データヘッダ(全解除更新 全件版)
    '*  返  却  値 :  0=正常終了、0<エラー
    '*  引      数 :  PI_frmSyori:処理画面Object
    '*                PO_ErrMsg:エラーメッセージ　(キャプションに"メッセージ"を表示)
    '*  備      考 :
    '*                全解除
    '*
    '********************************************************************************
    Private Function Update_D11_URI_HD_All_Off(ByRef PI_frmSyori As FRM_COM09_001, _
                                               ByRef PO_ErrMsg As String _
    ) As Integer
        Dim sSql As String
        Dim rtn As Com01Def.Com01Err
        Dim nCount As Integer

        ' Same -255 default as the marking updaters; 0 is returned only when the status is Ok.
        Update_D11_URI_HD_All_Off = -255
        Try

            PO_ErrMsg = ""

            sSql = ""
            ' Reverses the transfer mark on sales headers: matched rows get TENSO_FL = 0, and
            ' CNTER still goes up by one.
            sSql = sSql & "UPDATE D11_URI_HD "
            sSql = sSql & "SET "
            sSql = sSql & " TENSO_FL = " & 0 & ", "
            sSql = sSql & " CNTER = CNTER + 1 "
            sSql = sSql & "FROM "
            sSql = sSql & " D11_URI_HD AS UH "
            sSql = sSql & " INNER JOIN WF21_SIWAKE_URI AS SW ON "
            sSql = sSql & "  (UH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            sSql = sSql & "   UH.DATA_NO = SW.DATA_NO AND "
            ' The non-history header is matched on both DATA_NO and MNT_YMD, so a header whose
            ' maintenance date differs from the work row's is not reset.
            sSql = sSql & "   UH.MNT_YMD = SW.MNT_YMD) "
            sSql = sSql & "WHERE"
            ' All three conditions must hold: DATA_KBN 0, a work-row TENSO_FL of exactly 2, and
            ' KEIJO_FL 0. For example, a work row with TENSO_FL 2 and KEIJO_FL 1 leaves its header
            ' untouched here.
            sSql = sSql & " SW.DATA_KBN = " & 0 & " AND "
            sSql = sSql & " SW.TENSO_FL = " & 2 & " AND "
            sSql = sSql & " SW.KEIJO_FL = " & 0 & " AND "
            sSql = sSql & " UH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ' Both the lock message and the generic message name the sales header table, so the
            ' user can tell which of the sequential updates failed.
            rtn = gcnnMain.RunSql(sSql, nCount)
            Select Case rtn
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                              & vbNewLine & "(売上データヘッダ)"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "売上データヘッダの更新に失敗しました。"
                    Exit Function
            End Select

            Update_D11_URI_HD_All_Off = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & _
                        New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            '   処理中画面にその時点での処理ステップと状況を表示
            '   一覧作成_プログレス表示更新
            m_Step_UpdateDb.PbrVal = m_Step_UpdateDb.PbrVal + 100
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)
        End Try

    End Function

    '********************************************************************************
    '*  処理概要   :  入金データヘッダ(更新 全件版)
    '*  返  却  値 :  0=正常終了、0<エラー
    '*  引      数 :  PI_frmSyori:処理画面Object
    '*                PO_ErrMsg:エラーメッセージ　(キャプションに"メッセージ"を表示)
    '*  備      考 :
    '*
    '********************************************************************************
    Private Function Update_D71_NYUKN_HD_All(ByRef PI_frmSyori As FRM_COM09_001, _
                                             ByRef PO_ErrMsg As String _
    ) As Integer
        Dim sSql As String
        Dim rtn As Com01Def.Com01Err
        Dim nCount As Integer

        ' Default -255 again; only an Ok status from RunSql overwrites it.
        Update_D71_NYUKN_HD_All = -255
        Try

            PO_ErrMsg = ""

            sSql = ""
            ' Receipt headers are joined to WF21_SIWAKE_NYK on DATA_NO and MNT_YMD. Unlike the
            ' sales and purchase updaters, no KEIJO_FL condition is applied, so posting state does
            ' not affect which receipts are marked.
            sSql = sSql & "UPDATE D71_NYUKN_HD "
            sSql = sSql & "SET "
            sSql = sSql & " TENSO_FL = " & 1 & ", "
            sSql = sSql & " CNTER = CNTER + 1 "
            sSql = sSql & "FROM "
            sSql = sSql & " D71_NYUKN_HD AS NH "
            sSql = sSql & " INNER JOIN WF21_SIWAKE_NYK AS SW ON "
            sSql = sSql & "  (NH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            sSql = sSql & "   NH.DATA_NO = SW.DATA_NO AND "
            sSql = sSql & "   NH.MNT_YMD = SW.MNT_YMD) "
            sSql = sSql & "WHERE"
            ' DATA_KBN must be 0 and the work row's TENSO_FL must be 0 or 2. A work row with
            ' DATA_KBN 1 leaves its header alone even when its TENSO_FL is 0.
            sSql = sSql & " SW.DATA_KBN = " & 0 & " AND "
            sSql = sSql & " SW.TENSO_FL IN (" & 0 & ", " & 2 & ") AND "
            sSql = sSql & " NH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            rtn = gcnnMain.RunSql(sSql, nCount)
            Select Case rtn
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                              & vbNewLine & "(入金データヘッダ)"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "入金データヘッダの更新に失敗しました。"
                    Exit Function
            End Select

            Update_D71_NYUKN_HD_All = 0

        Catch ex As Exception
            ' Same reporting path as the other updaters: the exception text plus the type and
            ' method name, with -255 left as the result.
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & _
                       New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            '   処理中画面にその時点での処理ステップと状況を表示
            '   一覧作成_プログレス表示更新
            m_Step_UpdateDb.PbrVal = m_Step_UpdateDb.PbrVal + 100
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)
        End Try

    End Function

    '********************************************************************************
    '*  処理概要   :  入金履歴データヘッダ(更新 全件版)
    '*  返  却  値 :  0=正常終了、0<エラー
    '*  引      数 :  PI_frmSyori:処理画面Object
    '*                PO_ErrMsg:エラーメッセージ　(キャプションに"メッセージ"を表示)
    '*  備      考 :
    '*
    '********************************************************************************
    Private Function Update_DR71_NYUKN_HD_LOG_All(ByRef PI_frmSyori As FRM_COM09_001, _
                                                  ByRef PO_ErrMsg As String _
    ) As Integer
        Dim sSql As String
        Dim rtn As Com01Def.Com01Err
        Dim nCount As Integer

        Update_DR71_NYUKN_HD_LOG_All = -255
        Try

            PO_ErrMsg = ""

            sSql = ""
            ' Receipt history uses the same WF21_SIWAKE_NYK work table as D71_NYUKN_HD, but
            ' neither DATA_KBN nor MNT_YMD is in its criteria. It can therefore mark history rows
            ' whose header the previous function skips, such as rows whose work entry has DATA_KBN
            ' other than 0.
            sSql = sSql & "UPDATE DR71_NYUKN_HD_LOG "
            sSql = sSql & "SET "
            sSql = sSql & " TENSO_FL = " & 1 & ", "
            sSql = sSql & " CNTER = CNTER + 1 "
            sSql = sSql & "FROM "
            sSql = sSql & " DR71_NYUKN_HD_LOG AS NHL "
            sSql = sSql & " INNER JOIN WF21_SIWAKE_NYK AS SW ON "
            sSql = sSql & "  (NHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            ' Join on DATA_NO only, so every history row sharing the data number is marked.
            sSql = sSql & "   NHL.DATA_NO = SW.DATA_NO) "
            sSql = sSql & "WHERE "
            ' Only the work row's TENSO_FL (0 or 2) and the company code decide the match;
            ' KEIJO_FL is not tested for receipts.
            sSql = sSql & " SW.TENSO_FL IN (" & 0 & ", " & 2 & ") AND "
            sSql = sSql & " NHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            rtn = gcnnMain.RunSql(sSql, nCount)
            Select Case rtn
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                              & vbNewLine & "(入金履歴データヘッダ)"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "入金履歴データヘッダの更新に失敗しました。"
                    Exit Function
            End Select

            Update_DR71_NYUKN_HD_LOG_All = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & _
                        New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            '   処理中画面にその時点での処理ステップと状況を表示
            '   一覧作成_プログレス表示更新
            m_Step_UpdateDb.PbrVal = m_Step_UpdateDb.PbrVal + 100
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)
        End Try

    End Function

    '********************************************************************************
    '*  処理概要   :  仕入データヘッダ(更新 全件版)
    '*  返  却  値 :  0=正常終了、0<エラー
    '*  引      数 :  PI_frmSyori:処理画面Object
    '*                PO_ErrMsg:エラーメッセージ　(キャプションに"メッセージ"を表示)
    '*  備      考 :
    '*
    '********************************************************************************
    Private Function Update_D31_SIR_HD_All(ByRef PI_frmSyori As FRM_COM09_001, _
                                           ByRef PO_ErrMsg As String _
    ) As Integer
        Dim sSql As String
        Dim rtn As Com01Def.Com01Err
        Dim nCount As Integer

        Update_D31_SIR_HD_All = -255
        Try

            PO_ErrMsg = ""

            sSql = ""
            ' Purchase headers are marked only when the work row has DATA_KBN 0, TENSO_FL 0 or 2,
            ' and KEIJO_FL 1. The reset in Update_D31_SIR_HD_All_Off requires KEIJO_FL 0, so the
            ' two statements never select the same work row.
            sSql = sSql & "UPDATE D31_SIR_HD "
            sSql = sSql & "SET "
            sSql = sSql & " TENSO_FL = " & 1 & ", "
            sSql = sSql & " CNTER = CNTER + 1 "
            sSql = sSql & "FROM "
            sSql = sSql & " D31_SIR_HD AS SH "
            sSql = sSql & " INNER JOIN WF21_SIWAKE_SIR AS SW ON "
            sSql = sSql & "  (SH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            sSql = sSql & "   SH.DATA_NO = SW.DATA_NO AND "
            sSql = sSql & "   SH.MNT_YMD = SW.MNT_YMD) "
            sSql = sSql & "WHERE"
            sSql = sSql & " SW.DATA_KBN = " & 0 & " AND "
            sSql = sSql & " SW.TENSO_FL IN (" & 0 & ", " & 2 & ") AND "
            ' With KEIJO_FL = 1 required, a work row at TENSO_FL 2 with KEIJO_FL 0 is not marked
            ' here but is picked up by the reset instead.
            sSql = sSql & " SW.KEIJO_FL = " & 1 & " AND "
            sSql = sSql & " SH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            rtn = gcnnMain.RunSql(sSql, nCount)
            Select Case rtn
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                              & vbNewLine & "(仕入データヘッダ)"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "仕入データヘッダの更新に失敗しました。"
                    Exit Function
            End Select

            Update_D31_SIR_HD_All = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & _
                        New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            '   処理中画面にその時点での処理ステップと状況を表示
            '   一覧作成_プログレス表示更新
            m_Step_UpdateDb.PbrVal = m_Step_UpdateDb.PbrVal + 100
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)
        End Try

    End Function

    '********************************************************************************
    '*  処理概要   :  仕入履歴データヘッダ(更新 全件版)
    '*  返  却  値 :  0=正常終了、0<エラー
    '*  引      数 :  PI_frmSyori:処理画面Object
    '*                PO_ErrMsg:エラーメッセージ　(キャプションに"メッセージ"を表示)
    '*  備      考 :
    '*
    '********************************************************************************
    Private Function Update_DR31_SIR_HD_LOG_All(ByRef PI_frmSyori As FRM_COM09_001, _
                                                ByRef PO_ErrMsg As String _
    ) As Integer
        Dim sSql As String
        Dim rtn As Com01Def.Com01Err
        Dim nCount As Integer

        Update_DR31_SIR_HD_LOG_All = -255
        Try

            PO_ErrMsg = ""

            sSql = ""
            ' Purchase history requires KEIJO_FL = 1, as the sales history update does, but it has
            ' no DATA_KBN condition and matches on DATA_NO alone.
            sSql = sSql & "UPDATE DR31_SIR_HD_LOG "
            sSql = sSql & "SET "
            sSql = sSql & " TENSO_FL = " & 1 & ", "
            sSql = sSql & " CNTER = CNTER + 1 "
            sSql = sSql & "FROM "
            sSql = sSql & " DR31_SIR_HD_LOG AS SHL "
            sSql = sSql & " INNER JOIN WF21_SIWAKE_SIR AS SW ON "
            sSql = sSql & "  (SHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            sSql = sSql & "   SHL.DATA_NO = SW.DATA_NO) "
            sSql = sSql & "WHERE "
            ' TENSO_FL 0 or 2 on the work row qualifies; the history row's own TENSO_FL is not
            ' checked, so rows already at 1 are counted again.
            sSql = sSql & " SW.TENSO_FL IN (" & 0 & ", " & 2 & ") AND "
            sSql = sSql & " SW.KEIJO_FL = " & 1 & " AND "
            sSql = sSql & " SHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            rtn = gcnnMain.RunSql(sSql, nCount)
            Select Case rtn
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                              & vbNewLine & "(仕入履歴データヘッダ)"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "仕入履歴データヘッダの更新に失敗しました。"
                    Exit Function
            End Select

            Update_DR31_SIR_HD_LOG_All = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & _
                        New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            '   処理中画面にその時点での処理ステップと状況を表示
            '   一覧作成_プログレス表示更新
            m_Step_UpdateDb.PbrVal = m_Step_UpdateDb.PbrVal + 100
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)
        End Try

    End Function

    '********************************************************************************
    '*  処理概要   :  仕入データヘッダ(全解除更新 全件版)
    '*  返  却  値 :  0=正常終了、0<エラー
    '*  引      数 :  PI_frmSyori:処理画面Object
    '*                PO_ErrMsg:エラーメッセージ　(キャプションに"メッセージ"を表示)
    '*  備      考 :
    '*                全解除
    '*
    '********************************************************************************
    Private Function Update_D31_SIR_HD_All_Off(ByRef PI_frmSyori As FRM_COM09_001, _
                                               ByRef PO_ErrMsg As String _
    ) As Integer
        Dim sSql As String
        Dim rtn As Com01Def.Com01Err
        Dim nCount As Integer

        Update_D31_SIR_HD_All_Off = -255
        Try

            PO_ErrMsg = ""

            sSql = ""
            ' Resets purchase headers to TENSO_FL = 0 using the same shape as the sales reset, but
            ' against WF21_SIWAKE_SIR.
            sSql = sSql & "UPDATE D31_SIR_HD "
            sSql = sSql & "SET "
            sSql = sSql & " TENSO_FL = " & 0 & ", "
            sSql = sSql & " CNTER = CNTER + 1 "
            sSql = sSql & "FROM "
            sSql = sSql & " D31_SIR_HD AS SH "
            sSql = sSql & " INNER JOIN WF21_SIWAKE_SIR AS SW ON "
            sSql = sSql & "  (SH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            sSql = sSql & "   SH.DATA_NO = SW.DATA_NO AND "
            sSql = sSql & "   SH.MNT_YMD = SW.MNT_YMD) "
            sSql = sSql & "WHERE"
            sSql = sSql & " SW.DATA_KBN = " & 0 & " AND "
            ' Example: a work row with DATA_KBN 0, TENSO_FL 2 and KEIJO_FL 0 sets its header to 0,
            ' while the same row with TENSO_FL 0 leaves the header untouched.
            sSql = sSql & " SW.TENSO_FL = " & 2 & " AND "
            sSql = sSql & " SW.KEIJO_FL = " & 0 & " AND "
            sSql = sSql & " SH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            rtn = gcnnMain.RunSql(sSql, nCount)
            Select Case rtn
                Case Com01Def.Com01Err.LockErr
                    ' The lock and failure texts are identical to those of Update_D31_SIR_HD_All,
                    ' so the message alone does not show whether the marking step or the reset
                    ' step failed.
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                              & vbNewLine & "(仕入データヘッダ)"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "仕入データヘッダの更新に失敗しました。"
                    Exit Function
            End Select

            Update_D31_SIR_HD_All_Off = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & _
                        New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            '   処理中画面にその時点での処理ステップと状況を表示
            '   一覧作成_プログレス表示更新
            m_Step_UpdateDb.PbrVal = m_Step_UpdateDb.PbrVal + 100
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)
        End Try

    End Function

    '********************************************************************************
    '*  処理概要   :  支払データヘッダ(更新 全件版)
    '*  返  却  値 :  0=正常終了、0<エラー
    '*  引      数 :  PI_frmSyori:処理画面Object
    '*                PO_ErrMsg:エラーメッセージ　(キャプションに"メッセージ"を表示)
    '*  備      考 :
    '*
    '********************************************************************************
    Private Function Update_D81_SHA_HD_All(ByRef PI_frmSyori As FRM_COM09_001, _
                                           ByRef PO_ErrMsg As String _
    ) As Integer
        Dim sSql As String
        Dim rtn As Com01Def.Com01Err
        Dim nCount As Integer

        Update_D81_SHA_HD_All = -255
        Try

            PO_ErrMsg = ""

            sSql = ""
            ' Payment headers are joined to WF21_SIWAKE_SHA on DATA_NO and MNT_YMD. As with
            ' receipts, no KEIJO_FL condition is applied.
            sSql = sSql & "UPDATE D81_SHA_HD "
            sSql = sSql & "SET "
            sSql = sSql & " TENSO_FL = " & 1 & ", "
            sSql = sSql & " CNTER = CNTER + 1 "
            sSql = sSql & "FROM "
            sSql = sSql & " D81_SHA_HD AS SH "
            sSql = sSql & " INNER JOIN WF21_SIWAKE_SHA AS SW ON "
            sSql = sSql & "  (SH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            sSql = sSql & "   SH.DATA_NO = SW.DATA_NO AND "
            sSql = sSql & "   SH.MNT_YMD = SW.MNT_YMD) "
            sSql = sSql & "WHERE"
            ' DATA_KBN 0 plus a work-row TENSO_FL of 0 or 2 is required; any other combination
            ' leaves the header unchanged.
            sSql = sSql & " SW.DATA_KBN = " & 0 & " AND "
            sSql = sSql & " SW.TENSO_FL IN (" & 0 & ", " & 2 & ") AND "
            sSql = sSql & " SH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            rtn = gcnnMain.RunSql(sSql, nCount)
            Select Case rtn
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                              & vbNewLine & "(支払データヘッダ)"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "支払データヘッダの更新に失敗しました。"
                    Exit Function
            End Select

            Update_D81_SHA_HD_All = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & _
                        New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            '   処理中画面にその時点での処理ステップと状況を表示
            '   一覧作成_プログレス表示更新
            m_Step_UpdateDb.PbrVal = m_Step_UpdateDb.PbrVal + 100
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)
        End Try

    End Function

    '********************************************************************************
    '*  処理概要   :  支払履歴データヘッダ(更新 全件版)
    '*  返  却  値 :  0=正常終了、0<エラー
    '*  引      数 :  PI_frmSyori:処理画面Object
    '*                PO_ErrMsg:エラーメッセージ　(キャプションに"メッセージ"を表示)
    '*  備      考 :
    '*
    '********************************************************************************
    Private Function Update_DR81_SHA_HD_LOG_All(ByRef PI_frmSyori As FRM_COM09_001, _
                                                ByRef PO_ErrMsg As String _
    ) As Integer
        Dim sSql As String
        Dim rtn As Com01Def.Com01Err
        Dim nCount As Integer

        Update_DR81_SHA_HD_LOG_All = -255
        Try

            PO_ErrMsg = ""

            sSql = ""
            ' Payment history matches on DATA_NO only, with no DATA_KBN or KEIJO_FL condition, so
            ' it can mark more rows than the payment header update does.
            sSql = sSql & "UPDATE DR81_SHA_HD_LOG "
            sSql = sSql & "SET "
            sSql = sSql & " TENSO_FL = " & 1 & ", "
            sSql = sSql & " CNTER = CNTER + 1 "
            sSql = sSql & "FROM "
            sSql = sSql & " DR81_SHA_HD_LOG AS SHL "
            sSql = sSql & " INNER JOIN WF21_SIWAKE_SHA AS SW ON "
            sSql = sSql & "  (SHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            sSql = sSql & "   SHL.DATA_NO = SW.DATA_NO) "
            sSql = sSql & "WHERE "
            ' TENSO_FL 0 or 2 and the company code are the only filters here.
            sSql = sSql & " SW.TENSO_FL IN (" & 0 & ", " & 2 & ") AND "
            sSql = sSql & " SHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            rtn = gcnnMain.RunSql(sSql, nCount)
            Select Case rtn
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                              & vbNewLine & "(支払履歴データヘッダ)"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "支払履歴データヘッダの更新に失敗しました。"
                    Exit Function
            End Select

            Update_DR81_SHA_HD_LOG_All = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & _
                        New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            '   処理中画面にその時点での処理ステップと状況を表示
            '   一覧作成_プログレス表示更新
            m_Step_UpdateDb.PbrVal = m_Step_UpdateDb.PbrVal + 100
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)
        End Try

    End Function

#End Region '関数（共通）

#Region "関数（出力）"

    '********************************************************************************
    '*  処理概要   :   一覧作成 - 仕訳作成更新履歴書き込み(C33)
    '*  返  却  値 :  0=正常終了、0<エラー
    '*  引      数 :  PI_frmSyori:処理画面Object
    '*                PI_UpdateYmd:更新年月日時
    '*                PO_ErrMsg:エラーメッセージ　(キャプションに"メッセージ"を表示)
    '*  備      考 :
    '*
    '********************************************************************************
    Public Function Insert_C33_KOUSIN(ByRef PI_frmSyori As FRM_COM09_001, _
                                      ByVal PI_UpdateYmd As String, _
                                      ByRef PO_ErrMsg As String _
    ) As Integer
        Dim sSql As String
        Dim rtn As Com01Def.Com01Err
        Dim nCount As Integer

        ' The three Exit Function branches and the Catch all leave this -255 in place.
        Insert_C33_KOUSIN = -255
        Try
            '   変数初期化
            PO_ErrMsg = ""

            '   仕訳更新履歴書き込み
            sSql = ""
            ' Each call inserts one row. The VALUES list below must keep the same order as these
            ' 18 column names, because values are matched by position.
            sSql = sSql & "INSERT INTO C33_KOUSIN ("
            sSql = sSql & " KAISYA_CD, "                                '   1:会社コード
            sSql = sSql & " UPDATE_YMD, "                               '   2:更新年月日時
            sSql = sSql & " OUTKBN, "                                   '   3:出力先
            sSql = sSql & " SYUTUKJN, "                                 '   4:出力期間
            sSql = sSql & " KIKAN_FROM, "                               '   5:期間　開始
            sSql = sSql & " KIKAN_TO, "                                 '   6:期間　終了
            sSql = sSql & " TENKIKBN_URI, "                             '   7:売上仕訳転記
            sSql = sSql & " TENKIKBN_NYK, "                             '   8:入金仕訳転記
            sSql = sSql & " TENKIKBN_SIR, "                             '   9:仕入仕訳転記
            sSql = sSql & " TENKIKBN_SHA, "                             '  10:支払仕訳転記
            sSql = sSql & " FUKUGOU_URI, "                              '  11:売上仕訳摘要複合
            sSql = sSql & " FUKUGOU_NYK, "                              '  12:入金仕訳摘要複合
            sSql = sSql & " FUKUGOU_SIR, "                              '  13:仕入仕訳摘要複合
            sSql = sSql & " FUKUGOU_SHA, "                              '  14:支払仕訳摘要複合
            sSql = sSql & " TEKIYOU_URI, "                              '  15:売上仕訳摘要
            sSql = sSql & " TEKIYOU_NYK, "                              '  16:入金仕訳摘要
            sSql = sSql & " TEKIYOU_SIR, "                              '  17:仕入仕訳摘要
            sSql = sSql & " TEKIYOU_SHA "                               '  18:支払仕訳摘要
            sSql = sSql & ") VALUES ("
            ' The company code and PI_UpdateYmd are quoted with ' doubled. PI_UpdateYmd is stored
            ' as the text the caller passes, so the caller controls its format.
            sSql = sSql & " '" & Replace(gstrKaiCd, "'", "''") & "', "          '   1:会社コード
            sSql = sSql & " '" & Replace(PI_UpdateYmd, "'", "''") & "', "       '   2:更新年月日時
            ' Numeric options are written unquoted, each converted with CInt first.
            sSql = sSql & " " & CInt(g_nOutKbn) & ", "                  '   3:出力先
            sSql = sSql & " " & CInt(g_nSyutuKjn) & ", "                '   4:出力期間
            ' Only when g_nSyutuKjn equals genmSyutuKjn.Den are VoucherDateFrom and VoucherDateTo
            ' stored unchanged. Any other value stores Com06_DDto99's result for the start and an
            ' empty string for the end.
            If g_nSyutuKjn = genmSyutuKjn.Den Then                    '   4:出力期間(0:期間指定,1:回数指定)
                sSql = sSql & " '" & Replace(VoucherDateFrom, "'", "''") & "', "    '   5:期間　開始
                sSql = sSql & " '" & Replace(VoucherDateTo, "'", "''") & "', "      '   6:期間　終了
            Else
                sSql = sSql & " '" & Replace(Com06_DDto99(VoucherDateFrom), "'", "''") & "', "  '   5:期間　開始
                ' The end column receives an empty string literal, not NULL.
                sSql = sSql & " '', "                                   '   6:期間　終了
            End If
            sSql = sSql & " " & CInt(g_nUriTenkiKbn) & ", "             '   7:売上仕訳転記
            sSql = sSql & " " & CInt(g_nNykTenkiKbn) & ", "             '   8:入金仕訳転記
            sSql = sSql & " " & CInt(g_nSirTenkiKbn) & ", "             '   9:仕入仕訳転記
            sSql = sSql & " " & CInt(g_nShaTenkiKbn) & ", "             '  10:支払仕訳転記
            ' For a Boolean operand, VB converts True to -1, so True * -1 writes 1 and False
            ' writes 0; these four columns then hold 0 or 1.
            sSql = sSql & " " & g_bUriFukugou * -1 & ", "               '  11:売上仕訳摘要複合
            sSql = sSql & " " & ReceiptCombined * -1 & ", "             '  12:入金仕訳摘要複合
            sSql = sSql & " " & PurchaseCombined * -1 & ", "            '  13:仕入仕訳摘要複合
            sSql = sSql & " " & PaymentCombined * -1 & ", "             '  14:支払仕訳摘要複合
            sSql = sSql & " " & CInt(g_nUriTekiyou) & ", "              '  15:売上仕訳摘要
            sSql = sSql & " " & CInt(ReceiptDescription) & ", "         '  16:入金仕訳摘要
            sSql = sSql & " " & CInt(PurchaseDescription) & ", "        '  17:仕入仕訳摘要
            sSql = sSql & " " & CInt(PaymentDescription) & " "          '  18:支払仕訳摘要
            sSql = sSql & ") "

            ' The status code decides the message; as in the updaters, the count placed in nCount
            ' has no effect on the result.
            rtn = gcnnMain.RunSql(sSql, nCount)
            Select Case rtn
                ' PrKeyErr is separated from LockErr, so a second insert with the same company
                ' code and timestamp reports a duplicate rather than a lock. All three messages
                ' carry those two values to identify the row.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" _
                              & vbNewLine & "(仕訳作成更新履歴　会社コード[" & gstrKaiCd & "]　処理日時[" & PI_UpdateYmd & "])"
                    Exit Function
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                              & vbNewLine & "(仕訳作成更新履歴　会社コード[" & gstrKaiCd & "]　処理日時[" & PI_UpdateYmd & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "仕訳作成更新履歴の追加に失敗しました。" _
                              & vbNewLine & "(仕訳作成更新履歴　会社コード[" & gstrKaiCd & "]　処理日時[" & PI_UpdateYmd & "])"
                    Exit Function
            End Select

            ' Reached only when RunSql returned Ok.
            Insert_C33_KOUSIN = 0
        Catch ex As Exception
            ' Builds the same exception report as the updaters; nothing is rethrown.
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & _
                        New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            '   処理中画面にその時点での処理ステップと状況を表示
            '   一覧作成_プログレス表示更新
            m_Step_UpdateDb.PbrVal = m_Step_UpdateDb.PbrVal + 100
            ' The insert also adds 100 to m_Step_UpdateDb and repaints the form, so it counts as
            ' one more step on the same progress bar as the header updaters.
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)
        End Try
    End Function

#End Region '関数（出力）


End Module
