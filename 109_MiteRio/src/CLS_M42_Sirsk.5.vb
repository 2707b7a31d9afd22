' Checks supplier master records in M42_SIRSK before they are deleted or saved. It does this by
' running queries through m_Com01.ExecuteAdapter and by validating the fields of a gtypSirsk
' structure. Every query is limited to the company in gstrKaiCd, so usage and duplicates are only
' looked for within one company. The query methods share one convention: Ok is handled as "rows
' found", Inv as "no rows", and any other result as a failure. They return integer codes and put
' message text in ByRef outputs. FncErrCheck also rewrites parts of the structure it receives, so
' callers should use the structure as it is after the call.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text
Imports FKCom.M01
Imports FKCom.M03
Imports FKCom.M11
Imports FKCom.M51
Imports FKMtDsp.M96
Imports FKMtMCom.M97
Imports FsCom.Fs01.FsCom01
Imports FK01.Form_Com.Com06

Partial Public Class CLS_M42_Sirsk

    '----------------------------------------------------------------------
    '　機能：削除時の使用チェック
    '　引数：IN:　PI_DelCd    - 削除対象コード
    '　　　：OUT: PO_ErrMsg   - エラーNG時のエラーメッセージ
    '　戻値：INTEGER 0:削除OK　9:削除NG　-255 : Exception 発生
    '----------------------------------------------------------------------
    Public Function FncDeleteCheck(ByVal PI_DelCd As String, ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As String
        Dim rsDEL As DataSet = Nothing
        Dim iERRCD As Com01Def.Com01Err

        ' Each entry holds a table, its display name for messages, and the column that may hold
        ' the code. The list is scanned in order and the first hit stops the scan, so that entry
        ' decides the message.
        Dim u As typDelCheck
        Dim DelChkTbl As New List(Of typDelCheck)
        ' iRET stays -255 unless every query finds nothing. A blocked delete, a failed query and
        ' an exception all return -255 and differ only in PO_ErrMsg.
        Dim iRET As Integer = -255

        Try
            PO_ErrMsg = ""

            u = New typDelCheck
            u.SetValue("D02_MIT_BD", "見積データ", "SIRSK_CD")
            DelChkTbl.Add(u)

            u = New typDelCheck
            u.SetValue("D07_JYU_BD", "受注データ", "SIRSK_CD")
            DelChkTbl.Add(u)

            u = New typDelCheck
            u.SetValue("D21_HTU_HD", "発注データ", "SIRSK_CD")
            DelChkTbl.Add(u)

            u = New typDelCheck
            u.SetValue("D31_SIR_HD", "仕入データ", "SIRSK_CD")
            DelChkTbl.Add(u)

            u = New typDelCheck
            u.SetValue("D81_SHA_HD", "支払データ", "SIRSK_CD")
            DelChkTbl.Add(u)

            u = New typDelCheck
            ' For the customer master the code is looked for in SOUSAI_SIRSK_CD instead of
            ' SIRSK_CD.
            u.SetValue("M32_TOKSK", "得意先マスタ", "SOUSAI_SIRSK_CD")
            DelChkTbl.Add(u)

            u = New typDelCheck
            u.SetValue("M34_CHOKUSOSAKI", "直送先マスタ", "SIRSK_CD")
            DelChkTbl.Add(u)

            u = New typDelCheck
            u.SetValue("M52_HIN", "商品マスタ", "SIRSK_CD")
            DelChkTbl.Add(u)

            ' D31 and D81 are listed twice, once for SIRSK_CD and once for SIHSK_CD, so a code
            ' used in either role blocks deletion.
            u = New typDelCheck
            u.SetValue("D31_SIR_HD", "仕入データ", "SIHSK_CD")
            DelChkTbl.Add(u)

            u = New typDelCheck
            u.SetValue("D81_SHA_HD", "支払データ", "SIHSK_CD")
            DelChkTbl.Add(u)

            For i As Integer = 0 To DelChkTbl.Count - 1
                '削除対象のコードデータ検索
                strSQL = ""
                ' Only existence matters, so the matched column itself is selected. Both values
                ' pass through Com06_ForSql before being placed between quotes.
                strSQL = "SELECT " & DelChkTbl(i).ColNm & " FROM " & DelChkTbl(i).tblNm & " WHERE "
                strSQL &= DelChkTbl(i).ColNm & " = '" & Com06_ForSql(PI_DelCd, False) & "' "
                strSQL &= " AND KAISYA_CD = '" & Com06_ForSql(gstrKaiCd, False) & "' "

                rsDEL = New DataSet
                iERRCD = m_Com01.ExecuteAdapter(strSQL, rsDEL, "")
                ' Ok ends the scan with a "in use" message, Inv moves on to the next table, and
                ' any other result ends the scan with a failure message.
                If iERRCD = Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "この仕入先は" & DelChkTbl(i).tblJpnNm & _
                                "で仕入先または支払先として使用されているため削除できません(仕入先コード[" & PI_DelCd & "])"
                    Exit Try
                ElseIf iERRCD <> Com01Def.Com01Err.Inv Then
                    PO_ErrMsg = DelChkTbl(i).tblJpnNm & "での使用チェックに失敗しました(仕入先コード[" & PI_DelCd & "])"
                    Exit Try
                Else
                    ' The DataSet is disposed only on the Inv path before the next iteration
                    ' replaces rsDEL.
                    rsDEL.Dispose()
                End If
            Next

            '削除対象のコードデータ検索
            strSQL = ""
            ' After the ten tables, other suppliers that name this code as their SIHSK_CD also
            ' block deletion. SIRSK_CD <> excludes the record itself, so a supplier that is its
            ' own payment destination does not block itself.
            strSQL = "SELECT SIRSK_CD, SIRSK_NM1 FROM M42_SIRSK "
            strSQL &= " WHERE SIHSK_CD = '" & Com06_ForSql(PI_DelCd, False) & "' AND SIRSK_CD <>  '" & Com06_ForSql(PI_DelCd, False) & "'"
            strSQL &= " AND KAISYA_CD = '" & Com06_ForSql(gstrKaiCd, False) & "' "


            rsDEL = New DataSet
            iERRCD = m_Com01.ExecuteAdapter(strSQL, rsDEL, "")
            If iERRCD = Com01Def.Com01Err.Ok Then
                ' Only the first returned row is named in the message. This query has no ORDER BY,
                ' so which row that is depends on the database.
                PO_ErrMsg = "この仕入先は" & rsDEL.Tables(0).Rows(0).Item("SIRSK_CD") & " " & rsDEL.Tables(0).Rows(0).Item("SIRSK_NM1") & _
                            "で支払先に指定されているため削除できません(仕入先コード[" & PI_DelCd & "])"
            ElseIf iERRCD <> Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "支払先使用チェックに失敗しました(仕入先コード[" & PI_DelCd & "])"
            Else
                rsDEL.Dispose()

                ' Reached only when all ten table checks and this query returned Inv.
                iRET = 0        '戻り値(0:正常終了)
            End If
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with this class name
            ' and method name after the exception text.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try

        FncDeleteCheck = iRET
    End Function

    '------------------------------------------------------------------------------------------
    '　機能：支払先としての使用チェック
    '　引数：IN　PI_SirskCd     - 対象コード
    '              OUT: PO_SiyoSirskCdRm - 検索時エラーNG時の MSG
    '              OUT: PO_ErrMsg    - 検索時エラーNG時の MSG
    '　戻値：INTEGER 0:正常　-100:親フラグ、支払先コードの重複　-255 : Exception 発生
    '------------------------------------------------------------------------------------------
    Public Function FncCheckOyaSiyo(ByRef PI_SirskCd As String, ByRef PO_SiyoSirskCdRm As String, ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As String
        Dim rsDEL As DataSet = Nothing
        Dim iERRCD As Com01Def.Com01Err
        ' -255 is kept for query failures and exceptions. Only the Select below sets 0 or -100.
        Dim iRET As Integer = -255      'Return用

        Try
            'メンバー初期化
            PO_ErrMsg = ""

            '親データがすでにあるかチェック
            strSQL = ""
            strSQL &= "SELECT"
            strSQL &= " SIRSK_CD, SIRSK_RM "
            strSQL &= "FROM "
            strSQL &= " M42_SIRSK "
            strSQL &= "WHERE "
            ' Finds other suppliers of the same company whose SIHSK_CD equals PI_SirskCd, that is,
            ' records using it as their payment destination.
            strSQL &= " SIRSK_CD <> '" & Com06_ForSql(PI_SirskCd, False) & "' AND "
            strSQL &= " SIHSK_CD = '" & Com06_ForSql(PI_SirskCd, False) & "' AND "
            strSQL &= " KAISYA_CD = '" & Com06_ForSql(gstrKaiCd, False) & "' "
            ' Ordering by SIRSK_CD makes the reported record the lowest code. For example, if A002
            ' and A005 both point at A001, A002 is reported.
            strSQL &= "ORDER BY SIRSK_CD "

            rsDEL = New DataSet
            iERRCD = m_Com01.ExecuteAdapter(strSQL, rsDEL, "")
            Select Case iERRCD
                Case Com01Def.Com01Err.Ok
                    ' PO_SiyoSirskCdRm is written only here and is not cleared at the start. On 0
                    ' or failure it keeps whatever the caller passed in.
                    PO_SiyoSirskCdRm = rsDEL.Tables(0).Rows(0).Item("SIRSK_CD") & " : " & rsDEL.Tables(0).Rows(0).Item("SIRSK_RM")
                    iRET = -100        '戻り値(-100:データの重複した)
                    Exit Try
                Case Com01Def.Com01Err.Inv
                    iRET = 0       '戻り値(0:データなし)
                    Exit Try
                Case Else
                    PO_ErrMsg = PI_SirskCd & "を支払先に使用しているデータの取得に失敗しました"
                    Exit Try
            End Select

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            Exit Try
        Finally
            Try
                ' Disposes whichever DataSet was created last. The inner Try swallows disposal
                ' errors so the return value already set is kept.
                If rsDEL IsNot Nothing Then rsDEL.Dispose()
            Catch ex As Exception
            End Try
        End Try

        FncCheckOyaSiyo = iRET
    End Function

    '------------------------------------------------------------------------------------------
    '　機能：弥生補助の重複チェック
    '　引数：IN　PI_SirskCd     - 対象コード
    '        IN　PI_Hjo        - 弥生補助
    '        OUT: PO_SiyoSirskCdRm - 検索時エラーNG時の MSG
    '        OUT: PO_ErrMsg    - 検索時エラーNG時の MSG
    '　戻値：INTEGER 0:正常　-100:親フラグ、弥生補助の重複　-255 : Exception 発生
    '------------------------------------------------------------------------------------------
    Public Function FncCheckYayoiHjo(ByRef PI_SirskCd As String, ByRef PI_Hjo As String, _
                                    ByRef PO_SiyoSirskCdRm As String, ByRef PO_ErrMsg As String) As Integer
        Dim sbSQL As New System.Text.StringBuilder()
        Dim rsDEL As DataSet = Nothing
        Dim iERRCD As Com01Def.Com01Err
        ' Returns 0 when the value is unchanged or unique, -100 when another record uses it, and
        ' -255 on failure or exception.
        Dim iRET As Integer = -255     'Return用

        Try
            'メンバー初期化
            PO_SiyoSirskCdRm = ""
            PO_ErrMsg = ""

            '登録前の値を取得
            sbSQL.Length = 0
            ' The first query reads the value already stored for this supplier, so an unchanged
            ' value skips the duplicate search.
            sbSQL.AppendLine("SELECT YAYOI_HJO FROM M42_SIRSK WHERE ")
            sbSQL.AppendLine(" SIRSK_CD = '" & Com06_ForSql(PI_SirskCd, False) & "' AND ")
            sbSQL.AppendLine(" KAISYA_CD = '" & Com06_ForSql(FK01.gstrKaiCd, False) & "' ")

            rsDEL = New DataSet
            iERRCD = m_Com01.ExecuteAdapter(sbSQL.ToString, rsDEL, "")
            Select Case iERRCD
                Case Com01Def.Com01Err.Ok
                    ' Both sides are trimmed, so a stored "H01  " and an input "H01" count as
                    ' unchanged and return 0. A DBNull in the column makes CStr throw, which ends
                    ' in the Catch with -255.
                    If PI_Hjo.Trim = CStr(rsDEL.Tables(0).Rows(0).Item("YAYOI_HJO")).Trim Then
                        '登録前と同じ場合は、重複チェックを行う必要がない
                        iRET = 0
                        Exit Try
                    Else
                        '登録前と異なる場合は、重複チェックを行う。以下へ・・・
                    End If
                ' Inv means no stored row for this code, as for a new supplier, so the duplicate
                ' search runs.
                Case Com01Def.Com01Err.Inv
                    '次の処理へ（重複チェック）
                Case Else
                    PO_ErrMsg = "弥生補助の登録前の値取得に失敗しました"
                    Exit Try
            End Select

            '弥生補助の重複をチェック
            rsDEL.Dispose()

            ' The builder is emptied and reused for the second query.
            sbSQL.Length = 0
            sbSQL.AppendLine("SELECT")
            sbSQL.AppendLine(" SIRSK_CD, SIRSK_RM ")
            sbSQL.AppendLine("FROM ")
            sbSQL.AppendLine(" M42_SIRSK ")
            sbSQL.AppendLine("WHERE ")
            sbSQL.AppendLine(" SIRSK_CD <> '" & Com06_ForSql(PI_SirskCd, False) & "' AND ")
            ' Only other records with OYA_FL = 1 and SIYO_KBN = 1 count as duplicates. PI_Hjo is
            ' compared here as given, without the Trim used above.
            sbSQL.AppendLine(" OYA_FL = " & 1 & " AND ")
            sbSQL.AppendLine(" SIYO_KBN = " & 1 & " AND ")
            sbSQL.AppendLine(" YAYOI_HJO = '" & Com06_ForSql(PI_Hjo, False) & "' AND ")
            sbSQL.AppendLine(" KAISYA_CD = '" & Com06_ForSql(gstrKaiCd, False) & "' ")
            sbSQL.AppendLine("ORDER BY SIRSK_CD ")

            rsDEL = New DataSet
            iERRCD = m_Com01.ExecuteAdapter(sbSQL.ToString, rsDEL, "")
            Select Case iERRCD
                Case Com01Def.Com01Err.Ok
                    ' The lowest conflicting SIRSK_CD is reported as "code : short name" and the
                    ' method returns -100.
                    PO_SiyoSirskCdRm = rsDEL.Tables(0).Rows(0).Item("SIRSK_CD") & " : " & rsDEL.Tables(0).Rows(0).Item("SIRSK_RM")
                    iRET = -100        '戻り値(-100:データの重複した)
                    Exit Try
                Case Com01Def.Com01Err.Inv
                    iRET = 0       '戻り値(0:データなし)
                    Exit Try
                Case Else
                    PO_ErrMsg = "弥生補助の重複データ取得に失敗しました"
                    Exit Try
            End Select

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            Exit Try
        Finally
            Try
                If rsDEL IsNot Nothing Then rsDEL.Dispose()
            Catch ex As Exception
            End Try
        End Try

        FncCheckYayoiHjo = iRET
    End Function

    '------------------------------------------------------------------------------------------
    '　機能：奉行取引先重複チェック
    '　引数：IN　PI_SirskCd     - 対象コード
    '        IN　PI_Torisk     - 奉行取引先
    '        OUT: PO_SiyoSirskCdRm - 検索時エラーNG時の MSG
    '        OUT: PO_ErrMsg    - 検索時エラーNG時の MSG
    '　戻値：INTEGER 0:正常　-100:親フラグ、奉行取引先の重複　-255 : Exception 発生
    '------------------------------------------------------------------------------------------
    Public Function FncCheckBugyoTorisk(ByRef PI_SirskCd As String, ByRef PI_Torisk As String, _
                                    ByRef PO_SiyoSirskCdRm As String, ByRef PO_ErrMsg As String) As Integer
        ' Same two-step pattern as FncCheckYayoiHjo, applied to BUGYO_TORISK. An unchanged stored
        ' value returns 0 at once; otherwise other records with OYA_FL = 1 and SIYO_KBN = 1
        ' holding the same value are searched.
        Dim sbSQL As New System.Text.StringBuilder()
        Dim rsDEL As DataSet = Nothing
        Dim iERRCD As Com01Def.Com01Err
        Dim iRET As Integer = -255     'Return用

        Try
            'メンバー初期化
            PO_SiyoSirskCdRm = ""
            PO_ErrMsg = ""

            '登録前の値を取得
            sbSQL.Length = 0
            sbSQL.AppendLine("SELECT BUGYO_TORISK FROM M42_SIRSK WHERE ")
            sbSQL.AppendLine(" SIRSK_CD = '" & Com06_ForSql(PI_SirskCd, False) & "' AND ")
            sbSQL.AppendLine(" KAISYA_CD = '" & Com06_ForSql(FK01.gstrKaiCd, False) & "' ")

            rsDEL = New DataSet
            iERRCD = m_Com01.ExecuteAdapter(sbSQL.ToString, rsDEL, "")
            Select Case iERRCD
                Case Com01Def.Com01Err.Ok
                    ' Trimmed comparison with the stored value. A DBNull there throws inside CStr
                    ' and returns -255 through the Catch.
                    If PI_Torisk.Trim = CStr(rsDEL.Tables(0).Rows(0).Item("BUGYO_TORISK")).Trim Then
                        '登録前と同じ場合は、重複チェックを行う必要がない
                        iRET = 0
                        Exit Try
                    Else
                        '登録前と異なる場合は、重複チェックを行う。以下へ・・・
                    End If
                Case Com01Def.Com01Err.Inv
                    '次の処理へ（重複チェック）
                Case Else
                    PO_ErrMsg = "奉行取引先の登録前の値取得に失敗しました"
                    Exit Try
            End Select

            '奉行取引先の重複をチェック
            rsDEL.Dispose()

            sbSQL.Length = 0
            sbSQL.AppendLine("SELECT")
            sbSQL.AppendLine(" SIRSK_CD, SIRSK_RM ")
            sbSQL.AppendLine("FROM ")
            sbSQL.AppendLine(" M42_SIRSK ")
            sbSQL.AppendLine("WHERE ")
            sbSQL.AppendLine(" SIRSK_CD <> '" & Com06_ForSql(PI_SirskCd, False) & "' AND ")
            ' Only records flagged OYA_FL = 1 and SIYO_KBN = 1 take part, and the record being
            ' edited is excluded by SIRSK_CD <>.
            sbSQL.AppendLine(" OYA_FL = " & 1 & " AND ")
            sbSQL.AppendLine(" SIYO_KBN = " & 1 & " AND ")
            sbSQL.AppendLine(" BUGYO_TORISK = '" & Com06_ForSql(PI_Torisk, False) & "' AND ")
            sbSQL.AppendLine(" KAISYA_CD = '" & Com06_ForSql(gstrKaiCd, False) & "' ")
            sbSQL.AppendLine("ORDER BY SIRSK_CD ")

            rsDEL = New DataSet
            iERRCD = m_Com01.ExecuteAdapter(sbSQL.ToString, rsDEL, "")
            Select Case iERRCD
                Case Com01Def.Com01Err.Ok
                    PO_SiyoSirskCdRm = rsDEL.Tables(0).Rows(0).Item("SIRSK_CD") & " : " & rsDEL.Tables(0).Rows(0).Item("SIRSK_RM")
                    iRET = -100        '戻り値(-100:データの重複した)
                    Exit Try
                Case Com01Def.Com01Err.Inv
                    iRET = 0       '戻り値(0:データなし)
                    Exit Try
                Case Else
                    PO_ErrMsg = "奉行取引先の重複データ取得に失敗しました"
                    Exit Try
            End Select

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            Exit Try
        Finally
            Try
                ' Whichever DataSet is still held is disposed, and a failure while disposing does
                ' not change iRET.
                If rsDEL IsNot Nothing Then rsDEL.Dispose()
            Catch ex As Exception
            End Try
        End Try

        FncCheckBugyoTorisk = iRET
    End Function

    '------------------------------------------------------------------------------------------
    '　機能：大蔵大臣補助の重複チェック
    '　引数：IN　PI_SirskCd     - 対象コード
    '        IN　PI_Hjo        - 大蔵大臣補助
    '        OUT: PO_SiyoSirskCdRm - 検索時エラーNG時の MSG
    '        OUT: PO_ErrMsg    - 検索時エラーNG時の MSG
    '　戻値：INTEGER 0:正常　-100:親フラグ、大蔵大臣補助の重複　-255 : Exception 発生
    '------------------------------------------------------------------------------------------
    Public Function FncCheckDaijinHjo(ByRef PI_SirskCd As String, ByRef PI_Hjo As String, _
                                    ByRef PO_SiyoSirskCdRm As String, ByRef PO_ErrMsg As String) As Integer
        ' Same two-step pattern again, for DAIJIN_HJO. The stored value is read first, and the
        ' duplicate search runs only when the value changed or no row exists.
        Dim sbSQL As New System.Text.StringBuilder()
        Dim rsDEL As DataSet = Nothing
        Dim iERRCD As Com01Def.Com01Err
        Dim iRET As Integer = -255     'Return用

        Try
            'メンバー初期化
            PO_SiyoSirskCdRm = ""
            PO_ErrMsg = ""

            '登録前の値を取得
            sbSQL.Length = 0
            sbSQL.AppendLine("SELECT DAIJIN_HJO FROM M42_SIRSK WHERE ")
            sbSQL.AppendLine(" SIRSK_CD = '" & Com06_ForSql(PI_SirskCd, False) & "' AND ")
            sbSQL.AppendLine(" KAISYA_CD = '" & Com06_ForSql(FK01.gstrKaiCd, False) & "' ")

            rsDEL = New DataSet
            iERRCD = m_Com01.ExecuteAdapter(sbSQL.ToString, rsDEL, "")
            Select Case iERRCD
                Case Com01Def.Com01Err.Ok
                    ' An equal trimmed value returns 0 without the second query. A DBNull stored
                    ' value throws and returns -255.
                    If PI_Hjo.Trim = CStr(rsDEL.Tables(0).Rows(0).Item("DAIJIN_HJO")).Trim Then
                        '登録前と同じ場合は、重複チェックを行う必要がない
                        iRET = 0
                        Exit Try
                    Else
                        '登録前と異なる場合は、重複チェックを行う。以下へ・・・
                    End If
                Case Com01Def.Com01Err.Inv
                    '次の処理へ（重複チェック）
                Case Else
                    PO_ErrMsg = "大蔵大臣補助の登録前の値取得に失敗しました"
                    Exit Try
            End Select

            '大蔵大臣補助の重複をチェック
            rsDEL.Dispose()

            sbSQL.Length = 0
            sbSQL.AppendLine("SELECT")
            sbSQL.AppendLine(" SIRSK_CD, SIRSK_RM ")
            sbSQL.AppendLine("FROM ")
            sbSQL.AppendLine(" M42_SIRSK ")
            sbSQL.AppendLine("WHERE ")
            sbSQL.AppendLine(" SIRSK_CD <> '" & Com06_ForSql(PI_SirskCd, False) & "' AND ")
            sbSQL.AppendLine(" OYA_FL = " & 1 & " AND ")
            sbSQL.AppendLine(" SIYO_KBN = " & 1 & " AND ")
            ' A match here on another active record with OYA_FL = 1 makes the method return -100
            ' and name that record.
            sbSQL.AppendLine(" DAIJIN_HJO = '" & Com06_ForSql(PI_Hjo, False) & "' AND ")
            sbSQL.AppendLine(" KAISYA_CD = '" & Com06_ForSql(gstrKaiCd, False) & "' ")
            sbSQL.AppendLine("ORDER BY SIRSK_CD ")

            rsDEL = New DataSet
            iERRCD = m_Com01.ExecuteAdapter(sbSQL.ToString, rsDEL, "")
            Select Case iERRCD
                Case Com01Def.Com01Err.Ok
                    PO_SiyoSirskCdRm = rsDEL.Tables(0).Rows(0).Item("SIRSK_CD") & " : " & rsDEL.Tables(0).Rows(0).Item("SIRSK_RM")
                    iRET = -100        '戻り値(-100:データの重複した)
                    Exit Try
                Case Com01Def.Com01Err.Inv
                    iRET = 0       '戻り値(0:データなし)
                    Exit Try
                Case Else
                    PO_ErrMsg = "大蔵大臣補助の重複データ取得に失敗しました"
                    Exit Try
            End Select

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            Exit Try
        Finally
            Try
                If rsDEL IsNot Nothing Then rsDEL.Dispose()
            Catch ex As Exception
            End Try
        End Try

        FncCheckDaijinHjo = iRET
    End Function

    '----------------------------------------------------------------------
    '　機能：各項目のデータ存在チェック
    '　引数：IN: PI_Struct    - 画面情報
    '　　　：OUT: PO_ErrMsg   - エラーNG時のエラーメッセージ
    '　戻値：a.各項目のデータエラーを返す。なければ0件を返す。
    '　　　：b.Exception Error -1件を返す。
    '----------------------------------------------------------------------
    Public Function FncErrCheck(ByRef PI_Struct As gtypSirsk, ByRef PO_ErrMsg As String) As List(Of MstDef.gtypMstErrCheck)
        ' Each failed rule adds one entry of field key and message. Several entries may share a
        ' key; for example, both tax rules below report under TAX_PROC_FL.
        Dim oBuf As New List(Of MstDef.gtypMstErrCheck)
        Dim u As MstDef.gtypMstErrCheck

        Try
            PO_ErrMsg = ""

            '仕入先コード
            If PI_Struct.CD.Trim = "" Then
                u = New MstDef.gtypMstErrCheck
                u.SetValue("CD", "仕入先コードが指定されていません")
                oBuf.Add(u)
            End If

            '仕入先名１
            If PI_Struct.NM1.Trim = "" Then
                u = New MstDef.gtypMstErrCheck
                u.SetValue("NM1", "仕入先名１が指定されていません")
                oBuf.Add(u)
            End If

            '仕入先略名
            If PI_Struct.RM.Trim = "" Then
                u = New MstDef.gtypMstErrCheck
                u.SetValue("RM", "仕入先略名が指定されていません")
                oBuf.Add(u)
            End If

            '通貨コード
            If PI_Struct.GAIKOKU_FL = genmGaikokuFl.Uti Then
                PI_Struct.TUKA_CD = "JPY"
            End If
            If PI_Struct.TUKA_CD = "" Then
                u = New MstDef.gtypMstErrCheck
                u.SetValue("TUKA_CD", "通貨コードが指定されていません")
                oBuf.Add(u)
            End If

            '営業担当者コード
            If PI_Struct.EIG_TNT_CD.Trim = "" Then
                u = New MstDef.gtypMstErrCheck
                u.SetValue("EIG_TNT_CD", "営業担当者コードが指定されていません")
                oBuf.Add(u)
            End If

            '支払先コード 
            If PI_Struct.SIHSK_CD.Trim = "" Then
                '親コードだよ
                PI_Struct.OYA_FL = genmOyaFl.Oya
                ' A blank payment destination makes the record its own: SIHSK_CD becomes CD and
                ' OYA_FL becomes Oya. This comes before the OYA_FL test below, so such records
                ' also get the closing-day checks.
                PI_Struct.SIHSK_CD = PI_Struct.CD
            End If

            '現掛区分に現金が設定されていて税処理区分に請求書基本（外税）が設定されていればエラーとする
            If PI_Struct.TAX_PROC_FL = genmTaxProcFl.SeiqSoto And PI_Struct.GENKAKE_FL = genmGenKakeFl.Cash Then
                u = New MstDef.gtypMstErrCheck
                u.SetValue("TAX_PROC_FL", "税処理区分が支払時外税の時、現掛区分に現金は登録できません")
                oBuf.Add(u)
            End If

            '締処理区分 = 都度支払 AND 税処理区分 = 請求書基本（外税）の場合エラーとする
            If PI_Struct.SIME_TYPE = genmSimeType.Tudo And PI_Struct.TAX_PROC_FL = genmTaxProcFl.SeiqSoto Then
                u = New MstDef.gtypMstErrCheck
                u.SetValue("TAX_PROC_FL", "都度支払 かつ 税処理区分＝支払時外税 の組み合わせは登録できません")
                oBuf.Add(u)
            End If

            ' Only records with OYA_FL = Oya are checked for closing days and payment method
            ' codes. Other records skip all of the following rules.
            If PI_Struct.OYA_FL = genmOyaFl.Oya Then
                '親コードの時、締日チェック

                Select Case PI_Struct.SIME_TYPE
                    Case genmSimeType.Tuki
                        ' Example: days 10, 20, 15 give Max(10, 20) = 20 >= 15, which is an error.
                        ' Days 10, 0, 0 pass, because a zero second or third day skips its
                        ' comparison.
                        If (PI_Struct.SIME_YMD2 <> 0 And PI_Struct.SIME_YMD1 >= PI_Struct.SIME_YMD2) Or (PI_Struct.SIME_YMD3 <> 0 And Math.Max(PI_Struct.SIME_YMD1, PI_Struct.SIME_YMD2) >= PI_Struct.SIME_YMD3) Then
                            u = New MstDef.gtypMstErrCheck
                            u.SetValue("SIME_YMD1", "締日は　締日1＜締日2＜締日3　でなければいけません")
                            oBuf.Add(u)
                        End If
                        ' The first day accepts 1 to 27 or 99. The second and third days below
                        ' also accept 0, which later steps treat as not set.
                        If (PI_Struct.SIME_YMD1 < 1 Or PI_Struct.SIME_YMD1 > 27) And PI_Struct.SIME_YMD1 <> 99 Then
                            u = New MstDef.gtypMstErrCheck
                            u.SetValue("SIME_YMD1", "月締の場合、締日１は 1～27または99 のみ設定可能です")
                            oBuf.Add(u)
                        End If
                        If (PI_Struct.SIME_YMD2 < 0 Or PI_Struct.SIME_YMD2 > 27) And PI_Struct.SIME_YMD2 <> 99 Then
                            u = New MstDef.gtypMstErrCheck
                            u.SetValue("SIME_YMD2", "月締の場合、締日２は 0～27または99 のみ設定可能です")
                            oBuf.Add(u)
                        End If
                        ' A zero second day clears its payment method code, so the code check
                        ' further down never asks for one.
                        If PI_Struct.SIME_YMD2 = 0 Then PI_Struct.KAISYU_CD2 = ""
                        If (PI_Struct.SIME_YMD3 < 0 Or PI_Struct.SIME_YMD3 > 27) And PI_Struct.SIME_YMD3 <> 99 Then
                            u = New MstDef.gtypMstErrCheck
                            u.SetValue("SIME_YMD3", "月締の場合、締日３は 0～27または99 のみ設定可能です")
                            oBuf.Add(u)
                        End If
                        If PI_Struct.SIME_YMD3 = 0 Then PI_Struct.KAISYU_CD3 = ""

                        ' Monthly records clear the per-transaction code, which is used only
                        ' outside the monthly and weekly types.
                        PI_Struct.KAISYU_CD_TUDO = ""
                    Case genmSimeType.Syu
                        ' For weekly closing only 91 to 97 are accepted as the first day.
                        If PI_Struct.SIME_YMD1 < 91 Or PI_Struct.SIME_YMD1 > 97 Then
                            u = New MstDef.gtypMstErrCheck
                            u.SetValue("SIME_YMD1", "週締めの場合、締日１は 91～97 のみ設定可能です")
                            oBuf.Add(u)
                        End If
                        ' Weekly closing uses only the first day, so days 2 and 3 and their codes
                        ' are cleared. The later checks then skip them.
                        PI_Struct.SIME_YMD2 = 0
                        PI_Struct.SIME_YMD3 = 0
                        PI_Struct.KAISYU_CD2 = ""
                        PI_Struct.KAISYU_CD3 = ""

                        PI_Struct.KAISYU_CD_TUDO = ""
                    Case Else
                        '都度締の時   数値項目
                        PI_Struct.SIME_YMD1 = 0
                        PI_Struct.SIME_YMD2 = 0
                        PI_Struct.SIME_YMD3 = 0
                        '都度締の時   文字項目
                        PI_Struct.KAISYU_CD1 = ""
                        PI_Struct.KAISYU_CD2 = ""
                        PI_Struct.KAISYU_CD3 = ""
                End Select

                If PI_Struct.SIME_TYPE = genmSimeType.Tuki Or PI_Struct.SIME_TYPE = genmSimeType.Syu Then

                    If PI_Struct.SIME_TYPE = genmSimeType.Tudo And PI_Struct.KAISYU_CD_TUDO.Trim = "" Then
                        u = New MstDef.gtypMstErrCheck
                        u.SetValue("KAISYU_CD_TUDO", "都度請求の回収方法コードが設定されていません")
                        oBuf.Add(u)
                    End If

                    ' The first payment method code is always required for monthly and weekly
                    ' records.
                    If (PI_Struct.SIME_TYPE = genmSimeType.Tuki Or PI_Struct.SIME_TYPE = genmSimeType.Syu) And PI_Struct.KAISYU_CD1.Trim = "" Then
                        u = New MstDef.gtypMstErrCheck
                        u.SetValue("KAISYU_CD1", "締日１を設定する場合は決済方法コード１も設定が必要です")
                        oBuf.Add(u)
                    End If
                    ' These run after the clearing above, so a day left at 0 never requires its
                    ' code.
                    If PI_Struct.SIME_YMD2 <> 0 And PI_Struct.KAISYU_CD2.Trim = "" Then
                        u = New MstDef.gtypMstErrCheck
                        u.SetValue("KAISYU_CD2", "締日２を設定する場合は決済方法コード２も設定が必要です")
                        oBuf.Add(u)
                    End If
                    If PI_Struct.SIME_YMD3 <> 0 And PI_Struct.KAISYU_CD3.Trim = "" Then
                        u = New MstDef.gtypMstErrCheck
                        u.SetValue("KAISYU_CD3", "締日３を設定する場合は決済方法コード３も設定が必要です")
                        oBuf.Add(u)
                    End If
                Else
                    ' Reached for every type other than Tuki and Syu; here the per-transaction
                    ' code is the one required.
                    If PI_Struct.KAISYU_CD_TUDO = "" Then
                        u = New MstDef.gtypMstErrCheck
                        u.SetValue("KAISYU_CD_TUDO", "都度支払用の回収方法コードを設定してください")
                        oBuf.Add(u)
                    End If
                End If
            End If

        Catch ex As Exception
            ' On an exception the entries gathered so far are still returned, so callers must
            ' check PO_ErrMsg as well as the list.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try

        Return oBuf
    End Function
End Class
