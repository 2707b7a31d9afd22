' Writes and removes R23_KESAI_YOTEI and D34_HAIFU rows, then recomputes allocation amounts and
' allocated unit prices on D32_SIR_BD. Each method builds one SQL string, runs it through
' m_Com01.RunSql and maps the returned Com01Err code to 0 for success or -255 with a message in
' PO_ErrMsg. Exceptions are caught the same way, so callers only check the return value.
' Insert_D34_HAIFU writes rows keyed by a header DATA_NO that Delete_D34_HAIFU removes by the same
' number. UpdateD32_HaifuKin sums those rows back into the purchase body and then chains the later
' rebuild steps in a fixed order, stopping at the first failure.
Option Strict On
Option Explicit On

Imports System.Text

Partial Public Class CLS_D31_Sir

    ''' <summary>
    ''' SQL文字列リテラル用に単一引用符を二重化する
    ''' </summary>
    ''' <param name="PI_Value">値</param>
    ''' <returns>リテラル内に埋め込む文字列</returns>
    Private Shared Function EscSqlLiteral(ByVal PI_Value As String) As String
        ' Nothing becomes an empty string, and each single quote is doubled, so "a'b" becomes
        ' "a''b". The result is only fit for use inside a single-quoted literal; numeric values
        ' below are concatenated without it.
        If PI_Value Is Nothing Then Return ""
        Return PI_Value.Replace("'", "''")
    End Function

#Region "決済予定データメンテ"

#Region "登録処理"
    ''' <summary>
    ''' 決済予定データ　追加処理
    ''' </summary>
    ''' <param name="PI_Struct">追加データ構造体</param>
    ''' <param name="PI_MntYmd">メンテ年月日</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:成功, 0以外:失敗</returns>
    ''' <remarks>呼出元でトランザクション制御を行ってください。</remarks>
    Private Function Insert_R23_KESAI_YOTEI(ByRef PI_Struct As typKaisyuYotei, _
                                        ByVal PI_MntYmd As String, _
                                        ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 on every path that does not reach the explicit success assignment, including
        ' the Catch block.
        Dim intRtn As Integer = -255
        Dim ERR_RTN As Com01Def.Com01Err
        Dim strSQL As String = ""               'SQLステートメント

        Try
            PO_ErrMsg = ""
            '*** SQL文の編集 *********************************************
            strSQL &= "INSERT INTO R23_KESAI_YOTEI ("
            strSQL &= " KAISYA_CD, "
            strSQL &= " SIHSK_CD, "
            strSQL &= " DATA_NO, "
            strSQL &= " SIME_YMD, "
            strSQL &= " KAISYU_YMD, "
            strSQL &= " KAISYU_SYU_FL, "
            strSQL &= " KAISYU_KIN, "
            strSQL &= " UTI_KAIK_KIN, "
            strSQL &= " UTI_MIHA_KIN, "
            strSQL &= " TRK_YMD, "
            strSQL &= " MNT_YMD, "
            strSQL &= " INPMAN "
            strSQL &= ") VALUES ("
            ' The VALUES list must follow the column list above position by position, because
            ' nothing here checks that they match.
            strSQL &= " '" & EscSqlLiteral(PI_Struct.KAISYA_CD) & "', "
            strSQL &= " '" & EscSqlLiteral(PI_Struct.SIHSK_CD) & "', "
            ' Numeric structure fields are appended unquoted and rely on Option Strict's implicit
            ' string concatenation, so they need no escaping.
            strSQL &= " " & PI_Struct.DATA_NO & ", "
            strSQL &= " '" & EscSqlLiteral(PI_Struct.SIME_YMD) & "', "
            strSQL &= " '" & EscSqlLiteral(PI_Struct.KAISYU_YMD) & "', "
            strSQL &= " " & PI_Struct.KAISYU_SYU_FL & ", "
            strSQL &= " " & PI_Struct.KAISYU_KIN & ", "
            strSQL &= " " & PI_Struct.UTI_KAIK_KIN & ", "
            strSQL &= " " & PI_Struct.UTI_MIHA_KIN & ", "
            ' TRK_YMD and MNT_YMD both receive PI_MntYmd, so a new row's registration date and
            ' maintenance date are the same.
            strSQL &= " '" & EscSqlLiteral(PI_MntYmd) & "', "
            strSQL &= " '" & EscSqlLiteral(PI_MntYmd) & "', "
            strSQL &= " '" & EscSqlLiteral(gstrInpMan) & "' "
            strSQL &= ")"

            '** SQLステートメントの実行
            ERR_RTN = m_Com01.RunSql(strSQL, 0)

            ' エラー判定
            Select Case ERR_RTN

                ' PrKeyErr and LockErr are tested before Case Is <> Ok so they get their own
                ' messages; the later case would otherwise catch them too, which leaves only Ok
                ' for Case Else.
                Case Com01Def.Com01Err.PrKeyErr
                    '　[送信主ｷｰ情報取得]にて他端末が先に既にその主キーのデータを登録していた場合等
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & Chr(13) & Chr(10) & _
                                "(決済予定データ　支払先コード[" & PI_Struct.SIHSK_CD & "]　" & _
                                            "仕入データNo[" & PI_Struct.DATA_NO & "]　" & _
                                            "支払締日[" & PI_Struct.SIME_YMD & "]　" & _
                                            "回収予定日[" & PI_Struct.KAISYU_YMD & "])"
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & Chr(13) & Chr(10) & _
                                "(決済予定データ　支払先コード[" & PI_Struct.SIHSK_CD & "]　" & _
                                            "仕入データNo[" & PI_Struct.DATA_NO & "]　" & _
                                            "支払締日[" & PI_Struct.SIME_YMD & "]　" & _
                                            "回収予定日[" & PI_Struct.KAISYU_YMD & "])"
                Case Is <> Com01Def.Com01Err.Ok
                    PO_ErrMsg = "決済予定データの追加に失敗しました。" & Chr(13) & Chr(10) & _
                                "(決済予定データ　支払先コード[" & PI_Struct.SIHSK_CD & "]　" & _
                                            "仕入データNo[" & PI_Struct.DATA_NO & "]　" & _
                                            "支払締日[" & PI_Struct.SIME_YMD & "]　" & _
                                            "回収予定日[" & PI_Struct.KAISYU_YMD & "])"
                Case Else
                    intRtn = 0

            End Select

        Catch ex As Exception
            ' A StackTrace created here has the current method as frame 0, so the message carries
            ' the exception text, the class the method was reflected from, and the method name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) _
                    & Chr(13) & Chr(10) & st.GetMethod.ReflectedType.ToString _
                    & Chr(13) & Chr(10) & st.GetMethod.Name
        End Try

        Return intRtn

    End Function
#End Region

#Region "決済予定データ　削除処理"
    ''' <summary>
    ''' 決済予定データ　削除処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_SihskCd">支払先コード</param>
    ''' <param name="PI_SimeYmd">支払締日</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:成功, 0以外:失敗</returns>
    Public Function Delete_R23_KESAI_YOTEI(ByVal PI_KaisyaCd As String, ByVal PI_SihskCd As String, ByVal PI_SimeYmd As String, ByRef PO_ErrMsg As String) As Integer

        ' This overload removes every row for one payment destination and closing date within a
        ' company, whatever its DATA_NO.
        Dim intRtn As Integer = -255
        Dim ERR_RTN As Com01Def.Com01Err
        Dim strSQL As String = ""               'SQLステートメント

        Try
            PO_ErrMsg = ""
            '*** SQL文の編集 **********************************************
            strSQL = ""
            strSQL &= "DELETE FROM R23_KESAI_YOTEI "
            strSQL &= "WHERE "
            strSQL &= " SIHSK_CD = '" & EscSqlLiteral(PI_SihskCd) & "' AND "
            ' The stored closing date is compared with the input after it passes through
            ' Com06.Com06_DDto99, while the error messages below show the raw PI_SimeYmd.
            strSQL &= " SIME_YMD = '" & EscSqlLiteral(Com06.Com06_DDto99(PI_SimeYmd)) & "' AND "
            strSQL &= " KAISYA_CD = '" & EscSqlLiteral(PI_KaisyaCd) & "' "
            '*************************************************************

            '** SQLステートメントの実行
            ERR_RTN = m_Com01.RunSql(strSQL, 0)

            ' エラー判定
            Select Case ERR_RTN
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & Chr(13) & Chr(10) & _
                                "(決済予定データ　支払先コード[" & PI_SihskCd & "]　" & _
                                            "支払締日[" & PI_SimeYmd & "])"

                ' Ok is matched directly here, so any other code, including PrKeyErr, falls to the
                ' generic message in Case Else.
                Case Com01Def.Com01Err.Ok
                    intRtn = 0
                Case Else
                    PO_ErrMsg = "決済予定データの更新に失敗しました。" & Chr(13) & Chr(10) & _
                                "(決済予定データ　支払先コード[" & PI_SihskCd & "]　" & _
                                            "支払締日[" & PI_SimeYmd & "])"

            End Select
        Catch ex As Exception
            ' Same frame-0 lookup as in the insert, so the message names this overload's declaring
            ' class and method.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) _
                    & Chr(13) & Chr(10) & st.GetMethod.ReflectedType.ToString _
                    & Chr(13) & Chr(10) & st.GetMethod.Name
        End Try

        Return intRtn

    End Function
