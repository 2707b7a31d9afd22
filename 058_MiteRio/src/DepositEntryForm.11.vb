' Supports a deposit entry form by formatting amount labels, building deposit headers and details,
' and reading sales-deposit and collection-schedule totals. Most methods read or fill shared form
' state: m_Toksk, m_SimeYmdChkArgs, m_NykNew, m_Tanto and g_UriDenSelect. GetTokskStruct loads
' m_Toksk and m_SimeYmdChkArgs, which MakeNykData_From_ShaData, ReplaceHdFields_ForTokskChanging
' and ClearMeiSeqInBdList_ForCopyAdd then read, so it has to run first. The functions return 0 on
' success, 15 where a lookup finds nothing, or -255 otherwise. Error text comes back through a
' ByRef string or, in the two dialog-related methods, is shown in a message box.
Partial Public Class DepositEntryForm
    Inherits FRM_COM01_001

#Region "フィールド定義"
#End Region

#Region "クラス定数定義"
#End Region

#Region "フォーム変数定義"

    'その他
#End Region

#Region "数値ラベルのテキスト設定（マイナスなら赤く表示）"
    '******************************************************************************
    '機能：数値ラベルのテキスト設定（マイナスなら赤く表示）
    '
    '引数：(I ) PI_Label：対象のラベル
    '      (I ) PI_Value：表示する値
    '
    '戻値：-
    '
    '備考：
    '******************************************************************************
    Private Sub SetNumericLabelText(ByVal PI_Label As Label, ByVal PI_Value As Object)
        ' A Nothing label is ignored, and nothing is changed.
        If PI_Label Is Nothing = False Then
            With PI_Label
                ' Colour is set before the text. Non-numeric values, zero and positive values get
                ' black, and only numeric values below zero get red. For example, -1500 shows red
                ' as "-1,500".
                If IsNumeric(PI_Value) AndAlso CDec(PI_Value) < 0 Then
                    .ForeColor = Color.Red
                Else
                    .ForeColor = Color.Black
                End If
                ' The text is cleared first, so a non-numeric value leaves the label blank instead
                ' of showing the previous amount.
                .Text = ""
                If IsNumeric(PI_Value) Then
                    ' The label is matched by Name. Only the foreign-currency total gets
                    ' currency-specific decimals, and every other label is shown without decimals.
                    If PI_Label.Name = lblUriGokei_Gaika.Name Then
                        '外貨金額小数点以下桁数対応
                        Dim strFormat As String = "#,##0"

                        Dim cnt As Integer
                        ' The currency is found in CurrencyList by the code shown in
                        ' CurrencyLabel, and the returned index is used directly on the next
                        ' lines.
                        cnt = FK25_GetTukaIdx(CurrencyList, CurrencyLabel.Text)

                        Dim objTuka As MDL_FK25.gtypFK25Tuka
                        objTuka = CurrencyList.Item(cnt)
                        ' Decimal places are appended only when the currency has them. With
                        ' KIN_KETA = 2 the format becomes "#,##0.00", so 1234.5 shows as
                        ' "1,234.50". With 0 it stays "#,##0".
                        If objTuka.KIN_KETA > 0 Then
                            strFormat = strFormat & "." & New String("0"c, objTuka.KIN_KETA)
                        End If

                        objTuka = Nothing

                        .Text = Format(CDec(PI_Value), strFormat)
                    Else
                        .Text = Format(CDec(PI_Value), "#,##0")
                    End If
                End If
            End With
        End If
    End Sub

#End Region

