' Rebuilds the detail rows of m_JyuNew when an order is copied into a new one, and works out stock
' figures for a warehouse and product. The row helpers walk m_JyuNew.Bd by index, copy each row
' into a working variable, change it and store it back. They report status as an Integer that
' starts at -255 and becomes 0 on success, with any message in PO_ErrMsg. The two tax helpers add
' each ordinary row to AddToTotalByZeirit and take out rows whose LINE_NO is at or above
' FK01.gunyTAX_LAST_LINE_NO; both can then call CalcDenpyoZei so the header tax follows the rows.
' CalcSyukkaSurByJMeiSeq fills m_SyukkaByJMeiSeq with dated shipment sums from the database, and
' CalcGenZaikoLot combines stock master values with cumulative and outstanding quantities into
' PO_GenZaiko.
Imports FarPoint.Win.Spread
Imports FarPoint.Win
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports System.IO.StringReader
Imports GrapeCity.Win.Editors.Fields
Imports GrapeCity.Win.MultiRow
Imports System.Linq

Imports FKDef
Imports LornefenCommon

Imports FarPoint.Excel

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

    '-------------------------------------------------------------------------------
    ' モード
    '-------------------------------------------------------------------------------

    '-------------------------------------------------------------------------------
    ' コピー元のデータ
    '-------------------------------------------------------------------------------

    Private Function ReplaceDenku_ForGenkakeFlChanging(ByRef PO_ErrMsg As String) As Integer
        ' Sets every row's DENKU_CD to the code in its group that matches m_Target.GENKAKE_FL,
        ' then refreshes DENKU_RM from m_DenkuUriAll. It returns 0 on success and keeps -255 on
        ' any error, with PO_ErrMsg set. An unexpected code, or a code missing from m_DenkuUriAll,
        ' stops the loop: earlier rows are already rewritten and later rows are left as they were.
        Const ThisFuncName As String = "ReplaceDenku_ForGenkakeFlChanging"
        ReplaceDenku_ForGenkakeFlChanging = -255
        Dim ty As CLS_D06_Jyu.gtypJyuBd = New CLS_D06_Jyu.gtypJyuBd

        Try
            Dim chkFlg As Boolean
            Dim i As Integer

            '--------------------------------------------------------------------------------------
            ' 明細行の伝区が指定の条件に一致する場合、現掛区分に応じた条件に置き換える
            '--------------------------------------------------------------------------------------
            For iLine = 0 To m_JyuNew.Bd.Count - 1
                ' The row is copied into ty, edited, and stored back at the same index at the end
                ' of the pass, so the row count and order of m_JyuNew.Bd never change here.
                ty = m_JyuNew.Bd(iLine)
                chkFlg = False
                ' Each group of three codes maps to one member chosen by GENKAKE_FL. For example,
                ' a row with "430" becomes "420" when GENKAKE_FL is Cash, "430" when Mae and "410"
                ' for any other value, so the source row's own code only selects the group.
                Select Case ty.DENKU_CD
                    Case "410", "420", "430"
                        Select Case m_Target.GENKAKE_FL
                            Case FKDef.genmGenKakeFl.Cash
                                ty.DENKU_CD = "420"
                            Case FKDef.genmGenKakeFl.Mae
                                ty.DENKU_CD = "430"
                            Case Else
                                ty.DENKU_CD = "410"
                        End Select
                    Case "412", "422", "432"
                        Select Case m_Target.GENKAKE_FL
                            Case FKDef.genmGenKakeFl.Cash
                                ty.DENKU_CD = "422"
                            Case FKDef.genmGenKakeFl.Mae
                                ty.DENKU_CD = "432"
                            Case Else
                                ty.DENKU_CD = "412"
                        End Select
                    Case "413", "423", "433"
                        Select Case m_Target.GENKAKE_FL
                            Case FKDef.genmGenKakeFl.Cash
                                ty.DENKU_CD = "423"
                            Case FKDef.genmGenKakeFl.Mae
                                ty.DENKU_CD = "433"
                            Case Else
                                ty.DENKU_CD = "413"
                        End Select
                    ' Codes "490" and "491" keep their value but still go through the DENKU_RM
                    ' lookup below, because chkFlg stays False.
                    Case "490", "491"

                    Case "961", "971", "981"
                        Select Case m_Target.GENKAKE_FL
                            Case FKDef.genmGenKakeFl.Cash
                                ty.DENKU_CD = "971"
                            Case FKDef.genmGenKakeFl.Mae
                                ty.DENKU_CD = "981"
                            Case Else
                                ty.DENKU_CD = "961"
                        End Select

                        ' Rows in this group skip the m_DenkuUriAll lookup and get an empty
                        ' DENKU_RM instead.
                        chkFlg = True

                    ' Any code outside the listed groups stops the whole replacement with a system
                    ' error naming the code, and the function returns -255.
                    Case Else
                        PO_ErrMsg = "システムエラーです。" & vbCrLf _
                                & "複写元の伝票の明細に予期しない伝区「" & ty.DENKU_CD & "」が設定されています。"
                        GoTo err_exit

                End Select


                '--------------------------------------------------------------------------------------
                ' 伝票区分の取得
                '--------------------------------------------------------------------------------------
                If chkFlg = False Then
                    ' FK07_GetDenkuIdx gives -1 when the code has no entry in m_DenkuUriAll. That
                    ' case is treated as an error rather than leaving DENKU_RM blank.
                    i = FK07_GetDenkuIdx(m_DenkuUriAll, ty.DENKU_CD)
                    If i = -1 Then
                        PO_ErrMsg = "システムエラーです。" & vbCrLf _
                                  & "伝区マスタに伝区コード＝" & ty.DENKU_CD & "のレコードがありません。"
                        GoTo err_exit
                    Else
                        ty.DENKU_RM = m_DenkuUriAll(i).DENKU_RM
                    End If
                Else
                    ty.DENKU_RM = ""
                End If

                '--------------------------------------------------------------------------------------
                ' 取得した情報で「m_JyuNew」を更新
                '--------------------------------------------------------------------------------------
                m_JyuNew.Bd(iLine) = ty
            Next iLine

            ' Reached only when every row was mapped and looked up without error.
            ReplaceDenku_ForGenkakeFlChanging = 0

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is this method, so the message carries the exception
            ' text plus the declaring type and method name; the return value stays -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Exit Function