#End Region

#Region "決済予定データ　削除処理"

    ''' <summary>
    ''' 決済予定データ　削除処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">データNo</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:成功, 0以外:失敗</returns>
    Public Function Delete_R23_KESAI_YOTEI(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer = -255
        Dim ERR_RTN As Com01Def.Com01Err
        Dim strSQL As String = ""               'SQLステートメント

        Try
            PO_ErrMsg = ""
            '*** SQL文の編集 **********************************************
            strSQL = ""
            strSQL &= "DELETE FROM R23_KESAI_YOTEI "
            strSQL &= "WHERE "
            ' This overload removes the schedule rows for one data number regardless of payment
            ' destination or closing date.
            strSQL &= " DATA_NO = " & PI_DataNo & " AND "
            strSQL &= " KAISYA_CD = '" & EscSqlLiteral(PI_KaisyaCd) & "' "
            '*************************************************************

            '** SQLステートメントの実行
            ERR_RTN = m_Com01.RunSql(strSQL, 0)

            ' エラー判定
            Select Case ERR_RTN
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & Chr(13) & Chr(10) & _
                                "(決済予定データ　仕入データNo[" & PI_DataNo & "])"

                Case Com01Def.Com01Err.Ok
                    intRtn = 0
                Case Else
                    PO_ErrMsg = "決済予定データの更新に失敗しました。" & Chr(13) & Chr(10) & _
                                "(決済予定データ　仕入データNo[" & PI_DataNo & "])"

            End Select
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) _
                    & Chr(13) & Chr(10) & st.GetMethod.ReflectedType.ToString _
                    & Chr(13) & Chr(10) & st.GetMethod.Name
        End Try

        Return intRtn

    End Function

