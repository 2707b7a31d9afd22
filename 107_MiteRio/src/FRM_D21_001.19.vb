' Helper routines of the partial form class FRM_D21_001 rework the detail lines of the working
' slip m_HtuNew when a slip is copied or when its billing class, tax handling, currency or rate
' changes, and read the data the form needs for stock checks. Each line-level routine reads a line
' of m_HtuNew.Bd into a working variable, changes it, and stores it back at the same index. Header
' settings such as GENKAKE_FL and TAX_PROC_FL come from m_Target, and rounding flags come from
' m_Sirsk or m_Sihsk. Every function starts its result at -255 and sets 0 only after the whole
' body has run. On a detected problem or an exception it leaves -255 and explains the cause in
' PO_ErrMsg, so callers must test the return value.
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.CalcEng
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D21_001
    Inherits FRM_COM01_001

#Region "定数定義"

    '伝票の実行モード

    '複写・訂正対象伝票データ情報

    '複写元（訂正前）伝票データ

    '現在の伝票データ

    '納品先仕入先マスタレコード情報構造体

    '請求先仕入先マスタレコード情報構造体

    '消費税率情報

    '発注（入荷）伝区一覧

    '仕入先毎の課税区分情報

    '発注動機単位の入荷数量一覧

    '消費税行としてtblHBDから引き抜いたレコードを一時的に保存するワーク（複写追加時に使用する）

    '会計期間

#End Region

