' Builds and runs SQL for purchase slip processing through m_Com01.RunSql. It updates or deletes
' purchase detail rows in D23_HTU_NYUUKA, bumps the counter on a D11_URI_HD sales header, links a
' D12_URI_BD sales body row to a purchase data number, and inserts a D31_SIR_HD purchase header
' whose amount and row count come from its Bd rows. Every method follows the same pattern: RET
' starts at -255, each failure writes PO_ErrMsg and jumps to F_ENDS, and RET becomes 0 only when
' the whole success path runs. They share m_Com01 and the globals gstrInpMan, gstrPgID and
' gstrTanmatuName.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread
Imports System.Drawing
Imports System.Text
Imports MiteRio.Com01

Partial Public Class CLS_D31_Sir

#Region "仕入処理用に追加した関数"
    ''' <summary>
    ''' 仕入伝票UPDATE(発注入荷履歴)
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社CD</param>
    ''' <param name="PI_SirDataNo">仕入伝票データNo</param>
    ''' <param name="PI_SirMeiSeq">仕入明細SEQ</param>
    ''' <param name="PI_SirSur">仕入数量</param>
    ''' <param name="PI_SirJur">仕入重量</param>
    ''' <param name="PI_SirKin">仕入金額</param>
    ''' <param name="PI_MntYmd">メンテ日付</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常, 0以外:異常</returns>
    ''' <remarks>追加D33-01の場合、UPDATE実行</remarks>
    Private Function Update_D23_HTU_NYUUKA(ByVal PI_KaisyaCd As String,
                                         ByVal PI_SirDataNo As Integer,
                                         ByVal PI_SirMeiSeq As Integer,
                                         ByVal PI_SirSur As Decimal,
                                         ByVal PI_SirJur As Decimal,
                                         ByVal PI_SirKin As Decimal,
                                         ByVal PI_MntYmd As String,
                                         ByRef PO_ErrMsg As String) As Integer

        ' RET becomes 0 only when every check passes. Every GoTo F_ENDS and the Catch block leave
        ' it at -255, so callers should test for 0 rather than for a specific error code.
        Dim RET As Integer = -255

        Try
            ' Cleared first so that a caller sees an empty message on success. Each failure branch
            ' below overwrites it.
            PO_ErrMsg = ""
            Dim U_Err As Com01Def.Com01Err
            Dim strSQL As String = ""
            Dim U_Cnt As Integer

            'SQL分の編集
            strSQL = ""
            ' The statement is built as one literal string. Numeric values go in unquoted through
            ' CStr, and code and date values go inside single quotes as passed.
            strSQL = strSQL & "UPDATE D23_HTU_NYUUKA "
            strSQL = strSQL & "SET "
            '仕入数量
            strSQL = strSQL & " SIR_SUR = " & CStr(PI_SirSur) & ", "
            '仕入重量
            strSQL = strSQL & " SIR_JUR = " & CStr(PI_SirJur) & ", "
            '仕入金額
            strSQL = strSQL & " SIR_KIN = " & CStr(PI_SirKin) & ", "
            'メンテ日付
            strSQL = strSQL & " MNT_YMD = '" & PI_MntYmd & "', "
            'change日付
            strSQL = strSQL & " CHG_YMD = '" & PI_MntYmd & "', "
            '入力者CD
            strSQL = strSQL & " INPMAN = '" & gstrInpMan & "', "
            ' The counter is incremented inside the SQL expression, so the new value comes from
            ' the stored row and not from a value read earlier by the client.
            strSQL = strSQL & " CNTER = CNTER + 1 "

            strSQL = strSQL & "WHERE "
            ' SIR_DATA_NO, MEI_SEQ and KAISYA_CD together select the row, so at most the rows
            ' matching all three are updated.
            strSQL = strSQL & " SIR_DATA_NO = " & CStr(PI_SirDataNo) & " AND "
            strSQL = strSQL & " MEI_SEQ = " & CStr(PI_SirMeiSeq) & " AND "
            strSQL = strSQL & " KAISYA_CD = '" & PI_KaisyaCd & "' "

            'SQLの実行
            U_Err = m_Com01.RunSql(strSQL, U_Cnt)

            ' There are three outcomes. A lock error and any non-Ok code fail with their own
            ' messages, and Ok still has to pass the row-count check.
            Select Case U_Err
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & "(発注入荷履歴　仕入データNo[" & CStr(PI_SirDataNo) & "]　仕入明細SEQ[" & CStr(PI_SirMeiSeq) & "])"
                    GoTo F_ENDS

                Case Com01Def.Com01Err.Ok
                    ' A statement that succeeded but touched no rows counts as a failure. A
                    ' missing history row therefore returns -255 with a "no data" message instead
                    ' of passing silently.
                    If U_Cnt = 0 Then
                        PO_ErrMsg = "更新データがありませんでした。" & vbCrLf & "(発注入荷履歴　仕入データNo[" & CStr(PI_SirDataNo) & "]　仕入明細SEQ[" & CStr(PI_SirMeiSeq) & "])"
                        GoTo F_ENDS
                    End If
                ' Any other Com01Err value, including PrKeyErr or an unknown code, gets the
                ' generic update-failed message.
                Case Else
                    PO_ErrMsg = "発注入荷履歴の更新に失敗しました。" & vbCrLf & "(発注入荷履歴　仕入データNo[" & CStr(PI_SirDataNo) & "]　仕入明細SEQ[" & CStr(PI_SirMeiSeq) & "])"
                    GoTo F_ENDS
            End Select

            RET = 0

        Catch ex As Exception
            ' エラー
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' Frame 0 of a new StackTrace is this method, so the message is the exception text, a
            ' blank line, the declaring type name and then the method name. RET stays -255.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try

' Reached both by the GoTo jumps and by falling through after RET = 0 or the Catch block, so this
' is the single return point.
F_ENDS:
        Return (RET)

    End Function

    ''' <summary>
    ''' 仕入伝票DELETE(発注入荷履歴)
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社CD</param>
    ''' <param name="PI_SirDataNo">仕入伝票データNo</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PI_SirMeiSeq">仕入明細SEQ</param>
    ''' <returns>0:正常, 0以外:異常</returns>
    ''' <remarks>削除D33-01の場合、DELETE実行</remarks>
    Private Function Delete_D23_HTU_NYUUKA(ByVal PI_KaisyaCd As String,
                                            ByVal PI_SirDataNo As Integer,
                                            ByRef PO_ErrMsg As String,
                                            Optional ByVal PI_SirMeiSeq As Integer = -1) As Integer

        Dim RET As Integer = -255

        Try
            PO_ErrMsg = ""
            Dim U_Err As Com01Def.Com01Err
            Dim strSQL As String = ""
            Dim U_Cnt As Integer

            'SQL分の編集
            strSQL = ""
            strSQL = strSQL & "DELETE FROM D23_HTU_NYUUKA "
            strSQL = strSQL & "WHERE "
            ' When PI_SirMeiSeq keeps its default of -1, the MEI_SEQ condition is left out and
            ' every row for that data number and company is deleted. For example, (company, 5,
            ' msg) removes all sequences of data No 5, while (company, 5, msg, 2) removes only
            ' sequence 2. A real sequence of -1 therefore can't be targeted by itself.
            strSQL = strSQL & " SIR_DATA_NO = " & CStr(PI_SirDataNo) & " AND "
            '明細SEQ(一括削除のときは不要)
            If PI_SirMeiSeq <> -1 Then
                strSQL = strSQL & " MEI_SEQ = " & CStr(PI_SirMeiSeq) & " AND "
            End If
            strSQL = strSQL & " KAISYA_CD = '" & PI_KaisyaCd & "' "

            'SQLの実行
            U_Err = m_Com01.RunSql(strSQL, U_Cnt)

            ' Unlike the update methods, U_Cnt is never checked here. Deleting zero rows is
            ' treated as success and returns 0.
            If U_Err = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                If PI_SirMeiSeq <> -1 Then
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(発注入荷履歴　仕入データNo[" & CStr(PI_SirDataNo) & "]　仕入明細SEQ[" & CStr(PI_SirMeiSeq) & "])"
                Else
                    ' For a bulk delete the message shows 全て in place of the sequence number,
                    ' since no single sequence was targeted.
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(発注入荷履歴　仕入データNo[" & CStr(PI_SirDataNo) & "]　仕入明細SEQ[全て])"
                End If
                GoTo F_ENDS

            ElseIf U_Err <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "発注入荷履歴の更新に失敗しました。"
                If PI_SirMeiSeq <> -1 Then
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(発注入荷履歴　仕入データNo[" & CStr(PI_SirDataNo) & "]　仕入明細SEQ[" & CStr(PI_SirMeiSeq) & "])"
                Else
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(発注入荷履歴　仕入データNo[" & CStr(PI_SirDataNo) & "]　仕入明細SEQ[全て])"
                End If
                GoTo F_ENDS

            End If

            RET = 0

        Catch ex As Exception
            ' エラー
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try

