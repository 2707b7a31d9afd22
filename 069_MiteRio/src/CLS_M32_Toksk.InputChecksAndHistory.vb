' Validates and normalizes a customer master record, copies the stored customer row into a history
' table, and deletes a customer code from a fixed set of related tables. FncErrCheck reports
' problems as a list of field-name/message pairs and also rewrites fields of the caller's
' structure through ByRef, such as currency, billing code, closing days and collection codes. A
' caller that saves the record after the check therefore stores the adjusted values.
' FncInsertRireki and FncDeleteOtherMst build SQL text, run it through m_Com01 and return 0 on
' success or a negative code, with a message in PO_ErrMsg. Each statement they build is limited to
' the company code FK01.gstrKaiCd.
Imports System.Text

Partial Public Class CLS_M32_Toksk

#Region "Public Function FncErrCheck(入力チェック)"

    ''' <summary>
    ''' Collects every rule that fails instead of stopping at the first one, so an empty list means
    ''' the record passed. If an exception occurs, PO_ErrMsg is set and the errors collected up to
    ''' that point are still returned, so callers must check both the list and the message.
    ''' </summary>
    Public Function FncErrCheck(ByRef PI_Struct As gtypToksk, ByRef PO_ErrMsg As String) As List(Of MstDef.gtypMstErrCheck)

        Dim rtnErr As New List(Of MstDef.gtypMstErrCheck)
        Dim strErr As MstDef.gtypMstErrCheck

        Try

            ' Cleared first, so a non-empty message after the call can only come from the Catch
            ' block and never from a validation rule.
            PO_ErrMsg = ""

            '*** ＩＮ_必須チェック ****************************************


            '得意先コード
            If PI_Struct.CD.Trim = "" Then

                strErr = New MstDef.gtypMstErrCheck
                ' NameOf yields only the member name "CD", not "PI_Struct.CD", so each error is
                ' keyed by the structure's field name.
                strErr.SetValue(NameOf(PI_Struct.CD), "得意先コードが指定されていません")
                rtnErr.Add(strErr)
            End If

            '得意先名称1
            If PI_Struct.NM1.Trim = "" Then

                strErr = New MstDef.gtypMstErrCheck
                strErr.SetValue(NameOf(PI_Struct.NM1), "得意先名１が指定されていません")
                rtnErr.Add(strErr)
            End If

            '得意先略名
            If PI_Struct.RM.Trim = "" Then

                strErr = New MstDef.gtypMstErrCheck
                strErr.SetValue(NameOf(PI_Struct.RM), "得意先略名が指定されていません")
                rtnErr.Add(strErr)
            End If

            '外国F１区分が"日本"なら通貨コードを"JPY"にする
            If PI_Struct.GAIKOKU_FL = FKDef.genmGaikokuFl.Uti Then
                ' This runs before the currency check, so a domestic customer cannot fail the
                ' currency requirement, and whatever currency the caller sent is replaced.
                PI_Struct.TUKA_CD = "JPY"
            End If

            '通貨コード
            If Trim$(PI_Struct.TUKA_CD) = "" Then

                ' Trim$ treats a Nothing string as empty, while the .Trim calls on the other
                ' fields throw on Nothing and fall into the Catch block.
                strErr = New MstDef.gtypMstErrCheck
                strErr.SetValue(NameOf(PI_Struct.TUKA_CD), "通貨コードが指定されていません")
                rtnErr.Add(strErr)
            End If

            '事業所コード
            If PI_Struct.JIGYOU_CD.Trim = "" Then

                strErr = New MstDef.gtypMstErrCheck
                strErr.SetValue(NameOf(PI_Struct.JIGYOU_CD), "事業所コードが指定されていません")
                rtnErr.Add(strErr)
            End If

            '営業担当者コード
            If PI_Struct.EIG_TNT_CD.Trim = "" Then

                strErr = New MstDef.gtypMstErrCheck
                strErr.SetValue(NameOf(PI_Struct.EIG_TNT_CD), "営業担当者コードが指定されていません")
                rtnErr.Add(strErr)
            End If

            '請求先コードが空白の場合、"親"区分を"親"、請求先コードを得意先コードにする
            If PI_Struct.SEQSK_CD.Trim = "" Then
                ' Defaulting happens before the relationship checks. A record with a blank billing
                ' code therefore becomes its own parent and passes through all the closing-day and
                ' credit checks in the parent block below.
                PI_Struct.OYA_FL = FKDef.genmOyaFl.Oya
                PI_Struct.SEQSK_CD = PI_Struct.CD
            End If

            '*** ＩＮ_関連チェック ****************************************

            '当得意先の税処理区分が"請求時外税"かつ現掛区分が"現金"とするマスタは作成しない。
            If PI_Struct.TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto And _
               PI_Struct.GENKAKE_FL = FKDef.genmGenKakeFl.Cash Then
                ' Both combination rules key their errors to TAX_PROC_FL, so a record that breaks
                ' both rules gets two errors for the same field.
                strErr = New MstDef.gtypMstErrCheck
                strErr.SetValue(NameOf(PI_Struct.TAX_PROC_FL), "税処理区分が請求時外税の時、現掛区分に現金は登録できません")
                rtnErr.Add(strErr)
            End If

            '当得意先の締区分が"都度"かつ税処理区分が"請求時外税"とするマスタは作成しない。
            If PI_Struct.SIME_TYPE = FKDef.genmSimeType.Tudo And _
                PI_Struct.TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto Then
                strErr = New MstDef.gtypMstErrCheck
                strErr.SetValue(NameOf(PI_Struct.TAX_PROC_FL), "都度請求 かつ 税処理区分＝請求時外税 の組み合わせは登録できません")
                rtnErr.Add(strErr)
            End If

            '"親"の時
            If PI_Struct.OYA_FL = FKDef.genmOyaFl.Oya Then

                'SIME_TYPEが"月"、"週"以外の場合、締日1,2,3は0とする。
                Select Case PI_Struct.SIME_TYPE

                    ' Only parent records reach this Select, so child records skip every
                    ' closing-day, collection-code and credit-date check in this method.
                    Case FKDef.genmSimeType.Tuki
                        '----------------------------------------
                        '条件チェック　締日１＜締日２＜締日３"
                        '----------------------------------------
                        If ((PI_Struct.SIME_YMD2 <> 0) And (PI_Struct.SIME_YMD1 >= PI_Struct.SIME_YMD2)) Or
                            ((PI_Struct.SIME_YMD3 <> 0) And (Math.Max(PI_Struct.SIME_YMD1, PI_Struct.SIME_YMD2) >= PI_Struct.SIME_YMD3)) Then
                            ' A zero in day 2 or day 3 means the slot is unused, and that
                            ' comparison is skipped. For example, 10,20,99 passes; 10,0,25 passes;
                            ' 20,10,0 fails because 20 >= 10; 10,0,5 fails because Max(10,0)=10 >=
                            ' 5.
                            strErr = New MstDef.gtypMstErrCheck
                            strErr.SetValue(NameOf(PI_Struct.SIME_YMD1), "締日は　締日1＜締日2＜締日3　でなければいけません")
                            rtnErr.Add(strErr)
                        End If

                        '-------------------------------------------------------
                        '条件チェック　１＜＝締日1 ＜＝ 27 ( 99を許容)
                        '月締の締日１は 1～27 または 99 のみ設定可能とする。
                        '（99の設定時は締日１＝月末とする）
                        '　詳細は資料「月締処理Ｄ_３月締毎の処理/月末締.xlsx」を参照のこと
                        '-------------------------------------------------------
                        If PI_Struct.SIME_YMD1 < 1 Or 27 < PI_Struct.SIME_YMD1 Then
                            ' The nested If lets 99 through even though it is outside the range.
                            ' For example, 28 gives an error, 99 passes, and 0 gives an error, so
                            ' day 1 is always required for monthly closing.
                            If PI_Struct.SIME_YMD1 <> 99 Then
                                strErr = New MstDef.gtypMstErrCheck
                                strErr.SetValue(NameOf(PI_Struct.SIME_YMD1), "月締の場合、締日１は 1～27または99 のみ設定可能です")
                                rtnErr.Add(strErr)
                            End If
                        End If

                        '-------------------------------------------------------
                        '条件チェック　０＜＝締日2 ＜＝ 27 ( 99を許容)
                        '月締の締日2は 0～27 または 99 のみ設定可能とする。
                        '（99の設定時は締日２＝月末とする）
                        '　詳細は資料「月締処理Ｄ_３月締毎の処理/月末締.xlsx」を参照のこと
                        '-------------------------------------------------------
                        If PI_Struct.SIME_YMD2 < 0 Or 27 < PI_Struct.SIME_YMD2 Then
                            If PI_Struct.SIME_YMD2 <> 99 Then
                                strErr = New MstDef.gtypMstErrCheck
                                strErr.SetValue(NameOf(PI_Struct.SIME_YMD2), "月締の場合、締日２は 0～27または99 のみ設定可能です")
                                rtnErr.Add(strErr)
                            End If
                        End If

                        ' An unused slot has its collection code blanked. Because of this, the
                        ' required-code check further down fires only when a day is set but its
                        ' code is missing, and no stale code is kept.
                        If PI_Struct.SIME_YMD2 = 0 Then
                            PI_Struct.KAISYU_CD2 = ""
                        End If

                        '-------------------------------------------------------
                        '条件チェック　０＜＝締日3 ＜＝ 27 ( 99を許容)
                        '月締の締日3は 0～27 または 99 のみ設定可能とする。
                        '（99の設定時は締日3＝月末とする）
                        '　詳細は資料「月締処理Ｄ_３月締毎の処理/月末締.xlsx」を参照のこと
                        '-------------------------------------------------------
                        If PI_Struct.SIME_YMD3 < 0 Or 27 < PI_Struct.SIME_YMD3 Then
                            If PI_Struct.SIME_YMD3 <> 99 Then
                                strErr = New MstDef.gtypMstErrCheck
                                strErr.SetValue(NameOf(PI_Struct.SIME_YMD3), "月締の場合、締日３は 0～27または99 のみ設定可能です")
                                rtnErr.Add(strErr)
                            End If
                        End If

                        If PI_Struct.SIME_YMD3 = 0 Then
                            PI_Struct.KAISYU_CD3 = ""
                        End If

                        ' Settlement collection codes are kept only when their month is filled in.
                        ' The per-transaction collection code is cleared because only the
                        ' non-periodic branch uses it.
                        If PI_Struct.CHUKET_MD.Trim = "" Then PI_Struct.CHUKET_KAISYU_CD = ""
                        If PI_Struct.HONKET_MD.Trim = "" Then PI_Struct.HONKET_KAISYU_CD = ""

                        PI_Struct.KAISYU_CD_TUDO = ""

                    Case FKDef.genmSimeType.Syu

                        '----------------------------------------
                        '条件チェック　締日１"
                        '----------------------------------------

                        If PI_Struct.SIME_YMD1 < 91 Or PI_Struct.SIME_YMD1 > 97 Then
                            ' Weekly closing accepts only 91 to 97 in day 1. The lines below force
                            ' days 2 and 3 and their codes to empty, so only one closing day
                            ' exists in weekly mode.
                            strErr = New MstDef.gtypMstErrCheck
                            strErr.SetValue(NameOf(PI_Struct.SIME_YMD1), "週締めの場合、締日１は 91～97 のみ設定可能です")
                            rtnErr.Add(strErr)
                        End If

                        PI_Struct.SIME_YMD2 = 0
                        PI_Struct.SIME_YMD3 = 0
                        PI_Struct.KAISYU_CD2 = ""
                        PI_Struct.KAISYU_CD3 = ""
                        If PI_Struct.CHUKET_MD.Trim = "" Then PI_Struct.CHUKET_KAISYU_CD = ""
                        If PI_Struct.HONKET_MD.Trim = "" Then PI_Struct.HONKET_KAISYU_CD = ""

                        PI_Struct.KAISYU_CD_TUDO = ""

                    Case Else
                        ' Any other closing type clears every periodic field, which leaves
                        ' KAISYU_CD_TUDO as the only collection code that the Else branch below
                        ' checks.
                        PI_Struct.SIME_YMD1 = 0
                        PI_Struct.SIME_YMD2 = 0
                        PI_Struct.SIME_YMD3 = 0
                        PI_Struct.CHUKET_MD = ""
                        PI_Struct.HONKET_MD = ""
                        PI_Struct.KAISYU_CD1 = ""
                        PI_Struct.KAISYU_CD2 = ""
                        PI_Struct.KAISYU_CD3 = ""
                        PI_Struct.CHUKET_KAISYU_CD = ""
                        PI_Struct.HONKET_KAISYU_CD = ""

                End Select

                '"月"もしくは"週"の時
                If PI_Struct.SIME_TYPE = FKDef.genmSimeType.Tuki Or _
                    PI_Struct.SIME_TYPE = FKDef.genmSimeType.Syu Then

                    ' Only the first two characters of each value are compared, and a value
                    ' shorter than two characters throws in Substring and ends in the Catch block.
                    ' For example, "0315" and "0331" give an error, while "0930" and "0331" pass.
                    If PI_Struct.CHUKET_MD.Trim <> "" And PI_Struct.HONKET_MD.Trim <> "" Then
                        '中間決算月と本決算月が同じか、月ズレで対応できるかの確認
                        If PI_Struct.CHUKET_MD.Substring(0, 2) = PI_Struct.HONKET_MD.Substring(0, 2) Then
                            strErr = New MstDef.gtypMstErrCheck
                            strErr.SetValue(NameOf(PI_Struct.CHUKET_MD), "中間決算と本決算の月が同じです。別の月を指定してください")
                            rtnErr.Add(strErr)
                        End If
                    End If

                    '----------------------------------------
                    '条件チェック　締日１～締日３に回収方法コードが設定されていること
                    '----------------------------------------
                    If PI_Struct.SIME_TYPE = FKDef.genmSimeType.Tuki Or _
                        PI_Struct.SIME_TYPE = FKDef.genmSimeType.Syu Then
                        ' Day 1 is always validated for monthly and weekly closing, so collection
                        ' code 1 is required without any condition on the day value.
                        If PI_Struct.KAISYU_CD1.Trim = "" Then
                            strErr = New MstDef.gtypMstErrCheck
                            strErr.SetValue(NameOf(PI_Struct.KAISYU_CD1), "締日１を設定する場合は回収方法コード１も設定が必要です")
                            rtnErr.Add(strErr)
                        End If

                        '締日2,3を設定した場合は、回収方法コードも必須にする
                        If PI_Struct.SIME_YMD2 <> 0 And PI_Struct.KAISYU_CD2.Trim = "" Then
                            ' KAISYU_CD2 was blanked above when day 2 is zero, so this error means
                            ' a nonzero day 2 was entered without a code.
                            strErr = New MstDef.gtypMstErrCheck
                            strErr.SetValue(NameOf(PI_Struct.KAISYU_CD2), "締日２を設定する場合は回収方法コード２も設定が必要です")
                            rtnErr.Add(strErr)
                        End If
                        If PI_Struct.SIME_YMD3 <> 0 And PI_Struct.KAISYU_CD3.Trim = "" Then
                            strErr = New MstDef.gtypMstErrCheck
                            strErr.SetValue(NameOf(PI_Struct.KAISYU_CD3), "締日３を設定する場合は回収方法コード３も設定が必要です")
                            rtnErr.Add(strErr)
                        End If

                    End If

                    '中間決算、本決算を設定した場合は、回収方法コードも必須にする
                    If PI_Struct.CHUKET_MD.Trim <> "" And PI_Struct.CHUKET_KAISYU_CD.Trim = "" Then
                        ' The settlement codes were blanked above when their month is empty, so
                        ' these two checks fire only when a month is given without a code.
                        strErr = New MstDef.gtypMstErrCheck
                        strErr.SetValue(NameOf(PI_Struct.CHUKET_KAISYU_CD), "中間決算を設定する場合は中間決算　回収方法コードも設定が必要です")
                        rtnErr.Add(strErr)
                    End If
                    If PI_Struct.HONKET_MD.Trim <> "" And PI_Struct.HONKET_KAISYU_CD.Trim = "" Then
                        strErr = New MstDef.gtypMstErrCheck
                        strErr.SetValue(NameOf(PI_Struct.HONKET_KAISYU_CD), "本決算を設定する場合は本決算　回収方法コードも設定が必要です")
                        rtnErr.Add(strErr)
                    End If

                Else
                    '----------------------------------------
                    '条件チェック　都度請求の場合は都度請求用の回収方法コードが必要
                    '----------------------------------------
                    If PI_Struct.KAISYU_CD_TUDO = "" Then
                        ' Reached for every closing type other than monthly and weekly. Here the
                        ' per-transaction code is compared to "" without trimming.
                        strErr = New MstDef.gtypMstErrCheck
                        strErr.SetValue(NameOf(PI_Struct.KAISYU_CD_TUDO), "都度請求用の回収方法コードを設定してください")
                        rtnErr.Add(strErr)
                    End If
                End If

                '****************************************************************
                '  与信終了日チェック
                '****************************************************************
                If Trim$(PI_Struct.YSN_T_DAY) <> "" _
                    AndAlso Trim$(PI_Struct.YSN_R_DAY) <> "" _
                    AndAlso Trim$(PI_Struct.YSN_T_DAY) <= Trim$(PI_Struct.YSN_R_DAY) Then
                    ' The dates are compared as trimmed strings, so the comparison follows
                    ' calendar order only when both values share a fixed-width, year-first layout.
                    ' An error is raised when the temporary end is on or after the normal end, so
                    ' the temporary end must be strictly earlier.
                    strErr = New MstDef.gtypMstErrCheck
                    strErr.SetValue(NameOf(PI_Struct.YSN_R_DAY), "与信臨時終了日には、与信通常終了日より前の日付を指定してください")
                    rtnErr.Add(strErr)
                End If
                '*****************************************************************
            End If

        Catch ex As Exception
            ' Frame 0 is this method, so the message adds the class and method name to the
            ' exception text.
            Dim stTrace As StackTrace = New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + stFrame.GetMethod().ReflectedType.ToString + vbCrLf + stFrame.GetMethod().Name
        Finally
        End Try

        ' Returned in both the normal path and the exception path, so a partly filled list is
        ' possible when PO_ErrMsg is set.
        Return rtnErr

    End Function

#End Region

#Region "Private Function FncInsertRireki(履歴挿入)"

    ''' <summary>
    ''' 履歴挿入
    ''' </summary>
    ''' <param name="PI_TokskCd">得意先コード</param>
    ''' <param name="PI_LogKbn">ログフラグ</param>
    ''' <param name="PI_NewCnter">削除,復活の時のみ指定</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncInsertRireki(ByVal PI_TokskCd As String, _
                                    ByVal PI_LogKbn As MstDef.defLogFl, _
                                    ByVal PI_NewCnter As Integer, _
                                    ByRef PO_ErrMsg As String) As Integer

        ' Writes history with one INSERT ... SELECT that copies the customer's current M32_TOKSK
        ' row into MR32_TOKSK_LOG. The log holds whatever the row contains at the moment of the
        ' call, so calling it before or after an update decides whether old or new values are
        ' recorded.
        Dim sql As New StringBuilder
        ' Stays -255 for unexpected result codes and for exceptions; 0 means success, -100 means a
        ' primary-key conflict and -115 means a lock conflict.
        Dim rtn As Integer = -255
        Dim ComErr As Com01Def.Com01Err

        Try

            'メッセージクリア
            PO_ErrMsg = ""

            sql.Length = 0
            ' The column list must line up one-for-one with the SELECT list below, so adding or
            ' moving a column requires the same change at the same position in both lists.
            sql.AppendLine("INSERT INTO MR32_TOKSK_LOG (")
            sql.AppendLine(" KAISYA_CD, ")
            sql.AppendLine(" LOG_FL, ")
            sql.AppendLine(" NEW_CNTER, ")
            sql.AppendLine(" TOKSK_CD, ")
            sql.AppendLine(" TOKSK_KM, ")
            sql.AppendLine(" TOKSK_NM1, ")
            sql.AppendLine(" TOKSK_NM2, ")
            sql.AppendLine(" KEISYO_NM, ")
            sql.AppendLine(" TOKSK_RM, ")
            sql.AppendLine(" YAYOI_HJO, ")
            sql.AppendLine(" BUGYO_TORISK, ")
            sql.AppendLine(" DAIJIN_HJO, ")
            sql.AppendLine(" TIKU_CD, ")
            sql.AppendLine(" POST_NO, ")
            sql.AppendLine(" ADR1, ")
            sql.AppendLine(" ADR2, ")
            sql.AppendLine(" ADR3, ")
            sql.AppendLine(" ADR4, ")
            sql.AppendLine(" TELNO, ")
            sql.AppendLine(" FAXNO, ")
            sql.AppendLine(" MAIL, ")
            sql.AppendLine(" URL, ")
            sql.AppendLine(" GOTANTOU, ")
            sql.AppendLine(" SIME_TYPE, ")
            sql.AppendLine(" KAISYU_CD_TUDO, ")
            sql.AppendLine(" SIME_YMD1, ")
            sql.AppendLine(" KAISYU_CD1, ")
            sql.AppendLine(" SIME_YMD2, ")
            sql.AppendLine(" KAISYU_CD2, ")
            sql.AppendLine(" SIME_YMD3, ")
            sql.AppendLine(" KAISYU_CD3, ")
            sql.AppendLine(" CHUKET_MD, ")
            sql.AppendLine(" CHUKET_KAISYU_CD, ")
            sql.AppendLine(" HONKET_MD, ")
            sql.AppendLine(" HONKET_KAISYU_CD, ")
            sql.AppendLine(" GENKAKE_FL, ")
            sql.AppendLine(" TESUURYO_FL, ")
            sql.AppendLine(" TEGATA_SITE, ")
            sql.AppendLine(" MIT_PRN_FL, ")
            sql.AppendLine(" NHN_PRN_FL, ")
            sql.AppendLine(" GAI_JYU_PRN_FL, ")
            sql.AppendLine(" UNSOU_CD, ")
            sql.AppendLine(" SOUFU_CD, ")
            sql.AppendLine(" SEK_PRN_FL, ")
            sql.AppendLine(" TOKSK_SYUBETU, ")
            sql.AppendLine(" TOKSK_KBN1, ")
            sql.AppendLine(" TOKSK_KBN2, ")
            sql.AppendLine(" TOKSK_KBN3, ")
            sql.AppendLine(" TOKSK_KBN4, ")
            sql.AppendLine(" TOKSK_KBN5, ")
            sql.AppendLine(" KNG_HSU_FL, ")
            sql.AppendLine(" JIGYOU_CD, ")
            sql.AppendLine(" EIG_TNT_CD, ")
            sql.AppendLine(" GAIKOKU_FL, ")
            sql.AppendLine(" TOKSK_BNR_CD1, ")
            sql.AppendLine(" TOKSK_BNR_CD2, ")
            sql.AppendLine(" TOKSK_BNR_CD3, ")
            sql.AppendLine(" TOKSK_BNR_CD4, ")
            sql.AppendLine(" TOKSK_BNR_CD5, ")
            sql.AppendLine(" OYA_FL, ")
            sql.AppendLine(" SEQSK_CD, ")
            sql.AppendLine(" NYUKIN_GRP_KBN, ")
            sql.AppendLine(" TKA_SYURUI, ")
            sql.AppendLine(" TKA_KAKE_RATE, ")
            sql.AppendLine(" TAX_PROC_FL, ")
            sql.AppendLine(" TAX_HSU_FL, ")
            sql.AppendLine(" KOZA_CD, ")
            sql.AppendLine(" SOUSAI_SIRSK_CD, ")
            sql.AppendLine(" IRAININ_NM, ")
            sql.AppendLine(" JIDO_HIKI_YOUHI, ")
            sql.AppendLine(" JIDO_HIKI_KOZA_FL, ")
            sql.AppendLine(" JIDO_BANK_CD, ")
            sql.AppendLine(" JIDO_BANK_NM, ")
            sql.AppendLine(" JIDO_SITEN_CD, ")
            sql.AppendLine(" JIDO_SITEN_NM, ")
            sql.AppendLine(" JIDO_KOZA_SYU, ")
            sql.AppendLine(" JIDO_KOZA_NO, ")
            sql.AppendLine(" JIDO_MEIGI, ")
            sql.AppendLine(" YSN_T_DAY, ")
            sql.AppendLine(" YSN_T_GAK, ")
            sql.AppendLine(" YSN_R_DAY, ")
            sql.AppendLine(" YSN_R_GAK, ")
            sql.AppendLine(" TUKA_CD, ")
            sql.AppendLine(" BIKOU, ")
            sql.AppendLine(" BIKOU2, ")
            sql.AppendLine(" BIKOU3, ")
            sql.AppendLine(" WR_USER_NAME, ")
            sql.AppendLine(" SIYO_KBN, ")
            sql.AppendLine(" SEIQ_SIM_YMD, ")
            sql.AppendLine(" SIME_TIME, ")
            sql.AppendLine(" SEIQ_KAKUTEI_YMD, ")
            sql.AppendLine(" KAKUTEI_TIME, ")
            sql.AppendLine(" SEIQ_FL, ")
            sql.AppendLine(" TRK_YMD, ")
            sql.AppendLine(" MNT_YMD, ")
            sql.AppendLine(" INPMAN, ")
            sql.AppendLine(" CNTER ")

            sql.AppendLine(") ")
            sql.AppendLine(" SELECT ")
            ' The company code and the log flag's integer value are written as literals, not
            ' copied from the source row.
            sql.AppendLine("'" & FK01.gstrKaiCd & "', ")
            sql.AppendLine(" " & PI_LogKbn & ", ")

            ' Passing -1 copies the row's own CNTER into NEW_CNTER. Any other value is written
            ' literally, which the parameter doc reserves for delete and restore.
            If PI_NewCnter = -1 Then
                sql.AppendLine(" CNTER, ")
            Else
                sql.AppendLine(" " & PI_NewCnter & ", ")
            End If

            sql.AppendLine(" TOKSK_CD, ")
            sql.AppendLine(" TOKSK_KM, ")
            sql.AppendLine(" TOKSK_NM1, ")
            sql.AppendLine(" TOKSK_NM2, ")
            sql.AppendLine(" KEISYO_NM, ")
            sql.AppendLine(" TOKSK_RM, ")
            sql.AppendLine(" YAYOI_HJO, ")
            sql.AppendLine(" BUGYO_TORISK, ")
            sql.AppendLine(" DAIJIN_HJO, ")
            sql.AppendLine(" TIKU_CD, ")
            sql.AppendLine(" POST_NO, ")
            sql.AppendLine(" ADR1, ")
            sql.AppendLine(" ADR2, ")
            sql.AppendLine(" ADR3, ")
            sql.AppendLine(" ADR4, ")
            sql.AppendLine(" TELNO, ")
            sql.AppendLine(" FAXNO, ")
            sql.AppendLine(" MAIL, ")
            sql.AppendLine(" URL, ")
            sql.AppendLine(" GOTANTOU, ")
            sql.AppendLine(" SIME_TYPE, ")
            sql.AppendLine(" KAISYU_CD_TUDO, ")
            sql.AppendLine(" SIME_YMD1, ")
            sql.AppendLine(" KAISYU_CD1, ")
            sql.AppendLine(" SIME_YMD2, ")
            sql.AppendLine(" KAISYU_CD2, ")
            sql.AppendLine(" SIME_YMD3, ")
            sql.AppendLine(" KAISYU_CD3, ")
            sql.AppendLine(" CHUKET_MD, ")
            sql.AppendLine(" CHUKET_KAISYU_CD, ")
            sql.AppendLine(" HONKET_MD, ")
            sql.AppendLine(" HONKET_KAISYU_CD, ")
            sql.AppendLine(" GENKAKE_FL, ")
            sql.AppendLine(" TESUURYO_FL, ")
            sql.AppendLine(" TEGATA_SITE, ")
            sql.AppendLine(" MIT_PRN_FL, ")
            sql.AppendLine(" NHN_PRN_FL, ")
            sql.AppendLine(" GAI_JYU_PRN_FL, ")
            sql.AppendLine(" UNSOU_CD, ")
            sql.AppendLine(" SOUFU_CD, ")
            sql.AppendLine(" SEK_PRN_FL, ")
            sql.AppendLine(" TOKSK_SYUBETU, ")
            sql.AppendLine(" TOKSK_KBN1, ")
            sql.AppendLine(" TOKSK_KBN2, ")
            sql.AppendLine(" TOKSK_KBN3, ")
            sql.AppendLine(" TOKSK_KBN4, ")
            sql.AppendLine(" TOKSK_KBN5, ")
            sql.AppendLine(" KNG_HSU_FL, ")
            sql.AppendLine(" JIGYOU_CD, ")
            sql.AppendLine(" EIG_TNT_CD, ")
            sql.AppendLine(" GAIKOKU_FL, ")
            sql.AppendLine(" TOKSK_BNR_CD1, ")
            sql.AppendLine(" TOKSK_BNR_CD2, ")
            sql.AppendLine(" TOKSK_BNR_CD3, ")
            sql.AppendLine(" TOKSK_BNR_CD4, ")
            sql.AppendLine(" TOKSK_BNR_CD5, ")
            sql.AppendLine(" OYA_FL, ")
            sql.AppendLine(" SEQSK_CD, ")
            sql.AppendLine(" NYUKIN_GRP_KBN, ")
            sql.AppendLine(" TKA_SYURUI, ")
            sql.AppendLine(" TKA_KAKE_RATE, ")
            sql.AppendLine(" TAX_PROC_FL, ")
            sql.AppendLine(" TAX_HSU_FL, ")
            sql.AppendLine(" KOZA_CD, ")
            sql.AppendLine(" SOUSAI_SIRSK_CD, ")
            sql.AppendLine(" IRAININ_NM, ")
            sql.AppendLine(" JIDO_HIKI_YOUHI, ")
            sql.AppendLine(" JIDO_HIKI_KOZA_FL, ")
            sql.AppendLine(" JIDO_BANK_CD, ")
            sql.AppendLine(" JIDO_BANK_NM, ")
            sql.AppendLine(" JIDO_SITEN_CD, ")
            sql.AppendLine(" JIDO_SITEN_NM, ")
            sql.AppendLine(" JIDO_KOZA_SYU, ")
            sql.AppendLine(" JIDO_KOZA_NO, ")
            sql.AppendLine(" JIDO_MEIGI, ")
            sql.AppendLine(" YSN_T_DAY, ")
            sql.AppendLine(" YSN_T_GAK, ")
            sql.AppendLine(" YSN_R_DAY, ")
            sql.AppendLine(" YSN_R_GAK, ")
            sql.AppendLine(" TUKA_CD, ")
            sql.AppendLine(" BIKOU, ")
            sql.AppendLine(" BIKOU2, ")
            sql.AppendLine(" BIKOU3, ")
            sql.AppendLine(" WR_USER_NAME, ")
            sql.AppendLine(" SIYO_KBN, ")
            sql.AppendLine(" SEIQ_SIM_YMD, ")
            sql.AppendLine(" SIME_TIME, ")
            sql.AppendLine(" SEIQ_KAKUTEI_YMD, ")
            sql.AppendLine(" KAKUTEI_TIME, ")
            sql.AppendLine(" SEIQ_FL, ")
            sql.AppendLine(" TRK_YMD, ")

            If PI_LogKbn = MstDef.defLogFl.Del Then
                ' For a delete log entry, MNT_YMD receives the server time from GetSvrTime(False)
                ' as a quoted literal, so the entry records when the deletion happened. Other log
                ' kinds copy the stored maintenance date.
                sql.AppendLine(" '" & FK01.gcnnMain.GetSvrTime(False) & "',")
            Else
                sql.AppendLine(" MNT_YMD, ")
            End If

            sql.AppendLine(" INPMAN, ")
            sql.AppendLine(" CNTER ")
            sql.AppendLine("FROM M32_TOKSK ")
            sql.AppendLine("WHERE ")
            ' Single quotes in the customer code are doubled to keep it inside the literal. If no
            ' row matches the code and company, the statement inserts zero rows.
            sql.AppendLine(" TOKSK_CD = '" & Replace(PI_TokskCd, "'", "''") & "' AND ")
            sql.AppendLine(" KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            '挿入対象は二重レコードとは考えられないため最小限の修正
            ComErr = m_Com01.RunSql(sql.ToString, 0)

            ' Only the primary-key and lock results get their own messages and codes.
            Select Case ComErr
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                    PO_ErrMsg += "(得意先マスタ履歴　得意先コード[" & PI_TokskCd & "])"
                    rtn = -100
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg += "(得意先マスタ履歴　得意先コード[" & PI_TokskCd & "])"
                    rtn = -115
                Case Com01Def.Com01Err.Ok

                    rtn = 0

                Case Else

                    ' The message is set but rtn is left at -255, so callers still see a failure
                    ' code.
                    PO_ErrMsg = "得意先マスタ履歴の追加に失敗しました。"
                    PO_ErrMsg += "(得意先マスタ履歴　得意先コード[" & PI_TokskCd & "])"

            End Select

        Catch ex As Exception

            ' Same diagnostic format as in FncErrCheck: exception text followed by the class and
            ' method name of this frame.
            Dim stTrace As StackTrace = New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + stFrame.GetMethod().ReflectedType.ToString + vbCrLf + stFrame.GetMethod().Name

        Finally

        End Try

        Return rtn

    End Function

#End Region

#Region "Public Function FncDeleteOtherMst(指定された得意先コードが参照されている全てのマスタから削除)"
    ''' <summary>
    ''' 指定された得意先コードが参照されている全てのマスタから削除
    ''' </summary>
    ''' <param name="PI_DelCd">得意先コード</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FncDeleteOtherMst(ByRef PI_DelCd As String, _
                                   ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 only when every table in the list has been processed. Any early exit or
        ' exception leaves -255.
        Dim rtn As Integer = -255
        Dim ComEr As Com01Def.Com01Err
        Dim strSql As String
        Dim typ As typDelCheck
        Dim typA As New List(Of typDelCheck)
        Dim ds As DataSet = Nothing

        Try

            PO_ErrMsg = ""

            ' PI_DelCd is ByRef, so the caller's variable is also trimmed, and that trimmed value
            ' is used in every statement below.
            PI_DelCd = PI_DelCd.Trim

            typ = New typDelCheck
            ' Each entry pairs a table and its Japanese name for messages with the column that
            ' holds the code.
            typ.SetValue("M09_TOKSK_HIN_INSATU", "得意先別印刷用商品コードマスタ", "TOKSK_CD")
            typA.Add(typ)

            typ = New typDelCheck
            typ.SetValue("M54_TOKSK_HIN_TNK", "得意先商品別単価マスタ", "TOKSK_CD")
            typA.Add(typ)

            typ = New typDelCheck
            typ.SetValue("M63_SEQSK_ZAN", "請求先残高マスタ", "SEQSK_CD")
            typA.Add(typ)

            typ = New typDelCheck
            typ.SetValue("M91_TOKSK_YOSAN", "得意先予算マスタ", "TOKSK_CD")
            typA.Add(typ)

            typ = New typDelCheck
            typ.SetValue("LU10_SEIQ", "請求締切データ", "SEQSK_CD")
            typA.Add(typ)

            typ = New typDelCheck
            typ.SetValue("R13_KAISYU_YOTEI", "回収予定データ", "SEQSK_CD")
            typA.Add(typ)

            typ = New typDelCheck
            ' R11, R12 and R14 each appear twice, once by TOKSK_CD and once by SEQSK_CD, so rows
            ' that hold the code as customer or as billing code are both removed. M63, LU10 and
            ' R13 are matched only by billing code.
            typ.SetValue("R11_URINYUKN", "得意先売上入金累計", "TOKSK_CD")
            typA.Add(typ)

            typ = New typDelCheck
            typ.SetValue("R11_URINYUKN", "得意先売上入金累計", "SEQSK_CD")
            typA.Add(typ)

            typ = New typDelCheck
            typ.SetValue("R12_SEIQ", "得意先請求累計", "TOKSK_CD")
            typA.Add(typ)

            typ = New typDelCheck
            typ.SetValue("R12_SEIQ", "得意先請求累計", "SEQSK_CD")
            typA.Add(typ)

            typ = New typDelCheck
            typ.SetValue("R14_URINYUKNMAE", "得意先売上入金前受累計", "TOKSK_CD")
            typA.Add(typ)

            typ = New typDelCheck
            typ.SetValue("R14_URINYUKNMAE", "得意先売上入金前受累計", "SEQSK_CD")
            typA.Add(typ)

            '条件を取得
            For i As Integer = 0 To typA.Count - 1

                strSql = ""

                ' WITH (UPDLOCK) is a SQL Server table hint that takes update locks on the
                ' matching rows before the DELETE for the same table runs.
                strSql = "SELECT " & typA(i).ColNm & " FROM " & typA(i).tblNm & " WITH (UPDLOCK) WHERE "
                strSql += " " & typA(i).ColNm & " = '" & Replace(PI_DelCd, "'", "''") & "' AND "
                strSql += " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

                ' The DataSet from the previous table is disposed before a new one is created; the
                ' last one is disposed in Finally.
                If ds IsNot Nothing Then ds.Dispose()
                ds = New DataSet

                ComEr = m_Com01.ExecuteAdapter(strSql, ds, "")

                ' Ok leads to the DELETE, Inv moves on to the next table with no delete and no
                ' error, and any other result stops the whole method.
                If ComEr = Com01Def.Com01Err.Ok Then

                    strSql = ""
                    strSql = "DELETE FROM " & typA(i).tblNm & " WHERE "
                    strSql += " " & typA(i).ColNm & " = '" & Replace(PI_DelCd, "'", "''") & "' AND "
                    strSql += " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

                    ComEr = m_Com01.RunSql(strSql, 0)

                    ' Only result codes whose enum value is lower than Ok count as a failed
                    ' delete; any other code continues the loop.
                    If ComEr < Com01Def.Com01Err.Ok Then
                        PO_ErrMsg = typA(i).tblJpnNm & "からの削除に失敗しました" & "(得意先コード[" & PI_DelCd & "])"
                        ' Exit Try leaves the loop and skips rtn = 0, so -255 is returned.
                        ' Deletions already run on earlier tables are not undone here.
                        Exit Try
                    End If


                ElseIf ComEr = Com01Def.Com01Err.Inv Then

                Else
                    PO_ErrMsg = typA(i).tblJpnNm & "からの削除に失敗しました" & "(得意先コード[" & PI_DelCd & "])"
                    Exit Try
                End If

            Next

            ' Reached only after all twelve entries finish without an Exit Try.
            rtn = 0


        Catch ex As Exception
            Dim stTrace As StackTrace = New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + stFrame.GetMethod().ReflectedType.ToString + vbCrLf + stFrame.GetMethod().Name
        Finally
            ' The inner Try keeps a disposal failure from escaping Finally and replacing the
            ' result or message already set.
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception

            End Try

        End Try

        Return rtn

    End Function

#End Region
End Class