#Region "発注（入荷）専用メソッド"

    ''' <summary>
    ''' 請求区分に合わせて、明細の伝区を読み替える
    ''' <para></para>
    ''' </summary>
    ''' <param name="PO_ErrMsg">1以上：確認メッセージ（エラーではありません）</param>
    ''' <returns>0：関数正常終了
    ''' <para>負数：エラー</para></returns>
    Private Function ReplaceDenku_ForGenkakeFlChanging(ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 on every Exit Try path and in the Catch block; only a full pass over all
        ' lines reaches the assignment of 0.
        Dim ReturnCode As Integer = -255    'メソッドの戻り値

        Dim wkBd As CLS_D21_Htu.gtypHtuBd
        Dim IxDenku As Integer
        Dim SetFlg As Boolean

        Try

            With m_HtuNew
                ' Lines handled before an unexpected code is met have already been stored back
                ' when the method exits with -255, so m_HtuNew can be left partly converted.
                For ixLine = 0 To m_HtuNew.Bd.Count - 1
                    wkBd = m_HtuNew.Bd(ixLine)

                    SetFlg = False

                    '請求区分への設定のための処理（2015.05.13追加）
                    Select Case wkBd.DENKU_CD
                        ' Each group of three codes differs only in its middle digit, which
                        ' follows GENKAKE_FL: Cash gives 2, Mae gives 3, and any other value gives
                        ' 1. For example, "012" under Cash becomes "022", and "032" under a value
                        ' other than Cash or Mae becomes "012".
                        Case "010", "020", "030" 'メーカー単価伝区
                            Select Case m_Target.GENKAKE_FL
                                Case FKDef.genmGenKakeFl.Cash
                                    wkBd.DENKU_CD = "020"
                                Case FKDef.genmGenKakeFl.Mae
                                    wkBd.DENKU_CD = "030"
                                Case Else
                                    wkBd.DENKU_CD = "010"
                            End Select

                        Case "012", "022", "032" '標準売価伝区
                            Select Case m_Target.GENKAKE_FL
                                Case FKDef.genmGenKakeFl.Cash
                                    wkBd.DENKU_CD = "022"
                                Case FKDef.genmGenKakeFl.Mae
                                    wkBd.DENKU_CD = "032"
                                Case Else
                                    wkBd.DENKU_CD = "012"
                            End Select

                        Case "013", "023", "033" '会計売価伝区
                            Select Case m_Target.GENKAKE_FL
                                Case FKDef.genmGenKakeFl.Cash
                                    wkBd.DENKU_CD = "023"
                                Case FKDef.genmGenKakeFl.Mae
                                    wkBd.DENKU_CD = "033"
                                Case Else
                                    wkBd.DENKU_CD = "013"
                            End Select

                        ' Return and offset codes keep their code unchanged, but their DENKU_RM is
                        ' still refreshed from m_DenkuHtu below.
                        Case "014", "090", "091" '返品/相殺伝区

                        ' This group is the only one that sets SetFlg, so its lines skip the
                        ' master lookup and get an empty DENKU_RM.
                        Case "965", "975", "985" '納品品返品売上単価伝区
                            Select Case m_Target.GENKAKE_FL
                                Case FKDef.genmGenKakeFl.Cash
                                    wkBd.DENKU_CD = "975"
                                Case FKDef.genmGenKakeFl.Mae
                                    wkBd.DENKU_CD = "985"
                                Case Else
                                    wkBd.DENKU_CD = "965"
                            End Select
                            SetFlg = True

                        Case Else

                            ' Any code not listed above stops the whole conversion with -255 and
                            ' this message.
                            PO_ErrMsg = "システムエラーです。" & vbCrLf &
                                        "複写元の伝票の明細に予期しない伝区「" & wkBd.DENKU_CD & "」が設定されています。"
                            Exit Try
                    End Select

                    '請求区分への置換が行われていない場合のみ
                    If Not SetFlg Then
                        '伝票の請求区分によって伝区の読み替えを行う

                        '該当する伝区をm_DenkuHtu(発注・入荷伝区一覧)から検索し、情報を取得
                        IxDenku = FK07_GetDenkuIdx(m_DenkuHtu, wkBd.DENKU_CD)
                        ' A -1 from FK07_GetDenkuIdx means the mapped code is not in m_DenkuHtu.
                        ' The method then stops with -255 instead of indexing the list with -1.
                        If IxDenku = -1 Then
                            PO_ErrMsg = "システムエラーです。" & vbCrLf &
                                        "伝区マスタに伝区コード＝" & wkBd.DENKU_CD & "のレコードがありません。"
                            Exit Try
                        End If
                        wkBd.DENKU_RM = m_DenkuHtu(IxDenku).DENKU_RM
                    Else
                        wkBd.DENKU_RM = ""
                    End If

                    ' The write-back is what stores the new DENKU_CD and DENKU_RM in the list.
                    m_HtuNew.Bd(ixLine) = wkBd
                Next
            End With

            ReturnCode = 0

        Catch ex As Exception
            ' The message gets the exception text, then the declaring type and the method name
            ' read from the current stack frame. The same pattern is used in every Catch block of
            ' these routines.
            Dim st As New StackTrace(New StackFrame(0))
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try

        ReplaceDenku_ForGenkakeFlChanging = ReturnCode

    End Function

    ''' <summary>
    ''' 消費税処理区分・消費税率が変更になった場合、明細情報と消費税情報を再計算する
    ''' <para></para>
    ''' </summary>
    ''' <param name="PO_ErrMsg">1以上：確認メッセージ（エラーではありません）</param>
    ''' <returns>0：関数正常終了
    ''' <para>負数：エラー</para></returns>
    Private Function ReCalcKinFields_ForTaxProcFlChanging(ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless every line is recalculated and the header tax calculation returns.
        Dim ReturnCode As Integer = -255    'メソッドの戻り値

        Dim wkBd As CLS_D21_Htu.gtypHtuBd
        ' Indexes of tax lines are gathered during the loop and removed afterwards, because
        ' removing items inside the For loop would shift the later indexes and leave the loop
        ' bound stale.
        Dim TaxLineIndexes As New List(Of Integer)
        Dim wkTanka As Decimal
        Dim wkZeiOff As Decimal
        Dim wkZei As Decimal
        Dim NyuukaCntSign As Boolean = False


        Try
            PO_ErrMsg = ""


            For ixLine = 0 To m_HtuNew.Bd.Count - 1

                wkBd = m_HtuNew.Bd(ixLine)

                ' A line whose LINE_NO is at or above gunyTAX_LAST_LINE_NO counts as a tax line.
                ' Such lines get no recalculation and are dropped after the loop.
                If wkBd.LINE_NO >= gunyTAX_LAST_LINE_NO Then
                    '----------------------------------------
                    '消費税行だった場合
                    '----------------------------------------
                    '消費税行は削除対象！
                    TaxLineIndexes.Add(ixLine)
                Else
                    '----------------------------------------
                    '消費税行でない場合
                    '----------------------------------------

                    '消費税行以外だった場合、必ず消費税額を再計算する必要がある
                    '
                    '※請求区分伝票の場合は伝票内に消費税行を持たないため、
                    '消費税率が変更になった場合も消費税額の再計算が必要なため、
                    '消費税処理区分が外税(伝票単位)の場合は、



                    If m_HtuOld.TAX_PROC_FL = FKDef.genmTaxProcFl.Nasi AndAlso m_HtuNew.TAX_PROC_FL <> FKDef.genmTaxProcFl.Nasi Then
                        '----------------------------------------
                        '消費税処理区分が「無し」から変わる場合、消費税区分を復帰
                        '----------------------------------------
                        If wkBd.KAZEI_CD = "Q9" Then
                            ' A line moved to "Q9" when tax was switched off gets its item tax
                            ' code Hin_KAZEI_SIRCD back once the slip leaves Nasi. Lines with any
                            ' other code are left alone.
                            wkBd.KAZEI_CD = wkBd.Hin_KAZEI_SIRCD
                        End If
                    End If

                    ' The two tests above compare m_HtuOld with m_HtuNew and exclude each other,
                    ' so at most one of them changes KAZEI_CD.
                    If m_HtuOld.TAX_PROC_FL <> FKDef.genmTaxProcFl.Nasi AndAlso m_HtuNew.TAX_PROC_FL = FKDef.genmTaxProcFl.Nasi Then
                        '----------------------------------------
                        '消費税処理区分が「無し」に変わる場合、
                        '消費税区分を「Q9」で上書き
                        '----------------------------------------
                        wkBd.KAZEI_CD = "Q9"

                    End If


                    '課税区分名称を更新
                    wkBd.KAZEI_RM = m_KazeiSir(FK07_GetKazeiIdx(m_KazeiSir, wkBd.KAZEI_CD)).KAZEI_RM
                    ' The rate is looked up by the possibly changed KAZEI_CD on the tax reference
                    ' date m_KjnDate.TaxKjnYmd, so a code change or a date change both reach the
                    ' amounts below.
                    wkBd.ZEIRIT = FK14_GetZeirit(m_KazeiAll, wkBd.KAZEI_CD, m_KjnDate.TaxKjnYmd)
                    ' These tests compare g_CopySetting.Old_TAX_PROC_FL with m_Target, not
                    ' m_HtuOld with m_HtuNew. The unit price changes only when DenUti is entered
                    ' or left; a change between two other settings leaves TANKA as it is.
                    If g_CopySetting.Old_TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti AndAlso m_Target.TAX_PROC_FL <> FKDef.genmTaxProcFl.DenUti Then
                        '消費税処理区分が外税伝票だった場合⇒内税へ変更時
                        Call COM07_CalcZeiOff(wkBd.TANKA, wkBd.ZEIRIT, Com07_Zeikbn.Uti, m_Sirsk.TAX_HSU_FL, wkTanka, wkZeiOff)  '単価を内税に再計算
                        ' Leaving DenUti replaces the price with the wkTanka output of the Uti
                        ' calculation.
                        wkBd.TANKA = wkTanka

                    ElseIf g_CopySetting.Old_TAX_PROC_FL <> FKDef.genmTaxProcFl.DenUti AndAlso m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                        '消費税処理区分が外税伝票以外だった場合⇒外税伝票へ変更時
                        Call COM07_CalcZeiOff(wkBd.TANKA, wkBd.ZEIRIT, Com07_Zeikbn.Soto, m_Sirsk.TAX_HSU_FL, wkTanka, wkZeiOff)  '単価を再計算
                        ' Entering DenUti sets the price to the sum of both outputs of the Soto
                        ' calculation.
                        wkBd.TANKA = wkTanka + wkZeiOff

                    End If


                    ' When G_TANKA_FL is "K", the amount is priced on JUR instead of SUR. Example:
                    ' SUR 3 at TANKA 120.5 gives 361.5, which KNG_HSU_FL then rounds to a whole
                    ' amount of 361 or 362.
                    If wkBd.G_TANKA_FL = "K" Then
                        wkBd.KIN = COM07_RoundDecimal(wkBd.JUR * wkBd.TANKA, 0, m_Sirsk.KNG_HSU_FL, True)
                    Else
                        wkBd.KIN = COM07_RoundDecimal(wkBd.SUR * wkBd.TANKA, 0, m_Sirsk.KNG_HSU_FL, True)
                    End If

                    ' Line tax is taken from the freshly rounded KIN, so it must follow the amount
                    ' step.
                    Call AutoCalc_LineZei(wkBd.KIN, m_Target.TAX_PROC_FL, m_Sirsk.TAX_HSU_FL, wkBd.ZEIRIT, wkBd.ZEIOFF, wkBd.ZEI)   '消費税額は上記に対する消費税額
                    ' The bulk tax figure on the line is reset to 0, and the per-rate totals are
                    ' then added before CalcDenpyoZei runs at the end of the method.
                    wkBd.IKKATUZEI = 0  '一括内消費税行はクリア
                    '２．税一覧集計（一時金額を加算）
                    Call AddToTotalByZeirit(wkBd.KAZEI_CD, wkBd.KAZEI_RM, wkBd.ZEIRIT, wkBd.KIN, wkBd.ZEIOFF, wkBd.ZEI)

                End If

                ' Tax lines are written back unchanged here and removed only in the loop below.
                m_HtuNew.Bd(ixLine) = wkBd
            Next

            ' Removal runs from the highest collected index down, so each RemoveAt leaves the
            ' smaller indexes still pointing at the right lines. Example: tax lines at 5 and 6 are
            ' removed as 6 and then 5.
            If TaxLineIndexes.Count > 0 Then
                For ixTaxLine = TaxLineIndexes.Count - 1 To 0 Step -1
                    m_HtuNew.Bd.RemoveAt(TaxLineIndexes(ixTaxLine))
                Next
            End If

            '引数に「False」を渡すことで伝票ヘッダの内外税額の計算（単価・金額の再計算は行わない）のみ行う
            Call CalcDenpyoZei(False)

            ' 0 is reached only after the tax lines are gone and the header tax has been computed.
            ReturnCode = 0

        Catch ex As Exception
            Dim st As New StackTrace(New StackFrame(0))
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try

        ReCalcKinFields_ForTaxProcFlChanging = ReturnCode

    End Function

    ''' <summary>
    ''' 一覧から消費税行を引き抜き、m_TaxLineOldDataに退避する
    ''' </summary>
    ''' <param name="PO_ExistTaxLine">True：書込む際消費税行が存在している</param>
    ''' <returns></returns>
    ''' <remarks>消費税行を複写する場合、消費税処理区分を見ないため</remarks>
    Private Function PullOutTaxInfoFromBdList_ForCopyAdd(ByRef PO_ExistTaxLine As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 if an exception interrupts the loop, the removal or the header calculation.
        Dim ReturnCode As Integer = -255    'メソッドの戻り値

        Dim wkBd As CLS_D21_Htu.gtypHtuBd
        Dim TaxLineIndexes As New List(Of Integer)


        Try

            '消費税行の有無
            PO_ExistTaxLine = False

            PO_ErrMsg = ""


            For ixLine = 0 To m_HtuNew.Bd.Count - 1

                wkBd = m_HtuNew.Bd(ixLine)

                ' Tax lines are recognised by the same LINE_NO threshold as in the recalculation
                ' routine. Unlike that routine, tax codes, rates and unit prices are kept and only
                ' line tax and per-rate totals are refreshed.
                If wkBd.LINE_NO >= gunyTAX_LAST_LINE_NO Then
                    '----------------------------------------
                    '消費税行だった場合
                    '----------------------------------------
                    '消費税行は削除対象！
                    TaxLineIndexes.Add(ixLine)

                Else
                    '----------------------------------------
                    '消費税行でない場合
                    '----------------------------------------
                    Call AutoCalc_LineZei(wkBd.KIN, m_Target.TAX_PROC_FL, m_Sirsk.TAX_HSU_FL, wkBd.ZEIRIT, wkBd.ZEIOFF, wkBd.ZEI)
                    '２．税一覧集計（一時金額を加算）
                    Call AddToTotalByZeirit(wkBd.KAZEI_CD, wkBd.KAZEI_RM, wkBd.ZEIRIT, wkBd.KIN, wkBd.ZEIOFF, wkBd.ZEI)

                End If

                ' The line tax values computed above are stored back before the tax lines are
                ' removed.
                m_HtuNew.Bd(ixLine) = wkBd
            Next

            If TaxLineIndexes.Count > 0 Then
                ' Tax lines are visited from the last index down. Each is added to
                ' m_TaxLineOldData before being removed, so the saved list holds them in reverse
                ' slip order.
                PO_ExistTaxLine = True

                For ixTaxLine = TaxLineIndexes.Count - 1 To 0 Step -1
                    Dim wkOldData As New CLS_D21_Htu.gtypHtuBd

                    '消費税行を退避
                    wkOldData = m_HtuNew.Bd(TaxLineIndexes(ixTaxLine))

                    ' m_TaxLineOldData is appended to and is not cleared in this method, so
                    ' anything already in it stays ahead of these lines.
                    m_TaxLineOldData.Add(wkOldData)

                    '消費税行を削除！
                    m_HtuNew.Bd.RemoveAt(TaxLineIndexes(ixTaxLine))
                Next
            End If
            '引数に「False」を渡すことで伝票ヘッダの内外税額の計算（単価・金額の再計算は行わない）のみ行う
            If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                'ヘッダ消費税合計の計算
                Call CalcDenpyoZei(False)
            End If

            ' PO_ExistTaxLine is set before any removal, so it stays True even if a later step
            ' throws.
            ReturnCode = 0

        Catch ex As Exception
            Dim st As New StackTrace(New StackFrame(0))
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try

        PullOutTaxInfoFromBdList_ForCopyAdd = ReturnCode

    End Function

    ''' <summary>複写追加時、複写元から複写されない項目（明細連番・受注情報・入荷情報等）をクリアする</summary>
    ''' <param name="PO_ErrMsg">1以上：確認メッセージ（エラーではありません）</param>
    ''' <returns>0：関数正常終了
    ''' <para>負数：エラー</para></returns>
    ''' <remarks></remarks>
    Private Function ClearBd_ForCopyAdd(ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 only if an exception occurs, because the loop has no early exit.
        Dim ReturnCode As Integer = -255    'メソッドの戻り値

        Dim WkBd As CLS_D21_Htu.gtypHtuBd

        Try


            PO_ErrMsg = ""

            For ixLine = 0 To m_HtuNew.Bd.Count - 1

                ' Fields that tie the line to an earlier save are reset so the copy is treated as
                ' new. These are the detail sequence, the order links, arrival state, the
                ' timestamps, the operator and the conflict counter. Item, quantity and price are
                ' kept.
                WkBd = m_HtuNew.Bd(ixLine)

                WkBd.HMEI_SEQ = 0
                WkBd.JDATA_NO = 0
                WkBd.JYU_NO = ""
                WkBd.JMEI_SEQ = 0                                               '入荷明細連番
                WkBd.JLINE_NO = 0                                               '入荷行番号
                WkBd.NYUUKA_FL = FKDef.genmNyuukaFl.Mi                                                  '入荷FLをクリア
                WkBd.TRK_YMD = ""                                               '登録・更新日付
                WkBd.MNT_YMD = ""                                               '登録・更新日付
                WkBd.CHG_YMD = ""                                               '登録・更新日付
                WkBd.INPMAN = ""                                                '入荷担当者
                ' -1 marks the line as having no stored counter to compare against.
                WkBd.CNTER = -1                                                 '競合データチェック用カウンタ
                '遅延仮押さえ用項目追加（2014.01.08）
                WkBd.NyuukaCnt = 0
                ' The arrival totals are zeroed together with NyuukaCnt, so a copied line starts
                ' with no quantity received.
                WkBd.NyuukaSur = 0
                WkBd.NyuukaJur = 0
                WkBd.NyuukaKin = 0

                m_HtuNew.Bd(ixLine) = WkBd
            Next


            ReturnCode = 0

        Catch ex As Exception
            Dim st As New StackTrace(New StackFrame(0))
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try

        ClearBd_ForCopyAdd = ReturnCode

    End Function

    ''' <summary>複写追加時、単価・数量・金額をクリア（通貨が変更されたため）</summary>
    ''' <param name="PO_ErrMsg">1以上：確認メッセージ（エラーではありません）</param>
    ''' <returns>0：関数正常終了
    ''' <para>負数：エラー</para></returns>
    ''' <remarks></remarks>
    Private Function ClearBdKin_ForCopyAdd_ByChangTukaCd(ByRef PO_ErrMsg As String) As Integer

        ' As in the other routines, only an exception leaves this at -255.
        Dim ReturnCode As Integer = -255    'メソッドの戻り値

        Dim WkBd As CLS_D21_Htu.gtypHtuBd

        Try


            PO_ErrMsg = ""

            For ixLine = 0 To m_HtuNew.Bd.Count - 1

                WkBd = m_HtuNew.Bd(ixLine)

                ' Only price, amount and tax fields, in both local and foreign currency, are set
                ' to 0; SUR and JUR are not touched.
                WkBd.TANKA = 0                                                  '単価='0'
                WkBd.KIN = 0                                                    '金額='0'
                WkBd.ZEIOFF = 0                                                 '消費税額='0'
                WkBd.ZEI = 0
                WkBd.IKKATUZEI = 0
                WkBd.GAI_TANKA = 0
                WkBd.GAI_KIN = 0

                m_HtuNew.Bd(ixLine) = WkBd
            Next

            ReturnCode = 0

        Catch ex As Exception
            Dim st As New StackTrace(New StackFrame(0))
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try

        ClearBdKin_ForCopyAdd_ByChangTukaCd = ReturnCode

    End Function

    ''' <summary>
    ''' (複写追加用) レートが変更された場合に外貨単価・外貨金額から単価・金額を再計算する
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function RecalcBdKin_ForCopyAdd_ByChangRate(ByRef PO_ErrMsg As String) As Integer

        ' As in the other routines, only an exception leaves this at -255.
        Dim ReturnCode As Integer = -255    'メソッドの戻り値
        Dim WkBd As CLS_D21_Htu.gtypHtuBd

        Try


            PO_ErrMsg = ""

            For ixLine = 0 To m_HtuNew.Bd.Count - 1

                WkBd = m_HtuNew.Bd(ixLine)

                ' The local unit price is rebuilt from the foreign price and the slip rate,
                ' rounded to gKetaTANKA_SYOSU_DISP decimal places with the KNG_HSU_FL rule of
                ' m_Sihsk.
                WkBd.TANKA = COM07_RoundDecimal(WkBd.GAI_TANKA * m_HtuNew.RATE, gKetaTANKA_SYOSU_DISP, m_Sihsk.KNG_HSU_FL, False)
                ' The amount is converted from GAI_KIN on its own rather than recomputed as
                ' quantity times the new price, then rounded to a whole number. Example: GAI_KIN
                ' 12.34 at RATE 110 gives 1357.4, which is rounded to 1357 or 1358.
                WkBd.KIN = COM07_RoundDecimal(WkBd.GAI_KIN * m_HtuNew.RATE, 0, m_Sihsk.KNG_HSU_FL, False)
                ' After conversion, ZEIOFF is set equal to KIN.
                WkBd.ZEIOFF = WkBd.KIN

                m_HtuNew.Bd(ixLine) = WkBd
            Next

            ReturnCode = 0

        Catch ex As Exception
            Dim st As New StackTrace(New StackFrame(0))
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try

        RecalcBdKin_ForCopyAdd_ByChangRate = ReturnCode

    End Function

    ''' <summary>仮押さえ追加引当用として、発注動機数量毎の入荷数量一覧を設定する</summary>
    Private Function CalcNyuukaSurByHMeiSeq(ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 when a query fails or an exception occurs; in both cases m_NyuukaByHMeiSeq
        ' may already hold entries for earlier lines.
        Dim ReturnCode As Integer = -255
        Dim rtn As Integer
        Dim ix As Integer
        Dim cErr As Com01Def.Com01Err
        Dim strSQL As String
        Dim ds As DataSet = Nothing
        Dim typNyukaBySirYmd As New typNyuukaBySirYmd
        Dim typNyukaByHMeiSeq As New typNyuukaByHMeiSeq

        Try


            PO_ErrMsg = ""

            ' The list is rebuilt from scratch on each call, so it always reflects the current
            ' lines of m_HtuNew.
            m_NyuukaByHMeiSeq.Clear()

            If m_HtuNew.Bd.Count > 0 Then
                For ixLine = 0 To m_HtuNew.Bd.Count - 1
                    ' Trim is applied before comparing, so codes padded with spaces are still
                    ' recognised as excluded.
                    Select Case Trim(m_HtuNew.Bd(ixLine).DENKU_CD)
                        Case "012", "022", "032", "090"
                            '標準売価伝区は入荷対象外（入荷レコード出力単価が掛計上の仕入単価（直仕入/相殺の場合で判断）の場合出力されるため [2014/07/09追加]
                            '(012は相殺でも直仕入でもない)
                            Continue For
                        ' Every line that is not skipped adds exactly one entry, even when it has
                        ' no arrival records.
                        Case Else
                            '発注動機が標準売価(012)以外の仕入・返品処理について抽出
                    End Select
                    typNyukaByHMeiSeq.Initialize()
                    ' HMEI_SEQ is the key that links the entry to its slip line. On a copied slip
                    ' that has been through ClearBd_ForCopyAdd it is 0.
                    typNyukaByHMeiSeq.HMEI_SEQ = m_HtuNew.Bd(ixLine).HMEI_SEQ

                    '入荷集計レコードから発注動機数量毎の入荷日付別仕入数量を読み込む
                    strSQL = ""
                    ' Arrival history for this slip line is joined to the purchase header to get
                    ' its slip date, and SIR_SUR and SIR_JUR are summed per date in ascending date
                    ' order. The company code has its quotes doubled so it stays a single string
                    ' literal.
                    strSQL = strSQL & "SELECT "
                    strSQL = strSQL & " SH.DEN_YMD, "
                    strSQL = strSQL & " SUM(HNR.SIR_SUR) AS SIR_SUR, "
                    strSQL = strSQL & " SUM(HNR.SIR_JUR) AS SIR_JUR "
                    strSQL = strSQL & "FROM "

                    strSQL = strSQL & " D23_HTU_NYUUKA AS HNR "
                    strSQL = strSQL & " INNER JOIN D31_SIR_HD AS SH ON "
                    strSQL = strSQL & "  (HNR.KAISYA_CD = SH.KAISYA_CD AND "
                    strSQL = strSQL & "   HNR.SIR_DATA_NO = SH.DATA_NO) "

                    strSQL = strSQL & "WHERE "
                    strSQL = strSQL & " HNR.HDATA_NO = " & m_HtuNew.HDATA_NO & " AND "
                    strSQL = strSQL & " HNR.HMEI_SEQ = " & m_HtuNew.Bd(ixLine).HMEI_SEQ & " AND "

                    strSQL = strSQL & " HNR.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
                    strSQL = strSQL & "GROUP BY "
                    strSQL = strSQL & " SH.DEN_YMD "
                    strSQL = strSQL & "ORDER BY "
                    strSQL = strSQL & " SH.DEN_YMD "

                    ds = New DataSet
                    cErr = gcnnMain.ExecuteAdapter(strSQL, ds, "")
                    Select Case cErr
                        ' Inv is accepted together with Ok; only other results stop the method
                        ' with the read-error message.
                        Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                        Case Else
                            PO_ErrMsg = "発注入荷履歴、仕入データヘッダの読み込みに失敗しました。"
                            Exit Try
                    End Select

                    ' One dated record per result row is appended to the entry for this line.
                    If ds.Tables(0).Rows.Count > 0 Then
                        For ixRecord = 0 To ds.Tables(0).Rows.Count - 1
                            typNyukaBySirYmd.Initialize()
                            typNyukaBySirYmd.SIR_YMD = CType(ds.Tables(0).Rows(ixRecord).Item("DEN_YMD"), String).Trim
                            typNyukaBySirYmd.SIR_SUR = CType(ds.Tables(0).Rows(ixRecord).Item("SIR_SUR"), Decimal)
                            typNyukaBySirYmd.SIR_JUR = CType(ds.Tables(0).Rows(ixRecord).Item("SIR_JUR"), Decimal)
                            typNyukaByHMeiSeq.Nyuuka.Add(typNyukaBySirYmd)
                        Next
                    End If
                    m_NyuukaByHMeiSeq.Add(typNyukaByHMeiSeq)
                    ' The DataSet is disposed at the end of each pass so only the current one can
                    ' still be open when an error occurs.
                    ds.Dispose()
                    ds = Nothing
                Next
            End If
            ReturnCode = 0

        Catch ex As Exception
            Dim st As New StackTrace(New StackFrame(0))
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            ' The Finally block disposes a DataSet left over by an Exit Try or an exception.
            ' Errors raised while disposing are ignored so the original message is kept.
            Try
                If Not (ds Is Nothing) Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
        CalcNyuukaSurByHMeiSeq = ReturnCode

    End Function

    ''' <summary>倉庫・品目の現在庫（実在庫・有効在庫）を算出する</summary>
    ''' <param name="PI_SoukoCd">[in]倉庫コード</param>
    ''' <param name="PI_HinCd">[in]品Ｃ</param>
    ''' <param name="PI_KjnYmd">[in]会計日付</param>
    ''' <param name="PI_NoukiMeisai">[in]納期明細(nullable)</param>
    ''' <param name="PO_GenZaiko">[out]現在庫（実在庫・有効在庫）</param>
    ''' <param name="PO_ErrMsg">[out]エラーメッセージ</param>
    ''' <returns>&lt;0：異常終了
    ''' <para>   0 :関数正常終了</para></returns>
    Private Function CalcGenZaiko(ByVal PI_SoukoCd As String, _
                                  ByVal PI_HinCd As String, _
                                  ByVal PI_KjnYmd As String, _
                                  ByVal PI_NoukiMeisai As String, _
                                  ByRef PO_GenZaiko As FKDef_input.typDef_input_GenZaiko, _
                                  ByRef PO_ErrMsg As String) As Integer


        ' Stays -255 when any read fails. Blank warehouse or item codes give -150 instead.
        Dim ReturnCode As Integer = -255    '関数の戻り値
        Dim Rtn As Integer
        Dim wkM53 As New FK11.gtypFK11ZaikoM    '在庫マスタ情報
        Dim wkYmd As String = ""                    '残数計算対象年月日（和暦8桁の文字列）

        Dim wkRuikeiSum As New FK11.gtypFK11RuikeiSum       '累計合計情報クラス
        Dim wkRuikeiSumMoto As New FK11.gtypFK11RuikeiSum       '累計合計情報クラス

        Dim wkHtuZanSur As Decimal = 0                  '発注残数（発注残金額）
        Dim wkHtuZanJur As Decimal = 0
        Dim wkJyuZanSur As Decimal = 0                  '受注残数（受注残金額）
        Dim wkJyuZanJur As Decimal = 0

        Dim wkZaikoYouhi As FKDef.genmZaikoYouhi

        ' 0 is passed when no slip should be excluded from the outstanding order quantity. In
        ' correction-type modes the old slip number is passed instead.
        Dim HtuDataNo As Integer = 0

        Dim MeisaiHtuZanSur As Decimal = 0
        Dim MeisaiHtuZanJur As Decimal = 0

        '------------------------------------------------------------
        '前処理


        Try
            PO_ErrMsg = ""
            ' The output is initialised first, so callers get an empty result on every failure
            ' path.
            PO_GenZaiko.Initialize()

            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_HinCd = Trim(PI_HinCd)

            ' Both codes are trimmed before this test, so a code made only of spaces counts as
            ' blank.
            If PI_SoukoCd = "" OrElse PI_HinCd = "" Then
                'パラメータ設定不正
                ReturnCode = -150
                Exit Try
            End If

            '------------------------------------------------------------
            '納期明細と会計日付どちらを使用するか
            '------------------------------------------------------------
            If Trim(PI_NoukiMeisai) <> "" Then
                ' A non-blank delivery detail date takes priority over the accounting date and
                ' becomes the single cut-off date for all the queries below.
                wkYmd = PI_NoukiMeisai
            Else
                wkYmd = PI_KjnYmd
            End If

            '在庫マスタの使用を廃止し、倉庫品目マスタのみ使用する
            Rtn = FK11.Read_M53_SOUKO_HIN(PI_SoukoCd, PI_HinCd, wkM53, wkZaikoYouhi, PO_ErrMsg, 0)
            Select Case Rtn
                ' Results 0 and 15 both count as a usable warehouse-item record; any other value
                ' leaves -255 with the message filled in by the read.
                Case 0, 15
                    '条件に該当する在庫マスタのレコードが1件のみの場合
                    PO_GenZaiko.SaiteiZai = wkM53.SAITEI_ZAI
                    PO_GenZaiko.SaidaiZai = wkM53.SAIDAI_ZAI


                    ' New and order-with-sales modes leave HtuDataNo at 0. Other modes pass the
                    ' slip being corrected so its own open quantity is not counted twice.
                    Select Case m_Mode
                        Case MyMode.Add_1, MyMode.Add_2, MyMode.JyuDoujiHtu
                        Case Else
                            '自分を除く残数について割り出す
                            HtuDataNo = m_HtuOld.HDATA_NO
                    End Select

                    '②累計合計情報を取得する
                    Rtn = FK11.GetRuikeiSum(PI_SoukoCd, PI_HinCd, wkM53.ST_KAZN_YMD, wkYmd, _
                                            wkRuikeiSum, PO_ErrMsg, "", 0, True, "", 0)

                    ' Each later read stops the method with -255 on a negative result and keeps
                    ' the callee's message in PO_ErrMsg.
                    If Rtn < 0 Then
                        Exit Try
                    End If

                    '②-1　累計合計（元データから）を取得する
                    Rtn = FK11.GetRuikeiSum_Moto(PI_SoukoCd, PI_HinCd, wkM53.ST_KAZN_YMD, wkYmd, _
                                                  wkRuikeiSumMoto, PO_ErrMsg, "", 0)
                    If Rtn < 0 Then
                        Exit Try
                    End If

                    '②　発注済残数を読みこむ
                    Rtn = FK11.GetHtuZanSur(PI_SoukoCd, PI_HinCd, _
                                       wkYmd, wkYmd, _
                                       wkHtuZanSur, wkHtuZanJur, PO_ErrMsg, HtuDataNo, 0, 0)
                    If Rtn < 0 Then
                        Exit Try
                    End If

                    '②-1 在庫基幹　受注残数を読みこむ
                    Rtn = FK11.GetJyuZanSur(PI_SoukoCd, PI_HinCd, _
                                            wkJyuZanSur, wkJyuZanJur, PO_ErrMsg, 0, 0, 0, 0)
                    If Rtn < 0 Then
                        Exit Try
                    End If


                    '② 指定日の伝票明細行の発注残を取得する
                    Rtn = GetMeisaiHtuZanSur(PI_SoukoCd, PI_HinCd, wkYmd, MeisaiHtuZanSur, MeisaiHtuZanJur, PO_ErrMsg)

                    If Rtn < 0 Then
                        Exit Try
                    End If

                    '上記を加算する
                    wkHtuZanSur += MeisaiHtuZanSur
                    ' The open quantity and amount of the slip's own detail lines up to wkYmd are
                    ' added to the stored order balance before the stock figures are built.
                    wkHtuZanJur += MeisaiHtuZanJur


                    '③実在庫数＝在庫動態テーブル・実在庫数＋在庫動態テーブル・実売実在庫
                    PO_GenZaiko.JituSur = wkM53.ST_KAZN_SUR + wkRuikeiSum.SUR

                    '③実在庫金額＝在庫動態テーブル・実在庫金額＋在庫動態テーブル・実売実在庫
                    PO_GenZaiko.JituJur = wkM53.ST_KAZN_JUR + wkRuikeiSum.JUR


                    ' Free stock starts from the opening stock plus the cumulative total taken
                    ' from the source data. When gunyYUKOUZAIKO_KBN is Yes it adds outstanding
                    ' orders, and in every case it subtracts outstanding sales orders. Example:
                    ' opening 100, cumulative -30, orders 20+5, sales orders 40 gives 55, or 30
                    ' without the orders.
                    If gunyYUKOUZAIKO_KBN = FKDef.genmYukoZaikoKbn.Yes Then
                        '有効在庫扱い

                        '④有効在庫数＝在庫動態テーブル・初期在庫数＋累計合計（元データ）＋在庫物流累計・発注残数－在庫物流累計・受注残数
                        PO_GenZaiko.YukoSur = wkM53.ST_KAZN_SUR + _
                                              wkRuikeiSumMoto.SUR + _
                                              wkHtuZanSur - _
                                              wkJyuZanSur

                        '④有効在庫金額＝在庫動態テーブル・初期在庫数＋累計合計（元データ）＋在庫物流累計・発注残金額－在庫物流累計・受注残金額
                        PO_GenZaiko.YukoJur = wkM53.ST_KAZN_JUR + _
                                              wkRuikeiSumMoto.JUR + _
                                              wkHtuZanJur - _
                                              wkJyuZanJur
                    Else
                        '有効在庫に発注残を加算しない場合
                        '④有効在庫数＝在庫動態テーブル・初期在庫数＋累計合計（元データ）－在庫物流累計・受注残数
                        PO_GenZaiko.YukoSur = wkM53.ST_KAZN_SUR + _
                                              wkRuikeiSumMoto.SUR - _
                                              wkJyuZanSur

                        '④有効在庫金額＝在庫動態テーブル・初期在庫数＋累計合計（元データ）－在庫物流累計・受注残金額
                        PO_GenZaiko.YukoJur = wkM53.ST_KAZN_JUR + _
                                              wkRuikeiSumMoto.JUR - _
                                              wkJyuZanJur

                    End If
                    ' 0 is set only on the accepted path, after both actual and free stock are
                    ' filled in.
                    ReturnCode = 0

                Case Else
                    '-----------------------------------------
                    '上記以外の場合⇒エラー
                    '-----------------------------------------
            End Select


        Catch ex As Exception
            Dim st As New StackTrace(New StackFrame(0))
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try

        ' The error paths all leave their own code in ReturnCode, so a caller can tell -150 (blank
        ' codes) apart from -255 (read failure or exception).
        CalcGenZaiko = ReturnCode

    End Function


#End Region    '#Region "発注（入荷）専用"

End Class
