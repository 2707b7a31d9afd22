' Helpers for the sales-slip form that rebuild the working slip m_UriNew when it is copied or a
' key setting changes. They re-take header fields from a newly chosen customer, remap each detail
' line's slip-class code to the cash/credit setting, recalculate or pull out tax lines, clear
' per-line links and amounts, and convert foreign-currency amounts by the slip rate. A final
' helper computes on-hand and available stock for one lot. Each detail loop copies m_UriNew.Bd(i)
' into usrBd, edits it, and stores it back at the same index. Every function returns 0 on success,
' and otherwise -255 or -150 with the reason in PO_ErrMsg where one is set.
Option Explicit On

Imports GrapeCity.Win.Editors

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001


    '================================================
    '== 変数定義
    '================================================

#Region "変数：↓↓↓フォーム固有↓↓↓"
    '----------------------
    '  FORM固有(Private)
    '----------------------

#End Region

#Region "データ取得 / 画面表示処理"

    ''' <summary>
    ''' 新得意先に変更更新時のヘッダー更新項目再セット
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ値格納先</param>
    ''' <returns>0:正常終了
    ''' 　　　　<0:異常終了</returns>
    ''' <remarks></remarks>
    Private Function ReplaceHdFields_ForTokskChanging(ByRef PO_ErrMsg As String _
                                                          ) As Integer

        ' RtnCode starts at -255 and becomes 0 only at the end of the Try, so an Exit Try or an
        ' exception makes the caller see -255.
        Dim RtnCode As Integer = -255
        Dim strSIME_YMD As String = ""

        Try

            ' m_Toksk must already hold the newly chosen customer, because every customer field of
            ' the header is overwritten from it here.
            With m_UriNew

                '--  得意先関連

                .TOKSK_CD = m_Toksk.CD.Trim         '得意先コード

                ' Codes and names are trimmed before storing, while the rounding flags and the
                ' counter are copied unchanged.
                .TOKSK_NM1 = m_Toksk.NM1.Trim       '得意先名1
                .TOKSK_NM2 = m_Toksk.NM2.Trim       '得意先名2

                .TOKSK_RM = m_Toksk.RM.Trim         '得意先名Kana

                .KNG_HSU_FL = m_Toksk.KNG_HSU_FL    '金額端数処理区分
                .TAX_HSU_FL = m_Toksk.TAX_HSU_FL    '消費税端数処理区分

                ' The closing date is recalculated from the slip date with the new customer's
                ' closing type and the check arguments in m_SimeYmdChkArgs.
                .CNTER_Tok = m_Toksk.CNTER          '得意先カウンター
                '伝票日付 ⇒ 請求締年月日 再計算
                If FK01.FK01_CalcSimeYmd(.DEN_YMD, m_Toksk.SIME_TYPE, m_SimeYmdChkArgs.SIME_YMD, m_SimeYmdChkArgs.KET_MD, strSIME_YMD) = 0 Then
                    ' SIME_YMD changes only when FK01_CalcSimeYmd returns 0; on any other result
                    ' the previous closing date stays and no error is reported.
                    .SIME_YMD = strSIME_YMD
                End If

                '--  担当者関連
                If gunyINP_TAN_KBN = FKDef.genmInpTanKbn.Login Then
                    ' In login mode the staff code is the logged-in user whatever the customer,
                    ' otherwise it is the new customer's sales rep.
                    .TAN_CD = gstrInpMan
                Else
                    '新しい得意先（この段階で入力済み）の営業担当者コード
                    .TAN_CD = Trim(m_Toksk.EIG_TNT_CD)
                End If
                ' A negative result from the staff search leaves with -255 and no message set
                ' here, and the customer fields written above stay changed.
                If FK02.FK02_Search_Tanto(.TAN_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "") < 0 Then
                    Exit Try
                End If

                ' The search places its result in the shared gusrFK02_Tanto, so it must be read
                ' right after the call, before another search replaces it.
                m_Tanto = gusrFK02_Tanto            '担当者マスタを↑↑↑でSeachした内容に更新
                .TAN_RM = m_Tanto.TAN_RM            '担当者名Kana
                .BUKA_CD = m_Tanto.BUKA_CD          '部課コード
                .JIGYOU_CD = m_Tanto.JIGYOU_CD      '事業所コード
                .JIGYOU_RM = m_Tanto.JIGYOU_RM      '事業所名Kana

                .GOTANTOU = m_Toksk.GOTANTOU            '御担当（名称）
                ' Delivery-destination name, address and phone fields are blanked rather than
                ' filled from the new customer.
                .NOUNYU_CD = ""                         '納入先コード
                .NOUNYU_NM1 = ""                        '納入先名1
                .NOUNYU_NM2 = ""                        '納入先名2
                .POST_NO = ""                           '郵便番号
                .ADR1 = ""                              '住所1
                .ADR2 = ""                              '住所2
                .ADR3 = ""                              '住所3
                .ADR4 = ""                              '住所4
                .TELNO = ""                             '電話番号
                .FAXNO = ""                             'ＦＡＸ番号
                .NOUNYU_GOTANTOU = ""                   '納入先ごたんとう
                .TIKU_CD = Trim(m_Toksk.TIKU_CD)        '地区コード
                .TIKU_NM = Trim(m_Toksk.TIKU_NM)        '地区名
                .TOKSK_TNO = ""                         '得意先担当者
                ' The currency code follows the new customer, and the callers clear or recalculate
                ' line amounts when it changes.
                .TUKA_CD = m_Toksk.TUKA_CD              '通貨コード
                .MEMO = ""                              '請求備考（890～）
            End With

            RtnCode = 0

        Catch ex As Exception
            ' A StackTrace built here has this method as frame 0, so the message names this class
            ' and method after the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try

        Return RtnCode

    End Function

    ''' <summary>
    ''' 現掛区分変更時の明細BD更新項目（伝区コード、伝区名、単価更新Fl）の再セット
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ値格納先</param>
    ''' <returns>0:正常終了
    ''' 　　　　<0:異常終了</returns>
    ''' <remarks></remarks>
    Private Function ReplaceDenku_ForGenkakeFlChanging(ByRef PO_ErrMsg As String _
                                                          ) As Integer
        ' Returns -255 if any line has an unknown code or a code missing from the code master,
        ' leaving lines before it already rewritten.
        Dim RtnCode As Integer = -255

        Dim usrBd As CLS_D11_Uri.gtypUriBd = Nothing
        Dim intIdx As Integer
        Dim blnNeedReset As Boolean

        Try

            ' Each code group keeps its last digit and sets the middle digit from the cash/credit
            ' flag: 2 for cash, 3 for the flag Mae, 1 for any other value. For example "511"
            ' becomes "521" under cash.
            For i As Integer = 0 To m_UriNew.Bd.Count - 1
                usrBd = m_UriNew.Bd(i)
                ' Reset for each line so that only lines in the 961/971/981 group skip the
                ' code-master lookup.
                blnNeedReset = False
                Select Case usrBd.DENKU_CD
                    Case "510", "520", "530"
                        Select Case m_Target.GENKAKE_FL
                            Case FKDef.genmGenKakeFl.Cash
                                usrBd.DENKU_CD = "520"              '伝区コード
                            Case FKDef.genmGenKakeFl.Mae
                                usrBd.DENKU_CD = "530"              '伝区コード
                            Case Else
                                usrBd.DENKU_CD = "510"              '伝区コード
                        End Select
                        '---------
                    Case "511", "521", "531"
                        Select Case m_Target.GENKAKE_FL
                            Case FKDef.genmGenKakeFl.Cash
                                usrBd.DENKU_CD = "521"              '伝区コード
                            Case FKDef.genmGenKakeFl.Mae
                                usrBd.DENKU_CD = "531"              '伝区コード
                            Case Else
                                usrBd.DENKU_CD = "511"              '伝区コード
                        End Select
                        '---------
                    Case "512", "522", "532"
                        Select Case m_Target.GENKAKE_FL
                            Case FKDef.genmGenKakeFl.Cash
                                usrBd.DENKU_CD = "522"              '伝区コード
                            Case FKDef.genmGenKakeFl.Mae
                                usrBd.DENKU_CD = "532"              '伝区コード
                            Case Else
                                usrBd.DENKU_CD = "512"              '伝区コード
                        End Select
                        '---------
                    Case "513", "523", "533"
                        Select Case m_Target.GENKAKE_FL
                            Case FKDef.genmGenKakeFl.Cash
                                usrBd.DENKU_CD = "523"              '伝区コード
                            Case FKDef.genmGenKakeFl.Mae
                                usrBd.DENKU_CD = "533"              '伝区コード
                            Case Else
                                usrBd.DENKU_CD = "513"              '伝区コード
                        End Select
                        '---------
                    Case "590", "591"
                        '消費税合計額 ※ゼロになっているはずだが念のため
                        '特にアクションなし
                        '---------
                    Case "961", "971", "981"
                        Select Case m_Target.GENKAKE_FL
                            Case FKDef.genmGenKakeFl.Cash
                                usrBd.DENKU_CD = "971"              '伝区コード
                            Case FKDef.genmGenKakeFl.Mae
                                usrBd.DENKU_CD = "981"              '伝区コード
                            Case Else
                                usrBd.DENKU_CD = "961"              '伝区コード
                        End Select
                        ' For this group the name is blanked and the price-update flag set to Nasi
                        ' instead of being read from the master.
                        blnNeedReset = True
                        '---------
                    Case Else
                        ' Any code outside the listed groups stops the whole loop, because the
                        ' copied slip cannot be mapped safely.
                        PO_ErrMsg = "システムエラーです。" + vbCrLf _
                                  + "複写元の伝票の明細に予期しない伝区「" + usrBd.DENKU_CD + "」が設定されています。"

                        Exit Try

                End Select

                If blnNeedReset = False Then
                    ' FK07_GetDenkuIdx returns -1 when the code is not in m_DenkuUriAll. Tax codes
                    ' 590/591 also pass through this lookup.
                    intIdx = FK07.FK07_GetDenkuIdx(m_DenkuUriAll, usrBd.DENKU_CD)
                    If intIdx = -1 Then
                        '超レアケースが想定される
                        PO_ErrMsg = "システムエラーです。" + vbCrLf _
                                  + "伝区マスタに伝区コード＝" + usrBd.DENKU_CD + "のレコードがありません。"
                        Exit Try
                    Else
                        ' The name and price-update flag always come from the master for the new
                        ' code, so they match the remapped DENKU_CD.
                        usrBd.DENKU_RM = m_DenkuUriAll(intIdx).DENKU_RM             '伝区名
                        usrBd.TANKA_UPD_FL = m_DenkuUriAll(intIdx).TANKA_UPD_FL     '単価更新Fl
                    End If
                Else
                    usrBd.DENKU_RM = ""                              '伝区名
                    usrBd.TANKA_UPD_FL = FKDef.genmTankaUpdFl.Nasi   '単価更新Fl
                End If
                ' Writing back is needed for the edits to reach m_UriNew.
                m_UriNew.Bd(i) = usrBd
            Next

            RtnCode = 0


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try

        Return RtnCode

    End Function

    ''' <summary>
    ''' 消費税創出区分変更時の明細Bd情報関連とヘッダー情報関連の再セット
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ値格納先</param>
    ''' <returns>0:正常終了
    ''' 　　　　<0:異常終了</returns>
    ''' <remarks></remarks>
    Private Function ReCalcKinFields_ForTaxProcFlChanging(ByRef PO_ErrMsg As String _
                                                          ) As Integer
        ' The per-rate subtotals are added to through AddToTotalByZeirit but are not cleared by
        ' this method, so the caller must start them from zero.
        Dim RtnCode As Integer = -255
        Dim usrBd As CLS_D11_Uri.gtypUriBd = Nothing
        Dim arr_TaxLineIdxNo As New List(Of Integer)
        Dim decUTIZEI As Decimal
        Dim decSOTOZEI As Decimal

        Try

            PO_ErrMsg = ""

            '------------------------------
            '明細から消費税行を抜き出し
            '------------------------------
            For i As Integer = 0 To m_UriNew.Bd.Count - 1
                usrBd = m_UriNew.Bd(i)

                ' Lines whose LINE_NO is at or above gunyTAX_LAST_LINE_NO count as tax lines. Only
                ' their indexes are kept here; they are removed after the loop and not
                ' recalculated.
                If usrBd.LINE_NO >= gunyTAX_LAST_LINE_NO Then
                    arr_TaxLineIdxNo.Add(i)

                Else
                    '★課税区分によって明細部の課税Cd,課税名,税込、税抜、消費税を設定（再セット）
                    If m_UriOld.TAX_PROC_FL = FKDef.genmTaxProcFl.Nasi _
                    AndAlso m_UriNew.TAX_PROC_FL <> FKDef.genmTaxProcFl.Nasi _
                    AndAlso usrBd.KAZEI_CD = "A9" Then

                        ' Moving from no tax to taxed turns lines coded "A9" back to the item's
                        ' own sales tax code in Hin_KAZEI_URICD. Other codes stay as they are.
                        usrBd.KAZEI_CD = usrBd.Hin_KAZEI_URICD
                    End If
                    If m_UriOld.TAX_PROC_FL <> FKDef.genmTaxProcFl.Nasi _
                    AndAlso m_UriNew.TAX_PROC_FL = FKDef.genmTaxProcFl.Nasi Then

                        ' Moving from taxed to no tax forces every line to "A9", whatever its code
                        ' was. Any other change of setting keeps KAZEI_CD.
                        usrBd.KAZEI_CD = "A9"
                    End If


                    '課税名
                    usrBd.KAZEI_RM = m_KazeiUri(FK07.FK07_GetKazeiIdx(m_KazeiUri, usrBd.KAZEI_CD)).KAZEI_RM
                    '税率
                    usrBd.ZEIRIT = MDL_FK14.FK14_GetZeirit(m_KazeiAll, usrBd.KAZEI_CD, m_KjnDate.TaxKjnYmd)

                    '複写元の消費税区分が"内税"⇒新たに内税以外を設定
                    If MDL_Main.g_CopySetting.Old_TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti _
                    AndAlso m_Target.TAX_PROC_FL <> FKDef.genmTaxProcFl.DenUti Then
                        ' These two checks compare g_CopySetting.Old_TAX_PROC_FL with m_Target,
                        ' not m_UriOld with m_UriNew. Leaving inclusive tax replaces TANKA with
                        ' the decUTIZEI output of COM07_CalcZeiOff in inclusive mode.
                        Call COM07_CalcZeiOff(usrBd.TANKA, usrBd.ZEIRIT, Com07.Com07_Zeikbn.Uti, m_Toksk.TAX_HSU_FL, decUTIZEI, decSOTOZEI)
                        usrBd.TANKA = decUTIZEI
                    End If
                    '複写元の消費税区分が"内税"以外⇒新たに内税を設定
                    If MDL_Main.g_CopySetting.Old_TAX_PROC_FL <> FKDef.genmTaxProcFl.DenUti _
                    AndAlso m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                        ' Entering inclusive tax replaces TANKA with the sum of both outputs of
                        ' COM07_CalcZeiOff in exclusive mode. Unchanged inclusive status leaves
                        ' TANKA alone.
                        Call COM07_CalcZeiOff(usrBd.TANKA, usrBd.ZEIRIT, Com07.Com07_Zeikbn.Soto, m_Toksk.TAX_HSU_FL, decUTIZEI, decSOTOZEI)
                        usrBd.TANKA = decUTIZEI + decSOTOZEI
                    End If

                    '金額計
                    AutoCalc_Kin(usrBd.JUR, usrBd.TANKA_FL, usrBd.CASE_SUR, usrBd.SUR, usrBd.TANKA, m_Toksk.KNG_HSU_FL, usrBd.KIN)

                    ' The order matters: the amount is built from the possibly converted TANKA,
                    ' and net and tax come from that amount under the target tax setting and the
                    ' customer's tax rounding.
                    AutoCalc_LineZei(usrBd.KIN, m_Target.TAX_PROC_FL, m_Toksk.TAX_HSU_FL, usrBd.ZEIRIT, usrBd.ZEIOFF, usrBd.ZEI)

                    '一括税額は発生しない
                    usrBd.IKKATUZEI = 0

                    'サブトーの加算
                    Call AddToTotalByZeirit(usrBd.KAZEI_CD, usrBd.KAZEI_RM, usrBd.ZEIRIT, usrBd.KIN, usrBd.ZEIOFF, usrBd.ZEI)
                End If

                ' Tax lines are also written back, unchanged, before they are removed below.
                m_UriNew.Bd(i) = usrBd

            Next

            If arr_TaxLineIdxNo.Count > 0 Then
                ' Removal runs from the highest index down so the earlier indexes stay valid. With
                ' tax lines at 5 and 6, removing 5 first would shift the old 6 to 5 and the wrong
                ' line would go.
                For i As Integer = arr_TaxLineIdxNo.Count - 1 To 0 Step -1
                    m_UriNew.Bd.RemoveAt(arr_TaxLineIdxNo(i))
                Next
            End If

            ' The slip-level tax is recalculated after the tax lines are gone and the subtotals
            ' are built.
            CalcDenpyoZei(False)

            RtnCode = 0


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try

        Return RtnCode

    End Function


    ''' <summary>
    ''' 変更複写で取り込み時、明細から消費税行を抜き出し、税額を再集計
    ''' </summary>
    ''' <param name="PO_ExistTaxLine">消費税明細行の有無</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ値格納先</param>
    ''' <returns>0:正常終了
    ''' 　　　　<0:異常終了</returns>
    ''' <remarks></remarks>
    Private Function PullOutTaxInfoFromBdList_ForCopyAdd(ByRef PO_ExistTaxLine As Boolean _
                                             , ByRef PO_ErrMsg As String _
                                             ) As Integer
        ' Unlike the method above, this one does not change tax codes or prices. It only
        ' recomputes each line's tax and keeps the tax lines it removes.
        Dim RtnCode As Integer = -255
        Dim usrBd As CLS_D11_Uri.gtypUriBd = Nothing
        Dim arr_TaxLineIdxNo As New List(Of Integer)

        Try

            ' Set to True below only when at least one tax line was found.
            PO_ExistTaxLine = False     '複写元伝票に消費税明細行が存在するか？
            PO_ErrMsg = ""

            '------------------------------
            '明細から消費税行を抜き出し
            '------------------------------
            For i As Integer = 0 To m_UriNew.Bd.Count - 1
                usrBd = m_UriNew.Bd(i)

                If usrBd.LINE_NO >= gunyTAX_LAST_LINE_NO Then
                    arr_TaxLineIdxNo.Add(i)
                Else
                    ' Net and tax per line are recomputed from the existing KIN and ZEIRIT with
                    ' the target tax setting, then added to the per-rate subtotals.
                    AutoCalc_LineZei(usrBd.KIN, m_Target.TAX_PROC_FL, m_Toksk.TAX_HSU_FL, usrBd.ZEIRIT, usrBd.ZEIOFF, usrBd.ZEI)

                    'サブトーの加算
                    Call AddToTotalByZeirit(usrBd.KAZEI_CD, usrBd.KAZEI_RM, usrBd.ZEIRIT, usrBd.KIN, usrBd.ZEIOFF, usrBd.ZEI)
                End If

                m_UriNew.Bd(i) = usrBd

            Next

            If arr_TaxLineIdxNo.Count > 0 Then
                PO_ExistTaxLine = True
                For i As Integer = arr_TaxLineIdxNo.Count - 1 To 0 Step -1
                    'Bdから切り出した行を（一旦）削除
                    Dim buf_TaxLineBd As New CLS_D11_Uri.gtypUriBd
                    ' The tax line is saved before removal so it can be looked at later through
                    ' m_TaxLineOldData.
                    buf_TaxLineBd = m_UriNew.Bd(arr_TaxLineIdxNo(i))

                    ' m_TaxLineOldData is appended to, not cleared, here. Because the loop runs
                    ' backwards, lines are stored from the highest index down.
                    m_TaxLineOldData.Add(buf_TaxLineBd)

                    m_UriNew.Bd.RemoveAt(arr_TaxLineIdxNo(i))
                Next
            End If

            ' The slip-level tax is recalculated here only when the target setting is DenUti.
            If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                CalcDenpyoZei(False)
            End If

            RtnCode = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try

        Return RtnCode

    End Function


    ''' <summary>
    ''' 伝票Headerの「複写処理」時に再セットが必要な項目のみBdに再セット
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ値格納先</param>
    ''' <returns>0:正常終了
    ''' 　　　　<0:異常終了</returns>
    ''' <remarks></remarks>
    Private Function ClearBd_ForCopyAdd(ByRef PO_ErrMsg As String _
                                       ) As Integer
        ' Only per-line identity, link and status fields are reset. Item, quantity, price and
        ' amount fields are kept from the copied slip.
        Dim RtnCode As Integer = -255
        Dim usrBd As CLS_D11_Uri.gtypUriBd = Nothing

        Try

            PO_ErrMsg = ""

            For i As Integer = 0 To m_UriNew.Bd.Count - 1
                usrBd = m_UriNew.Bd(i)

                '（明細部初期化）
                usrBd.MEI_SEQ = 0               '明細SEQ
                ' Order references are cleared, and the counter fields below use -1 while the
                ' numeric keys use 0.
                usrBd.JDATA_NO = 0              '受注DATA_NO
                usrBd.JYU_NO = ""               '受注NO
                usrBd.CNTER_Jyu = -1            '受注カウンター
                usrBd.JMEI_SEQ = 0              '受注明細SEQ
                usrBd.JLINE_NO = 0              '受注伝票LINE_NO
                ' Lot assignment, best-before and receipt dates are cleared, so the copy does not
                ' carry the source slip's lot.
                usrBd.LOT_RENBAN = 0            'ロット連番
                usrBd.LOT_NO = ""               'ロットNO
                usrBd.SELL_BY_YMD = ""          '賞味期限
                usrBd.LOT_IN_YMD = ""           '入荷年月日
                ' The net value is restored from GEN_ZEIOFF_MOTO rather than zeroed.
                usrBd.GEN_ZEIOFF = usrBd.GEN_ZEIOFF_MOTO
                usrBd.HAIFU_KIN = 0
                ' Audit dates, input staff and the row counter are cleared.
                usrBd.TRK_YMD = ""              '登録年月日
                usrBd.MNT_YMD = ""              '保守年月日
                usrBd.CHG_YMD = ""              '変更年月日
                usrBd.INPMAN = ""               '入力担当者
                usrBd.CNTER = -1                'カウンター

                '受注集計値をクリア
                usrBd.JyuSur = 0                  '受注数量合計
                usrBd.JyuJur = 0                  '受注重量合計
                usrBd.JyuKin = 0                  '受注金額合計

                ' Shipping status returns to Mi, and the shipping totals from other slips start at
                ' zero.
                usrBd.SYUKKA_FL = FKDef.genmSyukkaFl.Mi         '出荷FL
                usrBd.SyukkaCnt_Other = 0                       '出荷回数(他伝票）
                usrBd.SyukkaSur_Other = 0                       '出荷数量合計(他伝票）
                usrBd.SyukkaJur_Other = 0                       '出荷重量合計(他伝票）
                usrBd.SyukkaKin_Other = 0                       '出荷金額合計(他伝票)

                usrBd.UriRelaySirMeiCnt = 0
                usrBd.JyuRelayHtuMeiCnt = 0         'PO・調達明細ケース数
                usrBd.JyuRelaySirMeiCnt = 0         'PO・仕入計上明細ケース数

                ' The price-update flag is forced to Nasi whatever the code master holds for the
                ' line's code.
                usrBd.TANKA_UPD_FL = FKDef.genmTankaUpdFl.Nasi      '単価更新Flは「なし」で再設定

                m_UriNew.Bd(i) = usrBd
            Next

            RtnCode = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try

        Return RtnCode

    End Function

    ''' <summary>
    ''' 変更複写で取り込み時、通貨コード変更によって再度設定のため、明細の単価と額をクリア
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ値格納先</param>
    ''' <returns>0:正常終了
    ''' 　　　　<0:異常終了</returns>
    ''' <remarks></remarks>
    Private Function ClearBdKin_ForCopyAdd_ByChangTukaCd(ByRef PO_ErrMsg As String _
                                                 ) As Integer
        ' Quantities and weights stay; only price and amount fields are zeroed, both domestic and
        ' foreign, so they can be set again for the new currency.
        Dim RtnCode As Integer = -255
        Dim usrBd As CLS_D11_Uri.gtypUriBd = Nothing

        Try

            PO_ErrMsg = ""

            For i As Integer = 0 To m_UriNew.Bd.Count - 1
                usrBd = m_UriNew.Bd(i)

                '（明細部の単価、額を一旦クリア）
                usrBd.TANKA = 0                 '単価
                usrBd.KIN = 0                   '金額
                usrBd.ZEIOFF = 0                '税抜額
                usrBd.ZEI = 0                   '消費税額
                ' IKKATUZEI and the foreign-currency price and amount are cleared too, so a later
                ' rate recalculation from GAI_* would give zero.
                usrBd.IKKATUZEI = 0             '一括消費税額
                usrBd.GAI_TANKA = 0             '単価　(外貨)
                usrBd.GAI_KIN = 0               '金額　(外貨)

                m_UriNew.Bd(i) = usrBd
            Next

            RtnCode = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try

        Return RtnCode

    End Function

    ''' <summary>
    ''' 変更複写で取り込み時、Bdの単価、額を変更後の通貨レートで再計算（外貨と通貨レートによる）
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ値格納先</param>
    ''' <returns>0:正常終了
    ''' 　　　　<0:異常終了</returns>
    ''' <remarks></remarks>
    Private Function RecalcBdKin_ForCopyAdd_ByChangRate(ByRef PO_ErrMsg As String _
                                             ) As Integer
        ' GAI_TANKA and GAI_KIN must still hold the foreign values, and m_UriNew.RATE must already
        ' be the new rate.
        Dim RtnCode As Integer = -255
        Dim usrBd As CLS_D11_Uri.gtypUriBd = Nothing

        Try

            PO_ErrMsg = ""

            For i As Integer = 0 To m_UriNew.Bd.Count - 1
                usrBd = m_UriNew.Bd(i)

                '明細部の単価、額を再計算
                usrBd.TANKA = Com07.COM07_RoundDecimal((usrBd.GAI_TANKA * m_UriNew.RATE), FK01.gKetaTANKA_SYOSU_DISP, m_Toksk.KNG_HSU_FL, False)
                ' The amount is rounded to whole units. For example GAI_KIN 12.345 at RATE 150
                ' gives 1851.75, which becomes 1851 or 1852 depending on KNG_HSU_FL.
                usrBd.KIN = Com07.COM07_RoundDecimal((usrBd.GAI_KIN * m_UriNew.RATE), 0, m_Toksk.KNG_HSU_FL, False)
                ' Net is set equal to the amount, and ZEI and IKKATUZEI are left as they were.
                usrBd.ZEIOFF = usrBd.KIN                                    '税抜額

                m_UriNew.Bd(i) = usrBd
            Next

            RtnCode = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try

        Return RtnCode

    End Function

#End Region

#Region "複写対応（在庫条件参照引数の装填）"

    ''' <summary>
    ''' 在庫情報参照呼び出し引数（ロット指定単位）
    ''' </summary>
    ''' <param name="PI_SoukoCd">倉庫コード</param>
    ''' <param name="PI_HinCd">品名コード</param>
    ''' <param name="PI_LotRen">ロット連番</param>
    ''' <param name="PI_KjnYmd">在庫日付・・・既存伝データ修正時は、在庫データ作成日付</param>
    ''' <param name="PO_GenZaiko">在庫情報格納先</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ値格納先</param>
    ''' <returns>0:正常終了
    ''' 　　　　<0:異常終了</returns>
    ''' <remarks></remarks>
    Private Function CalcGenZaikoLot(ByVal PI_SoukoCd As String _
                                  , ByVal PI_HinCd As String _
                                  , ByVal PI_LotRen As Integer _
                                  , ByVal PI_KjnYmd As String _
                                  , ByRef PO_GenZaiko As FKDef_input.typDef_input_GenZaiko _
                                  , ByRef PO_ErrMsg As String _
                                  ) As Integer

        ' Filled by the warehouse-item read but not used after it.
        Dim enmZaikoYouhi As FKDef.genmZaikoYouhi

        Dim RtnCode As Integer = -255

        Dim m53_sel_rtn As Integer

        Dim usrFK11_ZaikoM As New FK11.gtypFK11ZaikoM       '在庫マスタデータ
        Dim usrFK11_RuikeiSum As New FK11.gtypFK11RuikeiSum     '在庫累計データ

        ' Stays 0 for new slips, so no slip's own rows are left out of the movement total.
        Dim decUSR_DATA_NO As Integer = 0                   '修正時は自データNO を除く（新規はゼロ設定）

        Dim decUriSur As Decimal = 0
        Dim decUriJur As Decimal = 0
        Dim decJyuSur As Decimal = 0
        Dim decJyuJur As Decimal = 0
        Dim decJyuZanKeqSur As Decimal = 0
        Dim decJyuZanKeqJur As Decimal = 0

        Dim JyuZanUnCal As New List(Of FK11.gtypFK11JogaiMeisai)  '除外明細データ取得用

        Try

            PO_ErrMsg = ""

            ' The output is initialized first, so early exits return zeroed stock.
            Call PO_GenZaiko.Initialize()                           '出力引数を初期化

            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_HinCd = Trim(PI_HinCd)

            '引数セットチェック
            If PI_SoukoCd = "" OrElse PI_HinCd = "" Then
                ' A blank warehouse or item after trimming returns -150 without calling any
                ' lookup.
                RtnCode = -150
                Exit Try
            End If

            '倉庫品マスタ検索---------------------------------------------------------------------------------
            m53_sel_rtn = FK11.Read_M53_SOUKO_HIN(PI_SoukoCd, PI_HinCd, usrFK11_ZaikoM, enmZaikoYouhi, PO_ErrMsg, 0)
            ' Results 0 and 15 from the warehouse-item read both continue. Any other result jumps
            ' to lb_Exit, past the Catch, and returns -255.
            If m53_sel_rtn <> 0 AndAlso m53_sel_rtn <> 15 Then
                '異常終了
                GoTo lb_Exit
            End If

            ' The minimum and maximum stock come straight from the warehouse-item row.
            PO_GenZaiko.SaiteiZai = usrFK11_ZaikoM.SAITEI_ZAI       ' 最低在庫数
            PO_GenZaiko.SaidaiZai = usrFK11_ZaikoM.SAIDAI_ZAI       ' 最大在庫数

            ' When editing an existing slip, its DATA_NO is passed on so its own rows are left out
            ' of the movement total.
            Select Case m_Mode
                Case MyMode.Add_1, MyMode.Add_2
                Case Else
                    '追加以外の時は当該伝票を除く
                    decUSR_DATA_NO = m_UriOld.DATA_NO
            End Select

            '実在庫数量・重量---------------------------------------------------------------------------------
            m53_sel_rtn = FK11.GetRuikeiSumLot(PI_SoukoCd, PI_HinCd, PI_LotRen, usrFK11_ZaikoM.ST_KAZN_YMD, PI_KjnYmd, usrFK11_RuikeiSum, PO_ErrMsg, "5", decUSR_DATA_NO, True)
            If m53_sel_rtn < 0 Then
                Exit Try
            End If

            '在庫除外品明細数量・重量の取得
            m53_sel_rtn = GetMeisaiJyuZanSur(PI_SoukoCd, PI_HinCd, decJyuZanKeqSur, decJyuZanKeqJur, JyuZanUnCal, PO_ErrMsg _
                                         , PI_LotRen _
                                         )
            ' This call must return exactly 0; a positive result also aborts, unlike the other
            ' lookups, which fail only on negatives.
            If m53_sel_rtn <> 0 Then
                Exit Try
            End If

            '受注残(L)
            m53_sel_rtn = FK11.GetJyuZanSur(PI_SoukoCd, PI_HinCd, decJyuSur, decJyuJur, PO_ErrMsg, JyuZanUnCal, 0, 0 _
                                        , PI_LotRen _
                                        )
            If m53_sel_rtn < 0 Then
                Exit Try
            End If

            ' The excluded-line quantities are added back into the backlog, so the backlog
            ' includes them once.
            decJyuSur += decJyuZanKeqSur
            decJyuJur += decJyuZanKeqJur

            'ロット単位の売上処理数量、重量(D)
            m53_sel_rtn = GetMeisaiUriSur_Lot(PI_SoukoCd, PI_HinCd, PI_LotRen, decUriSur, decUriJur, PO_ErrMsg)
            If m53_sel_rtn < 0 Then
                Exit Try
            End If

            '当該データ内訳からの数量、重量差し引き
            With usrFK11_RuikeiSum
                ' The own-lot quantities are taken from the movement, so they lower both actual
                ' and available stock.
                .SUR -= decUriSur
                .JUR -= decUriJur
            End With

            'データセット

            PO_GenZaiko.JituSur = usrFK11_ZaikoM.ST_KAZN_SUR + usrFK11_RuikeiSum.SUR                     '実在庫数量
            ' Actual stock is the stocktake balance plus the net movement, without the order
            ' backlog.
            PO_GenZaiko.JituJur = usrFK11_ZaikoM.ST_KAZN_JUR + usrFK11_RuikeiSum.JUR                     '実在庫重量

            ' Available quantity is the opening balance plus the net movement minus order backlog.
            ' For example, opening 100, movement -30, lot lines on this slip 5, open orders 20 and
            ' excluded-line orders 4 give JituSur 65 and YukoSur 100 - 35 - 24 = 41.
            PO_GenZaiko.YukoSur = usrFK11_ZaikoM.ST_KAZN_SUR + usrFK11_RuikeiSum.SUR - decJyuSur        '有効在庫数量
            PO_GenZaiko.YukoJur = usrFK11_ZaikoM.ST_KAZN_JUR + usrFK11_RuikeiSum.JUR - decJyuJur        '有効在庫重量

            RtnCode = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try

' Reached after the Try ends normally, after Exit Try, and by the jump from a failed
' warehouse-item read.
lb_Exit:

        Return RtnCode

    End Function

#End Region

End Class
