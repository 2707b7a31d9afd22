' This part of the class builds SQL text and runs it through m_Com01.RunSql. It maintains the
' warehouse item accumulation rows (R31_SOUKO_HIN), the collection schedule rows
' (R13_KAISYU_YOTEI), one flag on the customer master (M32_TOKSK) and the allocation amounts on
' the sales body (D12_URI_BD). Every method follows the same shape: the result starts at -255 and
' PO_ErrMsg is cleared. String values are embedded with single quotes doubled, and only
' Com01Err.OK turns the result into 0. Any other code leaves a Japanese message in PO_ErrMsg, and
' a caught exception leaves its text plus the reflected type and method name. UpdateD12_HaifuKin
' chains the allocation steps in a fixed order and stops at the first nonzero result. The methods
' read the globals gstrInpMan, gstrKaiCd and gunyRIREKI_KBN.
Option Strict Off
Option Explicit On

Imports System.Text
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

Partial Public Class CLS_D11_Uri

#Region " 【Method】倉庫商品累計関連処理 "

    '************************************************************************************************
    '機能      : 倉庫商品累計関連登録処理
    '引数      : [I]PI_KaisyaCd        = 会社コード
    '            [I]PI_DataNo          = 売上データNo
    '            [I]PI_MntYmd          = メンテ年月日
    '            [O]PO_ErrMsg          = ERRもしくは警告時:ｴﾗｰﾒｯｾｰｼﾞ
    '戻り値    : 0=正常、0以外=以上
    '機能説明  :
    '備考　　　：内部処理に使用
    '************************************************************************************************
    Private Function Insert_R31_SOUKO_HIN(ByVal PI_KaisyaCd As String _
                                        , ByVal PI_DataNo As Integer _
                                        , ByVal PI_MntYmd As String _
                                        , ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 unless RunSql reports OK, so both a database error code and a caught
        ' exception reach the caller as a nonzero result.
        Dim RtnSts As Integer = -255
        Dim ErrCode As Com01Def.Com01Err
        Dim strSqlBuf As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""
            ' Clearing the builder keeps the statement starting from the INSERT keyword even if
            ' code is later added above it.
            strSqlBuf.Length = 0

            '倉庫商品累計の追加
            strSqlBuf.AppendLine("INSERT INTO R31_SOUKO_HIN (")
            ' INSERT ... SELECT maps columns by position, so this column list must stay in the
            ' same order as the SELECT list that follows; adding or moving a column means changing
            ' both lists together.
            strSqlBuf.AppendLine(" KAISYA_CD, ")
            strSqlBuf.AppendLine(" SOUKO_CD, ")
            strSqlBuf.AppendLine(" HIN_CD, ")
            strSqlBuf.AppendLine(" LOT_RENBAN, ")
            strSqlBuf.AppendLine(" LOT_NO, ")
            strSqlBuf.AppendLine(" DEN_YMD, ")
            strSqlBuf.AppendLine(" INOUT_YMD, ")
            strSqlBuf.AppendLine(" DEN_BNR_CD, ")
            strSqlBuf.AppendLine(" DATA_NO, ")
            strSqlBuf.AppendLine(" MEI_SEQ, ")
            strSqlBuf.AppendLine(" DENKU_CD, ")
            strSqlBuf.AppendLine(" G_TANKA_FL, ")
            strSqlBuf.AppendLine(" TANKA_FL, ")
            strSqlBuf.AppendLine(" SUR, ")
            strSqlBuf.AppendLine(" JUR, ")
            strSqlBuf.AppendLine(" ZEIOFF, ")
            strSqlBuf.AppendLine(" CALC_SUR_GENTANKA, ")
            strSqlBuf.AppendLine(" CALC_JUR_GENTANKA, ")
            strSqlBuf.AppendLine(" TRK_YMD, ")
            strSqlBuf.AppendLine(" MNT_YMD, ")
            strSqlBuf.AppendLine(" INPMAN ")
            strSqlBuf.AppendLine(") ")
            ' A single statement inserts one row per group formed by the GROUP BY further down, so
            ' every stock-managed body line of the sales record is written at once.
            strSqlBuf.AppendLine("SELECT ")
            strSqlBuf.AppendLine(" D11.KAISYA_CD, ")
            strSqlBuf.AppendLine(" D12.SOUKO_CD, ")
            strSqlBuf.AppendLine(" D12.HIN_CD, ")
            strSqlBuf.AppendLine(" D12.LOT_RENBAN, ")
            strSqlBuf.AppendLine(" D12.LOT_NO, ")
            strSqlBuf.AppendLine(" D11.DEN_YMD, ")
            ' If HAIT_YMD is blank or only spaces, RTRIM makes it '' and the voucher date is used
            ' as the in/out date; otherwise HAIT_YMD is used. HAIT_YMD is grouped below because
            ' this expression reads it.
            strSqlBuf.AppendLine(" (CASE RTRIM(D11.HAIT_YMD) ")
            strSqlBuf.AppendLine("   WHEN '' THEN D11.DEN_YMD ")
            strSqlBuf.AppendLine("   ELSE D11.HAIT_YMD ")
            strSqlBuf.AppendLine("  END) AS INOUT_YMD, ")
            ' The category is the first character of the slip code, e.g. '510' gives '5'.
            ' Delete_R31_SOUKO_HIN removes rows by this value, so that method only removes rows
            ' inserted from slip codes that start with 5.
            strSqlBuf.AppendLine(" LEFT(D12.DENKU_CD, 1) AS DEN_BNR_CD, ")
            strSqlBuf.AppendLine(" D11.DATA_NO, ")
            strSqlBuf.AppendLine(" D12.MEI_SEQ, ")
            strSqlBuf.AppendLine(" D12.DENKU_CD, ")
            strSqlBuf.AppendLine(" D12.G_TANKA_FL, ")
            strSqlBuf.AppendLine(" D12.TANKA_FL, ")
            ' Quantities are signed by multiplying by both sign columns of C06_DENKU. For example,
            ' a summed SUR of 10 with SUR_FUGO -1 and ZAIK_FUGO 1 is stored as -10. The WHERE
            ' clause drops codes whose signs are 0, so no zeroed rows are written.
            strSqlBuf.AppendLine(" (SUM(D12.SUR) * C06.SUR_FUGO * C06.ZAIK_FUGO) AS SUR, ")
            strSqlBuf.AppendLine(" (SUM(D12.JUR) * C06.SUR_FUGO * C06.ZAIK_FUGO) AS JUR, ")
            ' ZEIOFF is taken from RECALC_GENKA in the derived table below, not from the stored
            ' GEN_ZEIOFF, and is signed the same way as the quantities.
            strSqlBuf.AppendLine(" (SUM(D12.RECALC_GENKA) * C06.SUR_FUGO * C06.ZAIK_FUGO) AS ZEIOFF, ")
            ' Only slip codes 510, 520, 511 and 521 get a unit cost; all others store 0. With
            ' G_TANKA_FL 'P' the stored GENTANKA is used. Otherwise the cost is GEN_ZEIOFF divided
            ' by SUR, for example 1200 / 4 = 300. A zero SUR yields 0 instead of dividing.
            strSqlBuf.AppendLine(" CASE WHEN D12.DENKU_CD IN ('510','520','511','521') THEN  ")
            strSqlBuf.AppendLine(" CASE WHEN D12.G_TANKA_FL ='P' THEN D12.GENTANKA ELSE  ")
            strSqlBuf.AppendLine(" CASE WHEN D12.SUR = 0 THEN 0 ELSE D12.GEN_ZEIOFF / D12.SUR END END ELSE 0 END AS CALC_SUR_GENTANKA, ")
            ' Same rule as CALC_SUR_GENTANKA, except the divisor is JUR, with its own zero guard.
            strSqlBuf.AppendLine(" CASE WHEN D12.DENKU_CD IN ('510','520','511','521') THEN  ")
            strSqlBuf.AppendLine(" CASE WHEN D12.G_TANKA_FL ='P' THEN D12.GENTANKA ELSE  ")
            strSqlBuf.AppendLine(" CASE WHEN D12.JUR = 0 THEN 0 ELSE D12.GEN_ZEIOFF / D12.JUR END END ELSE 0 END AS CALC_JUR_GENTANKA, ")
            ' Registration and maintenance dates both take PI_MntYmd, and the operator comes from
            ' the global gstrInpMan. Quotes are doubled so the literal cannot end early.
            strSqlBuf.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "' AS TRK_YMD, ")
            strSqlBuf.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "' AS MNT_YMD, ")
            strSqlBuf.AppendLine(" '" & Replace(gstrInpMan, "'", "''") & "' AS INPMAN ")
            strSqlBuf.AppendLine("FROM ")
            strSqlBuf.AppendLine(" D11_URI_HD AS D11 ")
            ' The derived table is filtered to the same DATA_NO and company as the header before
            ' joining, so only body lines of this one sales record are read.
            strSqlBuf.AppendLine(" INNER JOIN ( ")
            strSqlBuf.AppendLine("")
            strSqlBuf.AppendLine("/* ↓ 端数処理前の原価を再計算した売上ボディの結果セット ↓ */ ")
            strSqlBuf.AppendLine("SELECT")
            strSqlBuf.AppendLine(" D12.KAISYA_CD, D12.DATA_NO, D12.SOUKO_CD, D12.HIN_CD, D12.DENKU_CD, ")
            strSqlBuf.AppendLine(" D12.SUR, D12.JUR, D12.ZEIRIT, D12.LOT_RENBAN, D12.LOT_NO,D12.SELL_BY_YMD,D12.GENTANKA,D12.GEN_ZEIOFF, ")
            strSqlBuf.AppendLine(" D12.MEI_SEQ, ")
            strSqlBuf.AppendLine(" D12.G_TANKA_FL, D12.TANKA_FL,")
            ' RECALC_GENKA recomputes the cost before rounding. With G_TANKA_FL 'K' it uses JUR
            ' times GENTANKA; with any other flag it uses SUR times GENTANKA. For example, SUR 3
            ' with GENTANKA 150 gives 450. If the quantity or GENTANKA is 0, GEN_ZEIOFF_MOTO is
            ' used as is.
            strSqlBuf.AppendLine(" (CASE D12.G_TANKA_FL ")
            strSqlBuf.AppendLine("   WHEN 'K' THEN ")
            strSqlBuf.AppendLine("    (CASE ")
            strSqlBuf.AppendLine("      WHEN ((D12.JUR = 0) OR (D12.GENTANKA = 0)) THEN D12.GEN_ZEIOFF_MOTO ")
            strSqlBuf.AppendLine("      ELSE (D12.JUR * D12.GENTANKA) ")
            strSqlBuf.AppendLine("     END) ")
            strSqlBuf.AppendLine("   ELSE ")
            strSqlBuf.AppendLine("    (CASE ")
            strSqlBuf.AppendLine("      WHEN ((D12.SUR = 0) OR (D12.GENTANKA = 0)) THEN D12.GEN_ZEIOFF_MOTO ")
            strSqlBuf.AppendLine("      ELSE (D12.SUR * D12.GENTANKA) ")
            strSqlBuf.AppendLine("     END) ")
            strSqlBuf.AppendLine("  END) AS RECALC_GENKA ")
            strSqlBuf.AppendLine("FROM ")
            strSqlBuf.AppendLine(" D12_URI_BD AS D12 ")
            strSqlBuf.AppendLine("WHERE ")
            strSqlBuf.AppendLine(" D12.DATA_NO = " & PI_DataNo & " AND ")
            strSqlBuf.AppendLine(" D12.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")
            strSqlBuf.AppendLine("/* ↑ 端数処理前の原価を再計算した売上ボディの結果セット ↑ */ ")
            strSqlBuf.AppendLine("")
            strSqlBuf.AppendLine(" ) AS D12 ON ")
            strSqlBuf.AppendLine("  (D11.KAISYA_CD = D12.KAISYA_CD AND ")
            strSqlBuf.AppendLine("   D11.DATA_NO = D12.DATA_NO) ")
            ' Both joins are inner joins. A body line whose slip code is missing from C06_DENKU,
            ' or whose item is missing from M52_HIN, produces no accumulation row.
            strSqlBuf.AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
            strSqlBuf.AppendLine("  (D12.KAISYA_CD = C06.KAISYA_CD AND ")
            strSqlBuf.AppendLine("   D12.DENKU_CD = C06.DENKU_CD) ")
            strSqlBuf.AppendLine(" INNER JOIN M52_HIN AS M52 ON ")
            strSqlBuf.AppendLine("  (D12.KAISYA_CD = M52.KAISYA_CD AND ")
            strSqlBuf.AppendLine("   D12.HIN_CD = M52.HIN_CD) ")
            strSqlBuf.AppendLine("WHERE ")
            strSqlBuf.AppendLine(" D11.DATA_NO = " & PI_DataNo & " AND ")
            ' Lines with a blank or space-only warehouse or item code are skipped, as are items
            ' whose ZAIKO_YOUHI is not 1.
            strSqlBuf.AppendLine(" RTRIM(D12.SOUKO_CD) <> '' AND ")
            strSqlBuf.AppendLine(" RTRIM(D12.HIN_CD) <> '' AND ")
            strSqlBuf.AppendLine(" C06.SUR_FUGO <> 0 AND ")
            strSqlBuf.AppendLine(" C06.ZAIK_FUGO <> 0 AND ")
            strSqlBuf.AppendLine(" M52.ZAIKO_YOUHI = " & 1 & " AND ")
            strSqlBuf.AppendLine(" D11.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")
            ' Every non-aggregated column read by the SELECT must appear here, including GENTANKA,
            ' GEN_ZEIOFF, SUR and JUR used inside the CASE expressions. Because MEI_SEQ and the
            ' per-line amounts are grouping keys, rows combine only when all of these columns
            ' match.
            strSqlBuf.AppendLine("GROUP BY ")
            strSqlBuf.AppendLine(" D11.KAISYA_CD, ")
            strSqlBuf.AppendLine(" D12.SOUKO_CD, ")
            strSqlBuf.AppendLine(" D12.HIN_CD, ")
            strSqlBuf.AppendLine(" D11.DEN_YMD, ")
            strSqlBuf.AppendLine(" D11.HAIT_YMD, ")
            strSqlBuf.AppendLine(" D11.DATA_NO, ")
            strSqlBuf.AppendLine(" D12.LOT_NO, ")
            strSqlBuf.AppendLine(" D12.LOT_RENBAN, ")
            strSqlBuf.AppendLine(" D12.MEI_SEQ, ")
            strSqlBuf.AppendLine(" D12.DENKU_CD, ")
            strSqlBuf.AppendLine(" D12.G_TANKA_FL, ")
            strSqlBuf.AppendLine(" D12.TANKA_FL, ")
            strSqlBuf.AppendLine(" D12.GENTANKA, ")
            strSqlBuf.AppendLine(" D12.GEN_ZEIOFF, ")
            strSqlBuf.AppendLine(" D12.SUR, ")
            strSqlBuf.AppendLine(" D12.JUR, ")
            strSqlBuf.AppendLine(" D11.TAX_PROC_FL, ")
            strSqlBuf.AppendLine(" C06.SUR_FUGO, C06.ZAIK_FUGO ")

            ' The statement text is run as built; its result code alone decides the outcome below.
            ErrCode = m_Com01.RunSql(strSqlBuf.ToString, 0)
            Select Case ErrCode
                ' A duplicate key here means accumulation rows for this sales record already
                ' exist. Callers that re-register must run Delete_R31_SOUKO_HIN first.
                Case Com01Def.Com01Err.PrKeyErr
                    '主キーエラー
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" _
                              & vbNewLine & "(倉庫商品累計(通常商品分)　" _
                              & "売上データNo[" & PI_DataNo & "]" _
                              & ")"
                Case Com01Def.Com01Err.LockErr
                    'ロックエラー
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                              & vbNewLine & "(倉庫商品累計(通常商品分)　" _
                              & "売上データNo[" & PI_DataNo & "]" _
                              & ")"
                Case Com01Def.Com01Err.OK
                    '対象行有り：正常終了
                    RtnSts = 0
                ' Any code not matched above, including one not listed in this Select, gets the
                ' generic failure message and keeps the -255 result.
                Case Else
                    'その他
                    PO_ErrMsg = "倉庫商品累計の追加に失敗しました。" _
                              & vbNewLine & "(倉庫商品累計(通常商品分)　" _
                              & "売上データNo[" & PI_DataNo & "]" _
                              & ")"
            End Select

        Catch ex As Exception
            ' Frame 0 of a newly created StackTrace is this method itself, so the message names
            ' this class and method rather than the method that raised the exception.
            Dim frm As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + frm.GetMethod().ReflectedType.ToString + vbCrLf + frm.GetMethod().Name
        End Try
        Return RtnSts
    End Function

    '************************************************************************************************
    '機能      : 倉庫商品累計関連削除処理1
    '　　　　　　　指定された売上データNo[PI_DataNo]の伝票分類が５のデータをすべて削除する。
    '引数      : [I]PI_KaisyaCd        = 会社コード
    '            [I]PI_DataNo          = 売上データNo
    '            [O]PO_ErrMsg          = ERRもしくは警告時:ｴﾗｰﾒｯｾｰｼﾞ
    '戻り値    : 0=正常、0以外=異常
    '機能説明  :
    '備考　　　：内部処理に使用
    '************************************************************************************************
    Private Function Delete_R31_SOUKO_HIN(ByVal PI_KaisyaCd As String _
                                        , ByVal PI_DataNo As Integer _
                                        , ByRef PO_ErrMsg As String) As Integer
        ' Only rows with category '5' for this sales record and company are removed. Rows of other
        ' categories for the same DATA_NO are left in place.
        Dim RtnSts As Integer = -255
        Dim ErrCode As Com01Def.Com01Err
        Dim strSqlBuf As String

        Try
            PO_ErrMsg = ""

            '倉庫商品累計の削除
            strSqlBuf = ""
            ' The statement is built by string concatenation, and every string value has its
            ' quotes doubled in the same way as the insert.
            strSqlBuf += "DELETE FROM R31_SOUKO_HIN "
            strSqlBuf += "WHERE "
            strSqlBuf += " DEN_BNR_CD = '5' AND "
            strSqlBuf += " DATA_NO = " & PI_DataNo & " AND "
            strSqlBuf += " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            'SQLの実行
            ErrCode = m_Com01.RunSql(strSqlBuf, 0)
            ' No primary key case is handled for the delete; any result other than LockErr or OK
            ' falls into the generic message.
            Select Case ErrCode
                Case Com01Def.Com01Err.LockErr
                    '倉庫商品累計削除時：ロックエラー
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & vbNewLine & "(倉庫商品累計　" _
                              & "売上データNo[" & PI_DataNo & "]" _
                              & ")"
                Case Com01Def.Com01Err.OK
                    '対象行有り：正常終了
                    RtnSts = 0
                Case Else
                    'その他
                    PO_ErrMsg = "倉庫商品累計の更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & vbNewLine & "(倉庫商品累計　" _
                              & "売上データNo[" & PI_DataNo & "]" _
                              & ")"
            End Select

        Catch ex As Exception
            Dim frm As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + frm.GetMethod().ReflectedType.ToString + vbCrLf + frm.GetMethod().Name
        End Try
        Return RtnSts
    End Function

#End Region

#Region " 【Method】回収予定データ "
    '************************************************************************************************
    '機能      : 回収予定データ追加処理
    '引数      : [I]PI_Struct  = 入力項目
    '            [I]PI_MntYmd  = メンテ年月日
    '            [O]PO_ErrMsg  = ERRもしくは警告時:ｴﾗｰﾒｯｾｰｼﾞ
    '戻り値    : 0=正常、0以外=以上
    '機能説明  :
    '備考　　　：内部処理に使用
    '************************************************************************************************
    Private Function Insert_R13_KAISYU_YOTEI(ByRef PI_Struct As typKaisyuYotei _
                                           , ByVal PI_MntYmd As String _
                                           , ByRef PO_ErrMsg As String) As Integer
        ' PI_Struct is passed ByRef but is only read. Every column value comes from it, except the
        ' dates, which come from PI_MntYmd, and the operator, which comes from gstrInpMan.
        Dim RtnSts As Integer = -255
        Dim ErrCode As Com01Def.Com01Err
        Dim strSqlBuf As String

        Try
            PO_ErrMsg = ""

            '回収予定データの追加
            strSqlBuf = ""
            strSqlBuf += "INSERT INTO R13_KAISYU_YOTEI ("
            strSqlBuf += " KAISYA_CD, "
            strSqlBuf += " SEQSK_CD, "
            strSqlBuf += " DATA_NO, "
            strSqlBuf += " SIME_YMD, "
            strSqlBuf += " KAISYU_YMD, "
            strSqlBuf += " KAISYU_SYU_FL, "
            strSqlBuf += " KAISYU_KIN, "
            strSqlBuf += " SEIQ_ZAN, "
            strSqlBuf += " TRK_YMD, "
            strSqlBuf += " MNT_YMD, "
            strSqlBuf += " INPMAN "
            strSqlBuf += ") VALUES ("
            ' Text columns are quoted with doubled quotes; DATA_NO, KAISYU_SYU_FL, KAISYU_KIN and
            ' SEIQ_ZAN are concatenated unquoted as numeric literals. The value order must match
            ' the column list above.
            strSqlBuf += " '" & Replace(PI_Struct.KAISYA_CD, "'", "''") & "', "
            strSqlBuf += " '" & Replace(PI_Struct.SEQSK_CD, "'", "''") & "', "
            strSqlBuf += " " & PI_Struct.DATA_NO & ", "
            strSqlBuf += " '" & Replace(PI_Struct.SIME_YMD, "'", "''") & "', "
            strSqlBuf += " '" & Replace(PI_Struct.KAISYU_YMD, "'", "''") & "', "
            strSqlBuf += " " & PI_Struct.KAISYU_SYU_FL & ", "
            strSqlBuf += " " & PI_Struct.KAISYU_KIN & ", "
            strSqlBuf += " " & PI_Struct.SEIQ_ZAN & ", "
            strSqlBuf += " '" & Replace(PI_MntYmd, "'", "''") & "', "
            strSqlBuf += " '" & Replace(PI_MntYmd, "'", "''") & "', "
            strSqlBuf += " '" & Replace(gstrInpMan, "'", "''") & "' "
            strSqlBuf += ")"

            'SQLの実行
            ErrCode = m_Com01.RunSql(strSqlBuf, 0)
            Select Case ErrCode
                ' The key fields of the row are echoed so the user can identify which schedule
                ' entry collided.
                Case Com01Def.Com01Err.PrKeyErr
                    '主キーエラー
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" _
                              & vbNewLine & "(回収予定データ　" _
                              & "請求先コード[" & PI_Struct.SEQSK_CD & "]　" _
                              & "売上データNo[" & PI_Struct.DATA_NO & "]　" _
                              & "請求締日[" & PI_Struct.SIME_YMD & "]　" _
                              & "回収予定日[" & PI_Struct.KAISYU_YMD & "]" _
                              & ")"
                ' A lock error on the insert leaves no row written by this call and returns -255.
                Case Com01Def.Com01Err.LockErr
                    '回収予定データ更新時：ロックエラー
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                              & vbNewLine & "(回収予定データ　" _
                              & "請求先コード[" & PI_Struct.SEQSK_CD & "]　" _
                              & "売上データNo[" & PI_Struct.DATA_NO & "]　" _
                              & "請求締日[" & PI_Struct.SIME_YMD & "]　" _
                              & "回収予定日[" & PI_Struct.KAISYU_YMD & "]" _
                              & ")"
                Case Com01Def.Com01Err.OK
                    '対象行有り：正常終了
                    RtnSts = 0
                Case Else
                    'その他
                    PO_ErrMsg = "回収予定データの追加に失敗しました。" _
                              & vbNewLine & "(回収予定データ　" _
                              & "請求先コード[" & PI_Struct.SEQSK_CD & "]　" _
                              & "売上データNo[" & PI_Struct.DATA_NO & "]　" _
                              & "請求締日[" & PI_Struct.SIME_YMD & "]　" _
                              & "回収予定日[" & PI_Struct.KAISYU_YMD & "]" _
                              & ")"
            End Select

        Catch ex As Exception
            Dim frm As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + frm.GetMethod().ReflectedType.ToString + vbCrLf + frm.GetMethod().Name
        End Try
        Return RtnSts
    End Function

    '************************************************************************************************
    '機能      : 回収予定データ削除処理
    '引数      : [I]PI_KaisyaCd    = 会社コード
    '          : [I]PI_SeqskCd     = 請求先コード
    '          : [I]PI_SimeYmd     = 請求締日
    '          : [O]PO_ErrMsg      = ERRもしくは警告時:ｴﾗｰﾒｯｾｰｼﾞ
    '戻り値    : 0=正常、0以外=異常
    '機能説明  :
    '備考　　　：
    '************************************************************************************************
    Public Function Delete_R13_KAISYU_YOTEI(ByVal PI_KaisyaCd As String _
                                           , ByVal PI_SeqskCd As String _
                                           , ByVal PI_SimeYmd As String _
                                           , ByRef PO_ErrMsg As String) As Integer
        ' Removes every schedule row for one billing customer and closing date, across all sales
        ' records. The stored SIME_YMD is compared with Com06_DDto99 applied to PI_SimeYmd, while
        ' the message shows PI_SimeYmd unchanged.
        Dim RtnSts As Integer = -255
        Dim ErrCode As Com01Def.Com01Err
        Dim strSqlBuf As String

        Try
            PO_ErrMsg = ""

            '回収予定データの削除
            strSqlBuf = ""
            strSqlBuf += "DELETE FROM R13_KAISYU_YOTEI "
            strSqlBuf += "WHERE "
            strSqlBuf += " SEQSK_CD = '" & Replace(PI_SeqskCd, "'", "''") & "' AND "
            strSqlBuf += " SIME_YMD = '" & Replace(Com06_DDto99(PI_SimeYmd), "'", "''") & "' AND "
            strSqlBuf += " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            'SQLの実行
            ErrCode = m_Com01.RunSql(strSqlBuf, 0)
            Select Case ErrCode
                ' Lock and other failures keep -255 so the caller can stop before writing
                ' replacement rows.
                Case Com01Def.Com01Err.LockErr
                    '回収予定データ削除時：ロックエラー
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                              & vbNewLine & "(回収予定データ　" _
                              & "請求先コード[" & PI_SeqskCd & "]　" _
                              & "請求締日[" & PI_SimeYmd & "]" _
                              & ")"
                Case Com01Def.Com01Err.OK
                    '対象行有り：正常終了
                    RtnSts = 0
                Case Else
                    'その他
                    PO_ErrMsg = "回収予定データの更新に失敗しました。" _
                              & vbNewLine & "(回収予定データ　" _
                              & "請求先コード[" & PI_SeqskCd & "]　" _
                              & "請求締日[" & PI_SimeYmd & "]" _
                              & ")"
            End Select

        Catch ex As Exception
            Dim frm As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + frm.GetMethod().ReflectedType.ToString + vbCrLf + frm.GetMethod().Name
        End Try
        Return RtnSts
    End Function
    '************************************************************************************************
    '機能      : 回収予定データ削除処理
    '引数      : [I]PI_KaisyaCd    = 会社コード
    '          : [I]PI_DataNo      = 売上データNo
    '          : [O]PO_ErrMsg      = ERRもしくは警告時:ｴﾗｰﾒｯｾｰｼﾞ
    '戻り値    : 0=正常、0以外=異常
    '機能説明  :
    '備考　　　：
    '************************************************************************************************
    Public Function Delete_R13_KAISYU_YOTEI(ByVal PI_KaisyaCd As String _
                                            , ByVal PI_DataNo As Integer _
                                            , ByRef PO_ErrMsg As String) As Integer
        ' This overload removes all schedule rows of one sales record for the company, whatever
        ' their customer or closing date.
        Dim RtnSts As Integer = -255
        Dim ErrCode As Com01Def.Com01Err
        Dim strSqlBuf As String

        Try
            PO_ErrMsg = ""

            '回収予定データの削除
            strSqlBuf = ""
            strSqlBuf += "DELETE FROM R13_KAISYU_YOTEI "
            strSqlBuf += "WHERE "
            strSqlBuf += " DATA_NO = " & PI_DataNo & " AND "
            strSqlBuf += " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            'SQLの実行
            ErrCode = m_Com01.RunSql(strSqlBuf, 0)
            ' Result handling matches the customer/date overload; only the identifying text in the
            ' message differs.
            Select Case ErrCode
                Case Com01Def.Com01Err.LockErr
                    '回収予定データ削除時：ロックエラー
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                              & vbNewLine & "(回収予定データ　" _
                              & "売上データNo[" & PI_DataNo & "]" _
                              & ")"
                Case Com01Def.Com01Err.OK
                    '対象行有り：正常終了
                    RtnSts = 0
                Case Else
                    'その他
                    PO_ErrMsg = "回収予定データの更新に失敗しました。" _
                              & vbNewLine & "(回収予定データ　" _
                              & "売上データNo[" & PI_DataNo & "]" _
                              & ")"
            End Select

        Catch ex As Exception
            Dim frm As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + frm.GetMethod().ReflectedType.ToString + vbCrLf + frm.GetMethod().Name
        End Try
        Return RtnSts
    End Function

    '************************************************************************************************
    '機能      : 回収予定データ削除処理
    '引数      : [I]PI_KaisyaCd    = 会社コード
    '            [I]PI_SeqskCd     = 請求先コード
    '            [I]PI_SimeYmd     = 請求締日
    '            [I]PI_PreSimeYmd  = 前請求締日
    '            [O]PO_ErrMsg      = ERRもしくは警告時:ｴﾗｰﾒｯｾｰｼﾞ
    '戻り値    : 0=正常、0以外=異常
    '機能説明  :
    '備考　　　：
    '************************************************************************************************
    Public Function Delete_R13_KAISYU_YOTEI_SIMEHANI(ByVal PI_KaisyaCd As String _
                                                    , ByVal PI_SeqskCd As String _
                                                    , ByVal PI_SimeYmd As String _
                                                    , ByVal PI_PreSimeYmd As String _
                                                    , ByRef PO_ErrMsg As String) As Integer
        ' Deletes the half-open range: rows equal to the previous closing date are kept, and rows
        ' equal to the current closing date are removed. The comparison is done on strings, so
        ' both bounds go through Com06_DDto99 and must sort in date order as text.
        Dim RtnSts As Integer = -255
        Dim ErrCode As Com01Def.Com01Err
        Dim strSqlBuf As String

        Try
            PO_ErrMsg = ""

            '回収予定データの削除
            strSqlBuf = ""
            strSqlBuf += "DELETE FROM R13_KAISYU_YOTEI "
            strSqlBuf += "WHERE "
            strSqlBuf += " SEQSK_CD = '" & Replace(PI_SeqskCd, "'", "''") & "' AND "
            ' Because the lower bound uses >, a previous closing date equal to the current one
            ' selects no rows, and the call still reports success.
            strSqlBuf += " SIME_YMD > '" & Replace(Com06_DDto99(PI_PreSimeYmd), "'", "''") & "' AND "
            strSqlBuf += " SIME_YMD <= '" & Replace(Com06_DDto99(PI_SimeYmd), "'", "''") & "' AND "
            strSqlBuf += " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            'SQLの実行
            ErrCode = m_Com01.RunSql(strSqlBuf, 0)
            Select Case ErrCode
                Case Com01Def.Com01Err.LockErr
                    '回収予定データ削除時：ロックエラー
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                              & vbNewLine & "(回収予定データ　" _
                              & "請求先コード[" & PI_SeqskCd & "]　" _
                              & "請求締日[" & PI_SimeYmd & "]" _
                              & ")"
                Case Com01Def.Com01Err.OK
                    '対象行有り：正常終了
                    RtnSts = 0
                Case Else
                    'その他
                    PO_ErrMsg = "回収予定データの更新に失敗しました。" _
                              & vbNewLine & "(回収予定データ　" _
                              & "請求先コード[" & PI_SeqskCd & "]　" _
                              & "請求締日[" & PI_SimeYmd & "]" _
                              & ")"
            End Select

        Catch ex As Exception
            Dim frm As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + frm.GetMethod().ReflectedType.ToString + vbCrLf + frm.GetMethod().Name
        End Try
        Return RtnSts
    End Function

#End Region

#Region " 【Method】得意先マスタ関連処理 "
    '************************************************************************************************
    '機能      : 得意先マスタUpdate処理（請求書発行済みのみUpdate）
    '引数      : [I]PI_SeqskCd     = 請求先コード
    '            [I]PI_SimeYmd     = 請求締日
    '            [I]PI_MntYmd      = メンテ年月日
    '            [O]PO_ErrMsg      = ERRもしくは警告時:ｴﾗｰﾒｯｾｰｼﾞ
    '戻り値    : 0=正常、0以外=異常
    '機能説明  :
    '備考　　　：内部処理に使用
    '************************************************************************************************
    Public Function Update_M32_TOKSK_SimegoOnly(ByVal PI_SeqskCd As String _
                                                 , ByVal PI_SimeYmd As String _
                                                 , ByVal PI_MntYmd As String _
                                                 , ByRef PO_ErrMsg As String) As Integer
        ' Sets SIME_GO_HENKO_FL to 1 only on the customer row whose SEIQ_SIM_YMD equals PI_SimeYmd
        ' exactly. Unlike the R13 deletes, the date is not passed through Com06_DDto99. The
        ' company comes from gstrKaiCd, not from a parameter, and PI_MntYmd is not used in the
        ' statement.
        Dim RtnSts As Integer = -255
        Dim ErrCode As Com01Def.Com01Err
        Dim strSqlBuf As String

        Try
            PO_ErrMsg = ""

            '得意先マスタの更新
            strSqlBuf = ""
            strSqlBuf += "UPDATE M32_TOKSK SET "
            strSqlBuf += " SIME_GO_HENKO_FL = 1 "
            strSqlBuf += "WHERE "
            strSqlBuf += " SEQSK_CD = '" & Replace(PI_SeqskCd, "'", "''") & "' AND "
            strSqlBuf += " SEIQ_SIM_YMD = '" & Replace(PI_SimeYmd, "'", "''") & "' AND "
            strSqlBuf += " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            'SQLの実行
            ErrCode = m_Com01.RunSql(strSqlBuf, 0)
            ' When no customer row matches, the outcome depends only on the code RunSql returns
            ' for an update that touches no rows.
            Select Case ErrCode
                Case Com01Def.Com01Err.LockErr
                    '得意先マスタ更新時：ロックエラー
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                              & vbNewLine & "(得意先マスタ　" _
                              & "請求先コード[" & PI_SeqskCd & "]" _
                              & ")"
                Case Com01Def.Com01Err.OK
                    '対象行有り：正常終了
                    RtnSts = 0
                Case Else
                    'その他
                    PO_ErrMsg = "得意先マスタの更新に失敗しました。" _
                              & vbNewLine & "(得意先マスタ　" _
                              & "請求先コード[" & PI_SeqskCd & "]" _
                              & ")"
            End Select

        Catch ex As Exception
            Dim frm As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + frm.GetMethod().ReflectedType.ToString + vbCrLf + frm.GetMethod().Name
        End Try
        Return RtnSts
    End Function

#End Region

#Region " 【Method】売上データの配賦金処理 "

    '************************************************************************************************
    '機能      : 売上データ配賦金更新処理
    '引数      : [I]PI_UriDataNo       = 売上データNo
    '            [I]PI_MntYmd          = システム日付(6桁)
    '            [O]PO_ErrMsg          = ERRもしくは警告時:ｴﾗｰﾒｯｾｰｼﾞ
    '戻り値    : 0=正常、0以外=異常
    '機能説明  :
    '備考　　　：
    '************************************************************************************************
    Public Function UpdateD12_HaifuKin(ByRef PI_UriDataNo As Integer _
                                     , ByVal PI_MntYmd As String _
                                     , ByRef PO_ErrMsg As String) As Integer
        ' Runs the allocation steps in a fixed order for one sales record of the company in
        ' gstrKaiCd. Any step that returns nonzero ends the chain through Exit Try, leaving -255
        ' and that step's message in PO_ErrMsg.
        Dim RtnSTS As Integer = -255
        Dim strSqlBuf As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""

            ' Clearing first restores GEN_ZEIOFF from GEN_ZEIOFF_MOTO and zeroes HAIFU_KIN, so the
            ' following update starts from the unallocated amounts on every run instead of from
            ' earlier results.
            If Clear_D12_URI_BD_HaifuKin(PI_UriDataNo, PI_MntYmd, PO_ErrMsg) <> 0 Then Exit Try

            If Update_D12_URI_BD_HaifuKin(PI_UriDataNo, PI_MntYmd, PO_ErrMsg) <> 0 Then Exit Try

            ' The header is only updated after both body steps succeed.
            If Update_D11_URI_HD_HaifuSumi(PI_UriDataNo, PI_MntYmd, PO_ErrMsg) <> 0 Then Exit Try

            ' Log rows are written only when history is enabled. The header log and the log of all
            ' body lines are both tagged with the Update kind and the same PI_MntYmd.
            If gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then
                If Insert_DR11_URI_HD_LOG(gstrKaiCd, PI_UriDataNo, FKDef.genmLogKbn.Update, PI_MntYmd, PO_ErrMsg) <> 0 Then Exit Try
                If Insert_DR12_URI_BD_LOG_All(gstrKaiCd, PI_UriDataNo, FKDef.genmLogKbn.Update, PI_MntYmd, PO_ErrMsg) <> 0 Then Exit Try
            End If

            ' Reached only when every step, including the optional log inserts, returned 0.
            RtnSTS = 0

        Catch ex As Exception
            Dim frm As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + frm.GetMethod().ReflectedType.ToString + vbCrLf + frm.GetMethod().Name
        End Try
        Return RtnSTS
    End Function

    '************************************************************************************************
    '機能      : 売上ボディの配賦データをクリアする処理
    '戻り値    : 0=正常、0以外=異常
    '機能説明  :
    '備考　　　：内部処理に使用(担当者COBOL処理ID:「D1-1」より)
    '************************************************************************************************
    Private Function Clear_D12_URI_BD_HaifuKin(ByRef PI_UriDataNo As Integer _
                                             , ByVal PI_MntYmd As String _
                                             , ByRef PO_ErrMsg As String) As Integer
        ' Resets every body line of the sales record for the company in gstrKaiCd: HAIFU_KIN
        ' becomes 0 and GEN_ZEIOFF is copied back from GEN_ZEIOFF_MOTO. For example, a line with
        ' GEN_ZEIOFF 1100 and GEN_ZEIOFF_MOTO 1000 ends with 1000. PI_MntYmd is not used in the
        ' statement.
        Dim RtnSts As Integer = -255
        Dim ErrCode As Com01Def.Com01Err
        Dim strSqlBuf As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""

            strSqlBuf.Length = 0
            strSqlBuf.AppendLine("UPDATE D12_URI_BD SET ")
            strSqlBuf.AppendLine(" HAIFU_KIN= 0, ")
            strSqlBuf.AppendLine(" GEN_ZEIOFF = GEN_ZEIOFF_MOTO ")
            strSqlBuf.AppendLine("WHERE ")
            strSqlBuf.AppendLine(" DATA_NO = " & PI_UriDataNo & " AND ")
            strSqlBuf.AppendLine(" KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'  ")

            'SQLの実行
            ErrCode = m_Com01.RunSql(strSqlBuf.ToString, 0)

            ' A lock error and other failures produce different messages, but both keep -255,
            ' which makes UpdateD12_HaifuKin stop before any allocation is written.
            Select Case ErrCode
                Case Com01Def.Com01Err.LockErr
                    '売上ボディ更新時：ロックエラー
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、配賦先データの更新処理ができませんでした。（配賦金額クリア）" & vbNewLine
                    PO_ErrMsg = PO_ErrMsg & _
                                "(売上ボディ　" & _
                                "売上ﾃﾞｰﾀNO[" & PI_UriDataNo & "]" & _
                                ")"

                Case Com01Def.Com01Err.OK
                    '対象行有り：正常終了
                    RtnSts = 0

                Case Else
                    'その他
                    PO_ErrMsg = "配賦先の売上ボディ更新に失敗しました。（配賦金額クリア）" & vbNewLine
                    PO_ErrMsg = PO_ErrMsg & _
                                "(売上ボディ　" & _
                                "売上ﾃﾞｰﾀNO[" & PI_UriDataNo & "]" & _
                                ")"
            End Select

        Catch ex As Exception
            Dim frm As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + frm.GetMethod().ReflectedType.ToString + vbCrLf + frm.GetMethod().Name
        End Try
        Return RtnSts
    End Function

#End Region

End Class