' Both GoTo paths land here with the result still -255 and PO_ErrMsg already filled.
err_exit:

    End Function

    ''' <summary>
    ''' After the tax processing setting changes, recomputes tax code, rate, unit price, amount and
    ''' taxes on every ordinary row and adds them to the per-rate totals. It then removes the tax
    ''' rows and recalculates the header tax. Returns 0 on success and -255 on exception.
    ''' </summary>
    Private Function ReCalcKinFields_ForTaxProcFlChanging(ByRef PO_ErrMsg As String) As Integer
        Const ThisFuncName As String = "ReCalcKinFields_ForTaxProcFlChanging"
        ReCalcKinFields_ForTaxProcFlChanging = -255

        Dim ty As CLS_D06_Jyu.gtypJyuBd = New CLS_D06_Jyu.gtypJyuBd

        Try
            PO_ErrMsg = ""

            ' Holds the indexes of tax rows found during the loop. They are removed only after the
            ' loop, so the loop's indexes stay aligned with the list while it is being read.
            Dim rowsToDel As List(Of Integer) = New List(Of Integer)


            ' 伝票最終明細よりも後にある明細：消費税明細
            For Ln = 0 To m_JyuNew.Bd.Count - 1
                ty = m_JyuNew.Bd.Item(Ln)

                ' Rows past the threshold get no recalculation at all; they are stored back
                ' unchanged and only their index is kept.
                If ty.LINE_NO >= FK01.gunyTAX_LAST_LINE_NO Then
                    '--------------------------------------------------------
                    ' 消費税明細の場合
                    '--------------------------------------------------------
                    '　現在の動作では、消費税明細以外の明細行の税処理区分と
                    '　消費税明細の税処理区分が同じになるため、消費税明細は
                    '　以外の明細行で税処理区分が「対象案件」以外の場合、常に削除する。
                    rowsToDel.Add(Ln)

                Else
                    '--------------------------------------------------------
                    ' 消費税明細を除く明細行の場合
                    '--------------------------------------------------------
                    If m_JyuOld.TAX_PROC_FL = FKDef.genmTaxProcFl.Nasi _
                        AndAlso m_JyuNew.TAX_PROC_FL <> FKDef.genmTaxProcFl.Nasi _
                        AndAlso ty.KAZEI_CD = "A9" Then
                        '//----------------------------------------------
                        '// (前回 非課税）＆（今回 内税）
                        '//----------------------------------------------
                        '// 画面の非課税区分は、相手先レコードから設定されるので置き換える
                        '//(注意)  品名マスタで登録された区分から設定しないと更新時に不整合が起きる
                        '//----------------------------------------------
                        ty.KAZEI_CD = ty.Hin_KAZEI_URICD
                    End If

                    '// (前回 非課税以外）＆（今回 非課税）
                    If m_JyuOld.TAX_PROC_FL <> FKDef.genmTaxProcFl.Nasi _
                        AndAlso m_JyuNew.TAX_PROC_FL = FKDef.genmTaxProcFl.Nasi Then
                        ' Every ordinary row becomes "A9" when switching into Nasi from any other
                        ' setting, whatever its earlier code. The opposite switch above restores
                        ' only rows whose code is "A9".
                        ty.KAZEI_CD = "A9"
                    End If

                    ' 課税区分名の再設定
                    ty.KAZEI_RM = m_KazeiUri(FK07_GetKazeiIdx(m_KazeiUri, ty.KAZEI_CD)).KAZEI_RM

                    ' The rate date is NOUKI_YMD when it holds anything but blanks, else
                    ' m_KjnDate.TaxKjnYmd, so rows with their own date can get a different rate
                    ' from FK14_GetZeirit.
                    Dim kjnYmd As String
                    If ty.NOUKI_YMD.Trim <> "" Then
                        kjnYmd = ty.NOUKI_YMD
                    Else
                        kjnYmd = m_KjnDate.TaxKjnYmd
                    End If

                    ' ZEIRIT is looked up only after KAZEI_CD is final, so a row just set to "A9"
                    ' gets the rate for "A9" on its date.
                    ty.ZEIRIT = FK14_GetZeirit(m_KazeiAll, ty.KAZEI_CD, kjnYmd)

                    '--------------------------------------------------------
                    ' 金額の再計算（外税／内税の切替時）
                    '--------------------------------------------------------
                    If g_CopySetting.Old_TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti AndAlso m_Target.TAX_PROC_FL <> FKDef.genmTaxProcFl.DenUti Then
                        '//----------------------------------------------
                        '//（前回 伝票内消費税）＆（今回 伝票内消費税以外）
                        '//----------------------------------------------
                        Dim cZeinuki As Decimal
                        Dim cZeiOnly As Decimal
                        ' The price change is decided from g_CopySetting.Old_TAX_PROC_FL against
                        ' m_Target.TAX_PROC_FL. COM07_CalcZeiOff splits TANKA at ZEIRIT in mode
                        ' Uti with m_Toksk.TAX_HSU_FL; TANKA takes cZeinuki and cZeiOnly is
                        ' dropped.
                        COM07_CalcZeiOff(ty.TANKA, ty.ZEIRIT, Com07.Com07_Zeikbn.Uti, m_Toksk.TAX_HSU_FL, cZeinuki, cZeiOnly)
                        ty.TANKA = cZeinuki

                        '//----------------------------------------------
                    ElseIf g_CopySetting.Old_TAX_PROC_FL <> FKDef.genmTaxProcFl.DenUti AndAlso m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                        '//----------------------------------------------
                        '//（前回 伝票内消費税以外）＆（今回 伝票内消費税）
                        '//----------------------------------------------
                        Dim cZeinuki As Decimal
                        Dim cZeiOnly As Decimal
                        ' In mode Soto the two outputs are added back together. For example, if
                        ' the call returns 1000 and 100, TANKA becomes 1100. When neither branch
                        ' applies, TANKA is kept as it was.
                        COM07_CalcZeiOff(ty.TANKA, ty.ZEIRIT, Com07.Com07_Zeikbn.Soto, m_Toksk.TAX_HSU_FL, cZeinuki, cZeiOnly)
                        ty.TANKA = cZeinuki + cZeiOnly

                    End If

                    '--------------------------------------------------------
                    ' 計算ルールを適用
                    '--------------------------------------------------------
                    ' 計算ルールを適用：単価、金額 ===============================================
                    Call AutoCalc_Kin(ty.JUR, ty.TANKA_FL, ty.CASE_SUR, ty.SUR, _
                                        ty.TANKA, m_Toksk.KNG_HSU_FL, ty.KIN _
                                        )

                    ' 計算ルールを適用：課税額、内消費税額、外消費税額 ==========================
                    Call AutoCalc_LineZei(ty.KIN, m_Target.TAX_PROC_FL, m_Toksk.TAX_HSU_FL, ty.ZEIRIT, ty.ZEIOFF, ty.ZEI)

                    ' AutoCalc_Kin must run before AutoCalc_LineZei because the second call
                    ' derives ZEIOFF and ZEI from the KIN the first one just set. IKKATUZEI is
                    ' zeroed on every ordinary row before the row is added to the totals.
                    ty.IKKATUZEI = 0

                    '--------------------------------------------------------
                    ' 伝票全体積み上げ額リスト作成
                    '--------------------------------------------------------
                    AddToTotalByZeirit(ty.KAZEI_CD, ty.KAZEI_RM, ty.ZEIRIT, _
                                        ty.KIN, ty.ZEIOFF, ty.ZEI)

                End If

                ' Ordinary rows now carry the new code, rate, price and amounts, already counted
                ' in the totals; tax rows go back unchanged until removal.
                m_JyuNew.Bd(Ln) = ty

            Next

            If rowsToDel.Count > 0 Then
                ' Deleting from the highest queued index down keeps lower indexes valid. With
                ' rowsToDel = {5, 6}, removing 6 first leaves row 5 in place; removing 5 first
                ' would shift the old row 6 to index 5, so RemoveAt(6) would hit the wrong row or
                ' fail.
                For i As Integer = rowsToDel.Count - 1 To 0 Step -1
                    m_JyuNew.Bd.RemoveAt(rowsToDel(i))
                Next


            End If

            ' 伝票ヘッド部の消費税再計算
            Call CalcDenpyoZei(False)

            ' CalcDenpyoZei(False) runs once, after every ordinary row has been added to the
            ' totals and the tax rows are gone; reaching here returns 0.
            ReCalcKinFields_ForTaxProcFlChanging = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Exit Function

    End Function

    ''' <summary>
    ''' Prepares copied rows for a new order. It refreshes GenTnk_Standard and line taxes on
    ''' ordinary rows, adds them to the per-rate totals, moves tax rows from m_JyuNew.Bd into
    ''' m_TaxLineOldData, and reports through PO_ExistTaxLine whether any tax rows were found.
    ''' </summary>
    Private Function PullOutTaxInfoFromBdList_ForCopyAdd(ByRef PO_ExistTaxLine As Boolean, ByRef PO_ErrMsg As String) As Integer
        Const ThisFuncName As String = "PullOutTaxInfoFromBdList_ForCopyAdd"
        PullOutTaxInfoFromBdList_ForCopyAdd = -255

        Dim ty As CLS_D06_Jyu.gtypJyuBd = New CLS_D06_Jyu.gtypJyuBd

        Try
            PO_ExistTaxLine = False
            PO_ErrMsg = ""

            Dim rowsToDel As List(Of Integer) = New List(Of Integer)

            ' 伝票最終明細よりも後にある明細：消費税明細
            For LineCnt As Integer = 0 To m_JyuNew.Bd.Count - 1
                ty = m_JyuNew.Bd.Item(LineCnt)

                ' Tax rows are found by the same LINE_NO threshold. Ordinary rows keep KIN and
                ' TANKA as copied; they only get GenTnk_Standard from Hin_HGEN_TNK_NUKI plus fresh
                ' ZEIOFF and ZEI from AutoCalc_LineZei.
                If ty.LINE_NO >= FK01.gunyTAX_LAST_LINE_NO Then
                    '--------------------------------------------------------
                    ' 消費税明細の場合は後で取り出すためにキーだけ保持
                    '--------------------------------------------------------
                    rowsToDel.Add(LineCnt)

                Else
                    '--------------------------------------------------------
                    ' 金額の再計算
                    '--------------------------------------------------------
                    ty.GenTnk_Standard = ty.Hin_HGEN_TNK_NUKI

                    ' 計算ルールを適用：課税額、内消費税額、外消費税額
                    AutoCalc_LineZei(ty.KIN, m_Target.TAX_PROC_FL, m_Toksk.TAX_HSU_FL, ty.ZEIRIT, ty.ZEIOFF, ty.ZEI)

                    '--------------------------------------------------------
                    ' 伝票全体積み上げ額リスト作成
                    '--------------------------------------------------------
                    AddToTotalByZeirit(ty.KAZEI_CD, ty.KAZEI_RM, ty.ZEIRIT, ty.KIN, ty.ZEIOFF, ty.ZEI)


                End If

                ' Tax rows are stored back unchanged here and are moved out after the loop.
                m_JyuNew.Bd(LineCnt) = ty

            Next

            If rowsToDel.Count > 0 Then
                ' 消費税明細が存在する場合の処理
                PO_ExistTaxLine = True

                ' Walking rowsToDel backwards keeps the queued indexes valid during RemoveAt. It
                ' also appends the tax rows to m_TaxLineOldData highest index first. This method
                ' adds to that list but does not clear it.
                For i As Integer = rowsToDel.Count - 1 To 0 Step -1
                    Dim rtn As CLS_D06_Jyu.gtypJyuBd = New CLS_D06_Jyu.gtypJyuBd
                    rtn = m_JyuNew.Bd.Item(rowsToDel(i))
                    m_TaxLineOldData.Add(rtn)

                    '(消費税明細の向こう詰め処理)
                    m_JyuNew.Bd.RemoveAt(rowsToDel(i))

                Next
            End If


            ' 伝票ヘッド部の消費税再計算
            If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                '--------------------------------------------------------
                ' 伝票内消費税の場合のみ
                ' (消費税明細の取り出し処理)
                '--------------------------------------------------------
                Call CalcDenpyoZei(False)

            End If

            ' The header tax is recalculated only when m_Target.TAX_PROC_FL is DenUti; for any
            ' other setting no header recalculation happens, and 0 is still returned.
            PullOutTaxInfoFromBdList_ForCopyAdd = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Exit Function

    End Function

    ''' <summary>
    ''' 複写時にコピーしてはいけない情報を初期化する
    ''' </summary>
    '''<param name="PO_ErrMsg">エラーメッセージ</param>
    '''<returns>0:正常　0以外:エラー</returns>
    Private Function ClearBd_ForCopyAdd(ByRef PO_ErrMsg As String) As Integer
        ' Works on m_JyuNew.Bd in place. It resets row keys, lot, shipment, relay, order link and
        ' audit fields, but keeps amount, quantity and price fields such as TANKA, KIN and SUR.
        ' CNTER is set to -1 rather than 0.
        Const ThisFuncName As String = "ClearBd_ForCopyAdd"

        ClearBd_ForCopyAdd = -255

        Dim ty As CLS_D06_Jyu.gtypJyuBd = New CLS_D06_Jyu.gtypJyuBd

        Try

            PO_ErrMsg = ""

            For i As Integer = 0 To m_JyuNew.Bd.Count - 1
                ty = m_JyuNew.Bd(i)

                ty.JMEI_SEQ = 0                         ' 明細SEQ
                ty.MDATA_NO = 0                         ' M32_SHIRE_SIRE.得意先データNO
                ty.MIT_NO = ""                          ' M32_SHIRE_SIRE.問い合わせＮＯ
                ty.LOT_RENBAN = 0                       ' ロット連番
                ty.LOT_NO = ""                          ' 在庫ロット番号
                ty.SELL_BY_YMD = ""
                ty.LOT_IN_YMD = ""                      ' ロット入荷日

                ty.SYUKKA_FL = FKDef.genmSyukkaFl.Mi    ' 出荷済みフラグ
                ty.TRK_YMD = ""                         ' 登録日時
                ty.MNT_YMD = ""                         ' 更新日時
                ty.CHG_YMD = ""                         ' 変更日時
                ty.INPMAN = ""                          ' 入力担当者
                ty.CNTER = -1                           ' 貸出先

                ty.SyukkaCnt = 0                        ' 出荷回数
                ty.SyukkaSur = 0                        ' 出荷済み数量
                ty.SyukkaKin = 0                        ' 出荷金額

                ty.RelayHtuMeiCnt = 0                   ' リレー発注明細数
                ty.RelaySirMeiCnt = 0                   ' リレー仕入明細数
                ty.RelayPrdDenCnt = 0                   ' リレー製造伝票数

                ty.HDATA_NO = 0                         '発注データNO
                ty.HTU_NO = ""                          '発注一連No

                ty.MMEI_SEQ_for_JyuSumiFlUpd = 0        '受注済フラグの更新用にセットする相手取引数量マスタ№の退避エリア

                m_JyuNew.Bd(i) = ty

            Next

            ClearBd_ForCopyAdd = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Exit Function

    End Function

    ''' <summary>
    ''' Zeroes every price, amount and tax field on all rows, in both home and foreign currency,
    ''' while quantities and codes stay as they are. On exception PO_ErrMsg is filled and -255
    ''' returned.
    ''' </summary>
    Private Function ClearBdKin_ForCopyAdd_ByChangTukaCd(ByRef PO_ErrMsg As String) As Integer
        Const ThisFuncName As String = "ClearBdKin_ForCopyAdd_ByChangTukaCd"

        ClearBdKin_ForCopyAdd_ByChangTukaCd = -255

        ' 通貨コードにより再計算（金額系の初期化）
        Dim ty As CLS_D06_Jyu.gtypJyuBd = New CLS_D06_Jyu.gtypJyuBd

        Try

            PO_ErrMsg = ""

            For i As Integer = 0 To m_JyuNew.Bd.Count - 1
                ty = m_JyuNew.Bd(i)

                ty.TANKA = 0
                ty.KIN = 0              ' 金額（自国通貨単位）
                ty.ZEIOFF = 0           ' 外消費税額
                ty.ZEI = 0              ' 内消費税額
                ty.IKKATUZEI = 0        ' 一括消費税額

                ty.GAI_TANKA = 0        ' 外貨単価
                ty.GAI_KIN = 0          ' 外貨金額

                m_JyuNew.Bd(i) = ty
            Next

            ClearBdKin_ForCopyAdd_ByChangTukaCd = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Exit Function

    End Function

    ''' <summary>
    ''' Converts each row's foreign amounts to home currency with m_JyuNew.RATE. GAI_TANKA and
    ''' GAI_KIN must already be set; rows zeroed by ClearBdKin_ForCopyAdd_ByChangTukaCd come out as
    ''' 0.
    ''' </summary>
    Private Function RecalcBdKin_ForCopyAdd_ByChangRate(ByRef PO_ErrMsg As String) As Integer
        Const ThisFuncName As String = "RecalcBdKine_ForCopyAdd_ByChangRate"

        RecalcBdKin_ForCopyAdd_ByChangRate = -255

        ' レートにより再計算
        Dim ty As CLS_D06_Jyu.gtypJyuBd = New CLS_D06_Jyu.gtypJyuBd

        Try

            PO_ErrMsg = ""

            For i As Integer = 0 To m_JyuNew.Bd.Count - 1
                ty = m_JyuNew.Bd(i)

                ' TANKA keeps FK01.gKetaTANKA_SYOSU_DISP decimal places, while KIN is rounded to
                ' whole units; both use m_Toksk.KNG_HSU_FL. For GAI_KIN 12.5 at RATE 150.3, the
                ' product 1878.75 becomes 1878 or 1879 depending on that setting.
                ty.TANKA = COM07_RoundDecimal(ty.GAI_TANKA * m_JyuNew.RATE, FK01.gKetaTANKA_SYOSU_DISP, m_Toksk.KNG_HSU_FL, False)
                ty.KIN = COM07_RoundDecimal(ty.GAI_KIN * m_JyuNew.RATE, 0, m_Toksk.KNG_HSU_FL, False)
                ' ZEIOFF is set equal to KIN and ZEI is left as it was, so the tax split is not
                ' recalculated here.
                ty.ZEIOFF = ty.KIN

                m_JyuNew.Bd(i) = ty
            Next

            RecalcBdKin_ForCopyAdd_ByChangRate = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

        Exit Function

    End Function

    '***********************************************************************************
    '機能：指定された条件に合致する明細行の明細Noを元に、一連Noにより集約した場合の
    '      出荷数量または出荷金額を求める。
    '
    '戻値：0以外（エラーコード）
    '
    '備考：
    '***********************************************************************************
    Private Function CalcSyukkaSurByJMeiSeq(ByRef PO_ErrMsg As String) As Integer
        ' Rebuilds m_SyukkaByJMeiSeq with one entry per eligible row of m_JyuNew.Bd. Each entry
        ' holds the row's JMEI_SEQ and a list of URI_SUR and URI_JUR sums grouped by sales date.
        ' Returns 0 on success and -255 on a failed read or an exception.
        Const ThisFuncName As String = "CalcSyukkaSurByJMeiSeq"
        CalcSyukkaSurByJMeiSeq = -255

        Dim errCode As Com01Def.Com01Err
        Dim strSQL As String
        Dim dsTmp As DataSet = Nothing

        Dim tyUriYmd As typSyukkaByUriYmd = New typSyukkaByUriYmd
        Dim tyJMeiSeq As typSyukkaByJMeiSeq = New typSyukkaByJMeiSeq

        Dim ln As Integer
        Dim J As Integer

        Try

            PO_ErrMsg = ""
            ' Cleared first so entries from an earlier call never mix with this one, even when
            ' there are no rows.
            m_SyukkaByJMeiSeq.Clear()

            If m_JyuNew.Bd.Count > 0 Then

                For ln = 0 To m_JyuNew.Bd.Count - 1
                    ' DENKU_CD is trimmed before matching. Rows with "412", "422" or "490" get no
                    ' entry at all, so m_SyukkaByJMeiSeq can have fewer entries than m_JyuNew.Bd
                    ' has rows.
                    Select Case Trim(m_JyuNew.Bd(ln).DENKU_CD)
                        Case "412", "422", "490"
                            '//---------------------------------------------------------
                            '// 同梱・消費税明細行はコピーしない
                            '//---------------------------------------------------------
                            '// 消費税明細行は数量・単価のコピーないため

                        Case Else
                            ' tyJMeiSeq is reused for every row and reinitialized before each one.
                            tyJMeiSeq.Initialize()
                            tyJMeiSeq.JMEI_SEQ = m_JyuNew.Bd(ln).JMEI_SEQ   ' キー

                            strSQL = ""
                            strSQL &= "SELECT "
                            strSQL &= " UH.DEN_YMD, "
                            strSQL &= " SUM(JSR.URI_SUR) AS URI_SUR, "
                            strSQL &= " SUM(JSR.URI_JUR) AS URI_JUR "
                            strSQL &= "FROM "
                            strSQL &= " D08_JYU_SYUKKA AS JSR "
                            strSQL &= " INNER JOIN D11_URI_HD AS UH ON "
                            strSQL &= "   UH.DATA_NO = JSR.URI_DATA_NO AND  "
                            ' Single quotes in the company code are doubled before it goes into
                            ' the SQL text; JDATA_NO and JMEI_SEQ are inserted as plain numbers.
                            strSQL &= "   UH.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
                            strSQL &= "WHERE "
                            strSQL &= " JSR.JDATA_NO = " & m_JyuNew.JDATA_NO & " AND "
                            strSQL &= " JSR.JMEI_SEQ = " & m_JyuNew.Bd(ln).JMEI_SEQ & " AND "
                            strSQL &= " JSR.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
                            ' Shipments for one row are summed per UH.DEN_YMD and returned in
                            ' ascending date order, so Syukka lists dates oldest first. Three
                            ' shipments spread over two dates give two entries.
                            strSQL &= "GROUP BY "
                            strSQL &= " UH.DEN_YMD "
                            strSQL &= "ORDER BY "
                            strSQL &= " UH.DEN_YMD "

                            dsTmp = New DataSet
                            errCode = FK01.gcnnMain.ExecuteAdapter(strSQL, dsTmp, "")
                            Select Case errCode
                                ' Ok and Inv both count as a successful read, and Tables(0) is
                                ' read after either. Any other code leaves through err_exit with
                                ' -255, and the Finally block still disposes dsTmp on the way out.
                                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                                Case Else
                                    PO_ErrMsg = "受注出荷履歴、売上データヘッダの読み込みに失敗しました。"
                                    GoTo err_exit

                            End Select

                            If dsTmp.Tables(0).Rows.Count > 0 Then
                                For J = 0 To dsTmp.Tables(0).Rows.Count - 1
                                    tyUriYmd.Initialize()
                                    ' DEN_YMD is converted to String and trimmed; URI_SUR and
                                    ' URI_JUR are assigned from the grouped sums as returned.
                                    tyUriYmd.URI_YMD = CStr(dsTmp.Tables(0).Rows(J)("DEN_YMD")).Trim
                                    tyUriYmd.URI_SUR = dsTmp.Tables(0).Rows(J)("URI_SUR")
                                    tyUriYmd.URI_JUR = dsTmp.Tables(0).Rows(J)("URI_JUR")
                                    tyJMeiSeq.Syukka.Add(tyUriYmd)
                                Next

                            End If

                            ' The entry is added even when the query returned no rows, so every
                            ' row that is not excluded has an entry, possibly with an empty Syukka
                            ' list.
                            m_SyukkaByJMeiSeq.Add(tyJMeiSeq)

                            ' Setting dsTmp to Nothing after Dispose keeps the Finally block from
                            ' disposing the same set a second time.
                            dsTmp.Dispose() : dsTmp = Nothing

                    End Select


                Next

            End If

            CalcSyukkaSurByJMeiSeq = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Errors raised by Dispose are swallowed so they cannot replace the function's result.
            Try
                If dsTmp IsNot Nothing Then
                    dsTmp.Dispose()
                    dsTmp = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

' Reached only after a failed read; the result is still -255.
err_exit:

    End Function

    ''' <summary>
    ''' Fills PO_GenZaiko with stock limits, actual stock and available stock for one warehouse and
    ''' product up to a date. PI_LotRen 0 selects product-level sums, and any other value selects
    ''' lot-level sums. Returns 0 on success, -150 when PI_SoukoCd or PI_HinCd is blank after
    ''' trimming, and -255 otherwise.
    ''' </summary>
    Private Function CalcGenZaikoLot(ByVal PI_SoukoCd As String,
                                     ByVal PI_HinCd As String,
                                     ByVal PI_LotRen As Integer,
                                     ByVal PI_KjnYmd As String,
                                     ByVal PI_NoukiMeisai As String,
                                     ByRef PO_GenZaiko As FKDef_input.typDef_input_GenZaiko,
                                     ByRef PO_ErrMsg As String) As Integer

        Dim zaikoYouhi As FKDef.genmZaikoYouhi
        CalcGenZaikoLot = -255
        Dim rtn As Integer

        Dim zlm As FK11.gtypFK11ZaikoM = New FK11.gtypFK11ZaikoM
        Dim ruikeiDenp As String = ""
        Dim ruikeiSumTan As FK11.gtypFK11RuikeiSum = New FK11.gtypFK11RuikeiSum
        Dim ruikeiSumMoto As FK11.gtypFK11RuikeiSum = New FK11.gtypFK11RuikeiSum
        Dim zanH As Decimal = 0
        Dim zanTanI As Decimal = 0
        Dim zanJ As Decimal = 0
        Dim zanJurTanI As Decimal = 0
        Dim JyuDataNo As Integer = 0
        Dim zanJMei As Decimal = 0
        Dim zanJurTanIMei As Decimal = 0


        Try
            PO_ErrMsg = ""
            ' PO_GenZaiko is reset before any check, so a failing call leaves it initialized
            ' rather than holding values from a previous call.
            PO_GenZaiko.Initialize()

            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_HinCd = Trim(PI_HinCd)
            If PI_SoukoCd = "" OrElse PI_HinCd = "" Then
                CalcGenZaikoLot = -150
                GoTo err_exit
            End If

            ' The end date for all cumulative and outstanding lookups is PI_NoukiMeisai when it is
            ' not blank, else PI_KjnYmd; the start date is the master's ST_KAZN_YMD.
            If Trim(PI_NoukiMeisai) <> "" Then
                ruikeiDenp = PI_NoukiMeisai 
            Else
                ruikeiDenp = PI_KjnYmd   
            End If

            '----------------------------------------------------------------------------------------
            ' 倉庫品別在庫マスタ(FK11）より、対象在庫を参照する
            '----------------------------------------------------------------------------------------
            rtn = FK11.Read_M53_SOUKO_HIN(PI_SoukoCd, PI_HinCd, zlm, zaikoYouhi, PO_ErrMsg, 0D)
            Select Case rtn
                ' Results 0 and 15 from Read_M53_SOUKO_HIN are both accepted; any other result
                ' jumps to err_exit with -255.
                Case 0, 15
                    '----------------------------------------------------------------------------------------
                    ' 期初在庫，最低在庫数などの設定
                    '----------------------------------------------------------------------------------------
                    PO_GenZaiko.SaiteiZai = zlm.SAITEI_ZAI
                    PO_GenZaiko.SaidaiZai = zlm.SAIDAI_ZAI

                    '----------------------------------------------------------------------------------------
                    ' 対象ロットの在庫数算出
                    '----------------------------------------------------------------------------------------
                    Select Case m_Mode
                        ' In Add_1 and Add_2, JyuDataNo stays 0; in every other mode it is
                        ' m_JyuOld.JDATA_NO, which is passed on to FK11.GetJyuZanSur.
                        Case FRM_D06_001.MyMode.Add_1, FRM_D06_001.MyMode.Add_2
                            ' MODE_ADD_1およびMODE_ADD_2の場合
                        Case Else
                            JyuDataNo = m_JyuOld.JDATA_NO
                    End Select


                    ' ruikeiSumTan is always fetched, but it only feeds JituSur and JituJur when
                    ' PI_LotRen is 0.
                    rtn = FK11.GetRuikeiSum(PI_SoukoCd, PI_HinCd, zlm.ST_KAZN_YMD, ruikeiDenp, ruikeiSumTan, PO_ErrMsg, "", 0, True, "", 0)
                    If rtn < 0 Then GoTo err_exit

                    ' Either branch fills ruikeiSumMoto, which the available-stock formulas use in
                    ' both lot cases.
                    If PI_LotRen = 0 Then
                        ' ロット連番0の場合
                        ' 単一明細から入力時に計算に使用
                        rtn = FK11.GetRuikeiSum_Moto(PI_SoukoCd, PI_HinCd, zlm.ST_KAZN_YMD, ruikeiDenp, ruikeiSumMoto, PO_ErrMsg, "", 0)
                    Else
                        ' ロット連番指定の場合
                        ' ロット単位の入力または修正時に計算に使用
                        ' 修正時はロット連番：0を使用すると現在の明細を自身が参照してしまう
                        ' 具体的に言うと現在の入荷数を入荷済み数量額から引いてしまう
                        rtn = FK11.GetRuikeiSumLot(PI_SoukoCd, PI_HinCd, PI_LotRen, zlm.ST_KAZN_YMD, ruikeiDenp, ruikeiSumMoto, PO_ErrMsg, "", 0, True)
                    End If
                    If rtn < 0 Then GoTo err_exit

                    ' 発注残数
                    ' 次の機能にて処理済みのため移行（冗長になるため）
                    ' Read_Moto_CheckKakedashi_Lot
                    rtn = FK11.GetHtuZanSur(PI_SoukoCd, PI_HinCd, ruikeiDenp, ruikeiDenp, zanH, zanTanI, PO_ErrMsg, 0, 0, 0)
                    ' GetHtuZanSur receives ruikeiDenp for both of its date arguments and fills
                    ' zanH and zanTanI. Any FK11 call returning a negative value ends the
                    ' calculation with -255.
                    If rtn < 0 Then GoTo err_exit

                    '// 出荷元別受注残Hd
                    rtn = FK11.GetJyuZanSur(PI_SoukoCd, PI_HinCd, zanJ, zanJurTanI, PO_ErrMsg, JyuDataNo, 0, 0, PI_LotRen)
                    If rtn < 0 Then GoTo err_exit

                    ' 出荷元別受注残Bd
                    ' 受注データで、在庫に連動して数量を扱うケースを考慮
                    rtn = GetMeisaiJyuZanSur(PI_SoukoCd, PI_HinCd, ruikeiDenp, zanJMei, zanJurTanIMei, PO_ErrMsg, PI_LotRen)
                    If rtn < 0 Then GoTo err_exit

                    ' Outstanding figures from GetJyuZanSur and GetMeisaiJyuZanSur are summed, so
                    ' zanJ and zanJurTanI hold both parts before available stock is derived.
                    zanJ += zanJMei
                    zanJurTanI += zanJurTanIMei

                    '----------------------------------------------------------------------------------------
                    ' 実質在庫数算出
                    '----------------------------------------------------------------------------------------
                    If PI_LotRen = 0 Then
                        ' ロット連番0の結果をセットします
                        PO_GenZaiko.JituSur = zlm.ST_KAZN_SUR + ruikeiSumTan.SUR
                        ' Actual stock is the ST_KAZN values plus the sums from ST_KAZN_YMD to
                        ' ruikeiDenp: taken from ruikeiSumTan for PI_LotRen 0 and from
                        ' ruikeiSumMoto otherwise.
                        PO_GenZaiko.JituJur = zlm.ST_KAZN_JUR + ruikeiSumTan.JUR
                    Else
                        ' ロット連番指定の結果をセットします
                        PO_GenZaiko.JituSur = zlm.ST_KAZN_SUR + ruikeiSumMoto.SUR
                        PO_GenZaiko.JituJur = zlm.ST_KAZN_JUR + ruikeiSumMoto.JUR
                    End If

                    '----------------------------------------------------------------------------------------
                    ' 有効在庫数算出
                    '----------------------------------------------------------------------------------------
                    '----------------------------------------------------------------------------------------
                    ' 受注引当と発注残の有効在庫算入フラグがともに"有効"である場合
                    ' 有効在庫数計算時に発注残を考慮します。
                    '----------------------------------------------------------------------------------------
                    If PI_LotRen = 0 And gunyYUKOUZAIKO_KBN = genmYukoZaikoKbn.Yes Then ' 2012/04/17 ADD yukoukbn
                        ' Take ST_KAZN_SUR 100, ruikeiSumMoto.SUR 20, zanH 30 and zanJ 50. This
                        ' branch gives YukoSur 100 + 20 + 30 - 50 = 100, while the other branch
                        ' gives 70 because zanH is not added there.
                        PO_GenZaiko.YukoSur = zlm.ST_KAZN_SUR + ruikeiSumMoto.SUR + zanH - zanJ
                        PO_GenZaiko.YukoJur = zlm.ST_KAZN_JUR + ruikeiSumMoto.JUR + zanTanI - zanJurTanI
                    Else
                        ' 在庫処理モードが単一明細モード以外の場合
                        ' 2010/02/24 RQ257 処理を統合・統一します ST_KAZN_SUR　を含むことが正
                        ' zanG 発注量がパラメータとして渡ってきていないので条件から外す
                        PO_GenZaiko.YukoSur = zlm.ST_KAZN_SUR + ruikeiSumMoto.SUR - zanJ
                        PO_GenZaiko.YukoJur = zlm.ST_KAZN_JUR + ruikeiSumMoto.JUR - zanJurTanI
                    End If

                    ' Success is set only inside the accepted-result branch, after every lookup
                    ' has returned a non-negative value.
                    CalcGenZaikoLot = 0

                Case Else
                    GoTo err_exit

            End Select

' The label sits inside the Try, so GoTo err_exit skips the remaining steps and the function ends
' with the last result set: -150 for blank keys, -255 otherwise.
err_exit:

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

End Class