F_ENDS:
        Return (RET)

    End Function

    ''' <summary>
    ''' 売上データヘッダーのカウンターを更新する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">データNo</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常、0以外:異常</returns>
    Public Function Update_D11_URI_HD(ByVal PI_KaisyaCd As String, _
                                      ByVal PI_DataNo As Integer, _
                                      ByRef PO_ErrMsg As String) As Integer

        Dim RET As Integer = -255

        Try
            PO_ErrMsg = ""
            Dim U_Err As Com01Def.Com01Err
            Dim strSQL As String = ""
            Dim U_Cnt As Integer

            'SQL分の編集
            strSQL = ""
            ' Only CNTER changes, so the call touches the header row and advances its counter
            ' without altering any business column.
            strSQL = strSQL & "UPDATE D11_URI_HD SET "
            strSQL = strSQL & " CNTER = (CNTER + 1) "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " DATA_NO = " & CStr(PI_DataNo) & " AND "
            strSQL = strSQL & " KAISYA_CD = '" & PI_KaisyaCd & "' "

            'SQLの実行
            U_Err = m_Com01.RunSql(strSQL, U_Cnt)

            ' The checks run in a fixed order: lock error, then any other non-Ok code, then zero
            ' rows. U_Cnt is only examined once the statement reported Ok.
            If U_Err = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & "(売上データヘッダ　データNo[" & CStr(PI_DataNo) & "])"
                GoTo F_ENDS

            ElseIf U_Err <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "売上データヘッダの更新に失敗しました。" & vbCrLf & "(売上データヘッダ　データNo[" & CStr(PI_DataNo) & "])"
                GoTo F_ENDS

            ElseIf U_Cnt = 0 Then
                ' No sales header matched DATA_NO and KAISYA_CD, so the counter could not be
                ' bumped, and this is reported as an error.
                PO_ErrMsg = "更新データがありませんでした。" & vbCrLf & "(売上データヘッダ　データNo[" & CStr(PI_DataNo) & "])"
                GoTo F_ENDS
            End If

            RET = 0

        Catch ex As Exception
            ' エラー
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try