#End Region

#Region "配賦データ　登録処理"

    ''' <summary>
    ''' 配賦データ　登録処理
    ''' </summary>
    ''' <param name="PI_HdStruct">仕入ヘッダ構造体</param>
    ''' <param name="PI_MntYmd">メンテ年月日</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:成功, 0以外:失敗</returns>
    Public Function Insert_D34_HAIFU(ByRef PI_HdStruct As gtypSirHd, _
                                        ByVal PI_MntYmd As String, _
                                        ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer = -255
        Dim ERR_RTN As Com01Def.Com01Err
        Dim strSQL As New Text.StringBuilder       'SQLステートメント

        Try
            PO_ErrMsg = ""

            Dim strSirKbn As String         '仕入区分
            Dim intMotoDataNo As Integer    '配賦元データNo
            Dim aHaiMeiSEQ() As String      '配賦先明細ﾃﾞｰﾀNo
            Dim aHaiKanzei() As String      '配賦金額(外貨)
            Dim aHaiKeihi() As String       '配賦金額(経費)
            Dim aHaiSonota() As String      '配賦金額(その他)

            ' The four comma-separated header strings are treated as parallel lists indexed by the
            ' same i. The SEQ list sets the row count, so each amount list must have at least as
            ' many entries or the index access throws.
            aHaiMeiSEQ = Split(PI_HdStruct.HAIFU_MEI_SEQ, ",")
            aHaiKanzei = Split(PI_HdStruct.HAIFU_MEI_KANZEI, ",")
            aHaiKeihi = Split(PI_HdStruct.HAIFU_MEI_KEIHI, ",")
            aHaiSonota = Split(PI_HdStruct.HAIFU_MEI_SONOTA, ",")

            ' The document type picks both the classification code and which header number becomes
            ' the allocation target: the purchase number for import cost, the sales number for
            ' export cost.
            If PI_HdStruct.SIR_DEN_TYPE_FL = FKDef.genmSirDenTypeFl.ImportCost Then
                '★輸入経費の場合
                strSirKbn = "1" '仕入区分［1:輸入］
                intMotoDataNo = PI_HdStruct.SIR_DATA_NO '仕入データ№［仕入データ№］
            ElseIf PI_HdStruct.SIR_DEN_TYPE_FL = FKDef.genmSirDenTypeFl.ExportCost Then
                '★輸出経費の場合
                strSirKbn = "5"  '仕入区分［5:輸出］
                intMotoDataNo = PI_HdStruct.URI_DATA_NO '仕入データ№［売上データ№］
            Else
                ' Any other type stops before any SQL runs, and the method returns -255 through
                ' ExitTry.
                PO_ErrMsg = "システムエラー：仕入伝票タイプが輸入経費/輸出経費のどちらでもありません"
                GoTo ExitTry
            End If
            ' Each SEQ yields three rows, one per cost kind. For example, SEQ "1,3" with amounts
            ' "100,200", "10,20" and "0,5" inserts six rows: (1,1,100), (1,2,10), (1,3,0),
            ' (3,1,200), (3,2,20), (3,3,5).
            For i As Integer = 0 To aHaiMeiSEQ.Length - 1

                For j As Integer = 1 To 3
                    ' Resetting Length empties the builder, so each row's statement is built from
                    ' scratch instead of appended to the previous one.
                    strSQL.Length = 0
                    strSQL.AppendLine("INSERT INTO D34_HAIFU (")
                    strSQL.AppendLine(" KAISYA_CD, ")                   '01.会社コード
                    strSQL.AppendLine(" MOTO_DATA_NO, ")                '02.配賦元明細データNo
                    strSQL.AppendLine(" DEN_BNR_CD,")                   '03.伝票分類コード
                    strSQL.AppendLine(" DATA_NO, ")                     '04.仕入データNo
                    strSQL.AppendLine(" MEI_SEQ, ")                     '05.明細SEQ
                    strSQL.AppendLine(" TRADE_COST_FL, ")               '06.貿易経費区分
                    strSQL.AppendLine(" HAIFU_KIN, ")                   '07.配賦金額
                    strSQL.AppendLine(" TRK_YMD, ")                     '08.登録年月日
                    strSQL.AppendLine(" MNT_YMD, ")                     '09.メンテ年月日
                    strSQL.AppendLine(" INPMAN ")                       '10.入力者
                    strSQL.AppendLine(") VALUES (")
                    strSQL.AppendLine(" '" & EscSqlLiteral(PI_HdStruct.KAISYA_CD) & "', ")     '01.会社コード
                    ' MOTO_DATA_NO takes the header's own DATA_NO; Delete_D34_HAIFU selects rows
                    ' by this same column.
                    strSQL.AppendLine(PI_HdStruct.DATA_NO & " , ")              '02.配賦元明細データNo
                    ' strSirKbn is only ever "1" or "5" from the branch above, so it is appended
                    ' without escaping.
                    strSQL.AppendLine(" '" & strSirKbn & "',")                  '03.伝票分類コード
                    ' The DATA_NO column holds the target number chosen above.
                    ' Update_D32_SIR_BD_HaifuKin sums the rows by this column together with
                    ' DEN_BNR_CD '1'.
                    strSQL.AppendLine(intMotoDataNo & " , ")                    '04.仕入データNo
                    ' CInt and CDec throw on entries that are not numeric, including the single
                    ' empty element Split returns for an empty string. The Catch block then
                    ' reports the error and -255 is returned.
                    strSQL.AppendLine(CInt(aHaiMeiSEQ(i)) & " , ")              '05.明細SEQ
                    ' The loop counter doubles as the trade-cost flag: 1 uses the first amount
                    ' list, 2 the second and 3 the third.
                    strSQL.AppendLine(j & ", ")                                 '06.貿易経費区分
                    Select Case j
                        Case 1
                            '1.仕入
                            strSQL.AppendLine(CDec(aHaiKanzei(i)) & " , ")
                        Case 2
                            '2.経費
                            strSQL.AppendLine(CDec(aHaiKeihi(i)) & " , ")
                        Case 3
                            '3.その他
                            strSQL.AppendLine(CDec(aHaiSonota(i)) & " , ")
                    End Select
                    strSQL.AppendLine(" '" & EscSqlLiteral(PI_MntYmd) & "', ")                 '08.登録年月日
                    strSQL.AppendLine(" '" & EscSqlLiteral(PI_MntYmd) & "', ")                 '09.メンテ年月日
                    strSQL.AppendLine(" '" & EscSqlLiteral(gstrInpMan) & "' ")                 '10.入力者
                    strSQL.AppendLine(" ) ")

                    '** SQLステートメントの実行 ***
                    ERR_RTN = m_Com01.RunSql(strSQL.ToString(), 0)

                    'エラー判定
                    Select Case ERR_RTN
                        ' The first failing row ends the whole method. Rows already inserted by
                        ' earlier iterations are not removed here.
                        Case Com01Def.Com01Err.PrKeyErr   '仮登録時、送信主キー情報取得にて他端末が先に既にその主キーのデータを登録していた場合等
                            PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & Chr(13) & Chr(10)
                            PO_ErrMsg = PO_ErrMsg & "(配賦データ　配賦元仕入ﾃﾞｰﾀNO[" & PI_HdStruct.DATA_NO & "]　" & _
                                                         "配賦先ﾃﾞｰﾀNO[" & PI_HdStruct.SIR_DATA_NO & "]　" & _
                                                         "配賦先明細SEQ[" & CInt(aHaiMeiSEQ(i)) & "])"
                            GoTo ExitTry

                        Case Com01Def.Com01Err.LockErr
                            PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & Chr(13) & Chr(10)
                            PO_ErrMsg = PO_ErrMsg & "(配賦データ　配賦元仕入ﾃﾞｰﾀNO[" & PI_HdStruct.DATA_NO & "]　" & _
                                                         "配賦先ﾃﾞｰﾀNO[" & PI_HdStruct.SIR_DATA_NO & "]　" & _
                                                         "配賦先明細SEQ[" & CInt(aHaiMeiSEQ(i)) & "])"
                            GoTo ExitTry

                        Case Is <> Com01Def.Com01Err.Ok
                            PO_ErrMsg = "配賦データの追加に失敗しました。" & Chr(13) & Chr(10)
                            PO_ErrMsg = PO_ErrMsg & "(配賦データ　配賦元仕入ﾃﾞｰﾀNO[" & PI_HdStruct.DATA_NO & "]　" & _
                                                         "配賦先ﾃﾞｰﾀNO[" & PI_HdStruct.SIR_DATA_NO & "]　" & _
                                                         "配賦先明細SEQ[" & CInt(aHaiMeiSEQ(i)) & "])"
                            GoTo ExitTry
                        Case Else
                    End Select

                Next
            Next
            ' Reached only after every SEQ has all three rows inserted.
            intRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) _
                    & Chr(13) & Chr(10) & st.GetMethod.ReflectedType.ToString _
                    & Chr(13) & Chr(10) & st.GetMethod.Name
        End Try
' The early exits jump here past the success assignment, so intRtn is still -255 when they return.
ExitTry:
        Return intRtn
    End Function
#End Region

#Region "配賦データ　削除処理"

    ''' <summary>
    ''' 配賦データ　削除処理
    ''' </summary>
    ''' <param name="PI_DataNo">仕入データNo（引数はByRef）</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:成功, 0以外:失敗</returns>
    Public Function Delete_D34_HAIFU(ByRef PI_DataNo As Integer, ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer = -255
        Dim ERR_RTN As Com01Def.Com01Err
        Dim strSQL As New Text.StringBuilder       'SQLステートメント

        Try
            PO_ErrMsg = ""

            '*** SQL文の編集 **********************************************
            strSQL.Length = 0
            strSQL.AppendLine("DELETE FROM D34_HAIFU ")
            strSQL.AppendLine(" WHERE ")
            ' This removes every row whose source is this DATA_NO, which covers all three
            ' cost-kind rows for each SEQ written by Insert_D34_HAIFU.
            strSQL.AppendLine(" MOTO_DATA_NO = " & PI_DataNo & " AND ")
            ' The company comes from the global gstrKaiCd rather than a parameter, so it must
            ' already be set for the current session.
            strSQL.AppendLine(" KAISYA_CD = '" & EscSqlLiteral(gstrKaiCd) & "'  ")
            '***************************************************************

            '** SQLステートメントの実行
            ERR_RTN = m_Com01.RunSql(strSQL.ToString(), 0)

            ' エラー判定
            Select Case ERR_RTN
                ' Only LockErr gets a specific message; every other non-Ok code, PrKeyErr
                ' included, uses the generic deletion message.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、削除処理ができませんでした。" & Chr(13) & Chr(10)
                    PO_ErrMsg = PO_ErrMsg & "(配賦データ　配賦元仕入ﾃﾞｰﾀNO[" & PI_DataNo & "])"

                Case Com01Def.Com01Err.Ok
                    intRtn = 0
                Case Else
                    PO_ErrMsg = "配賦データの削除に失敗しました。" & Chr(13) & Chr(10)
                    PO_ErrMsg = PO_ErrMsg & "(配賦データ　配賦元仕入ﾃﾞｰﾀNO[" & PI_DataNo & "])"

            End Select
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) _
                    & Chr(13) & Chr(10) & st.GetMethod.ReflectedType.ToString _
                    & Chr(13) & Chr(10) & st.GetMethod.Name
        End Try

        Return intRtn

    End Function
#End Region

#Region "配賦金額の再計算"
    ''' <summary>
    ''' 仕入ボディの配賦額更新
    ''' </summary>
    ''' <param name="PI_SirDataNo">仕入ﾃﾞｰﾀNO</param>
    ''' <param name="PI_MntYmd">メンテ年月日</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:成功, 0以外:失敗</returns>
    Public Function UpdateD32_HaifuKin(ByRef PI_SirDataNo As Integer, _
                                        ByVal PI_MntYmd As String, _
                                        ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer = -255
        Dim strSQL As New System.Text.StringBuilder    'SQLステートメント

        Try
            PO_ErrMsg = ""

            '   仕入ボディの配賦額クリア
            If (Clear_D32_SIR_BD_HaifuKin(PI_SirDataNo, PI_MntYmd, PO_ErrMsg) <> 0) Then
                GoTo ExitTry
            End If

            '   仕入ボディの配賦額更新
            If (Update_D32_SIR_BD_HaifuKin(PI_SirDataNo, PI_MntYmd, PO_ErrMsg) <> 0) Then
                GoTo ExitTry
            End If

            '仕入ヘッダの配賦済区分更新
            If (Update_D31_SIR_HD_HaifuSumi(PI_SirDataNo, PI_MntYmd, PO_ErrMsg) <> 0) Then
                GoTo ExitTry
            End If

            '   倉庫品データ削除
            If (Delete_R31_SOUKO_HIN(gstrKaiCd, PI_SirDataNo, PO_ErrMsg) <> 0) Then
                GoTo ExitTry
            End If

            '   ロットデータ削除
            If (Delete_R33_LOT(gstrKaiCd, PI_SirDataNo, PO_ErrMsg) <> 0) Then
                GoTo ExitTry
            End If

            '   倉庫品データ登録処理
            If (Insert_R31_SOUKO_HIN(gstrKaiCd, PI_SirDataNo, PI_MntYmd, PO_ErrMsg) <> 0) Then
                GoTo ExitTry
            End If

            '   ロットデータ追加処理
            If (Insert_R33_LOT(gstrKaiCd, PI_SirDataNo, PI_MntYmd, PO_ErrMsg) <> 0) Then
                GoTo ExitTry
            End If

            '***履歴データ追加***************************************************
            If (gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes) Then      '履歴区分のチェック
                '   仕入ヘッダ_履歴データ作成
                If (Insert_DR31_SIR_HD_LOG(gstrKaiCd, PI_SirDataNo, FKDef.genmLogKbn.Update, PI_MntYmd, PO_ErrMsg) <> 0) Then
                    GoTo ExitTry
                End If
                '   仕入ボディ_履歴データ作成
                If (Insert_DR32_SIR_BD_LOG_All(gstrKaiCd, PI_SirDataNo, FKDef.genmLogKbn.Update, PI_MntYmd, PO_ErrMsg) <> 0) Then
                    GoTo ExitTry
                End If
            End If
            '********************************************************************
            intRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) _
                    & Chr(13) & Chr(10) & st.GetMethod.ReflectedType.ToString _
                    & Chr(13) & Chr(10) & st.GetMethod.Name
        End Try

