' Builds rows for the journal work tables from sales and payment data and from their history (log)
' headers, reporting through an integer return code plus an error-message out parameter.
' MakeWkData_Sha first calls the Kuro insert for payments. Only for output kind Mi with red/black
' posting Ari does it then look up each affected DATA_NO's latest log maintenance date through
' Seek_DR81_SHA_HD_LOG and call the Aka insert, in two passes. The four Seek_* functions share one
' pattern: the latest MNT_YMD of a log header, returned as 0, 15 or -255. All of them use the
' shared FK01.gcnnMain connection and module state such as g_nOutKbn and m_Step_MakeWk, and set
' their success code only as the last step.
Option Strict Off
Option Explicit On

Partial Module JournalExportModule

    '----------------------------------------------------------------------------
    '   モジュール変数
    '----------------------------------------------------------------------------


    '----------------------------------------------------------------------------
    '   グローバル変数
    '----------------------------------------------------------------------------

    '【税込/税抜】

    '----------------------------------------------------------------------------
    '   支払データを処理する時に１レコード作成する処理
    '----------------------------------------------------------------------------
    Private Function MakeWkData_Sha(ByRef PI_frmSyori As FRM_COM09_001, _
                                    ByRef PO_ErrMsg As String) As Integer

        Dim SqlStr As String
        Dim ErrRtn As Com01Def.Com01Err
        Dim Ds_Sha As DataSet = Nothing
        Dim Ds_Sha_Rireki_Del As DataSet = Nothing
        Dim Wk_MntYmd As String = ""

        ' -255 is preset so every Exit Try and every exception ends as failure; only reaching the
        ' end of the Try sets 0, and a user cancel sets -100.
        MakeWkData_Sha = -255

        Try
            PO_ErrMsg = ""

            '----------------------------------------------------------------------
            ' b)該当データのレコードを作成する。（黒データ）
            '----------------------------------------------------------------------
            If Insert_WF21_SIWAKE_SHA_Kuro(PO_ErrMsg) <> 0 Then '2017/07/05
                ' Leaves with -255; PO_ErrMsg already holds whatever the callee wrote.
                Exit Try
            End If

            '----------------------------------------------------------------------
            ' プログレスバー
            '----------------------------------------------------------------------
            With m_Step_MakeWk
                ' m_Step_MakeWk is module-level progress state; each finished phase adds a fixed
                ' 100 to PbrVal, so this function advances it by 300 when the red/black branch
                ' runs and by 100 otherwise.
                .PbrVal += 100
            End With
            PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)

            ' Aka rows are built only when g_nOutKbn is Mi and the red/black posting kind is Ari;
            ' in every other case only the Kuro rows above are produced.
            If g_nOutKbn = genmOutKbn.Mi And _
               FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                '----------------------------------------------------------------------
                ' c)-1.支払データを取得するＳＱＬ文を作成する。       'ADD 2013/05/10
                '----------------------------------------------------------------------
                SqlStr = ""
                ' DISTINCT yields each DATA_NO once among work rows with DATA_KBN 0, LOG_FL 0 and
                ' TENSO_FL 2, so a voucher spanning several detail lines is passed to the Aka
                ' insert only once.
                SqlStr = SqlStr & "SELECT "
                SqlStr = SqlStr & " DISTINCT SW.DATA_NO "
                SqlStr = SqlStr & "FROM "
                SqlStr = SqlStr & " WF21_SIWAKE_SHA AS SW "
                SqlStr = SqlStr & "WHERE "
                SqlStr = SqlStr & " SW.LOG_FL = 0 AND "
                SqlStr = SqlStr & " SW.TENSO_FL = 2 AND "
                SqlStr = SqlStr & " SW.DATA_KBN = 0 "
                '----------------------------------------------------
                '   抽出データセット生成
                '----------------------------------------------------
                Ds_Sha = New DataSet
                '----------------------------------------------------
                '   SQL文を実行
                '----------------------------------------------------
                ErrRtn = FK01.gcnnMain.ExecuteAdapter(SqlStr, Ds_Sha, "")

                ' Ok and Inv both fall through to the loop; Inv, which the Seek functions below
                ' map to no matching data, is not treated as an error here. Any other code stops
                ' with -255.
                Select Case ErrRtn
                    Case Com01Def.Com01Err.Ok
                    Case Com01Def.Com01Err.Inv
                    Case Else
                        PO_ErrMsg = "弥生仕訳ワーク(支払)の読み込みに失敗しました。"
                        Exit Try
                End Select

                ' For each DATA_NO the latest log date is fetched first because the Aka insert
                ' takes it as Wk_MntYmd. Item returns Object and reaches the Integer and String
                ' parameters through the implicit conversions Option Strict Off allows, so a
                ' DBNull value raises an exception that ends in the Catch.
                For ii As Integer = 0 To Ds_Sha.Tables(0).Rows.Count - 1
                    '----------------------------------------------------------------------
                    ' c)履歴データヘッダーの取得
                    '----------------------------------------------------------------------
                    If Seek_DR81_SHA_HD_LOG(Ds_Sha.Tables(0).Rows(ii).Item("DATA_NO"), Wk_MntYmd, PO_ErrMsg) <> 0 Then
                        Exit Try
                    End If

                    '----------------------------------------------------------------------
                    ' c)該当データのレコードを作成する。（赤データ）           'ADD 2013/05/10
                    '----------------------------------------------------------------------
                    If Insert_WF21_SIWAKE_SHA_Aka(Ds_Sha.Tables(0).Rows(ii).Item("DATA_NO"), Wk_MntYmd, enmDataKbn.Rireki_NotDel, PO_ErrMsg, "") <> 0 Then
                        ' This pass sends Rireki_NotDel with an empty last argument; the second
                        ' pass below sends Rireki_Del with the log row's own MNT_YMD instead.
                        Exit Try
                    End If

                    '----------------------------------------------------------------------
                    ' プログレスバー
                    '----------------------------------------------------------------------
                    With m_Step_MakeWk
                        ' Shows progress inside the current 100-unit band without changing PbrVal.
                        ' With 3 rows the offset is CInt(33.3)=33, then CInt(66.7)=67, then 100,
                        ' so the last row reaches PbrVal+100, which the later += 100 makes
                        ' permanent. With 0 rows the loop body never runs, so there is no division
                        ' by zero.
                        PI_frmSyori.ShowProgress(.StepNo, .PbrVal + CInt((ii + 1) * 100 / Ds_Sha.Tables(0).Rows.Count), .PbrMax)
                    End With

                    ' DoEvents lets the form handle pending messages, including a cancel click, so
                    ' CancelClicked can change between rows. The check runs after each DATA_NO's
                    ' insert, and rows already inserted for earlier DATA_NO values are not removed
                    ' here.
                    System.Windows.Forms.Application.DoEvents()
                    If PI_frmSyori.CancelClicked = True Then
                        ' -100 lets the caller tell a user cancel apart from the -255 failure
                        ' code.
                        MakeWkData_Sha = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next

                '----------------------------------------------------------------------
                ' プログレスバー
                '----------------------------------------------------------------------
                With m_Step_MakeWk
                    .PbrVal += 100
                End With
                PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)

                '----------------------------------------------------------------------
                ' c)-1.支払データを取得するＳＱＬ文を作成する。
                '----------------------------------------------------------------------
                SqlStr = ""
                ' Second pass: payment log headers with LOG_FL 4 and TENSO_FL 2 for the current
                ' company. These DATA_NO values come from the log header table rather than the
                ' work table, and each row also carries its own MNT_YMD. Single quotes in the
                ' company code are doubled so it stays one SQL string literal.
                SqlStr = SqlStr & "SELECT "
                SqlStr = SqlStr & " SHL.DATA_NO, SHL.MNT_YMD "
                SqlStr = SqlStr & "FROM "
                SqlStr = SqlStr & " DR81_SHA_HD_LOG AS SHL "
                SqlStr = SqlStr & "WHERE "
                SqlStr = SqlStr & " SHL.LOG_FL = 4 AND "                                                  'ADD 2013/05/10
                SqlStr = SqlStr & " SHL.TENSO_FL = 2 AND "                                                'ADD 2013/05/10
                SqlStr = SqlStr & " SHL.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "       'ADD 2013/05/10
                '----------------------------------------------------
                '   抽出データセット生成
                '----------------------------------------------------
                Ds_Sha_Rireki_Del = New DataSet
                '----------------------------------------------------
                '   SQL文を実行
                '----------------------------------------------------
                ErrRtn = FK01.gcnnMain.ExecuteAdapter(SqlStr, Ds_Sha_Rireki_Del, "")

                ' Same handling as the first query: Ok and Inv continue, anything else fails with
                ' -255.
                Select Case ErrRtn
                    Case Com01Def.Com01Err.Ok
                    Case Com01Def.Com01Err.Inv
                    Case Else
                        PO_ErrMsg = "支払履歴データヘッダの読み込みに失敗しました。"
                        Exit Try
                End Select

                ' Same per-row pattern as the first loop. Seek_DR81_SHA_HD_LOG still supplies
                ' Wk_MntYmd, which is the latest TENSO_FL 1 log date, while the MNT_YMD of this
                ' TENSO_FL 2 header row is passed separately as the last argument.
                For ii As Integer = 0 To Ds_Sha_Rireki_Del.Tables(0).Rows.Count - 1
                    '----------------------------------------------------------------------
                    ' c)履歴データヘッダーの取得
                    '----------------------------------------------------------------------
                    If Seek_DR81_SHA_HD_LOG(Ds_Sha_Rireki_Del.Tables(0).Rows(ii).Item("DATA_NO"), Wk_MntYmd, PO_ErrMsg) <> 0 Then
                        Exit Try
                    End If

                    '----------------------------------------------------------------------
                    ' c)該当データのレコードを作成する。（赤データ）           'ADD 2013/05/10
                    '----------------------------------------------------------------------
                    If Insert_WF21_SIWAKE_SHA_Aka(Ds_Sha_Rireki_Del.Tables(0).Rows(ii).Item("DATA_NO"), Wk_MntYmd, enmDataKbn.Rireki_Del, PO_ErrMsg, Ds_Sha_Rireki_Del.Tables(0).Rows(ii).Item("MNT_YMD")) <> 0 Then
                        Exit Try
                    End If

                    '----------------------------------------------------------------------
                    ' プログレスバー
                    '----------------------------------------------------------------------
                    With m_Step_MakeWk
                        PI_frmSyori.ShowProgress(.StepNo, .PbrVal + CInt((ii + 1) * 100 / Ds_Sha_Rireki_Del.Tables(0).Rows.Count), .PbrMax)
                    End With

                    System.Windows.Forms.Application.DoEvents()
                    If PI_frmSyori.CancelClicked = True Then
                        MakeWkData_Sha = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next

                '----------------------------------------------------------------------
                ' プログレスバー
                '----------------------------------------------------------------------
                With m_Step_MakeWk
                    ' Third band completes; PbrVal is now 300 above its value on entry.
                    .PbrVal += 100
                End With
                PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)
            End If

            ' Reached only when no step exited early, so 0 means the Kuro insert and any required
            ' Aka inserts all returned 0.
            MakeWkData_Sha = 0

        Catch ex As Exception
            ' A new StackTrace's frame 0 is the current method, so the message appends the module
            ' type and method name to the exception text; the return value stays -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Disposes both DataSets on every path, cancel included. The inner Try swallows
            ' disposal errors so they cannot replace the result or message already set.
            Try
                If Ds_Sha IsNot Nothing Then
                    Ds_Sha.Dispose()
                    Ds_Sha = Nothing
                End If
                If Ds_Sha_Rireki_Del IsNot Nothing Then
                    Ds_Sha_Rireki_Del.Dispose()
                    Ds_Sha_Rireki_Del = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
    End Function

    '----------------------------------------------------------------------------
    '   URI_HD_LOG履歴データヘッダー取得処理
    '----------------------------------------------------------------------------
    '----------------------------------------------------------------------------
    '   Seek_DR11_URI_HD_LOG　関数                                      'ADD 2013/05/10
    '   名称：売上履歴データから転記後修正、削除した日付を取得する
    '
    '   機能：売上履歴データから転記後修正、削除した日付を取得する
    '
    '   戻値：   0 ：正常
    '           15 ：該当データなし
    '         -255 ：エラー
    '
    '----------------------------------------------------------------------------
    Private Function Seek_DR11_URI_HD_LOG(ByVal PI_DataNo As Integer, _
                                          ByRef PO_MntYmd As String, _
                                          ByRef PO_ErrMsg As String) As Integer
        Dim SqlStr As String
        Dim ErrRtn As Com01Def.Com01Err
        Dim ds_temp As DataSet = Nothing

        ' Stays -255 unless a branch below sets 0 or 15.
        Seek_DR11_URI_HD_LOG = -255

        Try
            ' Cleared before querying, so any non-zero result leaves the caller's date empty. This
            ' matters because MakeWkData_Sha reuses one Wk_MntYmd variable across iterations.
            PO_MntYmd = ""
            PO_ErrMsg = ""

            'SQL文字列作成
            SqlStr = ""
            ' TOP 1 with ORDER BY MNT_YMD DESC keeps only the latest maintenance date among log
            ' rows for this DATA_NO with TENSO_FL 1 and KEIJO_FL 1; if three rows qualify, only
            ' the one with the greatest MNT_YMD is read. PI_DataNo is an Integer, so it is
            ' concatenated unquoted.
            SqlStr = SqlStr & "SELECT TOP 1 "
            SqlStr = SqlStr & " UHL.MNT_YMD "
            SqlStr = SqlStr & "FROM "
            SqlStr = SqlStr & " DR11_URI_HD_LOG AS UHL "
            SqlStr = SqlStr & "WHERE "
            SqlStr = SqlStr & " UHL.DATA_NO = " & PI_DataNo & " AND "
            SqlStr = SqlStr & " UHL.TENSO_FL = 1 AND "
            SqlStr = SqlStr & " UHL.KEIJO_FL = 1 AND "
            SqlStr = SqlStr & " UHL.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            SqlStr = SqlStr & "ORDER BY "
            SqlStr = SqlStr & " UHL.MNT_YMD DESC "
            ds_temp = New DataSet
            'SQL文実行
            ErrRtn = FK01.gcnnMain.ExecuteAdapter(SqlStr, ds_temp, "")
            Select Case ErrRtn
                Case Com01Def.Com01Err.Ok
                    ' Rows(0) is read without a row-count check; the no-row case is expected to
                    ' arrive as Inv, which returns 15 with a message naming the DATA_NO.
                    PO_MntYmd = ds_temp.Tables(0).Rows(0).Item("MNT_YMD")
                    Seek_DR11_URI_HD_LOG = 0
                Case Com01Def.Com01Err.Inv
                    Seek_DR11_URI_HD_LOG = 15
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                "転記後修正/削除した売上データの履歴データが削除されています。" & vbCrLf & _
                                "（売上データNo＝" & PI_DataNo & "）" & vbCrLf & _
                                "システム管理者に連絡して下さい。"
                Case Else
                    ' Any other result code keeps -255.
                    PO_ErrMsg = "売上履歴データヘッダの読み込みに失敗しました。"
            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' Same diagnostic text as elsewhere: exception message, then the module type and this
            ' method's name.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Releases the DataSet on every path and ignores disposal errors.
            Try
                If ds_temp IsNot Nothing Then
                    ds_temp.Dispose()
                    ds_temp = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

    End Function

    '----------------------------------------------------------------------------
    '   DR71_NYUKN_HD_LOG履歴データヘッダー取得処理
    '----------------------------------------------------------------------------
    '----------------------------------------------------------------------------
    '   Seek_DR71_NYUKN_HD_LOG　関数                                    'ADD 2013/05/10
    '   名称：入金履歴データから転記後修正、削除した日付を取得する
    '
    '   機能：入金履歴データから転記後修正、削除した日付を取得する
    '
    '   戻値：   0 ：正常
    '           15 ：該当データなし
    '         -255 ：エラー
    '
    '----------------------------------------------------------------------------
    Private Function Seek_DR71_NYUKN_HD_LOG(ByVal PI_DataNo As Integer, _
                                            ByRef PO_MntYmd As String, _
                                            ByRef PO_ErrMsg As String) As Integer
        Dim SqlStr As String
        Dim ErrRtn As Com01Def.Com01Err
        Dim ds_temp As DataSet = Nothing

        Seek_DR71_NYUKN_HD_LOG = -255

        Try
            ' Cleared up front for the same reason as in Seek_DR11_URI_HD_LOG: a failed call must
            ' not leave an earlier DATA_NO's date behind.
            PO_MntYmd = ""
            PO_ErrMsg = ""

            'SQL文字列作成
            SqlStr = ""
            ' Unlike the DR11 and DR31 lookups, only TENSO_FL 1 is required here; KEIJO_FL is not
            ' part of the condition.
            SqlStr = SqlStr & "SELECT TOP 1 "
            SqlStr = SqlStr & " NHL.MNT_YMD "
            SqlStr = SqlStr & "FROM "
            SqlStr = SqlStr & " DR71_NYUKN_HD_LOG AS NHL "
            SqlStr = SqlStr & "WHERE "
            SqlStr = SqlStr & " NHL.DATA_NO = " & PI_DataNo & " AND "
            SqlStr = SqlStr & " NHL.TENSO_FL = 1 AND "
            SqlStr = SqlStr & " NHL.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            SqlStr = SqlStr & "ORDER BY "
            SqlStr = SqlStr & " NHL.MNT_YMD DESC "
            ds_temp = New DataSet
            'SQL文実行
            ErrRtn = FK01.gcnnMain.ExecuteAdapter(SqlStr, ds_temp, "")
            Select Case ErrRtn
                Case Com01Def.Com01Err.Ok
                    ' Rows(0) is read directly and converted implicitly to String; a DBNull
                    ' MNT_YMD would raise and end in the Catch with -255.
                    PO_MntYmd = ds_temp.Tables(0).Rows(0).Item("MNT_YMD")
                    Seek_DR71_NYUKN_HD_LOG = 0
                Case Com01Def.Com01Err.Inv
                    Seek_DR71_NYUKN_HD_LOG = 15
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                "転記後修正/削除した入金データの履歴データが削除されています。" & vbCrLf & _
                                "（入金データNo＝" & PI_DataNo & "）" & vbCrLf & _
                                "システム管理者に連絡して下さい。"
                Case Else
                    ' Any other result code keeps -255.
                    PO_ErrMsg = "入金履歴データヘッダの読み込みに失敗しました。"
            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Try
                If ds_temp IsNot Nothing Then
                    ds_temp.Dispose()
                    ds_temp = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

    End Function

    '----------------------------------------------------------------------------
    '   DR31_SIR_HD_LOG履歴データヘッダー取得処理
    '----------------------------------------------------------------------------
    '----------------------------------------------------------------------------
    '   Seek_DR31_SIR_HD_LOG　関数                                      'ADD 2013/05/10
    '   名称：仕入履歴データから転記後修正、削除した日付を取得する
    '
    '   機能：仕入履歴データから転記後修正、削除した日付を取得する
    '
    '   戻値：   0 ：正常
    '           15 ：該当データなし
    '         -255 ：エラー
    '
    '----------------------------------------------------------------------------
    Private Function Seek_DR31_SIR_HD_LOG(ByVal PI_DataNo As Integer, _
                                          ByRef PO_MntYmd As String, _
                                          ByRef PO_ErrMsg As String) As Integer
        Dim SqlStr As String
        Dim ErrRtn As Com01Def.Com01Err
        Dim ds_temp As DataSet = Nothing

        Seek_DR31_SIR_HD_LOG = -255

        Try
            PO_MntYmd = ""
            PO_ErrMsg = ""

            'SQL文字列作成
            SqlStr = ""
            ' Filters on both TENSO_FL 1 and KEIJO_FL 1, like the DR11 lookup and unlike DR71 and
            ' DR81, then keeps the row with the greatest MNT_YMD.
            SqlStr = SqlStr & "SELECT TOP 1 "
            SqlStr = SqlStr & " SHL.MNT_YMD "
            SqlStr = SqlStr & "FROM "
            SqlStr = SqlStr & " DR31_SIR_HD_LOG AS SHL "
            SqlStr = SqlStr & "WHERE "
            SqlStr = SqlStr & " SHL.DATA_NO = " & PI_DataNo & " AND "
            SqlStr = SqlStr & " SHL.TENSO_FL = 1 AND "
            SqlStr = SqlStr & " SHL.KEIJO_FL = 1 AND "
            SqlStr = SqlStr & " SHL.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            SqlStr = SqlStr & "ORDER BY "
            SqlStr = SqlStr & " SHL.MNT_YMD DESC "
            ds_temp = New DataSet
            'SQL文実行
            ErrRtn = FK01.gcnnMain.ExecuteAdapter(SqlStr, ds_temp, "")
            Select Case ErrRtn
                Case Com01Def.Com01Err.Ok
                    ' Rows(0) is read without a count check; no matching rows is expected as Inv
                    ' and returns 15.
                    PO_MntYmd = ds_temp.Tables(0).Rows(0).Item("MNT_YMD")
                    Seek_DR31_SIR_HD_LOG = 0
                Case Com01Def.Com01Err.Inv
                    Seek_DR31_SIR_HD_LOG = 15
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                "転記後修正/削除した仕入データの履歴データが削除されています。" & vbCrLf & _
                                "（仕入データNo＝" & PI_DataNo & "）" & vbCrLf & _
                                "システム管理者に連絡して下さい。"
                Case Else
                    PO_ErrMsg = "仕入履歴データヘッダの読み込みに失敗しました。"
            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Try
                If ds_temp IsNot Nothing Then
                    ds_temp.Dispose()
                    ds_temp = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

    End Function

    '----------------------------------------------------------------------------
    '   DR81_SHA_HD_LOG履歴データヘッダー取得処理
    '----------------------------------------------------------------------------
    '----------------------------------------------------------------------------
    '   Seek_DR81_SHA_HD_LOG　関数                                      'ADD 2013/05/10
    '   名称：支払履歴データから転記後修正、削除した日付を取得する
    '
    '   機能：支払履歴データから転記後修正、削除した日付を取得する
    '
    '   戻値：   0 ：正常
    '           15 ：該当データなし
    '         -255 ：エラー
    '
    '----------------------------------------------------------------------------
    Private Function Seek_DR81_SHA_HD_LOG(ByVal PI_DataNo As Integer, _
                                          ByRef PO_MntYmd As String, _
                                          ByRef PO_ErrMsg As String) As Integer
        Dim SqlStr As String
        Dim ErrRtn As Com01Def.Com01Err
        Dim ds_temp As DataSet = Nothing

        Seek_DR81_SHA_HD_LOG = -255

        Try
            PO_MntYmd = ""
            PO_ErrMsg = ""

            'SQL文字列作成
            SqlStr = ""
            ' This is the lookup MakeWkData_Sha calls in both of its loops. Like DR71 it checks
            ' only TENSO_FL 1, so the date is the latest among those log rows whatever their
            ' KEIJO_FL.
            SqlStr = SqlStr & "SELECT TOP 1 "
            SqlStr = SqlStr & " SHL.MNT_YMD "
            SqlStr = SqlStr & "FROM "
            SqlStr = SqlStr & " DR81_SHA_HD_LOG AS SHL "
            SqlStr = SqlStr & "WHERE "
            SqlStr = SqlStr & " SHL.DATA_NO = " & PI_DataNo & " AND "
            SqlStr = SqlStr & " SHL.TENSO_FL = 1 AND "
            SqlStr = SqlStr & " SHL.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            SqlStr = SqlStr & "ORDER BY "
            SqlStr = SqlStr & " SHL.MNT_YMD DESC "
            ds_temp = New DataSet
            'SQL文実行
            ErrRtn = FK01.gcnnMain.ExecuteAdapter(SqlStr, ds_temp, "")
            Select Case ErrRtn
                Case Com01Def.Com01Err.Ok
                    ' The String out parameter receives Item through implicit conversion; a DBNull
                    ' here raises and ends in the Catch with -255.
                    PO_MntYmd = ds_temp.Tables(0).Rows(0).Item("MNT_YMD")
                    Seek_DR81_SHA_HD_LOG = 0
                Case Com01Def.Com01Err.Inv
                    ' 15 makes MakeWkData_Sha abort, since it stops on any non-zero result; this
                    ' message names the DATA_NO whose log is missing.
                    Seek_DR81_SHA_HD_LOG = 15
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                "転記後修正/削除した支払データの履歴データが削除されています。" & vbCrLf & _
                                "（支払データNo＝" & PI_DataNo & "）" & vbCrLf & _
                                "システム管理者に連絡して下さい。"
                Case Else
                    PO_ErrMsg = "支払履歴データヘッダの読み込みに失敗しました。"
            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Try
                If ds_temp IsNot Nothing Then
                    ds_temp.Dispose()
                    ds_temp = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

    End Function

    '----------------------------------------------------------------------------
    '   DR11_URI_HD_LOG仕訳データ（黒データ）から弥生仕訳ワーク(売上)に登録するSQL
    '
    '   更新履歴：
    '       '2019/06/05 ③【T1018】【売上】増税対応_仕入補正必須⑧_インボイス対応_弥生
    '                  消費税処理必須時　OR　税込み（インボイス用の仕訳(内消費税)を出力）
    '                  のとき一括税額の出力区分を有効とする
    '----------------------------------------------------------------------------
    Private Function Insert_WF21_SIWAKE_URI_Kuro(ByRef PO_ErrMsg As String) As Integer

        ' -255 by default; only RunSql returning Ok sets 0. No Finally is needed because nothing
        ' disposable is created.
        Insert_WF21_SIWAKE_URI_Kuro = -255

        Try
            PO_ErrMsg = ""

            Dim SqlStr As String
            Dim ErrRtn As Com01Def.Com01Err

            'SQL文字列作成
            SqlStr = ""
            ' One INSERT ... SELECT copies every qualifying sales detail line into
            ' WF21_SIWAKE_URI. The two column lists are matched by position, so a new column such
            ' as IKKATUZEI must be added at the same place in both.
            SqlStr = SqlStr & "INSERT INTO WF21_SIWAKE_URI ("
            SqlStr = SqlStr & " DATA_KBN, "
            SqlStr = SqlStr & " DATA_NO, "
            SqlStr = SqlStr & " MEI_SEQ,"
            SqlStr = SqlStr & " LINE_NO, "
            SqlStr = SqlStr & " DEN_YMD, "
            SqlStr = SqlStr & " DEN_NO, "
            SqlStr = SqlStr & " TOKSK_CD, "
            SqlStr = SqlStr & " TAX_PROC_FL, "
            SqlStr = SqlStr & " M32_YAYOI_HJO, "
            SqlStr = SqlStr & " M28_YAYOI_BMN, "
            SqlStr = SqlStr & " TEKI_NM1, "
            SqlStr = SqlStr & " TEKI_NM2, "
            SqlStr = SqlStr & " KEIJO_FL, "
            SqlStr = SqlStr & " TENSO_FL, "
            SqlStr = SqlStr & " LOG_FL, "
            SqlStr = SqlStr & " MNT_YMD, "
            SqlStr = SqlStr & " DENKU_CD, "
            SqlStr = SqlStr & " DENKU_RM, "
            SqlStr = SqlStr & " ZEIDEN_FL, "
            SqlStr = SqlStr & " GENKAKE_FL, "
            SqlStr = SqlStr & " SUR_FUGO, "
            SqlStr = SqlStr & " TANKA_FUGO, "
            SqlStr = SqlStr & " KNG_FUGO, "
            SqlStr = SqlStr & " KAZEI_CD, "
            SqlStr = SqlStr & " ZEIRIT, "
            SqlStr = SqlStr & " KIN, "
            SqlStr = SqlStr & " ZEIOFF, "
            SqlStr = SqlStr & " ZEI, "
            SqlStr = SqlStr & " IKKATUZEI," 'ADD 2019/06/05
            SqlStr = SqlStr & " KARI_KMK, "
            SqlStr = SqlStr & " KASI_KMK "
            SqlStr = SqlStr & ") "
            SqlStr = SqlStr & "SELECT "
            ' DATA_KBN and LOG_FL are written as literal 0, which is exactly the pair
            ' MakeWkData_Sha filters on when it picks work rows that need Aka rows.
            SqlStr = SqlStr & " 0 AS DATA_KBN, "
            SqlStr = SqlStr & " UH.DATA_NO, "
            SqlStr = SqlStr & " UB.MEI_SEQ,"
            SqlStr = SqlStr & " UB.LINE_NO, "
            SqlStr = SqlStr & " UH.DEN_YMD, "
            SqlStr = SqlStr & " UH.DEN_NO, "
            SqlStr = SqlStr & " UH.TOKSK_CD, "
            SqlStr = SqlStr & " UH.TAX_PROC_FL, "
            SqlStr = SqlStr & " TK.YAYOI_HJO AS M32_YAYOI_HJO, "
            SqlStr = SqlStr & " BK.YAYOI_BMN AS M28_YAYOI_BMN, "
            SqlStr = SqlStr & " UH.TEKI_NM1, "
            SqlStr = SqlStr & " UH.TEKI_NM2, "
            SqlStr = SqlStr & " UH.KEIJO_FL, "
            SqlStr = SqlStr & " UH.TENSO_FL, "
            SqlStr = SqlStr & " 0 AS LOG_FL, "
            SqlStr = SqlStr & " UH.MNT_YMD, "
            SqlStr = SqlStr & " UB.DENKU_CD, "
            SqlStr = SqlStr & " DK.DENKU_RM, "
            SqlStr = SqlStr & " DK.ZEIDEN_FL, "
            SqlStr = SqlStr & " DK.GENKAKE_FL, "
            SqlStr = SqlStr & " DK.SUR_FUGO, "
            SqlStr = SqlStr & " DK.TANKA_FUGO, "
            SqlStr = SqlStr & " DK.KNG_FUGO, "
            SqlStr = SqlStr & " UB.KAZEI_CD, "
            SqlStr = SqlStr & " UB.ZEIRIT, "
            SqlStr = SqlStr & " UB.KIN, "
            SqlStr = SqlStr & " UB.ZEIOFF, "
            SqlStr = SqlStr & " UB.ZEI, "
            SqlStr = SqlStr & " UB.IKKATUZEI, " 'ADD 2019/06/05
            SqlStr = SqlStr & " YSM.KARI_KMK, "
            SqlStr = SqlStr & " YSM.KASI_KMK "
            SqlStr = SqlStr & "FROM "
            ' Every join is INNER on company code plus key. A detail line whose voucher kind,
            ' C81_YAYOI mapping, customer or department row is missing is left out without any
            ' error.
            SqlStr = SqlStr & " D11_URI_HD AS UH "
            SqlStr = SqlStr & " INNER JOIN D12_URI_BD AS UB ON "
            SqlStr = SqlStr & "  (UH.KAISYA_CD = UB.KAISYA_CD AND "
            SqlStr = SqlStr & "   UH.DATA_NO = UB.DATA_NO) "
            SqlStr = SqlStr & " INNER JOIN C06_DENKU AS DK ON "
            SqlStr = SqlStr & "  (UB.KAISYA_CD = DK.KAISYA_CD AND "
            SqlStr = SqlStr & "   UB.DENKU_CD = DK.DENKU_CD) "
            SqlStr = SqlStr & " INNER JOIN C81_YAYOI AS YSM ON "
            SqlStr = SqlStr & "  (DK.KAISYA_CD = YSM.KAISYA_CD AND "
            SqlStr = SqlStr & "   DK.DENKU_CD = YSM.DENKU_CD) "
            SqlStr = SqlStr & " INNER JOIN M32_TOKSK AS TK ON "
            SqlStr = SqlStr & "  (UH.KAISYA_CD = TK.KAISYA_CD AND "
            SqlStr = SqlStr & "   UH.TOKSK_CD = TK.TOKSK_CD) "
            SqlStr = SqlStr & " INNER JOIN M28_BUKA AS BK ON "
            SqlStr = SqlStr & "  (UH.KAISYA_CD = BK.KAISYA_CD AND "
            SqlStr = SqlStr & "   UH.BUKA_CD = BK.BUKA_CD) "
            SqlStr = SqlStr & "WHERE "
            ' SIWAKE_FL 1 limits output to voucher kinds with that flag, and customers whose
            ' YAYOI_HJO equals the dash literal are excluded.
            SqlStr = SqlStr & " DK.SIWAKE_FL = 1 AND "
            SqlStr = SqlStr & " TK.YAYOI_HJO <> '------------------------' AND "                'ADD 2013/05/10
            ' Sumi takes headers with TENSO_FL 1 and KEIJO_FL 1. Otherwise it takes TENSO_FL other
            ' than 1 with KEIJO_FL 1, and under Ari also TENSO_FL 2 with KEIJO_FL 0. For example,
            ' a header with TENSO_FL 2 and KEIJO_FL 0 is picked only in the Ari case, while one
            ' with TENSO_FL 0 and KEIJO_FL 1 is picked whenever the kind is not Sumi.
            If g_nOutKbn = genmOutKbn.Sumi Then
                SqlStr = SqlStr & " UH.TENSO_FL = 1 AND "
                SqlStr = SqlStr & " UH.KEIJO_FL = 1 AND "
            Else
                If FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then              'ADD 2013/05/10
                    ' The outer parentheses keep the OR inside one condition; without them AND
                    ' binds tighter, and the first branch would escape the later date, TENKI_KBN
                    ' and company conditions.
                    SqlStr = SqlStr & " ("
                    SqlStr = SqlStr & " ("
                    SqlStr = SqlStr & " UH.TENSO_FL <> 1 AND "
                    SqlStr = SqlStr & " UH.KEIJO_FL = 1 "
                    SqlStr = SqlStr & " ) OR ( "
                    SqlStr = SqlStr & " UH.TENSO_FL = 2 AND "                                  'ADD 2013/05/10
                    SqlStr = SqlStr & " UH.KEIJO_FL = 0 "                                      'ADD 2013/05/10
                    SqlStr = SqlStr & " )"                                                  'ADD 2013/05/10
                    SqlStr = SqlStr & " ) AND "                                             'ADD 2013/05/10
                Else                                                                'ADD 2013/05/10
                    SqlStr = SqlStr & " UH.TENSO_FL <> 1 AND "
                    SqlStr = SqlStr & " UH.KEIJO_FL = 1 AND "
                End If
            End If
            ' Den filters DEN_YMD by an inclusive range whose ends are each optional, with blank
            ' meaning open. Any other basis matches SIME_YMD to the value Com06.Com06_DDto99
            ' derives from VoucherDateFrom and ignores VoucherDateTo.
            If g_nSyutuKjn = genmSyutuKjn.Den Then
                If VoucherDateFrom.Trim <> "" Then
                    ' Each fragment ends in AND, and the company condition appended last closes
                    ' the WHERE clause, so that condition must stay final.
                    SqlStr = SqlStr & " UH.DEN_YMD >= '" & Replace(VoucherDateFrom, "'", "''") & "' AND "
                End If
                If VoucherDateTo.Trim <> "" Then
                    SqlStr = SqlStr & " UH.DEN_YMD <= '" & Replace(VoucherDateTo, "'", "''") & "' AND "
                End If
            Else
                If VoucherDateFrom.Trim <> "" Then
                    SqlStr = SqlStr & " UH.SIME_YMD = '" & Replace(Com06.Com06_DDto99(VoucherDateFrom), "'", "''") & "' AND "
                End If
            End If
            '2013/10/08 追加 ここから=====================================================================================
            SqlStr = SqlStr & " YSM.TENKI_KBN = " & CInt(g_nUriTenkiKbn) & " AND "
            '2013/10/08 追加 ここまで=====================================================================================
            SqlStr = SqlStr & " UH.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            'SQL文実行
            ErrRtn = FK01.gcnnMain.RunSql(SqlStr, 0)
            ' PrKeyErr means a row with the same primary key is already in WF21_SIWAKE_URI, and
            ' LockErr that the table is in use. Both, like any other failure, leave -255 and
            ' differ only in the message.
            Select Case ErrRtn
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & _
                                "(弥生仕訳ワーク(売上))"
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & _
                                "(弥生仕訳ワーク(売上))"
                Case Com01Def.Com01Err.Ok
                    Insert_WF21_SIWAKE_URI_Kuro = 0
                Case Else
                    PO_ErrMsg = "弥生仕訳ワーク(売上)の追加に失敗しました。"
            End Select

        Catch ex As Exception
            ' Exceptions get the same diagnostic message as the other functions, and the return
            ' value stays -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

End Module