F_ENDS:
        Return (RET)

    End Function

    ''' <summary>
    ''' 売上データボディ更新関数(仕入データNo, 更新日付(一応), 入力者)
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">データNo</param>
    ''' <param name="PI_MeiSeq">明細Seq</param>
    ''' <param name="PI_SirDataNo">仕入データNo</param>
    ''' <param name="PI_MntYmd">メンテ日付</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常、0以外:異常</returns>
    Public Function Update_D12_URI_BD(ByVal PI_KaisyaCd As String, _
                                      ByVal PI_DataNo As Integer, _
                                      ByVal PI_MeiSeq As Integer, _
                                      ByVal PI_SirDataNo As Integer, _
                                      ByVal PI_MntYmd As String, _
                                      ByRef PO_ErrMsg As String) As Integer

        Dim RET As Integer = -255

        Try
            PO_ErrMsg = ""
            Dim U_Err As Com01Def.Com01Err
            Dim strSQL As String = ""
            Dim U_Cnt As Integer

            'SQL分の編集
            strSQL = ""
            ' Writes PI_SirDataNo into the sales body row, linking it to the purchase data. It
            ' also stamps both MNT_YMD and CHG_YMD with PI_MntYmd and sets the input person from
            ' the global gstrInpMan.
            strSQL = strSQL & "UPDATE D12_URI_BD SET "
            '仕入データNo
            strSQL = strSQL & " SIR_DATA_NO = " & CStr(PI_SirDataNo) & ", "
            'メンテ日付
            strSQL = strSQL & " MNT_YMD = '" & PI_MntYmd & "', "
            'change日付
            strSQL = strSQL & " CHG_YMD = '" & PI_MntYmd & "', "
            '入力者CD
            strSQL = strSQL & " INPMAN = '" & gstrInpMan & "', "
            ' The counter is bumped in the same statement as the link, so one successful call
            ' advances CNTER by exactly one.
            strSQL = strSQL & " CNTER = (CNTER + 1) "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " DATA_NO = " & CStr(PI_DataNo) & " AND "
            '明細SEQ
            strSQL = strSQL & " MEI_SEQ = " & CStr(PI_MeiSeq) & " AND "
            strSQL = strSQL & " KAISYA_CD = '" & PI_KaisyaCd & "' "

            'SQLの実行
            U_Err = m_Com01.RunSql(strSQL, U_Cnt)

            ' The same three checks as the header update. A body row missing for DATA_NO, MEI_SEQ
            ' and KAISYA_CD yields the no-data message and -255.
            If U_Err = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & "(売上データボディ　データNo[" & CStr(PI_DataNo) & "]　明細SEQ[" & CStr(PI_MeiSeq) & "])"
                GoTo F_ENDS

            ElseIf U_Err <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "売上データボディの更新に失敗しました。" & vbCrLf & "(売上データボディ　データNo[" & CStr(PI_DataNo) & "]　明細SEQ[" & CStr(PI_MeiSeq) & "])"
                GoTo F_ENDS

            ElseIf U_Cnt = 0 Then
                PO_ErrMsg = "更新データがありませんでした。" & vbCrLf & "(売上データボディ　データNo[" & CStr(PI_DataNo) & "]　明細SEQ[" & CStr(PI_MeiSeq) & "])"
                GoTo F_ENDS
            End If

            RET = 0

        Catch ex As Exception
            ' エラー
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try

F_ENDS:
        Return (RET)

    End Function


#End Region
    ''' <summary>
    ''' Inserts one D31_SIR_HD row built from PI_HdStruct, derives TOTAL_KIN and LINE_CNT from the
    ''' Bd rows, and reports a duplicate key, a lock or another failure separately. On success it
    ''' fills PO_DenNoMsg with DEN_NO and returns 0.
    ''' </summary>
    Public Function Insert_D31_SIR_HD(ByRef PI_HdStruct As CLS_D31_Sir.gtypSirHd,
                                       ByVal PI_MntYmd As String,
                                       ByRef PO_DenNoMsg As String,
                                       ByRef PO_ErrMsg As String) As Integer

        Dim RET As Integer = -255
        Dim U_Err As Com01Def.Com01Err

        '文字列格納
        Dim strSql As New StringBuilder

        Try
            PO_ErrMsg = ""
            PO_DenNoMsg = ""

            '追加するSQL分の編集
            strSql.Length = 0
            ' The column list and the VALUES list are matched only by position. Adding, removing
            ' or moving a column means changing both lists in the same place, or values land in
            ' the wrong columns.
            strSql.AppendLine("INSERT INTO D31_SIR_HD (")
            strSql.AppendLine(" KAISYA_CD, ")   '会社CD
            strSql.AppendLine(" DATA_NO, ")     'データNo
            strSql.AppendLine(" SETL_YMD, ")    '請求締日
            strSql.AppendLine(" MON_SIMYMD, ")  '請求月度
            strSql.AppendLine(" DEN_YMD, ")     '伝票年月日
            strSql.AppendLine(" HAIT_YMD, ")    '配達日
            strSql.AppendLine(" TIKU_CD, ")     '地区CD
            strSql.AppendLine(" DEN_NO, ")      '伝票No
            strSql.AppendLine(" SIHSK_CD, ")    '仕入先CD
            strSql.AppendLine(" SIRSK_CD, ")    '仕入作成先CD
            strSql.AppendLine(" SIRSK_NM1, ")   '仕入作成先名1
            strSql.AppendLine(" SIRSK_NM2, ")   '仕入作成先名2
            strSql.AppendLine(" GOTANTOU, ")    '御担当
            strSql.AppendLine(" GENKAKE_FL, ")  '原価掛率区分
            strSql.AppendLine(" TAX_PROC_FL, ") '現金値引区分
            strSql.AppendLine(" JDATA_NO, ")    '受注データNo
            strSql.AppendLine(" JYU_NO, ")      '受注No
            strSql.AppendLine(" HDATA_NO, ")    '発注データNo
            strSql.AppendLine(" HTU_NO, ")      '発注No
            strSql.AppendLine(" TAN_CD, ")      '担当者CD
            strSql.AppendLine(" BUKA_CD, ")     '部課CD
            strSql.AppendLine(" JIGYOU_CD, ")   '事業所CD
            strSql.AppendLine(" PROJ_CD, ")     'プロジェクトCD
            strSql.AppendLine(" KENMEI, ")      '件名
            strSql.AppendLine(" CHOKUSO_CD, ")  '直送先CD
            strSql.AppendLine(" CHOKUSO_NM1, ") '直送先名1
            strSql.AppendLine(" CHOKUSO_NM2, ") '直送先名2
            strSql.AppendLine(" POST_NO, ")     '郵便番号
            strSql.AppendLine(" ADR1, ")        '住所1
            strSql.AppendLine(" ADR2, ")        '住所2
            strSql.AppendLine(" ADR3, ")        '住所3
            strSql.AppendLine(" ADR4, ")        '住所4
            strSql.AppendLine(" TELNO, ")       '電話番号
            strSql.AppendLine(" FAXNO, ")       'FAX番号
            strSql.AppendLine(" SIME_YMD, ")    '仕入締日
            strSql.AppendLine(" KEIJO_FL, ")    '計上済フラグ
            strSql.AppendLine(" TEKI_CD, ")     '摘要コードCD
            strSql.AppendLine(" TEKI_NM1, ")    '摘要コード名1
            strSql.AppendLine(" TEKI_NM2, ")    '摘要コード名2
            strSql.AppendLine(" TUKA_CD, ")     '通貨CD
            strSql.AppendLine(" RATE, ")        'レート
            strSql.AppendLine(" SHIP_VIA, ")    'SHIP VIA
            strSql.AppendLine(" SIR_DEN_TYPE_FL, ")   '仕入伝票タイプフラグ
            strSql.AppendLine(" SIR_DATA_NO, ") '仕入データNo
            strSql.AppendLine(" SIR_DEN_NO, ")  '仕入伝票No
            strSql.AppendLine(" URI_DATA_NO, ") '売上データNo
            strSql.AppendLine(" URI_DEN_NO, ")  '売上伝票No
            strSql.AppendLine(" HAIFU_SUMI_FL, ")   '配賦済フラグ
            strSql.AppendLine(" HAIFU_MEI_SEQ, ")   '配賦明細SEQ
            strSql.AppendLine(" HAIFU_MEI_KANZEI, ")   '配賦明細間税
            strSql.AppendLine(" HAIFU_MEI_KEIHI, ") '配賦明細経費
            strSql.AppendLine(" HAIFU_MEI_SONOTA, ")    '配賦明細その他
            strSql.AppendLine(" MEMO, ")        'メモ
            strSql.AppendLine(" FILE_PATH, ")   'ファイルパス
            strSql.AppendLine(" CHECK_FL, ")    'チェックフラグ
            strSql.AppendLine(" DEN_FL, ")      '伝票種類
            strSql.AppendLine(" TENSO_FL, ")    '転送フラグ
            strSql.AppendLine(" SIH_FL, ")      '仕入判別フラグ
            strSql.AppendLine(" IMPORT_FL, ")   '取込フラグ
            strSql.AppendLine(" TOTAL_KIN, ")   '伝票取引金額
            strSql.AppendLine(" LINE_CNT, ")    '行数
            strSql.AppendLine(" MNT_PG_ID, ")   'メンテプログラムID
            strSql.AppendLine(" MNT_PC_NM, ")   'メンテPC名称
            strSql.AppendLine(" TRK_YMD, ")     '登録年月日
            strSql.AppendLine(" MNT_YMD, ")     'メンテ日付
            strSql.AppendLine(" CHG_YMD, ")      'change日付
            strSql.AppendLine(" INPMAN, ")      '入力者CD
            strSql.AppendLine(" CNTER ")        'カウンター
            strSql.AppendLine(") VALUES (")
            strSql.AppendLine(" '" & PI_HdStruct.KAISYA_CD & "', ")
            strSql.AppendLine(" " & PI_HdStruct.DATA_NO & ", ")
            strSql.AppendLine(" '" & PI_HdStruct.SETL_YMD & "', ")
            strSql.AppendLine(" '" & PI_HdStruct.MON_SIMYMD & "', ")
            strSql.AppendLine(" '" & PI_HdStruct.DEN_YMD & "', ")
            strSql.AppendLine(" '" & PI_HdStruct.HAIT_YMD & "', ")
            strSql.AppendLine(" '" & PI_HdStruct.TIKU_CD & "', ")
            strSql.AppendLine(" " & PI_HdStruct.DEN_NO & ", ")
            strSql.AppendLine(" '" & PI_HdStruct.SIHSK_CD & "', ")
            strSql.AppendLine(" '" & PI_HdStruct.SIRSK_CD & "', ")
            ' Free-text columns pass through Com06_ForSql and use N'' literals. Code and date
            ' columns are quoted as they stand, and flag and number columns go in unquoted.
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.SIRSK_NM1, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.SIRSK_NM2, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.GOTANTOU, False) & "', ")
            strSql.AppendLine(" " & CStr(PI_HdStruct.GENKAKE_FL) & ", ")
            strSql.AppendLine(" " & CStr(PI_HdStruct.TAX_PROC_FL) & ", ")
            strSql.AppendLine(" " & PI_HdStruct.JDATA_NO & ", ")
            ' The order number is trimmed and then left-padded with spaces to nine characters, so
            ' " 123 " is stored as six spaces followed by 123. HTU_NO below gets the same
            ' treatment.
            strSql.AppendLine(" '" & Com06_ForSql(PI_HdStruct.JYU_NO.Trim.PadLeft(9), False) & "', ")
            strSql.AppendLine(" " & PI_HdStruct.HDATA_NO & ", ")
            strSql.AppendLine(" '" & Com06_ForSql(PI_HdStruct.HTU_NO.Trim.PadLeft(9), False) & "', ")
            strSql.AppendLine(" '" & PI_HdStruct.TAN_CD & "', ")
            strSql.AppendLine(" '" & PI_HdStruct.BUKA_CD & "', ")
            strSql.AppendLine(" '" & PI_HdStruct.JIGYOU_CD & "', ")
            strSql.AppendLine(" '" & PI_HdStruct.PROJ_CD & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.KENMEI, False) & "', ")
            strSql.AppendLine(" '" & PI_HdStruct.CHOKUSO_CD & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.CHOKUSO_NM1, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.CHOKUSO_NM2, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.POST_NO, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.ADR1, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.ADR2, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.ADR3, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.ADR4, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.TELNO, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.FAXNO, False) & "', ")
            strSql.AppendLine(" '" & PI_HdStruct.SIME_YMD & "', ")
            strSql.AppendLine(" " & CStr(PI_HdStruct.KEIJO_FL) & ", ")
            strSql.AppendLine(" '" & PI_HdStruct.TEKI_CD & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.TEKI_NM1, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.TEKI_NM2, False) & "', ")
            strSql.AppendLine(" '" & PI_HdStruct.TUKA_CD & "', ")
            strSql.AppendLine(" " & PI_HdStruct.RATE & ", ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.SHIP_VIA, False) & "', ")
            strSql.AppendLine(" " & CStr(PI_HdStruct.SIR_DEN_TYPE_FL) & ", ")
            strSql.AppendLine(" " & PI_HdStruct.SIR_DATA_NO & ", ")
            strSql.AppendLine(" " & PI_HdStruct.SIR_DEN_NO & ", ")
            strSql.AppendLine(" " & PI_HdStruct.URI_DATA_NO & ", ")
            strSql.AppendLine(" " & PI_HdStruct.URI_DEN_NO & ", ")
            strSql.AppendLine(" " & PI_HdStruct.HAIFU_SUMI_FL & ", ")
            strSql.AppendLine(" '" & PI_HdStruct.HAIFU_MEI_SEQ & "', ")   '明細Noでカンマ区切りで格納
            strSql.AppendLine(" '" & PI_HdStruct.HAIFU_MEI_KANZEI & "', ")   '明細Noでカンマ区切りで格納
            strSql.AppendLine(" '" & PI_HdStruct.HAIFU_MEI_KEIHI & "', ")   '明細Noでカンマ区切りで格納
            strSql.AppendLine(" '" & PI_HdStruct.HAIFU_MEI_SONOTA & "', ")   '明細Noでカンマ区切りで格納
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.MEMO, False) & "', ")
            strSql.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.FILE_PATH, False) & "', ")
            strSql.AppendLine(" " & PI_HdStruct.CHECK_FL & ", ")
            strSql.AppendLine(" " & PI_HdStruct.DEN_FL & ", ")
            strSql.AppendLine(" " & CStr(PI_HdStruct.TENSO_FL) & ", ")
            strSql.AppendLine(" " & PI_HdStruct.SIH_FL & ", ")
            strSql.AppendLine(" " & PI_HdStruct.IMPORT_FL & ", ")
            '伝票取引金額と行数を取得する
            Dim w_TotKin As Integer = 0
            ' w_LineCnt accumulates the Decimal amount and is written into the TOTAL_KIN slot.
            ' w_TotKin counts rows and is written into the LINE_CNT slot, since the values follow
            ' the column list by position.
            Dim w_LineCnt As Decimal = 0D
            Dim i As Integer
            For i = 0 To PI_HdStruct.Bd.Count - 1

                ' Only rows whose KousinSiji is Add or Upd are considered. Inside that, rows with
                ' DelChk set contribute neither amount nor count.
                If PI_HdStruct.Bd(i).KousinSiji = enmKouSiji.Add Or
                   PI_HdStruct.Bd(i).KousinSiji = enmKouSiji.Upd Then

                    If Not PI_HdStruct.Bd(i).DelChk Then
                        '伝票取引金額　計算(税抜 + 一括間税)
                        w_LineCnt += (PI_HdStruct.Bd(i).ZEIOFF + PI_HdStruct.Bd(i).IKKATUZEI)
                    End If
                    If Not PI_HdStruct.Bd(i).DelChk Then
                        ' Rows with DENKU_CD 995, 997 or 996 are always counted. Every other row
                        ' is counted only when its LINE_NO is below gunyNEBIKI_LAST_LINE_NO, but
                        ' its amount is added either way.
                        If PI_HdStruct.Bd(i).DENKU_CD = "995" Or
                            PI_HdStruct.Bd(i).DENKU_CD = "997" Or
                            PI_HdStruct.Bd(i).DENKU_CD = "996" Then
                            w_TotKin += 1
                        Else
                            '明細行(値引き行を除く)
                            If PI_HdStruct.Bd(i).LINE_NO < gunyNEBIKI_LAST_LINE_NO Then
                                w_TotKin += 1
                            End If
                        End If
                    End If
                End If

            Next
            ' Example: row A is Add with ZEIOFF 1000, IKKATUZEI 100 and a LINE_NO below the limit.
            ' Row B is Upd with 200 and 20 and DENKU_CD 995. Row C is Add with DelChk set. The
            ' amount is 1320 and the count is 2, so 1320 goes to TOTAL_KIN and 2 to LINE_CNT.
            strSql.AppendLine(" " & w_LineCnt & ", ")
            strSql.AppendLine(" " & w_TotKin & ", ")
            ' The program ID goes through the one-argument Com06_ForSql overload. The terminal
            ' name is inserted directly as an N'' literal.
            strSql.AppendLine(" '" & Com06.Com06_ForSql(gstrPgID) & "', ")
            strSql.AppendLine(" N'" & gstrTanmatuName & "', ")
            ' PI_MntYmd fills TRK_YMD, MNT_YMD and CHG_YMD, so a new header starts with identical
            ' registration, maintenance and change dates.
            strSql.AppendLine(" '" & PI_MntYmd & "', ")
            strSql.AppendLine(" '" & PI_MntYmd & "', ")
            strSql.AppendLine(" '" & PI_MntYmd & "', ")
            ' Unlike the update methods, which use gstrInpMan, the insert takes the input person
            ' from the structure's INPMAN.
            strSql.AppendLine(" '" & PI_HdStruct.INPMAN & "', ")
            ' New headers start with CNTER at 0. The update methods in this class raise counters
            ' by one per change.
            strSql.AppendLine(" " & CStr(0) & " ")          'カウンター
            strSql.AppendLine(") ")

            'SQLの発行
            Dim U_Cnt As Integer = 0
            U_Err = m_Com01.RunSql(strSql.ToString, U_Cnt)

            ' PrKeyErr is checked before the lock and generic cases, so a duplicate primary key
            ' gets its own message that names the DATA_NO.
            If U_Err = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf &
                            "(仕入データヘッダ　データNo[" & CStr(PI_HdStruct.DATA_NO) & "])"
                GoTo F_ENDS
            ElseIf U_Err = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf &
                            "(仕入データヘッダ　データNo[" & CStr(PI_HdStruct.DATA_NO) & "])"
                GoTo F_ENDS
            ElseIf U_Err <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "仕入データヘッダの追加に失敗しました。" & vbCrLf &
                            "(仕入データヘッダ　データNo[" & CStr(PI_HdStruct.DATA_NO) & "])"
                GoTo F_ENDS
            Else
                ' PO_DenNoMsg is filled only on this success branch, so it stays empty on every
                ' failure and on an exception.
                PO_DenNoMsg = "登録した伝票Noは" & vbCrLf & "[" & PI_HdStruct.DEN_NO & "]です。"
            End If

            RET = 0

        Catch ex As Exception
            ' エラー
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try

F_ENDS:
        Return (RET)

    End Function

End Class