ExitTry:
        Return intRtn
    End Function

    ''' <summary>
    ''' 仕入ボディの配賦額クリア
    ''' </summary>
    ''' <param name="PI_SirDataNo">[IN]仕入ﾃﾞｰﾀNO</param>
    ''' <param name="PI_MntYmd">[IN]メンテ年月日</param>
    ''' <param name="PO_ErrMsg">[OUT]エラーメッセージ</param>
    ''' <returns>0:成功, 0以外:失敗</returns>
    Private Function Clear_D32_SIR_BD_HaifuKin(ByRef PI_SirDataNo As Integer, _
                                               ByVal PI_MntYmd As String, _
                                               ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer = -255
        Dim ERR_RTN As Com01Def.Com01Err
        Dim strSQL As New StringBuilder      'SQLステートメント

        Try
            PO_ErrMsg = ""

            ' Zeroes the allocation amount and both allocated unit prices on every body row of
            ' this purchase number before the recomputation.
            strSQL.Length = 0
            strSQL.AppendLine("UPDATE D32_SIR_BD SET ")
            strSQL.AppendLine(" HAIFU_KIN = 0, ")
            strSQL.AppendLine(" HAIFU_TANKA = 0, ")
            strSQL.AppendLine(" JUR_HAIFU_TANKA = 0 ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" DATA_NO = " & PI_SirDataNo & " AND ")
            strSQL.AppendLine(" KAISYA_CD = '" & EscSqlLiteral(gstrKaiCd) & "'  ")

            '** SQLステートメントの実行 *******************************
            ERR_RTN = m_Com01.RunSql(strSQL.ToString, 0)
            ' エラー判定
            Select Case ERR_RTN
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、配賦先データの更新処理ができませんでした。（配賦金額クリア）" & Chr(13) & Chr(10)
                    PO_ErrMsg = PO_ErrMsg & "(仕入ボディ　仕入ﾃﾞｰﾀNO[" & PI_SirDataNo & "])"

                Case Is <> Com01Def.Com01Err.Ok
                    PO_ErrMsg = "配賦先の仕入ボディ更新に失敗しました。（配賦金額クリア）" & Chr(13) & Chr(10)
                    PO_ErrMsg = PO_ErrMsg & "(仕入ボディ　仕入ﾃﾞｰﾀNO[" & PI_SirDataNo & "])"

                Case Else
                    intRtn = 0
            End Select

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) _
                    & Chr(13) & Chr(10) & st.GetMethod.ReflectedType.ToString _
                    & Chr(13) & Chr(10) & st.GetMethod.Name
        End Try

        Return intRtn
    End Function

    ''' <summary>
    ''' 仕入ボディの配賦額更新
    ''' </summary>
    ''' <param name="PI_SirDataNo">[IN]仕入ﾃﾞｰﾀNO</param>
    ''' <param name="PI_MntYmd">[IN]メンテ年月日</param>
    ''' <param name="PO_ErrMsg">[OUT]エラーメッセージ</param>
    ''' <returns>0:成功, 0以外:失敗</returns>
    Private Function Update_D32_SIR_BD_HaifuKin(ByRef PI_SirDataNo As Integer, _
                                                ByVal PI_MntYmd As String, _
                                                ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer = -255
        Dim ERR_RTN As Com01Def.Com01Err
        Dim strSQL As New StringBuilder     'SQLステートメント

        Try
            PO_ErrMsg = ""

            ' Allocated unit price: 0 when SUR is 0, the original TANKA when there is no
            ' allocation, and otherwise (ZEIOFF + allocation) / SUR rounded to
            ' gKetaTANKA_SYOSU_CALC digits. For example, with ZEIOFF 1000, allocation 250, SUR 3
            ' and 2 digits, it is 1250 / 3 rounded to 416.67.
            Dim strTanka As String = _
                    "(CASE WHEN BD.SUR = 0 THEN 0 ELSE " & _
                    "( CASE WHEN ISNULL(A.HAIFU_KIN, 0) = 0 THEN BD.TANKA" & _
                    " ELSE ROUND( ( (BD.ZEIOFF + ISNULL(A.HAIFU_KIN, 0)) / BD.SUR), " & gKetaTANKA_SYOSU_CALC & " )" & _
                    " END) END)"

            ' Same rule as strTanka but divided by JUR, so a body row whose JUR is 0 gets 0 here
            ' even when its SUR-based price is nonzero.
            Dim strJurTanka As String = _
                    "(CASE WHEN BD.JUR = 0 THEN 0 ELSE " & _
                    "( CASE WHEN ISNULL(A.HAIFU_KIN, 0) = 0 THEN BD.TANKA" & _
                    " ELSE ROUND( ( (BD.ZEIOFF + ISNULL(A.HAIFU_KIN, 0)) / BD.JUR), " & gKetaTANKA_SYOSU_CALC & " )" & _
                    " END) END)"

            strSQL.Length = 0
            strSQL.AppendLine("UPDATE D32_SIR_BD SET ")
            ' The LEFT JOIN leaves A empty for body rows with no allocation rows, so ISNULL sets
            ' their amount to 0 and the price expressions fall back to TANKA.
            strSQL.AppendLine(" HAIFU_KIN = ISNULL(A.HAIFU_KIN, 0), ")
            strSQL.AppendLine(" HAIFU_TANKA = " & strTanka & ", ")
            strSQL.AppendLine(" JUR_HAIFU_TANKA = " & strJurTanka & ", ")
            strSQL.AppendLine(" MNT_YMD = '" & EscSqlLiteral(PI_MntYmd) & "', ")
            strSQL.AppendLine(" CHG_YMD = '" & EscSqlLiteral(PI_MntYmd) & "', ")
            strSQL.AppendLine(" INPMAN = '" & EscSqlLiteral(gstrInpMan) & "', ")
            ' CNTER is incremented on every body row this statement updates.
            strSQL.AppendLine(" CNTER = (CNTER+1) ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D32_SIR_BD AS BD ")
            strSQL.AppendLine(" LEFT JOIN ")
            strSQL.AppendLine(" (")
            strSQL.AppendLine("  SELECT ")
            strSQL.AppendLine("   DATA_NO, ")
            strSQL.AppendLine("   MEI_SEQ, ")
            ' The subquery adds up all three cost-kind rows per body line, so HAIFU_KIN is the
            ' total allocation for that DATA_NO and MEI_SEQ.
            strSQL.AppendLine("   IsNull(SUM(HAIFU_KIN), 0) AS HAIFU_KIN ")
            strSQL.AppendLine("  FROM D34_HAIFU ")
            strSQL.AppendLine("  WHERE ")
            strSQL.AppendLine("   DATA_NO = " & PI_SirDataNo & " AND ")
            ' Only classification '1' rows are summed, so rows written with '5' by
            ' Insert_D34_HAIFU do not contribute here.
            strSQL.AppendLine("   DEN_BNR_CD = '1' AND ")
            strSQL.AppendLine("   KAISYA_CD = '" & EscSqlLiteral(gstrKaiCd) & "'  ")
            strSQL.AppendLine("  GROUP BY DATA_NO, MEI_SEQ ")
            strSQL.AppendLine(" ) AS A ON")
            strSQL.AppendLine(" A.DATA_NO = BD.DATA_NO AND ")
            strSQL.AppendLine(" A.MEI_SEQ = BD.MEI_SEQ ")
            strSQL.AppendLine(" WHERE ")
            ' The outer filter selects every body row of the purchase number, whether or not it
            ' has allocation rows.
            strSQL.AppendLine("  BD.DATA_NO = " & PI_SirDataNo & " AND ")
            strSQL.AppendLine("  BD.KAISYA_CD = '" & EscSqlLiteral(gstrKaiCd) & "'  ")

            '   仕入ボディの更新
            '** SQLステートメントの実行 *******************************
            ERR_RTN = m_Com01.RunSql(strSQL.ToString, 0)
            ' エラー判定
            Select Case ERR_RTN
                ' Any code other than LockErr or Ok gets the generic failure message.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、配賦先データの更新処理ができませんでした。" & Chr(13) & Chr(10)
                    PO_ErrMsg = PO_ErrMsg & "(仕入ボディ　配賦金額および配賦後単価更新　仕入ﾃﾞｰﾀNO[" & PI_SirDataNo & "])"

                Case Is <> Com01Def.Com01Err.Ok
                    PO_ErrMsg = "配賦先の仕入ボディ更新に失敗しました。" & Chr(13) & Chr(10)
                    PO_ErrMsg = PO_ErrMsg & "(仕入ボディ　配賦金額および配賦後単価更新　仕入ﾃﾞｰﾀNO[" & PI_SirDataNo & "])"

                Case Else
                    intRtn = 0
            End Select
        Catch ex As Exception
            ' As in the other methods, the exception text is combined with the current method's
            ' reflected type and name from frame 0.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) _
                    & Chr(13) & Chr(10) & st.GetMethod.ReflectedType.ToString _
                    & Chr(13) & Chr(10) & st.GetMethod.Name
        End Try

        Return intRtn
    End Function
#End Region

#End Region

End Class
