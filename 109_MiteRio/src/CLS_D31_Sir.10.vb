' Updates one purchase-data body row in D32_SIR_BD, deletes one or all body rows of a data number,
' and copies a D31_SIR_HD header row into DR31_SIR_HD_LOG as a history record. Each function
' builds literal SQL text, doubling single quotes either directly with Replace or through
' Com06_ForSql. It runs the text through the shared m_Com01.RunSql and turns the returned Com01Err
' code into a message in PO_ErrMsg. Each function starts its return value at -255 and sets 0 only
' after a successful run, so an early Exit Function or a caught exception leaves -255 with
' PO_ErrMsg filled. The log insert also reads globals (gstrPgID, gstrTanmatuName, gstrInpMan,
' gunyAKAKUROTENKI_KBN) that must already be set by the caller's environment.
Option Explicit On

Imports System.Text

Partial Public Class CLS_D31_Sir

#Region "更新(UPDATE)関連処理"


    '********************************************************************************
    '* [機能]	指定された仕入データボディ(D32_SIR_BD)を更新する
    '* [戻値]	0:正常、-255:例外エラー
    '* [備考]
    '********************************************************************************
    Public Function Update_D32_SIR_BD _
        (ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, ByRef PI_BdStruct As gtypSirBd, _
        ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer

        ' Receives the row count from RunSql; the OK branch below checks it to tell a matched row
        ' from a key that matched nothing.
        Dim iCnt As Integer
        ' Preset failure value: only the assignment after the Select Case turns it into 0, so
        ' every Exit Function and the Catch path return -255.
        Update_D32_SIR_BD = -255

        Dim P_Sr As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""

            P_Sr.Length = 0
            P_Sr.AppendLine("UPDATE D32_SIR_BD SET ")
            P_Sr.AppendLine(" LINE_NO = " & PI_BdStruct.LINE_NO & ", ")
            ' String columns are embedded as quoted literals with embedded single quotes doubled
            ' (e.g. O'K becomes 'O''K'), while numeric members are concatenated without quotes.
            P_Sr.AppendLine(" DENKU_CD = '" & Replace(PI_BdStruct.DENKU_CD, "'", "''") & "', ")
            P_Sr.AppendLine(" JDATA_NO = " & PI_BdStruct.JDATA_NO & ", ")
            ' The order number is trimmed and then left-padded with spaces to 9 characters, so
            ' "123" is stored as six spaces followed by "123"; PadLeft never shortens, so a value
            ' longer than 9 characters is kept whole.
            P_Sr.AppendLine(" JYU_NO = '" & Com06_ForSql(PI_BdStruct.JYU_NO.Trim.PadLeft(9), False) & "', ")
            P_Sr.AppendLine(" JMEI_SEQ = " & PI_BdStruct.JMEI_SEQ & ", ")
            P_Sr.AppendLine(" HDATA_NO = " & PI_BdStruct.HDATA_NO & ", ")
            ' Same trim and 9-character left padding as JYU_NO, applied to HTU_NO.
            P_Sr.AppendLine(" HTU_NO = '" & Com06_ForSql(PI_BdStruct.HTU_NO.Trim.PadLeft(9), False) & "', ")
            P_Sr.AppendLine(" HMEI_SEQ = " & PI_BdStruct.HMEI_SEQ & ", ")
            P_Sr.AppendLine(" UDATA_NO = " & PI_BdStruct.UDATA_NO & ", ")
            P_Sr.AppendLine(" UMEI_SEQ = " & PI_BdStruct.UMEI_SEQ & ", ")
            P_Sr.AppendLine(" SOUKO_CD = '" & Replace(PI_BdStruct.SOUKO_CD, "'", "''") & "', ")
            P_Sr.AppendLine(" HIN_CD = '" & Replace(PI_BdStruct.HIN_CD, "'", "''") & "', ")
            P_Sr.AppendLine(" LOT_RENBAN = " & PI_BdStruct.LOT_RENBAN & ", ")
            P_Sr.AppendLine(" LOT_NO = '" & Replace(PI_BdStruct.LOT_NO, "'", "''") & "', ")
            P_Sr.AppendLine(" SELL_BY_YMD = '" & Replace(PI_BdStruct.SELL_BY_YMD, "'", "''") & "', ")
            ' The N prefix makes the literal Unicode, so free-text columns such as names, spec,
            ' unit name and remarks keep non-ASCII characters.
            P_Sr.AppendLine(" HIN_NM1 = N'" & Com06_ForSql(PI_BdStruct.HIN_NM1, False) & "', ")
            P_Sr.AppendLine(" KIKAKU = N'" & Com06_ForSql(PI_BdStruct.KIKAKU, False) & "', ")
            P_Sr.AppendLine(" HIN_SYU_CD = '" & Replace(PI_BdStruct.HIN_SYU_CD, "'", "''") & "', ")
            P_Sr.AppendLine(" KAZEI_CD = '" & Replace(PI_BdStruct.KAZEI_CD, "'", "''") & "', ")
            P_Sr.AppendLine(" ZEIRIT = " & PI_BdStruct.ZEIRIT & ", ")
            P_Sr.AppendLine(" G_TANKA_FL = '" & Replace(PI_BdStruct.G_TANKA_FL, "'", "''") & "', ")
            P_Sr.AppendLine(" IRI_SUR = " & PI_BdStruct.IRI_SUR & ", ")
            P_Sr.AppendLine(" CASE_SUR = " & PI_BdStruct.CASE_SUR & ", ")
            P_Sr.AppendLine(" TANI_JUR = " & PI_BdStruct.TANI_JUR & ", ")
            P_Sr.AppendLine(" SUR = " & PI_BdStruct.SUR & ", ")
            P_Sr.AppendLine(" TANI_NM = N'" & Com06_ForSql(PI_BdStruct.TANI_NM, False) & "', ")
            ' JUR is written only up to 9999999; any larger value, e.g. 12345678, is stored as 0
            ' instead, while 9999999 and smaller values (including negatives) pass through
            ' unchanged.
            If PI_BdStruct.JUR <= 9999999 Then
                P_Sr.AppendLine(" JUR = " & PI_BdStruct.JUR & ", ")
            Else
                P_Sr.AppendLine(" JUR = 0, ")
            End If
            P_Sr.AppendLine(" TANKA = " & PI_BdStruct.TANKA & ", ")
            P_Sr.AppendLine(" TANKA_ZEIOFF = " & PI_BdStruct.TANKA_ZEIOFF & ", ")
            P_Sr.AppendLine(" JUR_TANKA_ZEIOFF = " & PI_BdStruct.JUR_TANKA_ZEIOFF & ", ")
            P_Sr.AppendLine(" KIN = " & PI_BdStruct.KIN & ", ")
            P_Sr.AppendLine(" ZEIOFF = " & PI_BdStruct.ZEIOFF & ", ")
            P_Sr.AppendLine(" ZEI = " & PI_BdStruct.ZEI & ", ")
            P_Sr.AppendLine(" IKKATUZEI = " & PI_BdStruct.IKKATUZEI & ", ")
            P_Sr.AppendLine(" KAIK_IKKATUZEI = " & PI_BdStruct.KAIK_IKKATUZEI & ", ")
            P_Sr.AppendLine(" MIHA_IKKATUZEI = " & PI_BdStruct.MIHA_IKKATUZEI & ", ")
            P_Sr.AppendLine(" HAIFU_KIN = " & PI_BdStruct.HAIFU_KIN & ", ")
            P_Sr.AppendLine(" HAIFU_TANKA = " & PI_BdStruct.HAIFU_TANKA & ", ")
            P_Sr.AppendLine(" JUR_HAIFU_TANKA = " & PI_BdStruct.JUR_HAIFU_TANKA & ", ")
            P_Sr.AppendLine(" GAI_TANKA = " & PI_BdStruct.GAI_TANKA & ", ")
            P_Sr.AppendLine(" GAI_KIN = " & PI_BdStruct.GAI_KIN & ", ")
            P_Sr.AppendLine(" BIKOU = N'" & Com06_ForSql(PI_BdStruct.BIKOU, False) & "', ")
            P_Sr.AppendLine(" BIKOU2 = N'" & Com06_ForSql(PI_BdStruct.BIKOU2, False) & "', ")
            P_Sr.AppendLine(" SEI_DATA_NO = " & PI_BdStruct.SEI_DATA_NO & ", ")
            P_Sr.AppendLine(" CHECK_MK = " & PI_BdStruct.CHECK_MK & ", ")
            P_Sr.AppendLine(" TRADE_COST_FL = " & PI_BdStruct.TRADE_COST_FL & ", ")
            ' MNT_YMD and CHG_YMD both receive the same caller-supplied PI_MntYmd, so the two
            ' columns always match after this update.
            P_Sr.AppendLine(" MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', ")
            P_Sr.AppendLine(" CHG_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', ")
            P_Sr.AppendLine(" INPMAN = '" & Replace(PI_BdStruct.INPMAN, "'", "''") & "', ")
            ' The counter is incremented from the value already stored in the row, not from the
            ' struct, so each successful update raises CNTER by exactly one.
            P_Sr.AppendLine(" CNTER = (CNTER + 1) ")
            P_Sr.AppendLine("WHERE ")
            ' The row is found by the PI_DataNo argument, the struct's MEI_SEQ and the company
            ' code; MEI_SEQ is not in the SET list, so the key never changes here, although
            ' LINE_NO can.
            P_Sr.AppendLine(" DATA_NO = " & PI_DataNo & " AND ")
            P_Sr.AppendLine(" MEI_SEQ = " & PI_BdStruct.MEI_SEQ & " AND ")
            P_Sr.AppendLine(" KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")

            ' OK with a non-zero count falls through to success; LockErr and every other code set
            ' a message naming the data number and line sequence and return -255.
            Select Case m_Com01.RunSql(P_Sr.ToString, iCnt)
                Case Com01Def.Com01Err.OK
                    If iCnt = 0 Then '更新件数が0件なら更新失敗
                        PO_ErrMsg = "更新データがありませんでした。" & vbCrLf & _
                            "(" & "仕入データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                        Exit Function
                    End If
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                            "(" & "仕入データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Function
                Case Else
                    PO_ErrMsg = "仕入データボディの更新に失敗しました。" & vbCrLf & _
                            "(" & "仕入データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Function
            End Select
            Update_D32_SIR_BD = 0

        Catch ex As Exception
            ' GetFrame(0) is this method's own frame, so the message carries the exception text
            ' plus this class's type name and this method's name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & _
                                                        st.GetMethod().Name
        End Try

    End Function

