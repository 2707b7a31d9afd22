' Data access for opening stock registration, built as SQL text and run through FK01.gcnnMain. One
' function reads products paired with warehouses and their opening quantities. Another replaces
' those quantities row by row inside one transaction, and two more load product and warehouse code
' lists. All four restrict rows to company code FK01.gstrKaiCd and report failure through a ByRef
' message. The read and write functions take their filter from m_Joken, so m_Joken must be set
' before they are called. Single quotes in warehouse and product codes are doubled before being
' embedded in the SQL.
Imports System.Text

Module StockDataAccess

#Region "構造体定義"
    ''' <summary>
    ''' 検索条件
    ''' </summary>
    Public Structure Joken
        Dim SoukoCd As String       '倉庫コード
        Dim HinCd As String         '商品コード
        Dim OnlyDataAri As Boolean  'データありのみ表示

        ''' <summary>
        ''' 初期化する
        ''' </summary>
        Sub Initialize()
            SoukoCd = ""
            HinCd = ""
            OnlyDataAri = False
        End Sub
    End Structure
#End Region

#Region "公開関数"
    ''' <summary>
    ''' 在庫登録データを読み込む
    ''' </summary>
    ''' <param name="PO_ds">                データセット</param>
    ''' <param name="PO_ErrMsg">            エラーメッセージ</param>
    ''' <returns>0:読込成功，0以外:エラー</returns>
    Public Function ReadZaikoData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New StringBuilder
        Dim intRtn As Integer

        Try

            intRtn = -255

            ''エラーメッセージ
            PO_ErrMsg = ""

            strSQL.Length = 0

            '' 倉庫商品累計(R31)作成
            strSQL.AppendLine("SELECT ")
            ' The M50 join below matches on company code only, so each product pairs with every
            ' warehouse of the company. For example, 3 products and 2 warehouses give 6 rows.
            ' IsNull keeps the codes non-null when the company has no warehouse.
            strSQL.AppendLine(" IsNull(M50.SOUKO_CD, '') AS SOUKO_CD, ")
            strSQL.AppendLine(" IsNull(M50.SOUKO_NM, '') AS SOUKO_NM, ")
            strSQL.AppendLine(" M52.HIN_CD, ")
            strSQL.AppendLine(" M52.HIN_NM, ")
            strSQL.AppendLine(" IsNull(M51.HIN_BNR_NM, '') AS HIN_BNR_NM, ")
            ' A pair with no opening record gets 0 quantities instead of NULL, so it can still be
            ' edited and saved.
            strSQL.AppendLine(" IsNull(R31.SUR, 0) AS SUR, ")
            strSQL.AppendLine(" IsNull(R31.JUR, 0) AS JUR, ")
            strSQL.AppendLine(" IsNull(R31.ZEIOFF, 0) AS ZEIOFF ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" M52_HIN AS M52 ")
            strSQL.AppendLine(" LEFT JOIN M51_HIN_BNR AS M51 ON ")
            ' Only the category of kind '1' matched on HIN_BNR_CD1 is joined. If none is found,
            ' the name becomes ''.
            strSQL.AppendLine(" M51.HIN_BNR_KBN = '1' AND ")
            strSQL.AppendLine(" M51.HIN_BNR_CD = M52.HIN_BNR_CD1 AND ")
            strSQL.AppendLine(" M51.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON ")
            strSQL.AppendLine(" M50.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN R31_SOUKO_HIN AS R31 ON ")
            ' DEN_BNR_CD '' and DATA_NO 0 pick out the opening-balance record, the same key values
            ' Write_R31_SOUKO_HIN deletes and inserts.
            strSQL.AppendLine(" R31.DEN_BNR_CD = '' AND ")
            strSQL.AppendLine(" R31.DATA_NO = 0 AND ")
            strSQL.AppendLine(" R31.HIN_CD = M52.HIN_CD AND ")
            strSQL.AppendLine(" R31.SOUKO_CD = M50.SOUKO_CD AND ")
            strSQL.AppendLine(" R31.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")
            ' Only stock-managed products that need no lot master are listed.
            strSQL.AppendLine(" M52.ZAIKO_YOUHI = " & 1 & " AND ")   '在庫要否:1（在庫管理する）
            strSQL.AppendLine(" M52.LOT_FL = " & 0 & " AND ")     'LOTマスタ不要のみ
            ' Each optional clause ends with AND, so the company-code condition appended last must
            ' always close the WHERE clause.
            If m_Joken.SoukoCd <> "" Then
                strSQL.AppendLine(" M50.SOUKO_CD = '" & m_Joken.SoukoCd.Replace("'", "''") & "' AND ")
            End If
            If m_Joken.OnlyDataAri Then                             'データありのみ
                ' With the left join, R31 columns are NULL for pairs that have no record. This
                ' keeps only pairs that already have an opening balance.
                strSQL.AppendLine(" NOT R31.SOUKO_CD IS NULL AND ")
                If m_Joken.SoukoCd <> "" Then
                    strSQL.AppendLine(" R31.SOUKO_CD = '" & m_Joken.SoukoCd.Replace("'", "''") & "' AND ")
                End If
            End If
            If m_Joken.HinCd <> "" Then
                strSQL.AppendLine(" M52.HIN_CD = '" & m_Joken.HinCd.Replace("'", "''") & "' AND ")
            End If
            strSQL.AppendLine(" M52.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" ORDER BY M50.SOUKO_CD, M52.HIN_CD ASC")


            '' SQL(SELECT)実行
            If FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "在庫登録データの読み込みに失敗しました"
                Exit Try
            End If
            If PO_ds.Tables(PO_ds.Tables.Count - 1).Rows.Count = 0 Then
                intRtn = 15
                Exit Try
            End If
            intRtn = 0
        Catch ex As Exception
            'トレース情報の取得
            Dim trace = New StackTrace().GetFrame(0)

            ''メッセージ
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        trace.GetMethod().ReflectedType.ToString & vbCrLf &
                        trace.GetMethod().Name
        End Try
        ' After an exception intRtn is still -255, because it is set to 0 only on the success
        ' path.
        Return intRtn
    End Function

    ''' <summary>
    ''' 在庫登録更新
    ''' </summary>
    ''' <param name="PI_dtNew">          更新データテーブル</param>
    ''' <param name="PO_ErrMsg">         エラーメッセージ</param>
    ''' <returns>0:処理成功，0以外:エラー</returns>
    Public Function Write_R31_SOUKO_HIN(ByRef PI_dtNew As DataTable, ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New StringBuilder
        Dim intRtn As Com01Def.Com01Err
        Dim intExec As Integer
        ' True while a transaction is open and not yet committed; Finally uses it to decide on
        ' rollback.
        Dim IsTranced As Boolean = False
        Dim Ret As Integer = -255
        Dim intRowNo As Integer
        Dim drNew As DataRow

        Try
            ''エラーメッセージ
            PO_ErrMsg = ""

            ''トランザクション開始
            intRtn = FK01.gcnnMain.BeginTrans
            If intRtn <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            IsTranced = True ''トランザクション開始成功

            ''----登録----------------------------------------------------------
            For intRowNo = 0 To PI_dtNew.Rows.Count - 1
                drNew = PI_dtNew.Rows(intRowNo)

                ' The product code is trimmed before it is used in both the DELETE and the INSERT.
                Dim strHinCd As String = CStr(drNew("HIN_CD")).Trim

                '' R31_SOUKO_HINレコード削除
                strSQL.Length = 0
                strSQL.AppendLine("DELETE FROM R31_SOUKO_HIN ")
                strSQL.AppendLine("WHERE ")
                ' These key values match those written by the INSERT below and those read by
                ' ReadZaikoData.
                strSQL.AppendLine("DEN_BNR_CD ='' AND DENKU_CD ='' AND DATA_NO =0 AND ")
                strSQL.AppendLine(" HIN_CD = '" & strHinCd.Replace("'", "''") & "' AND ")
                strSQL.AppendLine(" SOUKO_CD = '" & CStr(drNew("SOUKO_CD")).Replace("'", "''") & "' AND ")
                strSQL.AppendLine(" KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

                ' The affected-row count is not checked: deleting zero rows is normal for a pair
                ' that had no record.
                intRtn = FK01.gcnnMain.RunSql(strSQL.ToString, intExec)
                If intRtn < 0 Then
                    If intRtn = Com01Def.Com01Err.LockErr Then  ''ロック
                        PO_ErrMsg = "他端末または自端末で処理中のため、既存在庫登録ﾃﾞｰﾀの削除に失敗しました。"
                        PO_ErrMsg &= "（倉庫商品累計　倉庫コード[" & m_Joken.SoukoCd & "]　商品コード[" & strHinCd & "]）"
                    Else
                        PO_ErrMsg = "既存在庫登録ﾃﾞｰﾀの削除に失敗しました。"
                        PO_ErrMsg &= "（倉庫商品累計　倉庫コード[" & m_Joken.SoukoCd & "]　商品コード[" & strHinCd & "]）"
                    End If
                    Exit Try
                End If

                '' 登録
                If CDec(drNew("SUR")) <> 0 OrElse CDec(drNew("JUR")) <> 0 OrElse CDec(drNew("ZEIOFF")) <> 0 Then
                    strSQL.Length = 0
                    strSQL.AppendLine("INSERT INTO R31_SOUKO_HIN (")
                    strSQL.AppendLine(" KAISYA_CD, ")
                    strSQL.AppendLine(" SOUKO_CD, ")
                    strSQL.AppendLine(" HIN_CD, ")
                    strSQL.AppendLine(" LOT_RENBAN, ")
                    strSQL.AppendLine(" LOT_NO, ")
                    strSQL.AppendLine(" DEN_YMD, ")
                    strSQL.AppendLine(" INOUT_YMD, ")
                    strSQL.AppendLine(" DEN_BNR_CD, ")
                    strSQL.AppendLine(" DATA_NO, ")
                    strSQL.AppendLine(" DENKU_CD, ")
                    strSQL.AppendLine(" SUR, ")
                    strSQL.AppendLine(" JUR, ")
                    strSQL.AppendLine(" ZEIOFF, ")
                    strSQL.AppendLine(" TRK_YMD, ")
                    strSQL.AppendLine(" MNT_YMD, ")
                    strSQL.AppendLine(" INPMAN, ")
                    strSQL.AppendLine(" CNTER ")
                    strSQL.AppendLine(") VALUES (")
                    strSQL.AppendLine(" '" & FK01.gstrKaiCd & "', ")
                    strSQL.AppendLine(" '" & CStr(drNew("SOUKO_CD")).Trim.Replace("'", "''") & "', ")
                    strSQL.AppendLine(" '" & strHinCd.Replace("'", "''") & "', ")
                    ' LOT_RENBAN 0 and LOT_NO '' fit the lot-free products that ReadZaikoData
                    ' selects.
                    strSQL.AppendLine(" 0, ")
                    strSQL.AppendLine(" '', ")
                    ' Both the slip date and the in/out date take the stock start date held in
                    ' FK01.gunyZAIKO_KAISI_YMD.
                    strSQL.AppendLine(" '" & FK01.gunyZAIKO_KAISI_YMD & "', ")
                    strSQL.AppendLine(" '" & FK01.gunyZAIKO_KAISI_YMD & "', ")
                    strSQL.AppendLine(" '', ")
                    strSQL.AppendLine(" 0, ")
                    strSQL.AppendLine(" '', ")
                    strSQL.AppendLine(" " & CDec(drNew("SUR")) & ", ")
                    strSQL.AppendLine(" " & CDec(drNew("JUR")) & ", ")
                    strSQL.AppendLine(" " & CDec(drNew("ZEIOFF")) & ", ")
                    ' The registration and maintenance times both come from the server clock
                    ' through GetSvrTime.
                    strSQL.AppendLine(" '" & FK01.gcnnMain.GetSvrTime(False) & "' , ")
                    strSQL.AppendLine(" '" & FK01.gcnnMain.GetSvrTime(False) & "' , ")
                    strSQL.AppendLine(" '" & FK01.gstrInpMan & "' , ")
                    strSQL.AppendLine(" 0 ")
                    strSQL.AppendLine(")")

                    intRtn = FK01.gcnnMain.RunSql(strSQL.ToString, 0)
                    If intRtn < 0 Then
                        ' A primary-key error means a matching record appeared between this row's
                        ' DELETE and INSERT.
                        If intRtn = Com01Def.Com01Err.PrKeyErr Then  ''主キー重複
                            PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつﾃﾞｰﾀが登録されたため登録できませんでした。"
                            PO_ErrMsg &= "（倉庫商品累計　倉庫コード[" & m_Joken.SoukoCd & "]　商品コード[" & strHinCd & "]）"
                            Exit Try
                        ElseIf intRtn = Com01Def.Com01Err.LockErr Then  ''ロック
                            PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                            PO_ErrMsg &= "（倉庫商品累計　倉庫コード[" & m_Joken.SoukoCd & "]　商品コード[" & strHinCd & "]）"
                            Exit Try
                        Else
                            PO_ErrMsg = "在庫登録ﾃﾞｰﾀの追加に失敗しました。"
                            PO_ErrMsg &= "（倉庫商品累計　倉庫コード[" & m_Joken.SoukoCd & "]　商品コード[" & strHinCd & "]）"
                            Exit Try
                        End If
                    End If
                End If
            Next

            ''コミット
            FK01.gcnnMain.Commit()
            ' Clearing the flag after Commit stops Finally from rolling back.
            IsTranced = False
            Ret = 0

        Catch ex As Exception
            'トレース情報の取得
            Dim trace = New StackTrace().GetFrame(0)

            ''メッセージ
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        trace.GetMethod().ReflectedType.ToString & vbCrLf &
                        trace.GetMethod().Name
        Finally
            ''エラーの場合にロールバック
            If Not (Ret = 0) And IsTranced Then
                FK01.gcnnMain.RollBack()
                IsTranced = False
            End If
        End Try

        ''関数復帰
        Return Ret
    End Function

    ''' <summary>
    ''' 商品マスタ取得
    ''' </summary>
    ''' <param name="PO_ds">        データセット</param>
    ''' <param name="PO_ErrMsg">    エラーメッセージ</param>
    ''' <returns>0:正常, 0以外:エラー</returns>
    Public Function Read_M52_HIN(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New StringBuilder
        Dim intRtn As Integer

        Try

            intRtn = -255

            ''エラーメッセージ
            PO_ErrMsg = ""

            strSQL.Length = 0

            '' 転送データのセット
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" M52.HIN_CD, ")
            strSQL.AppendLine(" M52.ZAIKO_YOUHI, ")
            strSQL.AppendLine(" M52.LOT_FL ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" M52_HIN AS M52 ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" M52.ZAIKO_YOUHI = " & 1 & " AND ")   '在庫要否:1（在庫管理する）
            strSQL.AppendLine(" M52.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            '' SQL実行
            If FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "M52_HIN") < 0 Then
                PO_ErrMsg = "商品マスタの読み込みに失敗しました"
                Exit Try
            End If

            intRtn = 0
        Catch ex As Exception
            'トレース情報の取得
            Dim trace = New StackTrace().GetFrame(0)

            ''メッセージ
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        trace.GetMethod().ReflectedType.ToString & vbCrLf &
                        trace.GetMethod().Name
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' 倉庫マスタ取得
    ''' </summary>
    ''' <param name="PO_ds">        データセット</param>
    ''' <param name="PO_ErrMsg">    エラーメッセージ</param>
    ''' <returns>0:正常, 0以外:エラー</returns>
    Public Function Read_M50_SOUKO(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New StringBuilder
        Dim intRtn As Integer

        Try

            intRtn = -255

            ''エラーメッセージ
            PO_ErrMsg = ""

            strSQL.Length = 0

            '' 転送データのセット
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" M50.SOUKO_CD ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" M50_SOUKO AS M50 ")
            strSQL.AppendLine("WHERE ")
            ' Only the company code filters this list; m_Joken is not used here.
            strSQL.AppendLine(" M50.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            '' SQL実行
            If FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "M50_SOUKO") < 0 Then
                PO_ErrMsg = "倉庫マスタの読み込みに失敗しました"
                Exit Try
            End If

            intRtn = 0
        Catch ex As Exception
            'トレース情報の取得
            Dim trace = New StackTrace().GetFrame(0)

            ''メッセージ
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        trace.GetMethod().ReflectedType.ToString & vbCrLf &
                        trace.GetMethod().Name
        End Try
        Return intRtn
    End Function

#End Region
End Module