#Region "出荷情報データの入金情報データ用領域設定"
    '******************************************************************************
    '機能：出荷情報データの入金情報データ用領域設定
    '
    '引数：(I ) PI_ShaData：出荷情報データ
    '      (O ) PO_NykData：入金情報データ
    '      (O ) PO_ErrMsg：異常メッセージ
    '      (I ) PI_TokskCd：得意先コード（省略不可）
    '
    '戻値：0：正常
    '      15：指定された得意先コードが対象の出荷一覧が取得出来ない
    '      -255：異常
    '
    '備考：
    '******************************************************************************
    Private Function MakeNykData_From_ShaData(ByRef PI_ShaData As CLS_D81_Sha.gtypShaHd, ByRef PO_NykData As ReceiptDataAccess.ReceiptHeader, ByRef PO_ErrMsg As String, Optional PI_TokskCd As String = "") As Integer
        ' The result starts as -255, so an exception caught below returns the error code with
        ' PO_ErrMsg filled.
        Dim iRet As Integer = -255
        ' A single detail variable is reset with Initialize before each matched shipment line
        ' fills it.
        Dim typBd As New ReceiptDataAccess.ReceiptDetail
        Dim iBdCnt As Integer = 0

        Try

            PO_ErrMsg = ""

            ' Only the requested code is trimmed. It is compared as-is against each shipment
            ' line's TOKSK_CD. An empty code matches only lines whose code is also empty.
            PI_TokskCd = Trim(PI_TokskCd)

            ' The output header is reset first, so no earlier details or values carry over into
            ' the new deposit data.
            PO_NykData.Initialize()

            PO_NykData.KAISYA_CD = PI_ShaData.KAISYA_CD
            PO_NykData.DEN_YMD = PI_ShaData.DEN_YMD
            PO_NykData.TAN_CD = PI_ShaData.TAN_CD
            PO_NykData.TAN_RM = PI_ShaData.TAN_RM
            PO_NykData.BUKA_CD = PI_ShaData.BUKA_CD
            PO_NykData.JIGYOU_CD = PI_ShaData.JIGYOU_CD
            PO_NykData.JIGYOU_RM = PI_ShaData.JIGYOU_RM
            ' The shipment slip-type flag is carried across as the deposit slip-type flag.
            PO_NykData.NYUDEN_SYU_FL = PI_ShaData.SHADEN_SYU_FL
            PO_NykData.TEKI_CD = PI_ShaData.TEKI_CD
            PO_NykData.TEKI_NM1 = PI_ShaData.TEKI_NM1
            PO_NykData.TEKI_NM2 = PI_ShaData.TEKI_NM2
            PO_NykData.GAI_TESURYO = 0

            ' The currency and counter come from the customer loaded into m_Toksk, not from the
            ' shipment. The rate is looked up for that currency on the shipment's slip date.
            PO_NykData.TUKA_CD = m_Toksk.TUKA_CD
            PO_NykData.RATE = FK25_GetRate(PO_NykData.TUKA_CD, PO_NykData.DEN_YMD)
            PO_NykData.CNTER_Tok = m_Toksk.CNTER

            '伝票選択構造体の初期化と登録
            With g_UriDenSelect
                ' The shared slip-selection structure is reset here: customer, currency, an
                ' emptied selection list and zero totals. This happens before any line is checked,
                ' so it stays reset even if the method returns an error later.
                .Seqsk = m_Toksk
                .TUKA_CD = m_Toksk.TUKA_CD
                .SelLst.Clear()

                .UriGokei_Yen = 0
                .UriGokei_Gaika = 0

                '伝票選択構造体に登録
                For idx As Integer = 0 To PI_ShaData.Bd.Count - 1
                    If PI_ShaData.Bd.Item(idx).DENKU_CD = "318" AndAlso PI_ShaData.Bd.Item(idx).TOKSK_CD = PI_TokskCd Then
                        iBdCnt += 1

                        typBd.Initialize()

                        ' Line numbers count matched lines only, starting at 1, so they do not
                        ' follow the shipment line positions.
                        typBd.LINE_NO = iBdCnt
                        typBd.DENKU_CD = "618"
                        Dim iDenkuRecIdx As Integer = FK07_GetDenkuIdx(m_DenkuNykAll, typBd.DENKU_CD)
                        ' If code 618 is missing from the slip-type master, this returns -255 with
                        ' a message. Lines added before that point stay in PO_NykData.Details.
                        If iDenkuRecIdx = -1 Then
                            '該当の伝区なし
                            PO_ErrMsg = "システムエラーです。" & vbCrLf & "伝区マスタに伝区コード＝" & typBd.DENKU_CD & "のレコードがありません。"
                            Return iRet
                        Else
                            ' The slip-type short name is taken from the master row that was found
                            ' for 618.
                            typBd.DENKU_RM = m_DenkuNykAll(iDenkuRecIdx).DENKU_RM
                        End If
                        ' The amount is copied with its sign unchanged, and the remark is trimmed.
                        typBd.KIN = PI_ShaData.Bd(idx).KIN
                        typBd.BIKOU = PI_ShaData.Bd(idx).BIKOU.Trim
                        ' The supplier code and name come from the shipment header, so every
                        ' generated line gets the same pair.
                        typBd.SIRSK_CD = PI_ShaData.SIRSK_CD.Trim
                        typBd.SIRSK_RM = PI_ShaData.SIRSK_RM.Trim

                        PO_NykData.Details.Add(typBd)
                    End If
                Next
            End With

            ' No matching line returns 15 rather than -255, so a caller can tell "nothing for this
            ' customer" apart from a failure. The header fields stay filled.
            If PO_NykData.Details.Count = 0 Then
                iRet = 15
                Exit Try
            End If

            iRet = 0
        Catch ex As Exception
            ' Frame 0 of a fresh stack trace is this method, so the message ends with its
            ' declaring type and method name.
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrm As System.Diagnostics.StackFrame = stTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & _
                        vbNewLine & vbNewLine & _
                        stFrm.GetMethod.ReflectedType.ToString() & _
                        vbNewLine & stFrm.GetMethod.Name
        End Try
        Return iRet
    End Function