#End Region

#Region "削除(DELETE)関連処理"

    '********************************************************************************
    '* [機能]	指定された仕入データボディ(D32_SIR_BD)を削除する
    '* [戻値]	0:正常、-255:例外エラー
    '* [備考]	PI_MeiSeq=-1の場合、PI_DataNoの全明細を削除する。
    '********************************************************************************
    Public Function Delete_D32_SIR_BD _
        (ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, ByRef PO_ErrMsg As String, _
        Optional ByVal PI_MeiSeq As Integer = -1) As Integer

        ' Preset failure value, replaced by 0 only after RunSql reports OK.
        Delete_D32_SIR_BD = -255

        Try
            PO_ErrMsg = ""

            Dim SQLtxt As String = ""

            SQLtxt += "DELETE FROM D32_SIR_BD "
            SQLtxt += "WHERE "
            SQLtxt += " DATA_NO = " & PI_DataNo & " AND "
            ' PI_MeiSeq = -1 (also the default when the argument is omitted) leaves MEI_SEQ out of
            ' the WHERE clause. For example, Delete_D32_SIR_BD(k, 5, msg) removes every body line
            ' of data number 5. A line whose sequence really is -1 therefore cannot be deleted
            ' alone.
            If PI_MeiSeq <> -1 Then
                SQLtxt += " MEI_SEQ = " & PI_MeiSeq & " AND "
            End If
            SQLtxt += " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "
            ' Unlike the update, no row count is checked, so deleting zero rows still returns 0.
            Select Case m_Com01.RunSql(SQLtxt, 0)
                Case Com01Def.Com01Err.OK
                ' The lock and general-failure messages both name the data number and either the
                ' single sequence or 全て when all lines were targeted.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    If (PI_MeiSeq <> -1) Then
                        PO_ErrMsg &= vbCrLf & "(" & "仕入データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_MeiSeq & "])"
                    Else
                        PO_ErrMsg &= vbCrLf & "(" & "仕入データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て])"
                    End If
                    Exit Function
                Case Else
                    PO_ErrMsg = "仕入データボディの更新に失敗しました。"
                    If (PI_MeiSeq <> -1) Then
                        PO_ErrMsg &= vbCrLf & "(" & "仕入データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_MeiSeq & "])"
                    Else
                        PO_ErrMsg &= vbCrLf & "(" & "仕入データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て])"
                    End If
                    Exit Function
            End Select

            Delete_D32_SIR_BD = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & _
                                                        st.GetMethod().Name
        End Try

    End Function
