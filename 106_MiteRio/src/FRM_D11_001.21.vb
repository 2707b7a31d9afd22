' Works out actual and available stock for one warehouse and item code by combining the stored
' start balance and cumulative sums read through FK11 with the rows still open on the spd1_Main
' grid. CalcGenZaiko drives the work: it reads the start record, fetches cumulative, allocated and
' order-remainder sums, and subtracts or adds the grid totals returned by GetMeisaiUriSur and
' GetMeisaiJyuZanSur. GetMeisaiJyuZanSur also fills a list of grid detail keys that CalcGenZaiko
' hands to FK11.GetJyuZanSur, so the two helpers must run in that order. Each grid scan walks
' records of m_SpdInfo.DanSuu rows and leaves out the block being added. Every method returns 0 on
' success, keeps -255 on failure and puts any exception text in the error message.
Option Strict Off
Option Explicit On

Partial Public Class FRM_D11_001
    Inherits MiteRio.FRM_COM01_001

#Region "変数定義"

    ''' <summary>
    ''' 現在庫数量取得
    ''' </summary>
    ''' <param name="PI_SoukoCd">(INPUT)倉庫コード</param>
    ''' <param name="PI_HinCd">(INPUT)品コード</param>
    ''' <param name="PI_KjnYmd">(INPUT)基準年月日(YYYYMMDD)</param>
    ''' <param name="PO_GenZaiko">(OUTPUT)現在庫情報</param>
    ''' <param name="PO_ErrMsg"> 成功時 空文字
    '''                          失敗時 エラーメッセージ</param>
    ''' <returns> 0   :成功
    '''          その他:失敗</returns>
    ''' <remarks></remarks>
    Private Function CalcGenZaiko(PI_SoukoCd As String, PI_HinCd As String, PI_KjnYmd As String, ByRef PO_GenZaiko As FKDef_input.typDef_input_GenZaiko, ByRef PO_ErrMsg As String) As Integer

        Dim MP2 As FKDef.genmZaikoYouhi
        ' Stays -255 unless every step succeeds, so any Exit Try or caught exception returns
        ' non-zero to the caller.
        Dim wRet As Integer = -255
        '------------ST残---------------
        Dim wStZan As FK11.gtypFK11ZaikoM = Nothing
        Dim wStRet As Integer
        '------------累計---------------
        Dim nouZaiRuikeiInfo As FK11.gtypFK11RuikeiSum = Nothing
        Dim RuikeiInfo As FK11.gtypFK11RuikeiSum = Nothing
        Dim HikiattezumiSur As Decimal = Decimal.Zero
        Dim HikiattezumiJur As Decimal = Decimal.Zero
        Dim DataNo As Integer = 0
        '------------明細---------------
        Dim UriSur As Decimal = Decimal.Zero
        Dim UriJur As Decimal = Decimal.Zero
        '
        Dim JyuSur As Decimal = Decimal.Zero
        Dim JyuJur As Decimal = Decimal.Zero

        'EXCEL退避用 20131206
        Dim TaihiSur As Decimal = Decimal.Zero
        Dim TaihiJur As Decimal = Decimal.Zero

        '受払除外明細情報
        Dim JogaiJyuMeisai As New List(Of FK11.gtypFK11JogaiMeisai)
        Try


            'エラーメッセージ初期化
            PO_ErrMsg = ""
            ' The output is reset before validation, so a caller that gets a failure code still
            ' holds an initialized structure.
            PO_GenZaiko.Initialize()
            'パラメータチェック
            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_HinCd = Trim(PI_HinCd)

            ' Both codes are compared after trimming, so an all-blank code fails with -150 before
            ' any read is made.
            If PI_SoukoCd = "" OrElse PI_HinCd = "" Then
                'エラーの場合はエラーメッセージ
                wRet = -150
                Exit Try
            End If

            ' PO_ErrMsg goes in ByRef, so on a failed read the caller sees whatever message the
            ' read left there.
            wStRet = FK11.Read_M53_SOUKO_HIN(PI_SoukoCd, PI_HinCd _
                                           , wStZan, MP2, PO_ErrMsg _
                                           , 0D)

            ' Code 0 (found) and code 15 (no record) both go on with the calculation. Any other
            ' code, negatives included, leaves the method with -255.
            Select Case wStRet
                Case 0
                Case 15 '該当なしはデフォルト値を設定する。
                Case Else
                    Exit Try
            End Select

            ' Minimum and maximum stock come straight from the start record and are set even if a
            ' later step fails.
            PO_GenZaiko.SaiteiZai = wStZan.SAITEI_ZAI
            PO_GenZaiko.SaidaiZai = wStZan.SAIDAI_ZAI

            '20160404
            '納品の場合は登録中の期間を含む
            Select Case m_Mode
                ' In either add mode DataNo stays 0. In any other mode the DATA_NO of m_UriOld is
                ' passed to both cumulative sums.
                Case MyMode.Add_1, MyMode.Add_2
                Case Else
                    DataNo = m_UriOld.DATA_NO
            End Select
            '納品の場合は登録中の期間を含む
            wStRet = FK11.GetRuikeiSum(PI_SoukoCd, PI_HinCd, wStZan.ST_KAZN_YMD, PI_KjnYmd, nouZaiRuikeiInfo, PO_ErrMsg, "5", DataNo, True, "", 0)
            ' Only a negative code counts as failure here, while the GetMeisaiJyuZanSur check
            ' below demands exactly 0.
            If wStRet < 0 Then
                Exit Try
            End If

            '元納品書の情報を削除するため
            wStRet = FK11.GetRuikeiSum_Moto(PI_SoukoCd, PI_HinCd, wStZan.ST_KAZN_YMD, PI_KjnYmd, RuikeiInfo, PO_ErrMsg, "5", DataNo)
            ' The two cumulative sums go to different outputs: nouZaiRuikeiInfo feeds actual stock
            ' only, and RuikeiInfo feeds available stock only.
            If wStRet < 0 Then
                Exit Try
            End If

            '在庫拘束帳が除外した時の、現在庫計算(明細からだと２０１１年４月以降になったら時間がかかる)
            wStRet = FK11.GetHtuZanSur(PI_SoukoCd, PI_HinCd, PI_KjnYmd, PI_KjnYmd, HikiattezumiSur, HikiattezumiJur, PO_ErrMsg, 0, 0, 0)
            ' PI_KjnYmd is passed as both date arguments. The allocated totals are used only when
            ' FK01.gunyYUKOUZAIKO_KBN is Yes.
            If wStRet < 0 Then
                Exit Try
            End If

            '基準年月日時点の受注を計算
            wStRet = GetMeisaiJyuZanSur(PI_SoukoCd, PI_HinCd, JyuSur, JyuJur, JogaiJyuMeisai, PO_ErrMsg)
            ' Must run before GetJyuZanSur, because it clears and refills JogaiJyuMeisai.
            If wStRet <> 0 Then
                Exit Try
            End If

            ' TaihiSur and TaihiJur receive the stored order remainder without the listed grid
            ' details. The grid's own remainder is then added on the next lines.
            wStRet = FK11.GetJyuZanSur(PI_SoukoCd, PI_HinCd, TaihiSur, TaihiJur, PO_ErrMsg, JogaiJyuMeisai, 0, 0, 0)
            If wStRet < 0 Then
                Exit Try
            End If
            ' For example, a stored remainder of 30 and a grid remainder of 5 give TaihiSur 35.
            TaihiSur = Decimal.Add(TaihiSur, JyuSur)                'VB2008
            TaihiJur = Decimal.Add(TaihiJur, JyuJur)                'VB2008

            '野帳の画面の中の納品で計上されているのを除外する
            wStRet = GetMeisaiUriSur(PI_SoukoCd, PI_HinCd, UriSur, UriJur, PO_ErrMsg)
            ' On success, the delivered quantity and weight from the grid are subtracted from both
            ' cumulative sums, so rows already on screen are not counted twice.
            If wStRet < 0 Then
                Exit Try
            End If
            '現在庫
            nouZaiRuikeiInfo.SUR = Decimal.Subtract(nouZaiRuikeiInfo.SUR, UriSur)       'VB2008
            nouZaiRuikeiInfo.JUR = Decimal.Subtract(nouZaiRuikeiInfo.JUR, UriJur)       'VB2008

            '納品書
            RuikeiInfo.SUR = Decimal.Subtract(RuikeiInfo.SUR, UriSur)       'VB2008
            ' Actual stock is the start balance plus the adjusted cumulative sum. For example,
            ' ST_KAZN_SUR 100, nouZaiRuikeiInfo.SUR 20 and UriSur 5 give JituSur 100 + (20 - 5) =
            ' 115.
            RuikeiInfo.JUR = Decimal.Subtract(RuikeiInfo.JUR, UriJur)       'VB2008

            '実在庫=ST残+累計
            PO_GenZaiko.JituSur = Decimal.Add(wStZan.ST_KAZN_SUR, nouZaiRuikeiInfo.SUR)       'VB2008
            PO_GenZaiko.JituJur = Decimal.Add(wStZan.ST_KAZN_JUR, nouZaiRuikeiInfo.JUR)       'VB2008

            '***** 有効在庫区分によって、引き当てずみの値を変える
            If FK01.gunyYUKOUZAIKO_KBN = FKDef.genmYukoZaikoKbn.Yes Then
                '20130822 野帳・納品書データより野帳の納品を除外した値とする
                PO_GenZaiko.YukoSur = Decimal.Subtract(Decimal.Add(Decimal.Add(wStZan.ST_KAZN_SUR, RuikeiInfo.SUR), HikiattezumiSur), TaihiSur) 'VB2008
                ' With the Yes setting, available stock is start balance + adjusted RuikeiInfo +
                ' allocated − order remainder. For example, 100 + 15 + 8 − 35 = 88.
                PO_GenZaiko.YukoJur = Decimal.Subtract(Decimal.Add(Decimal.Add(wStZan.ST_KAZN_JUR, RuikeiInfo.JUR), HikiattezumiJur), TaihiJur) 'VB2008
            Else
                '20130916
                PO_GenZaiko.YukoSur = Decimal.Subtract(Decimal.Add(wStZan.ST_KAZN_SUR, RuikeiInfo.SUR), TaihiSur)               'VB2008
                ' Without the Yes setting the allocated amount is left out. The same example gives
                ' 100 + 15 − 35 = 80.
                PO_GenZaiko.YukoJur = Decimal.Subtract(Decimal.Add(wStZan.ST_KAZN_JUR, RuikeiInfo.JUR), TaihiJur)               'VB2008
            End If

            ' Reached only when every earlier step passed its check.
            wRet = 0
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with this class and
            ' method name. wRet stays -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        End Try

        Return wRet
    End Function

    ''' <summary>
    ''' 納品数量取得
    ''' </summary>
    ''' <param name="PI_SoukoCd">(INPUT)倉庫コード</param>
    ''' <param name="PI_HinCd">(INPUT)品コード</param>
    ''' <param name="PO_UriSur">(OUTPUT)納品数</param>
    ''' <param name="PO_UriJur">(OUTPUT)納品重量</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns> 0   :成功
    '''          その他:失敗</returns>
    ''' <remarks></remarks>
    Private Function GetMeisaiUriSur(PI_SoukoCd As String, PI_HinCd As String, ByRef PO_UriSur As Decimal, ByRef PO_UriJur As Decimal, ByRef PO_ErrMsg As String) As Integer

        Dim wRet As Integer = -255
        Dim i As Integer
        Dim wMeisaiRow As Integer

        Dim wDenType As String
        Dim wSoukoCd As String = ""
        Dim wHinCd As String
        Dim wUriSur As Decimal = Decimal.Zero
        Dim wUriJur As Decimal = Decimal.Zero

        Try
            PO_ErrMsg = ""
            ' The outputs are zeroed first, so a failed scan returns zero totals with a non-zero
            ' code.
            PO_UriSur = Decimal.Zero
            PO_UriJur = Decimal.Zero
            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_HinCd = Trim(PI_HinCd)

            '最終行NO
            wMeisaiRow = spd1_Main.RowCount - 1
            '追加中のデータ存在時は除く。
            If m_GamenKyoka.RowAdd = True Then
                ' While row adding is allowed, the last DanSuu grid rows (the record being
                ' entered) are left out of the scan.
                wMeisaiRow = wMeisaiRow - m_SpdInfo.DanSuu
            End If
            With m_SpdInfo
                ' Each record takes DanSuu grid rows and i is its first row. For example, RowCount
                ' 10, DanSuu 2 and RowAdd True give wMeisaiRow 7, so i runs 0, 2, 4, 6 and rows
                ' 8–9 are skipped.
                For i = 0 To wMeisaiRow - m_SpdInfo.DanSuu + 1 Step m_SpdInfo.DanSuu

                    ' A True flag in field 0 drops the record. The cell text for warehouse and
                    ' item is compared exactly with the trimmed parameters.
                    Dim wDelFlg = SpdComm.GetCellValue_Boolean(spd1_Main, i + .Fld(0).Dan, .Fld(0).Retu)
                    '伝票区分
                    wDenType = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(39).Dan, .Fld(39).Retu)
                    '倉庫コード
                    wSoukoCd = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(7).Dan, .Fld(7).Retu)
                    '品コード
                    wHinCd = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(4).Dan, .Fld(4).Retu)

                    'データ無し行でない場合、つまり、有効行の場合に
                    If wDelFlg = False AndAlso wSoukoCd = PI_SoukoCd AndAlso wHinCd = PI_HinCd Then

                        '伝票区分
                        Select Case wDenType
                            ' Records with slip type 512, 522, 532 or 590 add nothing. Every other
                            ' type, a blank one included, adds field 16 to the quantity and field
                            ' 17 to the weight.
                            Case "512", "522", "532", "590"
                            Case Else
                                '納品数の計算
                                wUriSur = wUriSur + SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(16).Dan, .Fld(16).Retu)
                                '納品重量の計算
                                wUriJur = wUriJur + SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(17).Dan, .Fld(17).Retu)
                        End Select

                    End If
                Next
            End With

            ' Outputs are written only after the whole grid has been scanned without an exception.
            PO_UriSur = wUriSur
            PO_UriJur = wUriJur

            wRet = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        End Try


        Return wRet

    End Function
    ''' <summary>
    ''' 納品数量取得
    ''' </summary>
    ''' <param name="PI_SoukoCd">(INPUT)倉庫コード</param>
    ''' <param name="PI_HinCd">(INPUT)品コード</param>
    ''' <param name="PO_UriSur">(OUTPUT)納品数</param>
    ''' <param name="PO_UriJur">(OUTPUT)納品重量</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns> 0   :成功
    '''          その他:失敗</returns>
    ''' <remarks></remarks>
    Private Function GetMeisaiUriSur_Lot(PI_SoukoCd As String, PI_HinCd As String, PI_LotRen As Integer, ByRef PO_UriSur As Decimal, ByRef PO_UriJur As Decimal, ByRef PO_ErrMsg As String) As Integer

        Dim wRet As Integer = -255
        Dim i As Integer
        Dim wMeisaiRow As Integer

        Dim wDenType As String
        Dim wSoukoCd As String = ""
        Dim wHinCd As String
        Dim wLotRen As Integer
        Dim TaihiLotSur As Decimal = Decimal.Zero
        Dim TaihiLotJur As Decimal = Decimal.Zero
        Try
            PO_ErrMsg = ""
            ' Same grid scan as GetMeisaiUriSur, with an added match on the lot number in field
            ' 10.
            PO_UriSur = Decimal.Zero
            PO_UriJur = Decimal.Zero
            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_HinCd = Trim(PI_HinCd)

            '最終行NO
            wMeisaiRow = spd1_Main.RowCount - 1
            '追加中のデータ存在時は除く。
            If m_GamenKyoka.RowAdd = True Then
                wMeisaiRow = wMeisaiRow - m_SpdInfo.DanSuu
            End If
            With m_SpdInfo
                ' The same DanSuu-step loop and add-block exclusion as GetMeisaiUriSur.
                For i = 0 To wMeisaiRow - m_SpdInfo.DanSuu + 1 Step m_SpdInfo.DanSuu

                    Dim wDelFlg = SpdComm.GetCellValue_Boolean(spd1_Main, i + .Fld(0).Dan, .Fld(0).Retu)
                    '伝票区分
                    wDenType = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(39).Dan, .Fld(39).Retu)
                    '倉庫コード
                    wSoukoCd = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(7).Dan, .Fld(7).Retu)
                    '品コード
                    wHinCd = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(4).Dan, .Fld(4).Retu)
                    ' Compared as an integer with PI_LotRen, so a PI_LotRen of 0 matches records
                    ' whose lot cell reads 0.
                    wLotRen = SpdComm.GetCellValue_Integer(spd1_Main, i + .Fld(10).Dan, .Fld(10).Retu)
                    'データ無し行でない場合、つまり、有効行の場合に
                    If wDelFlg = False AndAlso wSoukoCd = PI_SoukoCd AndAlso wHinCd = PI_HinCd AndAlso wLotRen = PI_LotRen Then

                        '伝票区分
                        Select Case wDenType
                            ' The excluded slip types match those in GetMeisaiUriSur, so the two
                            ' totals agree apart from the lot filter.
                            Case "512", "522", "532", "590"
                            Case Else
                                '納品数の計算
                                TaihiLotSur = TaihiLotSur + SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(16).Dan, .Fld(16).Retu)
                                '納品重量の計算
                                TaihiLotJur = TaihiLotJur + SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(17).Dan, .Fld(17).Retu)
                        End Select

                    End If
                Next
            End With

            PO_UriSur = TaihiLotSur
            PO_UriJur = TaihiLotJur

            wRet = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        End Try


        Return wRet

    End Function

    ''' <summary>
    ''' 受注残数量、受注残重量取得
    ''' </summary>
    ''' <param name="PI_SoukoCd">(INPUT)倉庫コード</param>
    ''' <param name="PI_HinCd">(INPUT)品コード</param>
    ''' <param name="PO_JyuZanSur">(OUTPUT)受注残数</param>
    ''' <param name="PO_JyuZanJur">(OUTPUT)受注残重量</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PI_LotRenban">LOT連番</param>
    ''' <returns> 0   :成功
    '''          その他:失敗</returns>
    ''' <remarks></remarks>
    Private Function GetMeisaiJyuZanSur(PI_SoukoCd As String, PI_HinCd As String, ByRef PO_JyuZanSur As Decimal, ByRef PO_JyuZanJur As Decimal, ByRef PO_JogaiJyuMeisai As List(Of FK11.gtypFK11JogaiMeisai), ByRef PO_ErrMsg As String, Optional PI_LotRenban As Integer = 0) As Integer

        Dim wRet As Integer = -255
        Dim i As Integer
        Dim wMeisaiRow As Integer

        Dim wZanSur As Decimal = Decimal.Zero '受注残数量
        Dim wZanJur As Decimal = Decimal.Zero '受注残重量

        Dim JogaiJyuMeisai As New FK11.gtypFK11JogaiMeisai

        '画面表示内容からの取得用
        Dim GamenDispatched As Boolean
        Dim GamenDataNo As Integer
        Dim GamenMeiSeq As Integer
        Dim GamenBunNouSeq As Integer
        Dim GamenSyukaFl As FKDef.genmSyukkaFl
        Dim GamenSoukoCd As String
        Dim GamenHinCd As String
        Dim GamenSyuka As Decimal
        Dim GamenTaisyou As Decimal
        Dim GamenSyukaHakkou As Decimal
        Dim GamenTaisyouHakkou As Decimal

        Dim GamenLotRen As Integer
        Dim GamenLotBefSur As Decimal
        Dim GamenLotBefJur As Decimal


        ' Stays 0 when PI_LotRenban is 0, so the lot test passes for every record in that case.
        Dim wLotRen As Integer = 0
        Try
            PO_JyuZanSur = Decimal.Zero
            PO_JyuZanJur = Decimal.Zero

            ' The caller must pass an existing list. It is emptied on each call, so keys never
            ' carry over between calls.
            PO_JogaiJyuMeisai.Clear()

            PO_ErrMsg = ""
            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_HinCd = Trim(PI_HinCd)

            '最終行NO
            wMeisaiRow = spd1_Main.RowCount - 1
            '追加中のデータ存在時は除く。
            If m_GamenKyoka.RowAdd = True Then
                wMeisaiRow = wMeisaiRow - m_SpdInfo.DanSuu
            End If
            With m_SpdInfo
                ' The same DanSuu-step loop and add-block exclusion as the other grid scans.
                For i = 0 To wMeisaiRow - m_SpdInfo.DanSuu + 1 Step m_SpdInfo.DanSuu
                    '削除したかのフィールド
                    GamenDispatched = SpdComm.GetCellValue_Boolean(spd1_Main, i + .Fld(0).Dan, .Fld(0).Retu)
                    '元データNO
                    GamenDataNo = SpdComm.GetCellValue_Integer(spd1_Main, i + .Fld(38).Dan, .Fld(38).Retu)
                    '明細連番
                    GamenMeiSeq = SpdComm.GetCellValue_Integer(spd1_Main, i + .Fld(35).Dan, .Fld(35).Retu)
                    '分納明細連番
                    GamenBunNouSeq = SpdComm.GetCellValue_Integer(spd1_Main, i + .Fld(37).Dan, .Fld(37).Retu)
                    'データの種類
                    GamenSyukaFl = SpdComm.GetCellValue_Integer(spd1_Main, i + .Fld(46).Dan, .Fld(46).Retu)
                    'パラメータのための項目
                    '倉庫コード
                    GamenSoukoCd = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(7).Dan, .Fld(7).Retu)
                    '品コード
                    GamenHinCd = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(4).Dan, .Fld(4).Retu)

                    ' Field 10 is read only when a lot number is requested.
                    If PI_LotRenban <> 0 Then
                        'LOT名指定
                        wLotRen = SpdComm.GetCellValue_Integer(spd1_Main, i + .Fld(10).Dan, .Fld(10).Retu)
                    End If
                    '出荷
                    GamenSyuka = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(16).Dan, .Fld(16).Retu)
                    '対象
                    GamenTaisyou = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(17).Dan, .Fld(17).Retu)
                    '出荷発行済
                    GamenSyukaHakkou = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(51).Dan, .Fld(51).Retu)
                    '対象発行済
                    GamenTaisyouHakkou = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(52).Dan, .Fld(52).Retu)
                    'LOT連番
                    GamenLotRen = SpdComm.GetCellValue_Integer(spd1_Main, i + .Fld(47).Dan, .Fld(47).Retu)
                    'LOT分納数量
                    GamenLotBefSur = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(48).Dan, .Fld(48).Retu)
                    'LOT分納数量
                    GamenLotBefJur = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(49).Dan, .Fld(49).Retu)

                    '倉庫・品が一致する行の場合に
                    If GamenSoukoCd = PI_SoukoCd AndAlso GamenHinCd = PI_HinCd AndAlso GamenBunNouSeq <> 0 AndAlso wLotRen = PI_LotRenban Then

                        ' Only records whose warehouse and item match, with a nonzero field-37
                        ' sequence and the requested lot, reach this point. Flagged records count
                        ' only when their field-38 number is nonzero.
                        If GamenDispatched = True Then
                            If GamenDataNo <> 0 Then
                                '登録した番号ごとに加算していく
                                JogaiJyuMeisai.Initialize()
                                ' The key pair stored is field 35 as DATA_NO and field 37 as
                                ' MEI_SEQ.
                                JogaiJyuMeisai.DATA_NO = GamenMeiSeq
                                JogaiJyuMeisai.MEI_SEQ = GamenBunNouSeq
                                PO_JogaiJyuMeisai.Add(JogaiJyuMeisai)
                                ' For flagged records, the field-46 type read above is replaced by
                                ' a type worked out from the lot fields.
                                If GamenLotRen > 0 Then
                                    '分納の末尾かを判定
                                    If GamenLotBefSur >= GamenSyukaHakkou Then '分納の末尾のケース
                                        ' When the field-48 quantity is at least the issued
                                        ' quantity (field 51), the type becomes All and nothing is
                                        ' added.
                                        GamenSyukaFl = FKDef.genmSyukkaFl.All
                                    Else '納品されて残っているデータのケース
                                        GamenSyukaFl = FKDef.genmSyukkaFl.Itibu
                                    End If
                                Else 'LOT情報がなかったときのデフォルトの処理
                                    GamenSyukaFl = FKDef.genmSyukkaFl.Mi
                                End If
                                ' For example, issued 10 with field 48 at 4 gives Itibu and adds
                                ' 6. With no lot number (type Mi), the same difference is added.
                                If GamenSyukaFl <> FKDef.genmSyukkaFl.All Then
                                    '２０１３０９２０　明細の元の残数の計算が間違っていた
                                    wZanSur = Decimal.Add(wZanSur, Decimal.Subtract(GamenSyukaHakkou, GamenLotBefSur)) '受注引き数合計
                                    wZanJur = Decimal.Add(wZanJur, Decimal.Subtract(GamenTaisyouHakkou, GamenLotBefJur)) '受注引き重量合計
                                End If
                            End If
                        Else
                            ' Unflagged matching records are always added to the key list,
                            ' whatever their type.
                            JogaiJyuMeisai.Initialize()
                            JogaiJyuMeisai.DATA_NO = GamenMeiSeq
                            JogaiJyuMeisai.MEI_SEQ = GamenBunNouSeq
                            PO_JogaiJyuMeisai.Add(JogaiJyuMeisai)
                            '算出時の出荷が完納の場合異常なデータの為無視する 20160412
                            If GamenSyukaFl <> FKDef.genmSyukkaFl.All Then
                                '２０１３０９２０　明細の元の残数の計算が間違っていた
                                wZanSur = Decimal.Add(wZanSur, Decimal.Subtract(GamenSyukaHakkou, Decimal.Add(GamenSyuka, GamenLotBefSur))) '受注引き数合計
                                ' Unflagged records keep their field-46 type. Unless it is All,
                                ' the remainder is issued − (shipped + field 48); for example, 10
                                ' − (3 + 4) = 3.
                                wZanJur = Decimal.Add(wZanJur, Decimal.Subtract(GamenTaisyouHakkou, Decimal.Add(GamenTaisyou, GamenLotBefJur))) '受注引き重量合計
                            End If
                        End If
                    End If
                Next
            End With

            ' Totals and the key list together describe the grid's open orders, which CalcGenZaiko
            ' merges with the stored remainder.
            PO_JyuZanSur = wZanSur
            PO_JyuZanJur = wZanJur

            wRet = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        End Try

        Return wRet

    End Function


#End Region

End Class