#End Region

    ''' <summary>
    ''' 得意先切り替え時のヘッダ値置き換え
    ''' </summary>
    '''<returns>0:正常、-255:エラー</returns>
    ''' <remarks></remarks>
    Private Function ReplaceHdFields_ForTokskChanging(ByRef PO_ErrMsg As String) As Integer
        Dim iRet As Integer = -255
        Dim rtn As Integer = 0
        Dim strWork As String = ""

        Try
            ' Only header fields of m_NykNew are overwritten from the newly loaded customer.
            ' Detail rows are handled separately by ClearMeiSeqInBdList_ForCopyAdd.
            With m_NykNew
                '得意先関連
                .TOKSK_CD = m_Toksk.CD.Trim
                .TOKSK_NM1 = m_Toksk.NM1.Trim
                .TOKSK_NM2 = m_Toksk.NM2.Trim
                .TOKSK_RM = m_Toksk.RM.Trim
                .CNTER_Tok = m_Toksk.CNTER

                'システム日付と締日タイプにより請求締日を求める
                rtn = FK01_CalcSimeYmd(.DEN_YMD, m_Toksk.SIME_TYPE, _
                                       m_SimeYmdChkArgs.SIME_YMD, _
                                       m_SimeYmdChkArgs.KET_MD, _
                                       strWork)
                If rtn = 0 Then
                    .SIME_YMD = strWork
                End If


                'Status（入力者、担当者）
                If FK01.gunyINP_TAN_KBN = FKDef.genmInpTanKbn.Login Then
                    .TAN_CD = FK01.gstrInpMan
                Else
                    .TAN_CD = Trim(m_Toksk.EIG_TNT_CD)
                End If
                ' A negative search result ends with -255. PO_ErrMsg is not assigned on this path.
                If FK02_Search_Tanto(.TAN_CD, False, FK02Siyokbn.SiyoAll, "", "") < 0 Then
                    iRet = -255
                    Exit Try
                Else
                    ' The found staff record is read from FK02.gusrFK02_Tanto into m_Tanto. Its
                    ' name, department and office are copied into the header.
                    m_Tanto = FK02.gusrFK02_Tanto
                End If
                .TAN_RM = m_Tanto.TAN_RM
                .BUKA_CD = m_Tanto.BUKA_CD
                .JIGYOU_CD = m_Tanto.JIGYOU_CD
                .JIGYOU_RM = m_Tanto.JIGYOU_RM

                '摘要
                .TEKI_CD = ""
                .TEKI_NM1 = ""
                .TEKI_NM2 = ""

                '通貨関連
                .TUKA_CD = m_Toksk.TUKA_CD
                ' The rate is re-read for the new currency and slip date. The foreign fee is
                ' zeroed only for JPY, so for other currencies the previous fee stays.
                .RATE = FK25_GetRate(.TUKA_CD, .DEN_YMD)
                If .TUKA_CD = "JPY" Then
                    .GAI_TESURYO = 0
                End If

            End With

            iRet = 0
        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrm As System.Diagnostics.StackFrame = stTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & _
                        vbNewLine & vbNewLine & _
                        stFrm.GetMethod.ReflectedType.ToString() & _
                        vbNewLine & stFrm.GetMethod.Name
        End Try

        Return iRet


    End Function

    ''' <summary>
    ''' Bdの連番を全部クリア（枝番による内容複写行挿入の場合・請求先変更時）（共用）
    ''' </summary>
    '''<param name="PI_TokskChanging">請求先変更なら=True</param>
    '''<returns>0:正常、-255:エラー</returns>
    ''' <remarks></remarks>
    Private Function ClearMeiSeqInBdList_ForCopyAdd(ByVal PI_TokskChanging As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim iRet As Integer = -255
        ' Each detail is read into wkBd, changed, and stored back at the same index. If
        ' ReceiptDetail is a structure, that store is what keeps the changes.
        Dim wkBd As New ReceiptDataAccess.ReceiptDetail

        Try
            PO_ErrMsg = ""

            For idx As Integer = 0 To m_NykNew.Details.Count - 1
                wkBd = m_NykNew.Details(idx)

                ' Every detail loses its sequence, its three date stamps and its input user, and
                ' gets counter -1, whether or not the customer changed.
                wkBd.MEI_SEQ = 0
                wkBd.TRK_YMD = ""
                wkBd.MNT_YMD = ""
                wkBd.CHG_YMD = ""
                wkBd.INPMAN = ""
                wkBd.CNTER = -1

                '請求先変更なら相手先の明細項目をクリア
                If PI_TokskChanging Then
                    Select Case wkBd.DENKU_CD
                        Case "618"   '返品値引送り返し
                            wkBd.SIRSK_CD = m_Toksk.SOUSAI_SIRSK_CD
                            wkBd.SIRSK_RM = m_Toksk.SOUSAI_SIRSK_RM
                    End Select
                End If

                m_NykNew.Details(idx) = wkBd
            Next

            iRet = 0
        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrm As System.Diagnostics.StackFrame = stTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & _
                        vbNewLine & vbNewLine & _
                        stFrm.GetMethod.ReflectedType.ToString() & _
                        vbNewLine & stFrm.GetMethod.Name
        End Try

        Return iRet

    End Function

#Region "当月売上入金額の取得"
    '''*****************************************************************************
    ''' <summary>当月売上入金額の取得</summary>
    ''' <param name="PI_TokskCd">(I )得意先コード</param>
    ''' <param name="PI_DenYmd">(I )基準伝票日付</param>
    ''' <param name="PO_Kin">(O )売上入金額</param>
    ''' <param name="PO_ErrMsg">(O )異常終了時のメッセージ(通常、rtn<>0 の場合双方が戻る</param>
    ''' <returns>0:正常、0以外:異常</returns>
    ''' <remarks></remarks>
    '''*****************************************************************************
    Private Function GetTougetuKaisyuGak(ByVal PI_TokskCd As String, _
                                         ByVal PI_DenYmd As String, _
                                         ByRef PO_Kin As Decimal, _
                                         ByRef PO_ErrMsg As String, _
                                         Optional PI_JogaiNykDataNo As Integer = 0) As Integer
        Dim iRet As Integer = -255
        Dim rtn As Com01Def.Com01Err
        Dim strSQL As New System.Text.StringBuilder
        Dim ds As DataSet = Nothing
        Dim strMonSimYmd As String = ""

        Try
            PO_Kin = 0
            PO_ErrMsg = ""

            '処理月の締日を算出
            If Trim(PI_DenYmd) = "" Then
                FK01_CalcMonSimYmd(m_KjnDate.StartUpSysYmd, strMonSimYmd)
            Else
                FK01_CalcMonSimYmd(PI_DenYmd, strMonSimYmd)
            End If

            ' The query is built as literal text. The customer code has its single quotes doubled
            ' before being embedded.
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            ' ISNULL around SUM makes the query return one row, holding 0 when nothing matches.
            ' The row read below relies on this.
            strSQL.AppendLine(" ISNULL(SUM(R11.ZEIOFF + R11.ZEI), 0) AS TOTAL ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" R11_URINYUKN AS R11 ")
            strSQL.AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
            strSQL.AppendLine("  (R11.KAISYA_CD = C06.KAISYA_CD AND ")
            strSQL.AppendLine("   R11.DENKU_CD = C06.DENKU_CD) ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" R11.TOKSK_CD = '" & Replace(PI_TokskCd, "'", "''") & "' AND ")
            strSQL.AppendLine(" R11.MON_SIMYMD = '" & Com06_DDto99(strMonSimYmd) & "' AND ")
            ' Only posted rows of document class '6' are counted. Slip types whose URIK_FUGO is 0
            ' are excluded through the join to the slip-type master.
            strSQL.AppendLine(" R11.KEIJO_FL = " & 1 & " AND ")  '計上区分 0：未計上、1：計上済
            strSQL.AppendLine(" R11.DEN_BNR_CD = '6' AND ")
            strSQL.AppendLine(" C06.URIK_FUGO <> " & 0 & " AND ") '戻す入金行は除外（入金伝票Viewのものを対象にすること）
            ' A nonzero data number leaves out that one class-6 record; 0 means nothing is
            ' excluded. For example, 1234 adds NOT(DEN_BNR_CD = '6' AND DATA_NO = 1234).
            If PI_JogaiNykDataNo <> 0 Then
                strSQL.AppendLine(" (NOT( ")
                strSQL.AppendLine("   R11.DEN_BNR_CD = '6' AND ")
                strSQL.AppendLine("   R11.DATA_NO = " & PI_JogaiNykDataNo & " ")
                strSQL.AppendLine(" )) AND ")  '除外するデータNoの指定がある場合は除外
            End If
            ' Each optional condition ends with AND, so the company condition always closes the
            ' WHERE clause.
            strSQL.AppendLine(" R11.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            ds = New DataSet
            rtn = gcnnMain.ExecuteAdapter(strSQL.ToString(), ds, "")
            If rtn <> Com01Def.Com01Err.Ok Then
                ' An Inv result is treated as success with an amount of 0. Any other failure
                ' returns -255 with a read-error message.
                If rtn = Com01Def.Com01Err.Inv Then
                    '該当レコードなし
                    iRet = 0
                Else
                    '異常終了
                    PO_ErrMsg = "得意先売上入金累計の読み込みに失敗しました。"

                End If

                Exit Try
            End If

            With ds.Tables(0).Rows(0)

                ' The stored total is negated. For example, a TOTAL of -50000 comes back as 50000.
                PO_Kin = CDec(.Item("TOTAL")) * -1

            End With

            iRet = 0
        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrm As System.Diagnostics.StackFrame = stTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & _
                        vbNewLine & vbNewLine & _
                        stFrm.GetMethod.ReflectedType.ToString() & _
                        vbNewLine & stFrm.GetMethod.Name
        Finally
            ' The dataset is disposed in every case. Errors during disposal are swallowed so they
            ' cannot change the return value.
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
                '無処理
            End Try
        End Try

        Return iRet
    End Function
#End Region

#Region "回収予定金額の取得"
    '''*****************************************************************************
    ''' <summary>回収予定金額の取得</summary>
    ''' <param name="PI_SeqskCd">(I )請求先コード</param>
    ''' <param name="PI_NyukinGrpKbn">(I )入金グループ区分</param>
    ''' <param name="PI_KaisyuYmd">(I )基準日（回収予定日）</param>
    ''' <param name="PO_Kin">(O )回収予定金額</param>
    ''' <param name="PO_ErrMsg">(O )異常終了時のメッセージ(通常、rtn<>0 の場合双方が戻る</param>
    ''' <returns>0:正常、0以外:異常</returns>
    ''' <remarks></remarks>
    '''*****************************************************************************
    Private Function GetKaisyuYoteiGak(ByVal PI_SeqskCd As String, _
                                       ByVal PI_NyukinGrpKbn As String, _
                                       ByVal PI_KaisyuYmd As String, _
                                       ByRef PO_Kin As Decimal, _
                                       ByRef PO_ErrMsg As String) As Integer

        Dim iRet As Integer = -255
        Dim rtn As Com01Def.Com01Err
        Dim strSQL As New System.Text.StringBuilder
        Dim ds As DataSet = Nothing
        Dim strKaisyuYmdFr As String '絞り込み用開始日
        Dim strKaisyuYmdTo As String '絞り込み用終了日
        Dim datePosi As Date

        Try
            PO_Kin = 0
            PO_ErrMsg = ""


            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" ISNULL(SUM(R13.KAISYU_KIN), 0) AS KAISYU_KIN ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" R13_KAISYU_YOTEI AS R13 ")
            ' The customer master is joined only when a deposit group is given, because its group
            ' column appears in the WHERE clause only then.
            If PI_NyukinGrpKbn.Trim <> "" Then
                strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS M32 ON ")
                strSQL.AppendLine("  M32.TOKSK_CD = R13.SEQSK_CD AND ")
                strSQL.AppendLine("  M32.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            End If
            strSQL.AppendLine("WHERE ")
            ' A blank billing code or group drops that filter. With both blank, every schedule in
            ' the date window for the company is summed.
            If PI_SeqskCd.Trim <> "" Then
                strSQL.AppendLine(" R13.SEQSK_CD = '" & Replace(PI_SeqskCd, "'", "''") & "' AND ")
            End If
            If PI_NyukinGrpKbn.Trim <> "" Then
                strSQL.AppendLine(" M32.NYUKIN_GRP_KBN = '" & Replace(PI_NyukinGrpKbn, "'", "''") & "' AND ")
            End If

            '基準日作成
            datePosi = Com06_ToDate(PI_KaisyuYmd, False)
            ' The window runs from six days before to six days after the reference date, both ends
            ' included. For example, a reference on the 15th covers the 9th through the 21st.
            datePosi = datePosi.AddDays(-6)
            ' The invariant culture keeps the yyyyMMdd text in Gregorian digits regardless of the
            ' user's regional settings.
            strKaisyuYmdFr = datePosi.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            datePosi = Com06_ToDate(PI_KaisyuYmd, False)
            datePosi = datePosi.AddDays(6)
            strKaisyuYmdTo = datePosi.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            '基準日に合わせて絞り込み
            strSQL.AppendLine(" R13.KAISYU_YMD >= '" & Com06_DDto99(strKaisyuYmdFr) & "' AND ")
            strSQL.AppendLine(" R13.KAISYU_YMD <= '" & Com06_DDto99(strKaisyuYmdTo) & "' AND ")
            strSQL.AppendLine(" R13.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            ds = New DataSet
            rtn = gcnnMain.ExecuteAdapter(strSQL.ToString(), ds, "")
            If rtn <> Com01Def.Com01Err.Ok Then
                If rtn = Com01Def.Com01Err.Inv Then
                    '該当レコードなし
                    iRet = 0
                Else
                    '異常終了
                    PO_ErrMsg = "回収予定データの読み込みに失敗しました。"

                End If

                Exit Try
            End If

            With ds.Tables(0).Rows(0)

                ' Unlike the sales-deposit total, this sum is returned with its sign unchanged. A
                ' missing row result (Inv) gives 0.
                PO_Kin = CDec(.Item("KAISYU_KIN"))

            End With

            iRet = 0
        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrm As System.Diagnostics.StackFrame = stTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & _
                        vbNewLine & vbNewLine & _
                        stFrm.GetMethod.ReflectedType.ToString() & _
                        vbNewLine & stFrm.GetMethod.Name
        Finally
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
                '無処理
            End Try
        End Try

        Return iRet
    End Function
#End Region

#Region "伝票入力へボタンクリック処理"
    '******************************************************************************
    '機能：データＮｏを伝票Ｎｏ（H-Nはハイフン付き連番）で選択するダイアログを表示

    '引数：(I ) PI_DataLst：データリスト
    '      (O ) PO_SelIdx：選択されたデータのインデックス

    '戻値：=0：正常
    '      -255：入力チェックエラー

    '備考：
    '******************************************************************************
    Private Function ShowSansyoForDenNo(ByVal PI_DataLst As List(Of ReceiptDataAccess.ReceiptHeader), ByRef PO_SelIdx As Integer) As Integer
        Dim iRet As Integer = -255
        Dim strErrMsg As String = ""

        Dim dtgColStyles As FK05.gtypFK05ColStyles = New FK05.gtypFK05ColStyles
        Dim SansyoLst As New List(Of FK05.gtypFK05Data)
        Dim sansyoRec As New FK05.gtypFK05Data

        Try
            ' The selected index starts at 0 before the dialog is shown.
            PO_SelIdx = 0

            With dtgColStyles
                .Initialize()
                ' The first three columns (data number, slip number and deposit date) stay frozen
                ' while the rest scroll.
                .FrozenColCnt = 3   'データNo,伝票No,入金日は常に表示
                With .Col_0
                    .Title = "データNo"
                    .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                    ' Width 0 gives the data number column no display width, although Visible is
                    ' True.
                    .Width = 0
                    .Visible = True
                End With

                With .Col_1
                    .Title = "伝票No"
                    .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                    .Width = 70
                    .Visible = True
                End With

                With .Col_2
                    .Title = "入金日"
                    .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                    .Width = 80
                    .Visible = True
                End With

                With .Col_3
                    .Title = "得意先略名"
                    .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                    .Width = 120
                    .Visible = True
                End With

                With .Col_4
                    .Title = "担当者略名"
                    .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                    .Width = 80
                    .Visible = True
                End With

                With .Col_5
                    .Title = "摘要１"
                    .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                    .Width = 120
                    .Visible = True
                End With

                With .Col_6
                    .Title = "摘要２"
                    .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                    .Width = 120
                    .Visible = True
                End With
            End With

            ' One dialog row is added per header in PI_DataLst order, so the index the dialog
            ' returns points straight back into PI_DataLst.
            With SansyoLst
                .Clear()
                For idx As Integer = 0 To PI_DataLst.Count - 1
                    Dim NyknHd As ReceiptDataAccess.ReceiptHeader = PI_DataLst.Item(idx)

                    ' The row variable is reused and reset with Initialize on each pass.
                    sansyoRec.Initialize()
                    sansyoRec.Fld_0 = CStr(NyknHd.DATA_NO)
                    sansyoRec.Fld_1 = CStr(NyknHd.DEN_NO)
                    sansyoRec.Fld_2 = NyknHd.DEN_YMD
                    ' Only dates exactly eight characters long are reformatted with slashes. Any
                    ' other length is shown as stored.
                    If sansyoRec.Fld_2.Length = 8 Then
                        sansyoRec.Fld_2 = Com06.ToYMDFormat(sansyoRec.Fld_2, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    End If
                    sansyoRec.Fld_3 = NyknHd.TOKSK_RM
                    sansyoRec.Fld_4 = NyknHd.TAN_RM
                    sansyoRec.Fld_5 = NyknHd.TEKI_NM1
                    sansyoRec.Fld_6 = NyknHd.TEKI_NM2

                    .Add(sansyoRec)
                Next
            End With

            ' A nonzero result from the dialog returns -255 without a message.
            If FK05.ShowSansyo(Me, "伝票No", dtgColStyles, SansyoLst, PO_SelIdx) <> 0 Then
                Exit Try
            End If

            iRet = 0
        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrm As System.Diagnostics.StackFrame = stTrace.GetFrame(0)

            strErrMsg = ex.Message & _
                        vbNewLine & vbNewLine & _
                        stFrm.GetMethod.ReflectedType.ToString() & _
                        vbNewLine & stFrm.GetMethod.Name
        Finally
            ' A message box is shown only when an exception filled the message text.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return iRet
    End Function
#End Region

#Region "得意先構造体に対する一行処理"
    '******************************************************************************
    '機能：（モーダル）得意先構造体に対する一行処理
    '(得意先コードを指定するとその得意先データを取得し、選択条件以外の場合はエラーにする)

    '引数：(I ) PI_TokskCd：得意先コード

    '戻値：0=正常
    '      15=該当なし
    '      -255=エラー

    '備考：
    '******************************************************************************
    Private Function GetTokskStruct(ByVal PI_TokskCd As String, _
                                    Optional PI_FindSiyoKbn As MstDef.defFindSiyoKbn = MstDef.defFindSiyoKbn.All) As Integer
        Dim iRet As Integer = -255
        Dim rtn As Integer
        Dim strErrMsg As String = ""

        Try
            ' Both the customer and the close-date arguments are reset before the lookup. A failed
            ' lookup therefore leaves them initialized instead of holding the previous customer.
            m_Toksk.Initialize(False)
            m_SimeYmdChkArgs.Initialize()
            rtn = m_clsToksk.GetOneToksk(PI_TokskCd, strErrMsg, PI_FindSiyoKbn)
            If rtn = 0 Then
                m_Toksk = m_clsToksk.myData
            Else
                ' A not-found result of 15 is passed through. Any other failure returns -255.
                ' Error text set by the lookup is shown in the Finally block.
                If rtn = 15 Then
                    iRet = 15
                End If
                Exit Try
            End If

            'システム日付と締日タイプにより請求締日を求めるための引数設定
            With m_SimeYmdChkArgs
                ' Slot 0 of the collection arrays takes the per-transaction collection. Slots 1 to
                ' 3 pair each close day with its collection, and close days are zero-padded to two
                ' digits (5 becomes "05"). KET slot 0 takes the interim settlement and slot 1 the
                ' main settlement.
                .SIME_TYPE = m_Toksk.SIME_TYPE
                .KAISYU_CD(0) = Trim(m_Toksk.KAISYU_CD_TUDO)
                .KAISYU_NM(0) = Trim(m_Toksk.KAISYU_NM_TUDO)
                .SIME_YMD(1) = CStr(m_Toksk.SIME_YMD1).PadLeft(2, "0"c)
                .KAISYU_CD(1) = Trim(m_Toksk.KAISYU_CD1)
                .KAISYU_NM(1) = Trim(m_Toksk.KAISYU_NM1)
                .SIME_YMD(2) = CStr(m_Toksk.SIME_YMD2).PadLeft(2, "0"c)
                .KAISYU_CD(2) = Trim(m_Toksk.KAISYU_CD2)
                .KAISYU_NM(2) = Trim(m_Toksk.KAISYU_NM2)
                .SIME_YMD(3) = CStr(m_Toksk.SIME_YMD3).PadLeft(2, "0"c)
                .KAISYU_CD(3) = Trim(m_Toksk.KAISYU_CD3)
                .KAISYU_NM(3) = Trim(m_Toksk.KAISYU_NM3)
                .KET_MD(0) = Trim(m_Toksk.CHUKET_MD)
                .KET_KAISYU_CD(0) = Trim(m_Toksk.CHUKET_KAISYU_CD)
                .KET_KAISYU_NM(0) = Trim(m_Toksk.CHUKET_KAISYU_NM)
                .KET_MD(1) = Trim(m_Toksk.HONKET_MD)
                .KET_KAISYU_CD(1) = Trim(m_Toksk.HONKET_KAISYU_CD)
                .KET_KAISYU_NM(1) = Trim(m_Toksk.HONKET_KAISYU_NM)
            End With

            iRet = 0
        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrm As System.Diagnostics.StackFrame = stTrace.GetFrame(0)

            strErrMsg = ex.Message & _
                        vbNewLine & vbNewLine & _
                        stFrm.GetMethod.ReflectedType.ToString() & _
                        vbNewLine & stFrm.GetMethod.Name
        Finally
            ' Both lookup error text and exception text are shown here in a modal box, so callers
            ' only see the return code.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return iRet
    End Function
#End Region


End Class