#End Region

#Region "追加(INSERT)関連処理"
    '********************************************************************************
    '* [機能]	仕入データヘッダー(D31_SIR_HD)の履歴データを追加する
    '* [戻値]	0:正常、-255:例外エラー
    '* [備考]
    '********************************************************************************
    Public Function Insert_DR31_SIR_HD_LOG(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, ByVal PI_LogKbn As FKDef.genmLogKbn,
                                           ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer

        ' Preset failure value; only an OK result from RunSql turns it into 0.
        Insert_DR31_SIR_HD_LOG = -255

        Dim P_Sr As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""

            P_Sr.Length = 0
            ' INSERT ... SELECT pairs columns by position. Every column added to or removed from
            ' the INSERT list needs a matching change at the same place in the SELECT list below,
            ' or values shift into the wrong columns.
            P_Sr.AppendLine("INSERT INTO DR31_SIR_HD_LOG (")
            P_Sr.AppendLine(" KAISYA_CD, ")
            P_Sr.AppendLine(" DATA_NO, ")
            P_Sr.AppendLine(" SETL_YMD, ")
            P_Sr.AppendLine(" MON_SIMYMD, ")
            P_Sr.AppendLine(" DEN_YMD, ")
            P_Sr.AppendLine(" HAIT_YMD, ")
            P_Sr.AppendLine(" TIKU_CD, ")
            P_Sr.AppendLine(" DEN_NO, ")
            P_Sr.AppendLine(" SIHSK_CD, ")
            P_Sr.AppendLine(" SIRSK_CD, ")
            P_Sr.AppendLine(" SIRSK_NM1, ")
            P_Sr.AppendLine(" SIRSK_NM2, ")
            P_Sr.AppendLine(" GOTANTOU, ")
            P_Sr.AppendLine(" GENKAKE_FL, ")
            P_Sr.AppendLine(" TAX_PROC_FL, ")
            P_Sr.AppendLine(" JDATA_NO, ")
            P_Sr.AppendLine(" JYU_NO, ")
            P_Sr.AppendLine(" HDATA_NO, ")
            P_Sr.AppendLine(" HTU_NO, ")
            P_Sr.AppendLine(" TAN_CD, ")
            P_Sr.AppendLine(" BUKA_CD, ")
            P_Sr.AppendLine(" JIGYOU_CD, ")
            P_Sr.AppendLine(" PROJ_CD, ")
            P_Sr.AppendLine(" KENMEI, ")
            P_Sr.AppendLine(" CHOKUSO_CD, ")
            P_Sr.AppendLine(" CHOKUSO_NM1, ")
            P_Sr.AppendLine(" CHOKUSO_NM2, ")
            P_Sr.AppendLine(" POST_NO, ")
            P_Sr.AppendLine(" ADR1, ")
            P_Sr.AppendLine(" ADR2, ")
            P_Sr.AppendLine(" ADR3, ")
            P_Sr.AppendLine(" ADR4, ")
            P_Sr.AppendLine(" TELNO, ")
            P_Sr.AppendLine(" FAXNO, ")
            P_Sr.AppendLine(" SIME_YMD, ")
            P_Sr.AppendLine(" KEIJO_FL, ")
            P_Sr.AppendLine(" TEKI_CD, ")
            P_Sr.AppendLine(" TEKI_NM1, ")
            P_Sr.AppendLine(" TEKI_NM2, ")
            P_Sr.AppendLine(" TUKA_CD, ")
            P_Sr.AppendLine(" RATE, ")
            P_Sr.AppendLine(" SHIP_VIA, ")
            P_Sr.AppendLine(" SIR_DEN_TYPE_FL, ")
            P_Sr.AppendLine(" SIR_DATA_NO, ")
            P_Sr.AppendLine(" SIR_DEN_NO, ")
            P_Sr.AppendLine(" URI_DATA_NO, ")
            P_Sr.AppendLine(" URI_DEN_NO, ")
            P_Sr.AppendLine(" HAIFU_SUMI_FL, ")
            P_Sr.AppendLine(" HAIFU_MEI_SEQ, ")
            P_Sr.AppendLine(" HAIFU_MEI_KANZEI, ")
            P_Sr.AppendLine(" HAIFU_MEI_KEIHI, ")
            P_Sr.AppendLine(" HAIFU_MEI_SONOTA, ")
            P_Sr.AppendLine(" MEMO, ")
            P_Sr.AppendLine(" FILE_PATH, ")
            P_Sr.AppendLine(" CHECK_FL, ")
            P_Sr.AppendLine(" DEN_FL, ")
            P_Sr.AppendLine(" TENSO_FL, ")
            P_Sr.AppendLine(" SIH_FL, ")
            P_Sr.AppendLine(" IMPORT_FL, ")
            P_Sr.AppendLine(" LOG_FL, ")
            P_Sr.AppendLine(" TOTAL_KIN, ")
            P_Sr.AppendLine(" LINE_CNT, ")
            P_Sr.AppendLine(" MNT_PG_ID, ")
            P_Sr.AppendLine(" MNT_PC_NM, ")
            P_Sr.AppendLine(" TRK_YMD, ")
            P_Sr.AppendLine(" MNT_YMD, ")
            P_Sr.AppendLine(" CHG_YMD, ")
            P_Sr.AppendLine(" INPMAN, ")
            P_Sr.AppendLine(" CNTER ")
            P_Sr.AppendLine(") ")
            P_Sr.AppendLine("SELECT ")
            P_Sr.AppendLine(" SH.KAISYA_CD, ")
            P_Sr.AppendLine(" SH.DATA_NO, ")
            P_Sr.AppendLine(" SH.SETL_YMD, ")
            P_Sr.AppendLine(" SH.MON_SIMYMD, ")
            P_Sr.AppendLine(" SH.DEN_YMD, ")
            P_Sr.AppendLine(" SH.HAIT_YMD, ")
            P_Sr.AppendLine(" SH.TIKU_CD, ")
            P_Sr.AppendLine(" SH.DEN_NO, ")
            P_Sr.AppendLine(" SH.SIHSK_CD, ")
            P_Sr.AppendLine(" SH.SIRSK_CD, ")
            P_Sr.AppendLine(" SH.SIRSK_NM1, ")
            P_Sr.AppendLine(" SH.SIRSK_NM2, ")
            P_Sr.AppendLine(" SH.GOTANTOU, ")
            P_Sr.AppendLine(" SH.GENKAKE_FL, ")
            P_Sr.AppendLine(" SH.TAX_PROC_FL, ")
            P_Sr.AppendLine(" SH.JDATA_NO, ")
            P_Sr.AppendLine(" SH.JYU_NO, ")
            P_Sr.AppendLine(" SH.HDATA_NO, ")
            P_Sr.AppendLine(" SH.HTU_NO, ")
            P_Sr.AppendLine(" SH.TAN_CD, ")
            P_Sr.AppendLine(" SH.BUKA_CD, ")
            P_Sr.AppendLine(" SH.JIGYOU_CD, ")
            P_Sr.AppendLine(" SH.PROJ_CD, ")
            P_Sr.AppendLine(" SH.KENMEI, ")
            P_Sr.AppendLine(" SH.CHOKUSO_CD, ")
            P_Sr.AppendLine(" SH.CHOKUSO_NM1, ")
            P_Sr.AppendLine(" SH.CHOKUSO_NM2, ")
            P_Sr.AppendLine(" SH.POST_NO, ")
            P_Sr.AppendLine(" SH.ADR1, ")
            P_Sr.AppendLine(" SH.ADR2, ")
            P_Sr.AppendLine(" SH.ADR3, ")
            P_Sr.AppendLine(" SH.ADR4, ")
            P_Sr.AppendLine(" SH.TELNO, ")
            P_Sr.AppendLine(" SH.FAXNO, ")
            P_Sr.AppendLine(" SH.SIME_YMD, ")
            P_Sr.AppendLine(" SH.KEIJO_FL, ")
            P_Sr.AppendLine(" SH.TEKI_CD, ")
            P_Sr.AppendLine(" SH.TEKI_NM1, ")
            P_Sr.AppendLine(" SH.TEKI_NM2, ")
            P_Sr.AppendLine(" SH.TUKA_CD, ")
            P_Sr.AppendLine(" SH.RATE, ")
            P_Sr.AppendLine(" SH.SHIP_VIA, ")
            P_Sr.AppendLine(" SH.SIR_DEN_TYPE_FL, ")
            P_Sr.AppendLine(" SH.SIR_DATA_NO, ")
            P_Sr.AppendLine(" SH.SIR_DEN_NO, ")
            P_Sr.AppendLine(" SH.URI_DATA_NO, ")
            P_Sr.AppendLine(" SH.URI_DEN_NO, ")
            P_Sr.AppendLine(" SH.HAIFU_SUMI_FL, ")
            P_Sr.AppendLine(" SH.HAIFU_MEI_SEQ, ")
            P_Sr.AppendLine(" SH.HAIFU_MEI_KANZEI, ")
            P_Sr.AppendLine(" SH.HAIFU_MEI_KEIHI, ")
            P_Sr.AppendLine(" SH.HAIFU_MEI_SONOTA, ")
            P_Sr.AppendLine(" SH.MEMO, ")
            P_Sr.AppendLine(" SH.FILE_PATH, ")
            P_Sr.AppendLine(" SH.CHECK_FL, ")
            P_Sr.AppendLine(" SH.DEN_FL, ")
            ' Only when logging a delete and gunyAKAKUROTENKI_KBN is Ari does the logged TENSO_FL
            ' differ from the header: a stored genmTensoFl.Sumi is written as genmTensoFl.Henko
            ' and any other value is copied unchanged. Updates and inserts always copy TENSO_FL as
            ' stored.
            If PI_LogKbn = genmLogKbn.Delete Then
                If gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                    '削除時は連動解除を仮置き(2)にする
                    P_Sr.AppendLine(" (CASE SH.TENSO_FL ")
                    P_Sr.AppendLine("   WHEN " & FKDef.genmTensoFl.Sumi & " THEN " & FKDef.genmTensoFl.Henko & " ")
                    P_Sr.AppendLine("   ELSE SH.TENSO_FL ")
                    P_Sr.AppendLine("  END) AS TENSO_FL, ")
                Else
                    P_Sr.AppendLine(" SH.TENSO_FL, ")
                End If
            Else
                P_Sr.AppendLine(" SH.TENSO_FL, ")
            End If
            P_Sr.AppendLine(" SH.SIH_FL, ")
            P_Sr.AppendLine(" SH.IMPORT_FL, ")
            ' LOG_FL gets the log kind that PI_LogKbn passes in; concatenating the enum yields its
            ' numeric value, which is then quoted as a string literal.
            P_Sr.AppendLine(" '" & PI_LogKbn & "', ")   'ログ区分
            P_Sr.AppendLine(" SH.TOTAL_KIN, ")
            P_Sr.AppendLine(" SH.LINE_CNT, ")
            ' MNT_PG_ID is the running program's ID.
            P_Sr.AppendLine(" '" & Com06.Com06_ForSql(gstrPgID) & "', ")   'プログラムID
            ' MNT_PG_ID and MNT_PC_NM come from the current program ID and terminal name rather
            ' than from the header row.
            P_Sr.AppendLine(" '" & Replace(gstrTanmatuName, "'", "''") & "', ") '端末名
            P_Sr.AppendLine(" SH.TRK_YMD, ")
            ' Both MNT_YMD and CHG_YMD in the log take PI_MntYmd, not the header's own stored
            ' dates; TRK_YMD, by contrast, is copied from the header.
            P_Sr.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")
            P_Sr.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")
            ' The operator is taken from gstrInpMan only for deletes; for updates and inserts the
            ' header's stored INPMAN is copied as-is.
            If PI_LogKbn = genmLogKbn.Delete Then
                '削除の場合
                P_Sr.AppendLine(" '" & Replace(gstrInpMan, "'", "''") & "', ")
            Else
                '更新・追加の場合
                P_Sr.AppendLine(" SH.INPMAN, ")
            End If
            ' CNTER is copied as it stands in the header at the moment this runs, so the log
            ' records whichever counter value the header has when the caller invokes this.
            P_Sr.AppendLine(" SH.CNTER ")
            P_Sr.AppendLine("FROM ")
            P_Sr.AppendLine(" D31_SIR_HD AS SH ")
            P_Sr.AppendLine("WHERE ")
            ' Only the one header row matching this data number and company code is copied.
            P_Sr.AppendLine(" SH.DATA_NO = " & PI_DataNo & " AND ")
            P_Sr.AppendLine(" SH.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")

            Select Case m_Com01.RunSql(P_Sr.ToString, 0)
                ' A primary-key clash in the log table gets its own message, separate from lock
                ' errors. The message includes PI_MntYmd alongside the data number. OK falls
                ' through to the success assignment.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & _
                            "(" & "仕入履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Function
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & _
                             "(" & "仕入履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Function
                Case Com01Def.Com01Err.OK
                Case Else
                    PO_ErrMsg = "仕入履歴データヘッダの追加に失敗しました。" & vbCrLf & _
                            "(" & "仕入履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Function
            End Select

            Insert_DR31_SIR_HD_LOG = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & _
                                                        st.GetMethod().Name
        End Try

    End Function

#End Region

End Class
