' Checks whether a product code can be deleted, deletes its rows from related master tables,
' writes product master history rows, and reads warehouse stock joined with product and warehouse
' names. Every query is filtered by the company code in FK01.gstrKaiCd and is run through m_Com01.
' Each public function returns an integer status and puts any error text in PO_ErrMsg.
' FncDeleteCheck only reads and stops at the first table that uses the code, while
' FncDeleteOtherMst locks and then deletes matching rows table by table. Both GetSoukoHin
' overloads take their SELECT from FncMakeSqlReadSoukoHin and differ only in where the rows go.
Imports System.Text

Partial Public Class CLS_M52_Hin

    '************************************************************************************************
    '* 機能      : 参照チェック処理
    '* 
    '* 機能説明  : 発注・仕入・見積・受注等のデータに商品コードが設定されていないチェックを行う
    '* 
    '* 戻り値    : 実行結果／(正常：０，異常：−２５５)
    '* 
    '* 機能変更  : 初回作成(2011.01.07)
    '************************************************************************************************
    Public Function FncDeleteCheck(ByVal PI_DelCd As String, _
                                   ByRef PO_ErrMsg As String) As Integer

        Dim objDs As DataSet
        Const fn As String = "FncDeleteCheck"
        Dim strSQL As String
        Dim typDc As typDelCheck
        Dim lst As System.Collections.Generic.List(Of typDelCheck)
        ' Stays -255 unless the loop below finishes without finding the code or hitting a query
        ' failure.
        Dim Ret As Integer : Ret = -255

        Dim cnt As Integer
        Dim cEc As Com01Def.Com01Err

        Try
            'メッセージをクリア
            PO_ErrMsg = ""
            ' Each entry names a table, a display name for the error message, and the column
            ' compared with the code. The loop checks them in the order added, so the message
            ' names the first table found to use the code.
            lst = New System.Collections.Generic.List(Of typDelCheck)

            typDc = New typDelCheck
            typDc.SetValue("D02_MIT_BD", "見積データ", "HIN_CD")
            lst.Add(typDc)

            typDc = New typDelCheck
            typDc.SetValue("D07_JYU_BD", "受注データ", "HIN_CD")
            lst.Add(typDc)

            typDc = New typDelCheck
            typDc.SetValue("D12_URI_BD", "売上データ", "HIN_CD")
            lst.Add(typDc)

            typDc = New typDelCheck
            typDc.SetValue("D22_HTU_BD", "発注データ", "HIN_CD")
            lst.Add(typDc)

            typDc = New typDelCheck
            typDc.SetValue("D32_SIR_BD", "仕入データ", "HIN_CD")
            lst.Add(typDc)

            typDc = New typDelCheck
            typDc.SetValue("D42_NYUSYU_BD", "入出庫データ", "HIN_CD")
            lst.Add(typDc)

            typDc = New typDelCheck
            ' The production header is matched on KANSEIHIN_CD, not HIN_CD. It shares its display
            ' name with the production body below, so the message does not tell header from body.
            typDc.SetValue("D61_PRD_HD", "生産データ", "KANSEIHIN_CD")
            lst.Add(typDc)

            typDc = New typDelCheck
            typDc.SetValue("D62_PRD_BD", "生産データ", "HIN_CD")
            lst.Add(typDc)

            typDc = New typDelCheck
            ' A code used as a component in a composition body blocks deletion here.
            ' FncDeleteOtherMst removes composition rows only where this code is the finished
            ' product or where no body rows remain.
            typDc.SetValue("M59_KOUSEI_BD", "構成商品マスタボディ", "HIN_CD")
            lst.Add(typDc)

            For cnt = 0 To lst.Count - 1

                strSQL = ""
                ' Doubling single quotes keeps a code such as O'B inside the literal as 'O''B'.
                ' The same escaping is applied to the company code.
                strSQL = "SELECT " & lst(cnt).ColNm & " FROM " & lst(cnt).tblNm & " WHERE " & _
                         lst(cnt).ColNm & " = '" & Replace(PI_DelCd, "'", "''") & "' "
                strSQL = strSQL & " AND KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

                objDs = New DataSet()
                ' The branches below treat 0 as "rows found", Inv as "no rows", and any other
                ' result as a failed query.
                cEc = m_Com01.ExecuteAdapter(strSQL, objDs, "")

                If cEc = 0 Then
                    'このコードは後続のテーブルに存在
                    PO_ErrMsg = "この商品は使用されているため削除できません(" & _
                                lst(cnt).tblJpnNm & "　商品コード[" & PI_DelCd & "])"

                    ' Leaving here keeps Ret at -255 and skips the remaining tables, so only the
                    ' first referencing table is reported.
                    Exit Try

                ElseIf Not cEc = Com01Def.Com01Err.Inv Then
                    ' Any result other than 0 or Inv also stops the check, because an unreadable
                    ' table cannot prove that the code is unused.
                    PO_ErrMsg = lst(cnt).tblJpnNm & "での使用チェックに失敗しました(商品コード[" & PI_DelCd & "])"
                    Exit Try

                End If

                objDs.Dispose()
            Next

            ' Reached only when every listed table returned Inv.
            Ret = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message ends with the class and method name. Ret
            ' stays -255.
            Dim st As New StackTrace()
            Dim MyStackFrame As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        MyStackFrame.GetMethod.ReflectedType.ToString & _
                        vbNewLine & MyStackFrame.GetMethod.Name
        End Try

        FncDeleteCheck = Ret

    End Function

    '************************************************************************************************
    '* 機能      : 商品コードを削除する。
    '* 
    '* 機能説明  : 在庫・商品単価等のマスタ類から商品コードを削除する
    '* 
    '* 戻り値    : 実行結果／(正常:0)
    '* 
    '************************************************************************************************
    Public Function FncDeleteOtherMst(ByRef PI_DelCd As String, _
                                      ByRef PO_ErrMsg As String) As Integer

        Const fn As String = "FncDeleteOtherMst"
        Dim typDc As CLS_M52_Hin.typDelCheck
        Dim lst As System.Collections.Generic.List(Of typDelCheck)
        Dim Ret As Integer : Ret = -255
        Dim strSql As String
        Dim cEc As Com01Def.Com01Err

        Dim objDs As DataSet = Nothing
        Dim cnt As Integer

        Try
            'メッセージをクリア
            PO_ErrMsg = ""
            ' Eleven tables are processed in the order added. The SELECT and DELETE for an entry
            ' use the same table, column, code and company.
            lst = New System.Collections.Generic.List(Of typDelCheck)

            typDc = New typDelCheck
            typDc.SetValue("M09_TOKSK_HIN_INSATU", "得意先別印刷用商品コードマスタ", "HIN_CD")
            lst.Add(typDc)

            typDc = New typDelCheck()
            typDc.SetValue("M10_SIRSK_HIN_INSATU", "仕入先別印刷用商品コードマスタ", "HIN_CD")
            lst.Add(typDc)

            typDc = New typDelCheck
            typDc.SetValue("M53_SOUKO_HIN", "倉庫別商品在庫マスタ", "HIN_CD")
            lst.Add(typDc)

            typDc = New typDelCheck
            typDc.SetValue("M54_TOKSK_HIN_TNK", "得意先商品別単価マスタ", "HIN_CD")
            lst.Add(typDc)

            typDc = New typDelCheck
            typDc.SetValue("M55_SIRSK_HIN_TNK", "仕入先商品別単価マスタ", "HIN_CD")
            lst.Add(typDc)

            typDc = New typDelCheck
            ' The header is matched on KANSEIHIN_CD, which removes compositions where this code is
            ' the finished product. If FncDeleteCheck passed for the same code with nothing
            ' changed since, the body lookup below finds no HIN_CD rows.
            typDc.SetValue("M59_KOUSEI_HD", "構成品マスタヘッダ", "KANSEIHIN_CD")
            lst.Add(typDc)

            typDc = New typDelCheck
            typDc.SetValue("M59_KOUSEI_BD", "構成品マスタボディ", "HIN_CD")
            lst.Add(typDc)

            typDc = New typDelCheck
            typDc.SetValue("M67_TUKA_TNK", "通貨別単価マスタ", "HIN_CD")
            lst.Add(typDc)

            typDc = New typDelCheck
            typDc.SetValue("M95_HIN_YOSAN", "商品予算マスタ", "HIN_CD")
            lst.Add(typDc)

            typDc = New typDelCheck
            typDc.SetValue("R31_SOUKO_HIN", "倉庫別商品累計", "HIN_CD")
            lst.Add(typDc)

            typDc = New typDelCheck
            typDc.SetValue("M65_HIN_ZAIKO_TNK", "在庫単価テーブル", "HIN_CD")
            lst.Add(typDc)

            For cnt = 0 To lst.Count - 1

                strSql = ""
                ' On SQL Server, UPDLOCK takes update locks on the matched rows. If a transaction
                ' is open on this connection, the locks are held until it ends, so no other
                ' session can change those rows between this read and the DELETE.
                strSql = "SELECT " & lst(cnt).ColNm & " FROM " & lst(cnt).tblNm & " WITH (UPDLOCK) WHERE "
                strSql = strSql & " " & lst(cnt).ColNm & " = '" & Replace(PI_DelCd, "'", "''") & "' AND "
                strSql = strSql & " KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

                ' The DataSet from the previous table is disposed before it is replaced. The last
                ' one is disposed in Finally.
                If Not objDs Is Nothing Then
                    objDs.Dispose()
                End If
                objDs = New DataSet()

                cEc = m_Com01.ExecuteAdapter(strSql, objDs, "")

                ' The DELETE runs only when the SELECT found rows. Inv skips the table without an
                ' error.
                If (cEc = 0) Then

                    strSql = ""
                    strSql = "DELETE FROM " & lst(cnt).tblNm & " WHERE "
                    strSql = strSql & " " & lst(cnt).ColNm & " = '" & Replace(PI_DelCd, "'", "''") & "' AND "
                    strSql = strSql & " KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

                    ' A negative result stops the loop. Deletes already run for earlier tables are
                    ' not undone by this function.
                    cEc = m_Com01.RunSql(strSql, 0)

                    If cEc < 0 Then
                        PO_ErrMsg = lst(cnt).tblJpnNm & "からの削除に失敗しました(商品コード[" & PI_DelCd & "])"
                        Exit Try
                    End If

                ElseIf Not cEc = Com01Def.Com01Err.Inv Then
                    ' A failed SELECT reports the same "failed to delete" text as a failed DELETE,
                    ' so the message does not show which step failed.
                    PO_ErrMsg = lst(cnt).tblJpnNm & "からの削除に失敗しました(商品コード[" & PI_DelCd & "])"
                    Exit Try
                End If
            Next

            ' Reached only after all eleven tables were read and, where needed, deleted.
            Ret = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim MyStackFrame As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        MyStackFrame.GetMethod.ReflectedType.ToString & _
                        vbNewLine & MyStackFrame.GetMethod.Name
        Finally
            Try
                ' The inner Try keeps a disposal error from replacing the result or the message.
                If Not objDs Is Nothing Then objDs.Dispose()
            Catch ex As Exception
            End Try
        End Try

        FncDeleteOtherMst = Ret

    End Function

    ''' <summary>
    ''' Copies the product's current M52_HIN row for this company into MR52_HIN_LOG with one INSERT
    ''' ... SELECT, adding the log flag and a counter. Returns 0 on success, -100 on a duplicate
    ''' key, -115 on a lock error, and -255 on any other failure.
    ''' </summary>
    Private Function FncInsertRireki(ByVal PI_HinCd As String, _
                                     ByVal PI_LogKbn As MstDef.defLogFl, _
                                     ByVal PI_NewCnter As Integer, _
                                     ByRef PO_ErrMsg As String) As Integer
        Dim ceErr As Com01Def.Com01Err
        Dim strSQL As New StringBuilder
        Dim Ret As Integer = -255

        Try

            'メッセージをクリア
            PO_ErrMsg = ""

            strSQL.Length = 0
            ' The column list and the SELECT list below are matched by position. A column added to
            ' one list must be added at the same place in the other, or values land in the wrong
            ' columns.
            strSQL.AppendLine("INSERT INTO MR52_HIN_LOG (")
            strSQL.AppendLine(" KAISYA_CD, ")
            strSQL.AppendLine(" LOG_FL, ")
            strSQL.AppendLine(" NEW_CNTER, ")
            strSQL.AppendLine(" HIN_CD, ")
            strSQL.AppendLine(" HIN_KM, ")
            strSQL.AppendLine(" HIN_NM, ")
            strSQL.AppendLine(" HIN_NM2, ")
            strSQL.AppendLine(" HIN_RM, ")
            strSQL.AppendLine(" JIGYOU_CD, ")
            strSQL.AppendLine(" SOUKO_CD, ")
            strSQL.AppendLine(" HIN_BNR_CD1, ")
            strSQL.AppendLine(" HIN_BNR_CD2, ")
            strSQL.AppendLine(" HIN_BNR_CD3, ")
            strSQL.AppendLine(" HIN_BNR_CD4, ")
            strSQL.AppendLine(" HIN_BNR_CD5, ")
            strSQL.AppendLine(" HIN_BNR_CD6, ")
            strSQL.AppendLine(" LOT_FL, ")
            strSQL.AppendLine(" TUKA_CD, ")
            strSQL.AppendLine(" SYOKEIHI_FL, ")
            strSQL.AppendLine(" BUGYO_KARI_KMK, ")
            strSQL.AppendLine(" BUGYO_KARI_HJO_FL, ")
            strSQL.AppendLine(" BUGYO_KARI_HJO, ")
            strSQL.AppendLine(" YAYOI_KARI_KMK, ")
            strSQL.AppendLine(" YAYOI_KARI_HJO_FL, ")
            strSQL.AppendLine(" YAYOI_KARI_HJO, ")
            strSQL.AppendLine(" DAIJIN_KARI_KMK, ")
            strSQL.AppendLine(" DAIJIN_KARI_HJO_FL, ")
            strSQL.AppendLine(" DAIJIN_KARI_HJO, ")
            strSQL.AppendLine(" ZAIKO_YOUHI, ")
            strSQL.AppendLine(" KAKERITU_YOUHI, ")
            strSQL.AppendLine(" HIN_SYU_CD_HTU, ")
            strSQL.AppendLine(" HIN_SYU_CD_SIR, ")
            strSQL.AppendLine(" HIN_SYU_CD_JYU, ")
            strSQL.AppendLine(" HIN_SYU_CD_URI, ")
            strSQL.AppendLine(" HIN_SYU_CD_NSK, ")
            strSQL.AppendLine(" HIN_SYU_CD_PRD, ")
            strSQL.AppendLine(" KOUSEI_FL, ")
            strSQL.AppendLine(" HIN_KBN1, ")
            strSQL.AppendLine(" HIN_KBN2, ")
            strSQL.AppendLine(" HIN_KBN3, ")
            strSQL.AppendLine(" HIN_KBN4, ")
            strSQL.AppendLine(" HIN_KBN5, ")
            strSQL.AppendLine(" KAZEI_URICD, ")
            strSQL.AppendLine(" KAZEI_SIRCD, ")
            strSQL.AppendLine(" TANA_HOU, ")
            strSQL.AppendLine(" GENKA_HOU, ")
            strSQL.AppendLine(" HGEN_TNK_NUKI, ")
            strSQL.AppendLine(" HGEN_JUR_TNK_NUKI, ")
            strSQL.AppendLine(" HSIR_TNK_NUKI, ")
            strSQL.AppendLine(" HSIR_TNK_KOMI, ")
            strSQL.AppendLine(" HSIR_JUR_TNK_NUKI, ")
            strSQL.AppendLine(" HSIR_JUR_TNK_KOMI, ")
            strSQL.AppendLine(" ZAIKO_TNK_NUKI, ")
            strSQL.AppendLine(" ZAIKO_TNK_KOMI, ")
            strSQL.AppendLine(" ZAIKO_CASE_TNK_NUKI, ")
            strSQL.AppendLine(" ZAIKO_CASE_TNK_KOMI, ")
            strSQL.AppendLine(" ZAIKO_JUR_TNK_NUKI, ")
            strSQL.AppendLine(" ZAIKO_JUR_TNK_KOMI, ")
            strSQL.AppendLine(" HURI_TNK_NUKI, ")
            strSQL.AppendLine(" HURI_TNK_KOMI, ")
            strSQL.AppendLine(" HURI_CASE_TNK_NUKI, ")
            strSQL.AppendLine(" HURI_CASE_TNK_KOMI, ")
            strSQL.AppendLine(" HURI_JUR_TNK_NUKI, ")
            strSQL.AppendLine(" HURI_JUR_TNK_KOMI, ")
            strSQL.AppendLine(" URI_TNK1_NUKI, ")
            strSQL.AppendLine(" URI_TNK1_KOMI, ")
            strSQL.AppendLine(" URI_TNK2_NUKI, ")
            strSQL.AppendLine(" URI_TNK2_KOMI, ")
            strSQL.AppendLine(" URI_TNK3_NUKI, ")
            strSQL.AppendLine(" URI_TNK3_KOMI, ")
            strSQL.AppendLine(" URI_TNK4_NUKI, ")
            strSQL.AppendLine(" URI_TNK4_KOMI, ")
            strSQL.AppendLine(" URI_CASE_TNK1_NUKI, ")
            strSQL.AppendLine(" URI_CASE_TNK1_KOMI, ")
            strSQL.AppendLine(" URI_CASE_TNK2_NUKI, ")
            strSQL.AppendLine(" URI_CASE_TNK2_KOMI, ")
            strSQL.AppendLine(" URI_CASE_TNK3_NUKI, ")
            strSQL.AppendLine(" URI_CASE_TNK3_KOMI, ")
            strSQL.AppendLine(" URI_CASE_TNK4_NUKI, ")
            strSQL.AppendLine(" URI_CASE_TNK4_KOMI, ")
            strSQL.AppendLine(" URI_JUR_TNK1_NUKI, ")
            strSQL.AppendLine(" URI_JUR_TNK1_KOMI, ")
            strSQL.AppendLine(" URI_JUR_TNK2_NUKI, ")
            strSQL.AppendLine(" URI_JUR_TNK2_KOMI, ")
            strSQL.AppendLine(" URI_JUR_TNK3_NUKI, ")
            strSQL.AppendLine(" URI_JUR_TNK3_KOMI, ")
            strSQL.AppendLine(" URI_JUR_TNK4_NUKI, ")
            strSQL.AppendLine(" URI_JUR_TNK4_KOMI, ")
            strSQL.AppendLine(" TANI_NM, ")
            strSQL.AppendLine(" TOKSK_CD, ")
            strSQL.AppendLine(" SIRSK_CD, ")
            strSQL.AppendLine(" HATU_LOTTO, ")
            strSQL.AppendLine(" LEAD_TIME, ")
            strSQL.AppendLine(" TANKA_FL, ")
            strSQL.AppendLine(" G_TANKA_FL, ")
            strSQL.AppendLine(" ZAI_TANKA_FL, ")
            strSQL.AppendLine(" HIRI_SUR, ")
            strSQL.AppendLine(" CASE_TANI_NM, ")
            strSQL.AppendLine(" TANI_JUR, ")
            strSQL.AppendLine(" JUR_TANI_NM, ")
            strSQL.AppendLine(" KNG_HSU_FL, ")
            strSQL.AppendLine(" BIKOU, ")
            strSQL.AppendLine(" BIKOU2, ")
            strSQL.AppendLine(" BIKOU3, ")
            strSQL.AppendLine(" SIYO_KBN, ")
            strSQL.AppendLine(" HINDO, ")
            strSQL.AppendLine(" TRK_YMD, ")
            strSQL.AppendLine(" MNT_YMD, ")
            strSQL.AppendLine(" INPMAN, ")
            strSQL.AppendLine(" CNTER ")
            strSQL.AppendLine(") ")

            strSQL.AppendLine(" SELECT ")
            ' The first three SELECT items are computed values for KAISYA_CD, LOG_FL and
            ' NEW_CNTER. From HIN_CD on, the items are copied from M52_HIN.
            strSQL.AppendLine("'" & Replace(FK01.gstrKaiCd, "'", "''") & "', ")
            ' Converting the enum with CType gives its underlying number, which is written
            ' unquoted as a numeric literal.
            strSQL.AppendLine(" " & CType(PI_LogKbn, String) & ", ")

            ' -1 means copy the row's own CNTER into NEW_CNTER, so NEW_CNTER and CNTER then hold
            ' the same value. Any other number is written as a literal; for example, 7 gives " 7,
            ' ".
            If PI_NewCnter = -1 Then
                strSQL.AppendLine(" CNTER, ")
            Else
                strSQL.AppendLine(" " & PI_NewCnter & ", ")
            End If

            strSQL.AppendLine(" HIN_CD, ")
            strSQL.AppendLine(" HIN_KM, ")
            strSQL.AppendLine(" HIN_NM, ")
            strSQL.AppendLine(" HIN_NM2, ")
            strSQL.AppendLine(" HIN_RM, ")
            strSQL.AppendLine(" JIGYOU_CD, ")
            strSQL.AppendLine(" SOUKO_CD, ")
            strSQL.AppendLine(" HIN_BNR_CD1, ")
            strSQL.AppendLine(" HIN_BNR_CD2, ")
            strSQL.AppendLine(" HIN_BNR_CD3, ")
            strSQL.AppendLine(" HIN_BNR_CD4, ")
            strSQL.AppendLine(" HIN_BNR_CD5, ")
            strSQL.AppendLine(" HIN_BNR_CD6, ")
            strSQL.AppendLine(" LOT_FL, ")
            strSQL.AppendLine(" TUKA_CD, ")
            strSQL.AppendLine(" SYOKEIHI_FL, ")
            strSQL.AppendLine(" BUGYO_KARI_KMK, ")
            strSQL.AppendLine(" BUGYO_KARI_HJO_FL, ")
            strSQL.AppendLine(" BUGYO_KARI_HJO, ")
            strSQL.AppendLine(" YAYOI_KARI_KMK, ")
            strSQL.AppendLine(" YAYOI_KARI_HJO_FL, ")
            strSQL.AppendLine(" YAYOI_KARI_HJO, ")
            strSQL.AppendLine(" DAIJIN_KARI_KMK, ")
            strSQL.AppendLine(" DAIJIN_KARI_HJO_FL, ")
            strSQL.AppendLine(" DAIJIN_KARI_HJO, ")
            strSQL.AppendLine(" ZAIKO_YOUHI, ")
            strSQL.AppendLine(" KAKERITU_YOUHI, ")
            strSQL.AppendLine(" HIN_SYU_CD_HTU, ")
            strSQL.AppendLine(" HIN_SYU_CD_SIR, ")
            strSQL.AppendLine(" HIN_SYU_CD_JYU, ")
            strSQL.AppendLine(" HIN_SYU_CD_URI, ")
            strSQL.AppendLine(" HIN_SYU_CD_NSK, ")
            strSQL.AppendLine(" HIN_SYU_CD_PRD, ")
            strSQL.AppendLine(" KOUSEI_FL, ")
            strSQL.AppendLine(" HIN_KBN1, ")
            strSQL.AppendLine(" HIN_KBN2, ")
            strSQL.AppendLine(" HIN_KBN3, ")
            strSQL.AppendLine(" HIN_KBN4, ")
            strSQL.AppendLine(" HIN_KBN5, ")
            strSQL.AppendLine(" KAZEI_URICD, ")
            strSQL.AppendLine(" KAZEI_SIRCD, ")
            strSQL.AppendLine(" TANA_HOU, ")
            strSQL.AppendLine(" GENKA_HOU, ")
            strSQL.AppendLine(" HGEN_TNK_NUKI, ")
            strSQL.AppendLine(" HGEN_JUR_TNK_NUKI, ")
            strSQL.AppendLine(" HSIR_TNK_NUKI, ")
            strSQL.AppendLine(" HSIR_TNK_KOMI, ")
            strSQL.AppendLine(" HSIR_JUR_TNK_NUKI, ")
            strSQL.AppendLine(" HSIR_JUR_TNK_KOMI, ")
            strSQL.AppendLine(" ZAIKO_TNK_NUKI, ")
            strSQL.AppendLine(" ZAIKO_TNK_KOMI, ")
            strSQL.AppendLine(" ZAIKO_CASE_TNK_NUKI, ")
            strSQL.AppendLine(" ZAIKO_CASE_TNK_KOMI, ")
            strSQL.AppendLine(" ZAIKO_JUR_TNK_NUKI, ")
            strSQL.AppendLine(" ZAIKO_JUR_TNK_KOMI, ")
            strSQL.AppendLine(" HURI_TNK_NUKI, ")
            strSQL.AppendLine(" HURI_TNK_KOMI, ")
            strSQL.AppendLine(" HURI_CASE_TNK_NUKI, ")
            strSQL.AppendLine(" HURI_CASE_TNK_KOMI, ")
            strSQL.AppendLine(" HURI_JUR_TNK_NUKI, ")
            strSQL.AppendLine(" HURI_JUR_TNK_KOMI, ")
            strSQL.AppendLine(" URI_TNK1_NUKI, ")
            strSQL.AppendLine(" URI_TNK1_KOMI, ")
            strSQL.AppendLine(" URI_TNK2_NUKI, ")
            strSQL.AppendLine(" URI_TNK2_KOMI, ")
            strSQL.AppendLine(" URI_TNK3_NUKI, ")
            strSQL.AppendLine(" URI_TNK3_KOMI, ")
            strSQL.AppendLine(" URI_TNK4_NUKI, ")
            strSQL.AppendLine(" URI_TNK4_KOMI, ")
            strSQL.AppendLine(" URI_CASE_TNK1_NUKI, ")
            strSQL.AppendLine(" URI_CASE_TNK1_KOMI, ")
            strSQL.AppendLine(" URI_CASE_TNK2_NUKI, ")
            strSQL.AppendLine(" URI_CASE_TNK2_KOMI, ")
            strSQL.AppendLine(" URI_CASE_TNK3_NUKI, ")
            strSQL.AppendLine(" URI_CASE_TNK3_KOMI, ")
            strSQL.AppendLine(" URI_CASE_TNK4_NUKI, ")
            strSQL.AppendLine(" URI_CASE_TNK4_KOMI, ")
            strSQL.AppendLine(" URI_JUR_TNK1_NUKI, ")
            strSQL.AppendLine(" URI_JUR_TNK1_KOMI, ")
            strSQL.AppendLine(" URI_JUR_TNK2_NUKI, ")
            strSQL.AppendLine(" URI_JUR_TNK2_KOMI, ")
            strSQL.AppendLine(" URI_JUR_TNK3_NUKI, ")
            strSQL.AppendLine(" URI_JUR_TNK3_KOMI, ")
            strSQL.AppendLine(" URI_JUR_TNK4_NUKI, ")
            strSQL.AppendLine(" URI_JUR_TNK4_KOMI, ")
            strSQL.AppendLine(" TANI_NM, ")
            strSQL.AppendLine(" TOKSK_CD, ")
            strSQL.AppendLine(" SIRSK_CD, ")
            strSQL.AppendLine(" HATU_LOTTO, ")
            strSQL.AppendLine(" LEAD_TIME, ")
            strSQL.AppendLine(" TANKA_FL, ")
            strSQL.AppendLine(" G_TANKA_FL, ")
            strSQL.AppendLine(" ZAI_TANKA_FL, ")
            strSQL.AppendLine(" HIRI_SUR, ")
            strSQL.AppendLine(" CASE_TANI_NM, ")
            strSQL.AppendLine(" TANI_JUR, ")
            strSQL.AppendLine(" JUR_TANI_NM, ")
            strSQL.AppendLine(" KNG_HSU_FL, ")
            strSQL.AppendLine(" BIKOU, ")
            strSQL.AppendLine(" BIKOU2, ")
            strSQL.AppendLine(" BIKOU3, ")
            strSQL.AppendLine(" SIYO_KBN, ")
            strSQL.AppendLine(" HINDO, ")
            strSQL.AppendLine(" TRK_YMD, ")

            ' For a deletion log, the MNT_YMD slot gets the server time as a quoted literal
            ' instead of the stored maintenance date. Other log kinds copy MNT_YMD from the row.
            If PI_LogKbn = MstDef.defLogFl.Del Then
                strSQL.AppendLine(" '" & FK01.gcnnMain.GetSvrTime(False) & "',")
            Else
                strSQL.AppendLine(" MNT_YMD, ")
            End If

            strSQL.AppendLine(" INPMAN, ")
            strSQL.AppendLine(" CNTER ")
            strSQL.AppendLine("FROM M52_HIN ")
            strSQL.AppendLine("WHERE ")
            ' The filter matches one product for the current company. If no M52_HIN row matches,
            ' the SELECT yields nothing to insert.
            strSQL.AppendLine(" HIN_CD = '" & Replace(PI_HinCd, "'", "''") & "' AND ")
            strSQL.AppendLine(" KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")

            ' Primary key and lock errors get their own return codes, so a caller can tell a
            ' concurrent insert or lock apart from other failures.
            ceErr = m_Com01.RunSql(strSQL.ToString, 0)
            Select Case ceErr
                Case Com01Def.Com01Err.PrKeyErr
                    'すでに同じ主キーが存在した場合
                    PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(商品マスタ履歴　商品コード[" & PI_HinCd & "])"
                    Ret = -100

                Case Com01Def.Com01Err.LockErr
                    'ロックエラーの場合
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(商品マスタ履歴　商品コード[" & PI_HinCd & "])"
                    Ret = -115

                Case 0
                    'インサート成功の場合
                    Ret = 0

                ' Ret stays -255 for every result code not handled above.
                Case Else
                    'インサート失敗の場合
                    PO_ErrMsg = "商品マスタ履歴の追加に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(商品マスタ履歴　商品コード[" & PI_HinCd & "])"
            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim MyStackFrame As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        MyStackFrame.GetMethod.ReflectedType.ToString & _
                        vbNewLine & MyStackFrame.GetMethod.Name

        End Try

        FncInsertRireki = Ret

    End Function

    '************************************************************************************************
    '* 機能      : リストに倉庫別商品在庫マスタデータを設定する
    '* 
    '* 機能説明  : 検索を行いリストに倉庫別商品在庫マスタ情報を設定する
    '* 
    '* 戻り値    : 実行結果／(正常：０，対象なし：１５，異常：−２５５)
    '* 
    '* 機能変更  : 初回作成(2011.02.09)
    '************************************************************************************************
    Public Function GetSoukoHin(ByRef PI_HinCdFr As String, _
                                ByRef PI_HinCdTo As String, _
                                ByRef PI_SoukoCd As String, _
                                ByRef PO_DataList As System.Collections.Generic.List(Of gtypSoukoHin), _
                                ByRef PO_ErrMsg As String) _
                                As Integer

        ' The local constant is not used in this function.
        Const cFuncNm As String = "FncGetSoukoHin"

        Dim cERr As Com01Def.Com01Err
        Dim strSQL As String
        Dim objDs As DataSet = Nothing

        Dim cnt As Integer
        Dim typData As gtypSoukoHin = Nothing

        Dim Ret As Integer = -255

        Try

            ' The checks run before the list is touched, so a missing list or an empty warehouse
            ' code returns -255 and leaves the list as it was.
            PO_ErrMsg = ""

            'パラメータチェック
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "倉庫別商品在庫データを設定するDataSetがNothingです"
                Exit Try
            End If

            If PI_SoukoCd = "" Then
                PO_ErrMsg = "倉庫コードが指定されていません"
                Exit Try
            End If

            ' The list is cleared before the query. On a failed query or no rows it comes back
            ' empty, even though it had contents before.
            PO_DataList.Clear()
            'A.商品在庫マスタを読む
            strSQL = ""

            '倉庫別在庫数と共通マスタのJOIN文字列を取得
            strSQL = FncMakeSqlReadSoukoHin(PI_HinCdFr, PI_HinCdTo, PI_SoukoCd)

            objDs = New DataSet
            ' An empty table name is passed. Rows are then read from Tables(0).
            cERr = m_Com01.ExecuteAdapter(strSQL, objDs, "")

            ' A negative result is a read failure (-255). Inv means no rows and returns 15 with an
            ' empty list.
            If cERr < 0 Then
                PO_ErrMsg = "倉庫別商品在庫マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf cERr = Com01Def.Com01Err.Inv Then
                Ret = 15
                objDs.Dispose() : objDs = Nothing
                Exit Try
            End If

            '編集元行を編集先に複写
            For cnt = 0 To objDs.Tables(0).Rows.Count - 1
                ' SetToStructSoukoHin fills typData from one row. Entries are added in the query's
                ' ORDER BY sequence, warehouse then product.
                SetToStructSoukoHin(objDs.Tables(0).Rows(cnt), typData)
                PO_DataList.Add(typData)
            Next

            ' Setting the DataSet to Nothing after disposal keeps Finally from disposing it a
            ' second time.
            objDs.Dispose() : objDs = Nothing

            Ret = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim MyStackFrame As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        MyStackFrame.GetMethod.ReflectedType.ToString & _
                        vbNewLine & MyStackFrame.GetMethod.Name
        Finally
            Try
                ' The inner Try keeps a disposal error from changing the result.
                If Not objDs Is Nothing Then objDs.Dispose()
            Catch ex As Exception
            End Try
        End Try

        GetSoukoHin = Ret

    End Function

    '************************************************************************************************
    '* 機能      : DataSetに商品在庫マスタデータを設定する(検索結果をDataSetにセットして返す)
    '* 
    '* 機能説明  : 検索を行いデータセットに倉庫別商品在庫マスタ情報を設定する
    '* 
    '* 戻り値    : 実行結果／(正常：０，対象なし：１５，異常：−２５５)
    '* 
    '* 機能変更  : 初回作成(2011.02.09)
    '************************************************************************************************
    Public Function GetSoukoHin(ByRef PI_HinCdFr As String, _
                                ByRef PI_HinCdTo As String, _
                                ByRef PI_SoukoCd As String, _
                                ByRef PO_Ds As DataSet, _
                                ByRef PI_TableNm As String, _
                                ByRef PO_ErrMsg As String) _
                                As Integer

        ' The local constant is not used in this function.
        Const cFuncNm As String = "FncGetSoukoHin"

        Dim cERr As Com01Def.Com01Err
        Dim strSQL As String

        Dim Ret As Integer = -255

        Try

            ' Only the DataSet is checked here. An empty warehouse code is accepted, unlike in the
            ' list overload, so the SQL has no warehouse filter and returns stock for every
            ' warehouse.
            PO_ErrMsg = ""

            'パラメータチェック
            If PO_Ds Is Nothing Then
                PO_ErrMsg = "倉庫別商品在庫データを設定するDataSetがNothingです"
                Exit Try
            End If

            'A.商品在庫マスタを読む
            strSQL = ""

            '倉庫別在庫数と共通マスタのJOIN文字列を取得
            strSQL = FncMakeSqlReadSoukoHin(PI_HinCdFr, PI_HinCdTo, PI_SoukoCd)

            ' Rows go into the caller's DataSet under the caller's table name. The DataSet is
            ' owned by the caller and is not disposed here.
            cERr = m_Com01.ExecuteAdapter(strSQL, PO_Ds, PI_TableNm)

            ' Negative results return -255 with a message. Inv returns 15 without a message.
            If cERr < 0 Then
                PO_ErrMsg = "倉庫別商品在庫マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf cERr = Com01Def.Com01Err.Inv Then
                Ret = 15
                Exit Try
            End If

            'データが取得できた場合、正常終了
            Ret = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim MyStackFrame As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        MyStackFrame.GetMethod.ReflectedType.ToString & _
                        vbNewLine & MyStackFrame.GetMethod.Name
        End Try

        GetSoukoHin = Ret

    End Function

    '************************************************************************************************
    '* 機能      : 倉庫別商品在庫マスタの検索SQL文字列を作成する
    '* 
    '* 機能説明  : 倉庫別商品在庫マスタテーブルのSELECT文字列を作成する
    '* 
    '* 戻り値    : SELECT文字列
    '* 
    '* 機能変更  : 初回作成(2011.01.24)
    '************************************************************************************************
    Private Function FncMakeSqlReadSoukoHin(ByVal PI_HinCdFr As String, _
                                            ByVal PI_HinCdTo As String, _
                                            ByVal PI_SoukoCd As String) _
                                            As String
        ' Builds the text only and runs nothing. Each code value is escaped by doubling single
        ' quotes.
        Dim strSQL As New StringBuilder

        strSQL.Length = 0
        strSQL.AppendLine("SELECT ")
        ' Returns every stock column plus product names and warehouse names, so callers read both
        ' stock and display fields from one row.
        strSQL.AppendLine(" ZN.*, ")
        strSQL.AppendLine(" HN.HIN_NM, HN.HIN_RM, HN.HIN_NM2, ")
        strSQL.AppendLine(" SO.SOUKO_NM, SO.SOUKO_RM ")
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine("  M53_SOUKO_HIN AS ZN ")
        ' Inner joins drop stock rows whose product or warehouse has no master row for the same
        ' company. The product join also requires HN.ZAIKO_YOUHI to be 1.
        strSQL.AppendLine(" INNER JOIN M52_HIN AS HN ON ")
        strSQL.AppendLine("  HN.HIN_CD = ZN.HIN_CD AND ")
        strSQL.AppendLine("  HN.KAISYA_CD = ZN.KAISYA_CD ")
        strSQL.AppendLine("  AND HN.ZAIKO_YOUHI = " & CStr(1) & " ")
        strSQL.AppendLine(" INNER JOIN M50_SOUKO AS SO ON ")
        strSQL.AppendLine("  SO.SOUKO_CD = ZN.SOUKO_CD AND ")
        strSQL.AppendLine("  SO.KAISYA_CD = ZN.KAISYA_CD ")
        strSQL.AppendLine("WHERE ")

        ' This condition is always applied and opens the WHERE clause, so the clause is never
        ' empty.
        strSQL.AppendLine(" HN.LOT_FL <> " & CStr(1) & " AND ")

        ' Each optional condition ends with AND, and the company condition is always appended last
        ' to close the clause. For example, From "A100", To "" and warehouse "01" give: LOT_FL <>
        ' 1 AND ZN.HIN_CD >= 'A100' AND ZN.SOUKO_CD = '01' AND ZN.KAISYA_CD = ...
        If PI_HinCdFr <> "" Then
            strSQL.AppendLine(" ZN.HIN_CD >= '" & Replace(PI_HinCdFr, "'", "''") & "' AND ")
        End If

        ' Both bounds are inclusive string comparisons. An empty string means that side of the
        ' range is open.
        If PI_HinCdTo <> "" Then
            strSQL.AppendLine(" ZN.HIN_CD <= '" & Replace(PI_HinCdTo, "'", "''") & "' AND ")
        End If

        ' An empty warehouse code omits this filter. Only the DataSet overload of GetSoukoHin can
        ' reach that case.
        If PI_SoukoCd <> "" Then
            strSQL.AppendLine("  ZN.SOUKO_CD = '" & Replace(PI_SoukoCd, "'", "''") & "' AND ")
        End If

        strSQL.AppendLine(" ZN.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
        ' Rows are sorted by warehouse, then product code. The list overload keeps this order.
        strSQL.AppendLine("ORDER BY ZN.SOUKO_CD, ZN.HIN_CD ASC ")

        Return strSQL.ToString

    End Function

End Class
