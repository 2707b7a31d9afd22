' Builds and runs SQL statements that update a header row in D31_SIR_HD, delete a header row, and
' insert one body row into D32_SIR_BD. Each statement is assembled as text in a StringBuilder and
' executed through m_Com01.RunSql. Each method starts with -255 as its return value and returns 0
' only when RunSql reports Ok; every other outcome leaves -255 and puts a Japanese message in
' PO_ErrMsg. The header update does not take TOTAL_KIN and LINE_CNT from the header structure. It
' recomputes both from the body rows held in PI_HdStruct.Bd, so those rows must already carry
' their final amounts and flags when it is called.
Option Strict Off
Option Explicit On

Imports System.Text
Imports Microsoft.VisualBasic

Partial Public Class CLS_D31_Sir
    '========================================================================================
    'NAME，KIODT                  仕入データヘーダ更新
    '========================================================================================
    Public Function Update_D31_SIR_HD(ByRef PI_HdStruct As gtypSirHd, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        'TYPE，CONST　 内　　容
        'gtypSirHd   ; D31_SIR_HDレイアウト

        Dim w_ItiRec As Integer
        ' RunSql fills this ByRef; the update compares it with zero to tell a matched row from no
        ' match.
        Dim w_Ret As Integer

        Dim w_Sql As New System.Text.StringBuilder
        ' Running total of the tax-inclusive amount over the body rows; it is written to
        ' TOTAL_KIN.
        Dim w_KosyouZeiStrage As Decimal     ' 税額集計方法対応

        Try

            ' Preset failure code, so a lock error, a zero-row update, any other RunSql result or
            ' an exception all end with -255. Only the Return 0 below reports success.
            Update_D31_SIR_HD = -255
            PO_ErrMsg = ""
            w_Sql.Length = 0
            w_Sql.AppendLine("UPDATE D31_SIR_HD SET ")
            ' Text values pass through Com06_ForSql and are then wrapped in single quotes. Numeric
            ' fields such as DEN_NO are concatenated bare using their default string form.
            w_Sql.AppendLine(" SETL_YMD = '" & Com06_ForSql(PI_HdStruct.SETL_YMD, False) & "', ")
            w_Sql.AppendLine(" MON_SIMYMD = '" & Com06_ForSql(PI_HdStruct.MON_SIMYMD, False) & "', ")
            w_Sql.AppendLine(" DEN_YMD = '" & Com06_ForSql(PI_HdStruct.DEN_YMD, False) & "', ")
            w_Sql.AppendLine(" HAIT_YMD = '" & Com06_ForSql(PI_HdStruct.HAIT_YMD, False) & "', ")
            w_Sql.AppendLine(" TIKU_CD = '" & Com06_ForSql(PI_HdStruct.TIKU_CD, False) & "', ")
            w_Sql.AppendLine(" DEN_NO = " & PI_HdStruct.DEN_NO & ", ")
            w_Sql.AppendLine(" SIHSK_CD = '" & Com06_ForSql(PI_HdStruct.SIHSK_CD, False) & "', ")
            w_Sql.AppendLine(" SIRSK_CD = '" & Com06_ForSql(PI_HdStruct.SIRSK_CD, False) & "', ")
            ' The N prefix makes the literal a Unicode string, so name, address and memo columns
            ' keep non-ASCII characters.
            w_Sql.AppendLine(" SIRSK_NM1 = N'" & Com06_ForSql(PI_HdStruct.SIRSK_NM1, False) & "', ")
            w_Sql.AppendLine(" SIRSK_NM2 = N'" & Com06_ForSql(PI_HdStruct.SIRSK_NM2, False) & "', ")
            w_Sql.AppendLine(" GOTANTOU = N'" & Com06_ForSql(PI_HdStruct.GOTANTOU, False) & "', ")
            w_Sql.AppendLine(" GENKAKE_FL = " & PI_HdStruct.GENKAKE_FL & ", ")
            w_Sql.AppendLine(" TAX_PROC_FL = " & PI_HdStruct.TAX_PROC_FL & ", ")
            w_Sql.AppendLine(" JDATA_NO = " & PI_HdStruct.JDATA_NO & ", ")
            ' Trimmed and then left-padded with spaces to nine characters, so "123" is stored as
            ' six spaces followed by "123". PadLeft leaves a value of nine or more characters
            ' unchanged, and a Nothing value raises an exception that the Catch turns into -255.
            w_Sql.AppendLine(" JYU_NO = '" & Com06_ForSql(PI_HdStruct.JYU_NO.Trim.PadLeft(9), False) & "', ")
            w_Sql.AppendLine(" HDATA_NO = " & PI_HdStruct.HDATA_NO & ", ")
            ' Padded the same way as JYU_NO, to nine characters.
            w_Sql.AppendLine(" HTU_NO = '" & Com06_ForSql(PI_HdStruct.HTU_NO.Trim.PadLeft(9), False) & "', ")
            w_Sql.AppendLine(" TAN_CD = '" & Com06_ForSql(PI_HdStruct.TAN_CD, False) & "', ")
            w_Sql.AppendLine(" BUKA_CD = '" & Com06_ForSql(PI_HdStruct.BUKA_CD, False) & "', ")
            w_Sql.AppendLine(" JIGYOU_CD = '" & Com06_ForSql(PI_HdStruct.JIGYOU_CD, False) & "', ")
            w_Sql.AppendLine(" PROJ_CD = '" & Com06_ForSql(PI_HdStruct.PROJ_CD, False) & "', ")
            w_Sql.AppendLine(" KENMEI = N'" & Com06_ForSql(PI_HdStruct.KENMEI, False) & "', ")
            w_Sql.AppendLine(" CHOKUSO_CD = '" & Com06_ForSql(PI_HdStruct.CHOKUSO_CD, False) & "', ")
            w_Sql.AppendLine(" CHOKUSO_NM1 = N'" & Com06_ForSql(PI_HdStruct.CHOKUSO_NM1, False) & "', ")
            w_Sql.AppendLine(" CHOKUSO_NM2 = N'" & Com06_ForSql(PI_HdStruct.CHOKUSO_NM2, False) & "', ")
            w_Sql.AppendLine(" POST_NO = N'" & Com06_ForSql(PI_HdStruct.POST_NO, False) & "', ")
            w_Sql.AppendLine(" ADR1 = N'" & Com06_ForSql(PI_HdStruct.ADR1, False) & "', ")
            w_Sql.AppendLine(" ADR2 = N'" & Com06_ForSql(PI_HdStruct.ADR2, False) & "', ")
            w_Sql.AppendLine(" ADR3 = N'" & Com06_ForSql(PI_HdStruct.ADR3, False) & "', ")
            w_Sql.AppendLine(" ADR4 = N'" & Com06_ForSql(PI_HdStruct.ADR4, False) & "', ")
            w_Sql.AppendLine(" TELNO = N'" & Com06_ForSql(PI_HdStruct.TELNO, False) & "', ")
            w_Sql.AppendLine(" FAXNO = N'" & Com06_ForSql(PI_HdStruct.FAXNO, False) & "', ")
            w_Sql.AppendLine(" SIME_YMD = '" & Com06_ForSql(PI_HdStruct.SIME_YMD, False) & "', ")
            w_Sql.AppendLine(" KEIJO_FL = " & PI_HdStruct.KEIJO_FL & ", ")
            w_Sql.AppendLine(" TEKI_CD = '" & Com06_ForSql(PI_HdStruct.TEKI_CD, False) & "', ")
            w_Sql.AppendLine(" TEKI_NM1 = N'" & Com06_ForSql(PI_HdStruct.TEKI_NM1, False) & "', ")
            w_Sql.AppendLine(" TEKI_NM2 = N'" & Com06_ForSql(PI_HdStruct.TEKI_NM2, False) & "', ")
            w_Sql.AppendLine(" TUKA_CD = '" & Com06_ForSql(PI_HdStruct.TUKA_CD, False) & "', ")
            w_Sql.AppendLine(" RATE = " & PI_HdStruct.RATE & ", ")
            w_Sql.AppendLine(" SHIP_VIA = N'" & Com06_ForSql(PI_HdStruct.SHIP_VIA, False) & "', ")
            w_Sql.AppendLine(" SIR_DEN_TYPE_FL = " & PI_HdStruct.SIR_DEN_TYPE_FL & ", ")
            w_Sql.AppendLine(" SIR_DATA_NO = " & PI_HdStruct.SIR_DATA_NO & ", ")
            w_Sql.AppendLine(" SIR_DEN_NO = " & PI_HdStruct.SIR_DEN_NO & ", ")
            w_Sql.AppendLine(" URI_DATA_NO = " & PI_HdStruct.URI_DATA_NO & ", ")
            w_Sql.AppendLine(" URI_DEN_NO = " & PI_HdStruct.URI_DEN_NO & ", ")

            w_Sql.AppendLine(" HAIFU_SUMI_FL = " & PI_HdStruct.HAIFU_SUMI_FL & ", ")
            w_Sql.AppendLine(" HAIFU_MEI_SEQ = '" & Com06_ForSql(PI_HdStruct.HAIFU_MEI_SEQ, False) & "', ")
            w_Sql.AppendLine(" HAIFU_MEI_KANZEI = '" & Com06_ForSql(PI_HdStruct.HAIFU_MEI_KANZEI, False) & "', ")
            w_Sql.AppendLine(" HAIFU_MEI_KEIHI = '" & Com06_ForSql(PI_HdStruct.HAIFU_MEI_KEIHI, False) & "', ")
            w_Sql.AppendLine(" HAIFU_MEI_SONOTA = '" & Com06_ForSql(PI_HdStruct.HAIFU_MEI_SONOTA, False) & "', ")
            w_Sql.AppendLine(" MEMO = N'" & Com06_ForSql(PI_HdStruct.MEMO, False) & "', ")
            w_Sql.AppendLine(" FILE_PATH = N'" & Com06_ForSql(PI_HdStruct.FILE_PATH, False) & "', ")
            w_Sql.AppendLine(" CHECK_FL = " & PI_HdStruct.CHECK_FL & ", ")
            w_Sql.AppendLine(" DEN_FL = " & PI_HdStruct.DEN_FL & ", ")
            w_Sql.AppendLine(" TENSO_FL = " & PI_HdStruct.TENSO_FL & ", ")
            w_Sql.AppendLine(" SIH_FL = " & PI_HdStruct.SIH_FL & ", ")

            ' Both aggregates start from zero, so an empty Bd list writes TOTAL_KIN = 0 and
            ' LINE_CNT = 0.
            w_ItiRec = 0
            w_KosyouZeiStrage = 0
            ' Only rows whose KousinSiji is Add or Upd count toward the totals. Rows with any
            ' other instruction are skipped entirely, even if they still exist in the body table.
            For wRow As Integer = 0 To PI_HdStruct.Bd.Count - 1
                If PI_HdStruct.Bd(wRow).KousinSiji = enmKouSiji.Add Or PI_HdStruct.Bd(wRow).KousinSiji = enmKouSiji.Upd Then
                    If Not PI_HdStruct.Bd(wRow).DelChk Then
                        ' Adds the tax-exclusive amount plus the lump-sum tax of each live row.
                        ' For example, rows (ZEIOFF 1000, IKKATUZEI 100) and (500, 50) give
                        ' TOTAL_KIN = 1650. Rows flagged DelChk add nothing.
                        w_KosyouZeiStrage = w_KosyouZeiStrage + (PI_HdStruct.Bd(wRow).ZEIOFF + PI_HdStruct.Bd(wRow).IKKATUZEI) ' 税込金額計算方法を統一
                    End If
                    If Not PI_HdStruct.Bd(wRow).DelChk Then
                        If PI_HdStruct.Bd(wRow).DENKU_CD = "995" Or PI_HdStruct.Bd(wRow).DENKU_CD = "997" Or PI_HdStruct.Bd(wRow).DENKU_CD = "996" Then
                            w_ItiRec = w_ItiRec + 1
                        ElseIf PI_HdStruct.Bd(wRow).LINE_NO < gunyNEBIKI_LAST_LINE_NO Then
                            w_ItiRec = w_ItiRec + 1
                        End If
                    End If
                End If
            Next
            ' The totals are written from the loop above, so whatever TOTAL_KIN and LINE_CNT the
            ' structure carried are ignored.
            w_Sql.AppendLine(" TOTAL_KIN = " & w_KosyouZeiStrage & ", ")
            w_Sql.AppendLine(" LINE_CNT = " & w_ItiRec & ", ")
            ' MNT_PG_ID is the running program's ID.
            w_Sql.AppendLine(" MNT_PG_ID = '" & Com06_ForSql(gstrPgID, False) & "', ")
            ' The maintenance program ID and terminal name come from the globals gstrPgID and
            ' gstrTanmatuName, not from the structure.
            w_Sql.AppendLine(" MNT_PC_NM = N'" & Com06_ForSql(gstrTanmatuName, False) & "', ")
            w_Sql.AppendLine(" MNT_YMD = '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            ' MNT_YMD and CHG_YMD both receive the caller's PI_MntYmd.
            w_Sql.AppendLine(" CHG_YMD = '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            w_Sql.AppendLine(" INPMAN = '" & Com06_ForSql(PI_HdStruct.INPMAN, False) & "', ")

            ' The counter is incremented from its stored value inside the statement, so each
            ' successful update raises it by one no matter what the structure holds. This is the
            ' last SET item, which is why it has no trailing comma.
            w_Sql.AppendLine(" CNTER = (CNTER + 1) ")
            w_Sql.AppendLine("WHERE ")
            ' The row is located by DATA_NO and KAISYA_CD. If no row matches, the statement still
            ' runs but affects no rows.
            w_Sql.AppendLine(" DATA_NO = " & PI_HdStruct.DATA_NO & " AND ")
            w_Sql.AppendLine(" KAISYA_CD = '" & Com06_ForSql(PI_HdStruct.KAISYA_CD, False) & "' ")

            ' Maps the RunSql result: LockErr gives a busy message, Ok with rows gives 0, Ok with
            ' no rows gives a no-data message, and anything else gives a generic failure message.
            Select Case m_Com01.RunSql(w_Sql.ToString, w_Ret)
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & "(仕入データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                '2013/05/13
                Case Com01Def.Com01Err.Ok
                    ' A zero count means the key matched nothing. This is reported as a failure so
                    ' that the caller does not treat a missing header as updated.
                    If w_Ret = 0 Then
                        PO_ErrMsg = "更新データがありませんでした。" & vbCrLf & "(仕入データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Else
                        Return 0
                    End If
                Case Else
                    PO_ErrMsg = "仕入データヘッダの更新に失敗しました。" & vbCrLf & "(仕入データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
            End Select

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is this method. The message therefore ends with the
            ' exception text, the declaring type and the method name, and the return value stays
            ' -255.
            Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Deletes the header row that matches the company code and data number. Returns 0 on Ok,
    ''' otherwise -255 with a message in PO_ErrMsg.
    ''' </summary>
    Public Function Delete_D31_SIR_HD(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        '*********************************************************************
        '機能：D31_SIR_HDのデータの削除を行う
        '戻値：0        - 正常終了
        '            -255     - 異常終了
        '
        '作成：2010/10/30
        '更新：
        '履歴：
        '*********************************************************************
        Dim w_Ret As Integer
        Dim w_Sql As New System.Text.StringBuilder

        Try

            ' Preset failure code. Only an Ok result from RunSql replaces it.
            Delete_D31_SIR_HD = -255
            PO_ErrMsg = ""

            w_Sql.Length = 0
            w_Sql.AppendLine("DELETE FROM D31_SIR_HD ")
            w_Sql.AppendLine("WHERE ")
            ' The data number is appended as a bare integer; the company code goes through
            ' Com06_ForSql and is quoted.
            w_Sql.AppendLine(" DATA_NO = " & PI_DataNo & " AND ")
            w_Sql.AppendLine(" KAISYA_CD = '" & Com06_ForSql(PI_KaisyaCd, False) & "' ")

            ' Unlike the update, the count in w_Ret is not checked here, so a key that matches no
            ' row still returns 0.
            Select Case m_Com01.RunSql(w_Sql.ToString, w_Ret)
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & "(仕入データヘッダ　データNo[" & PI_DataNo & "])"

                Case Com01Def.Com01Err.Ok
                    Return 0

                Case Else
                    PO_ErrMsg = "仕入データヘッダの更新に失敗しました。" & vbCrLf & "(仕入データヘッダ　データNo[" & PI_DataNo & "])"
            End Select

        Catch ex As Exception
            ' Same handler as in the update: the message carries the exception text plus this
            ' method's type and name, and the return value stays -255.
            Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        End Try

    End Function
    '========================================================================================
    'NAME，KIODT                  仕入データボディ追加
    '========================================================================================
    Public Function Insert_D32_SIR_BD(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, ByRef PI_BdStruct As gtypSirBd, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        'TYPE，CONST　 内　　容
        'gtypSirBd   ; D32_SIR_BDレイアウト
        '
        'PS見直し

        Dim w_Ret As Integer

        ' Assembles one INSERT. The column list and the VALUES list below are written in the same
        ' order, one entry per line, so a column added or removed in one list must be matched at
        ' the same position in the other.
        Dim w_Sql As New System.Text.StringBuilder

        Try

            ' Preset failure code. Only an Ok result from RunSql below returns 0.
            Insert_D32_SIR_BD = -255
            PO_ErrMsg = ""
            w_Sql.Length = 0
            w_Sql.AppendLine("INSERT INTO D32_SIR_BD (")
            w_Sql.AppendLine(" KAISYA_CD, ")
            w_Sql.AppendLine(" DATA_NO, ")
            w_Sql.AppendLine(" MEI_SEQ, ")
            w_Sql.AppendLine(" LINE_NO, ")
            w_Sql.AppendLine(" DENKU_CD, ")
            w_Sql.AppendLine(" JDATA_NO, ")     '2020.1.8 追加
            w_Sql.AppendLine(" JYU_NO, ")       '2020.1.8 追加
            w_Sql.AppendLine(" JMEI_SEQ, ")     '2020.1.8 追加
            w_Sql.AppendLine(" HDATA_NO, ")
            w_Sql.AppendLine(" HTU_NO, ")
            w_Sql.AppendLine(" HMEI_SEQ, ")
            w_Sql.AppendLine(" UDATA_NO, ")
            w_Sql.AppendLine(" UMEI_SEQ, ")
            w_Sql.AppendLine(" SOUKO_CD, ")
            w_Sql.AppendLine(" HIN_CD, ")
            'ADD St 2019.04.24
            w_Sql.AppendLine(" LOT_RENBAN, ")
            'ADD E 
            'START 2013/05/09
            w_Sql.AppendLine(" LOT_NO, ") '2022/9/15 マスト無し不具合対応
            ' LOT_NO and SELL_BY_YMD follow LOT_RENBAN here, and their values appear in the same
            ' order below.
            w_Sql.AppendLine(" SELL_BY_YMD, ")
            'END 2013/05/09
            w_Sql.AppendLine(" HIN_NM1, ")
            w_Sql.AppendLine(" KIKAKU, ")
            w_Sql.AppendLine(" HIN_SYU_CD, ")
            w_Sql.AppendLine(" KAZEI_CD, ")
            w_Sql.AppendLine(" ZEIRIT, ") '2019.10.1 ADD
            w_Sql.AppendLine(" G_TANKA_FL, ")
            w_Sql.AppendLine(" IRI_SUR, ")
            'Add St 2021/06/16 CASE入数単位追加
            w_Sql.AppendLine(" CASE_SUR, ")
            'ADD E
            w_Sql.AppendLine(" TANI_JUR, ")
            w_Sql.AppendLine(" SUR, ")
            w_Sql.AppendLine(" TANI_NM, ")
            w_Sql.AppendLine(" JUR, ")
            w_Sql.AppendLine(" TANKA, ")
            w_Sql.AppendLine(" TANKA_ZEIOFF, ")     '2019/08/05 消費税法×日付対応 追加
            w_Sql.AppendLine(" JUR_TANKA_ZEIOFF, ") ' パフォーマンス低下に伴う修正 2021.05.13
            w_Sql.AppendLine(" KIN, ")
            w_Sql.AppendLine(" ZEIOFF, ")
            w_Sql.AppendLine(" ZEI, ")
            w_Sql.AppendLine(" IKKATUZEI, ")
            ' The three lump-sum tax columns sit together, and their values follow the same order
            ' after ZEI.
            w_Sql.AppendLine(" KAIK_IKKATUZEI, ")   ' Qインボイス制度対応
            w_Sql.AppendLine(" MIHA_IKKATUZEI, ")
            w_Sql.AppendLine(" HAIFU_KIN, ")
            ' 配賦単価端数処理対応 2021/09/24 Start
            w_Sql.AppendLine(" HAIFU_TANKA, ")
            w_Sql.AppendLine(" JUR_HAIFU_TANKA, ")
            ' 配賦単価端数処理対応 2021/09/24 End
            w_Sql.AppendLine(" GAI_TANKA, ")
            w_Sql.AppendLine(" GAI_KIN, ")
            'CHG ST -> ED 2019/06/05 備考フィールドを拡張
            'CHG ST 2018/04/16 備考フィールドを拡張
            w_Sql.AppendLine(" BIKOU, ")
            w_Sql.AppendLine(" BIKOU2, ")
            'CHG ED
            'CHG ED 2019/06/05 備考フィールドを拡張
            w_Sql.AppendLine(" SEI_DATA_NO, ")
            'Add 2014/08/27
            w_Sql.AppendLine(" CHECK_MK, ")
            'Add 2015/02/24
            w_Sql.AppendLine(" TRADE_COST_FL, ")

            w_Sql.AppendLine(" TRK_YMD, ")
            w_Sql.AppendLine(" MNT_YMD, ")
            w_Sql.AppendLine(" CHG_YMD, ")
            w_Sql.AppendLine(" INPMAN, ")
            ' CNTER is the last column and takes the literal 0 supplied at the end of VALUES.
            w_Sql.AppendLine(" CNTER ")
            w_Sql.AppendLine(") VALUES (")
            ' KAISYA_CD and DATA_NO come from the parameters, not from PI_BdStruct, so the body
            ' row is keyed to the header the caller names.
            w_Sql.AppendLine(" '" & Com06_ForSql(PI_KaisyaCd, False) & "', ")
            w_Sql.AppendLine(" " & PI_DataNo & ", ")
            w_Sql.AppendLine(" " & PI_BdStruct.MEI_SEQ & ", ")
            w_Sql.AppendLine(" " & PI_BdStruct.LINE_NO & ", ")
            w_Sql.AppendLine(" '" & Com06_ForSql(PI_BdStruct.DENKU_CD, False) & "', ")
            w_Sql.AppendLine(" " & PI_BdStruct.JDATA_NO & ", ")     '2020.1.8 追加
            ' Trimmed and left-padded to nine characters, matching how the header update stores
            ' JYU_NO.
            w_Sql.AppendLine(" '" & Com06_ForSql(PI_BdStruct.JYU_NO.Trim.PadLeft(9), False) & "', ")    '2020.1.8 追加
            w_Sql.AppendLine(" " & PI_BdStruct.JMEI_SEQ & ", ")     '2020.1.8 追加
            w_Sql.AppendLine(" " & PI_BdStruct.HDATA_NO & ", ")
            ' HTU_NO is padded to nine characters in the same way as JYU_NO.
            w_Sql.AppendLine(" '" & Com06_ForSql(PI_BdStruct.HTU_NO.Trim.PadLeft(9), False) & "', ")
            w_Sql.AppendLine(" " & PI_BdStruct.HMEI_SEQ & ", ")
            w_Sql.AppendLine(" " & PI_BdStruct.UDATA_NO & ", ")
            w_Sql.AppendLine(" " & PI_BdStruct.UMEI_SEQ & ", ")
            w_Sql.AppendLine(" '" & Com06_ForSql(PI_BdStruct.SOUKO_CD, False) & "', ")
            w_Sql.AppendLine(" '" & Com06_ForSql(PI_BdStruct.HIN_CD, False) & "', ")
            'ADD St 2019.04.24
            w_Sql.AppendLine(" " & PI_BdStruct.LOT_RENBAN & ", ")
            w_Sql.AppendLine(" '" & Com06_ForSql(PI_BdStruct.LOT_NO, False) & "', ")
            w_Sql.AppendLine(" '" & Com06_ForSql(PI_BdStruct.SELL_BY_YMD, False) & "', ")
            'End St 2019.04.24
            w_Sql.AppendLine(" N'" & Com06_ForSql(PI_BdStruct.HIN_NM1, False) & "', ")
            w_Sql.AppendLine(" N'" & Com06_ForSql(PI_BdStruct.KIKAKU, False) & "', ")
            w_Sql.AppendLine(" '" & Com06_ForSql(PI_BdStruct.HIN_SYU_CD, False) & "', ")
            w_Sql.AppendLine(" '" & Com06_ForSql(PI_BdStruct.KAZEI_CD, False) & "', ")
            w_Sql.AppendLine(" " & PI_BdStruct.ZEIRIT & ", ") '2019.10.1 ADD
            w_Sql.AppendLine(" '" & Com06_ForSql(PI_BdStruct.G_TANKA_FL, False) & "', ")
            w_Sql.AppendLine(" " & PI_BdStruct.IRI_SUR & ", ")
            'Add St 2021/06/16 CASE入数単位追加
            w_Sql.AppendLine(" " & PI_BdStruct.CASE_SUR & ", ")
            'ADD E
            w_Sql.AppendLine(" " & PI_BdStruct.TANI_JUR & ", ")
            w_Sql.AppendLine(" " & PI_BdStruct.SUR & ", ")
            w_Sql.AppendLine(" N'" & Com06_ForSql(PI_BdStruct.TANI_NM, False) & "', ")
            ' A JUR value above 9,999,999 is written as 0 instead. For example, 9,999,999 is
            ' stored as given but 12,000,000 becomes 0. Values at or below the limit, including
            ' negatives, pass through unchanged.
            If PI_BdStruct.JUR <= 9999999 Then
                w_Sql.AppendLine(" " & PI_BdStruct.JUR & ", ")
            Else
                w_Sql.AppendLine(" 0, ")
            End If
            w_Sql.AppendLine(" " & PI_BdStruct.TANKA & ", ")
            w_Sql.AppendLine(" " & PI_BdStruct.TANKA_ZEIOFF & ", ")     '2019/08/05 消費税法×日付対応 追加
            w_Sql.AppendLine(" " & PI_BdStruct.JUR_TANKA_ZEIOFF & ", ") ' パフォーマンス低下に伴う修正 2021.05.13
            w_Sql.AppendLine(" " & PI_BdStruct.KIN & ", ")
            w_Sql.AppendLine(" " & PI_BdStruct.ZEIOFF & ", ")
            w_Sql.AppendLine(" " & PI_BdStruct.ZEI & ", ")
            w_Sql.AppendLine(" " & PI_BdStruct.IKKATUZEI & ", ")
            w_Sql.AppendLine(" " & PI_BdStruct.KAIK_IKKATUZEI & ", ")   ' Qインボイス制度対応
            w_Sql.AppendLine(" " & PI_BdStruct.MIHA_IKKATUZEI & ", ")
            w_Sql.AppendLine(" " & PI_BdStruct.HAIFU_KIN & ", ")
            ' 配賦単価端数処理対応 2021/09/24 Start
            w_Sql.AppendLine(" " & PI_BdStruct.HAIFU_TANKA & ", ")
            w_Sql.AppendLine(" " & PI_BdStruct.JUR_HAIFU_TANKA & ", ")
            ' 配賦単価端数処理対応 2021/09/24 End
            w_Sql.AppendLine(" " & PI_BdStruct.GAI_TANKA & ", ")
            w_Sql.AppendLine(" " & PI_BdStruct.GAI_KIN & ", ")
            'CHG ST -> ED 2019/06/05 備考フィールドを拡張
            'CHG ST 2018/04/16 備考フィールドを拡張
            w_Sql.AppendLine(" N'" & Com06_ForSql(PI_BdStruct.BIKOU, False) & "', ")
            w_Sql.AppendLine(" N'" & Com06_ForSql(PI_BdStruct.BIKOU2, False) & "', ")
            'CHG ED
            'CHG ED 2019/06/05 備考フィールドを拡張

            w_Sql.AppendLine(" " & PI_BdStruct.SEI_DATA_NO & ", ")
            'Add 2014/08/27
            w_Sql.AppendLine(" " & PI_BdStruct.CHECK_MK & ", ")
            'Add 2015/02/24
            w_Sql.AppendLine(" " & PI_BdStruct.TRADE_COST_FL & ", ")

            ' TRK_YMD, MNT_YMD and CHG_YMD all receive the same PI_MntYmd value.
            w_Sql.AppendLine(" '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            w_Sql.AppendLine(" '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            w_Sql.AppendLine(" '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            w_Sql.AppendLine(" '" & Com06_ForSql(PI_BdStruct.INPMAN, False) & "', ")
            ' A new body row always starts with its counter at 0.
            w_Sql.AppendLine(" " & 0 & " ")
            w_Sql.AppendLine(") ")

            ' PrKeyErr is reported separately, naming the data number and MEI_SEQ that collided.
            ' LockErr gets its own message, and any result other than Ok falls to the generic
            ' message.
            Select Case m_Com01.RunSql(w_Sql.ToString, w_Ret)
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & "(仕入データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & "(仕入データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"

                Case Com01Def.Com01Err.Ok
                    Return 0

                Case Else
                    PO_ErrMsg = "仕入データボディの追加に失敗しました。" & vbCrLf & "(仕入データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
            End Select

        Catch ex As Exception
            ' Exceptions, including a Nothing JYU_NO or HTU_NO reaching Trim, end here with -255
            ' and a message naming this method.
            Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        End Try

    End Function

End Class
