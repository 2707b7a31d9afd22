' Calculates the current stock and available stock for a warehouse and item pair, either over all
' lots or for a single lot. It combines the master's opening balance with accumulated movements,
' shortage figures and, optionally, allocation figures from FK11. It then adds the quantities and
' weights still being entered in spd1_Main. CalcGenZaiko and CalcGenZaikoLot each read the master
' first, then the accumulations, then call GetMeisaiSur or GetMeisaiSurLot to total the grid, and
' finally sign that total by cboSyoriKbn's selected index. m_Mode and m_NskOld decide the data
' number passed to the accumulation queries. The functions return 0 on success, -150 for a blank
' code and -255 otherwise, with PO_ErrMsg carrying any error text.
Imports GrapeCity.Win.Editors
Imports MiteRio.FKDef_D41_01
Imports FarPoint.Win.Spread
Partial Public Class InventoryEntryForm
    Inherits FRM_COM01_001

    'SPD用クラス

    Private Function CalcGenZaikoLot(ByVal PI_SoukoCd As String _
                                 , ByVal PI_HinCd As String _
                                 , ByVal PI_LotRen As Integer _
                                 , ByVal PI_KjnYmd As String _
                                 , ByRef PO_GenZaiko As FKDef_input.typDef_input_GenZaiko _
                                 , ByRef PO_ErrMsg As String _
                                 , Optional ByVal PI_CalcKbn As Integer = 1 _
                                  ) As Integer
        Const THIS_PROC_NAME As String = "CalcGenZaikoLot"

        ' Stays -255 on every path except the blank-code check and the final success assignment,
        ' so an unexpected master result, a failing sub-call or an exception all return -255.
        Dim RtnCode As Integer = -255

        Dim IntRtn As Integer

        Dim ZaikoM As FK11.gtypFK11ZaikoM = Nothing
        Dim SumRec As FK11.gtypFK11RuikeiSum = Nothing

        ' Stays 0 in the two add modes; otherwise it takes the previous record's data number and
        ' is passed to the accumulation query.
        Dim KjnDataNO As Integer = 0

        Dim GenMst As FKDef.genmZaikoYouhi = Nothing

        Dim MeiSur As Decimal = 0
        Dim MeiJur As Decimal = 0

        Dim ZanSur As Decimal = 0
        Dim ZanJur As Decimal = 0

        Dim JogaiMeisai As New List(Of FK11.gtypFK11JogaiMeisai)

        Try

            ' Cleared first so a successful call leaves an empty message; a failing FK11 call or
            ' the handler below may fill it.
            PO_ErrMsg = ""

            'クラス初期化
            PO_GenZaiko.Initialize()

            ' Trimming before the blank check makes whitespace-only codes count as blank and
            ' return -150. At that point PO_GenZaiko has only been initialized.
            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_HinCd = Trim(PI_HinCd)

            If PI_SoukoCd = "" OrElse PI_HinCd = "" Then
                RtnCode = -150
                Exit Try
            End If

            '在庫マスタ/原料マスタ
            IntRtn = FK11.Read_M53_SOUKO_HIN(PI_SoukoCd, PI_HinCd, ZaikoM, GenMst, PO_ErrMsg, 0)

            Select Case IntRtn
                ' Both 0 and 15 proceed. With 15 the master fields default to 0, so current stock
                ' then equals the accumulation alone. Any other result skips the block and keeps
                ' -255, with whatever message Read_M53_SOUKO_HIN wrote.
                Case 0, 15
                    '在庫マスタが存在しない場合(defaultに0が設定済)

                    '在庫マスタの特定の項目をセット
                    PO_GenZaiko.SaiteiZai = ZaikoM.SAITEI_ZAI
                    PO_GenZaiko.SaidaiZai = ZaikoM.SAIDAI_ZAI

                    ' The two add modes have no previous record, so KjnDataNO stays 0.
                    Select Case m_Mode
                        Case MyMode.AddSelectWarehouse, MyMode.AddEntry
                        Case Else
                            KjnDataNO = m_NskOld.DATA_NO '前回のデータNO
                    End Select

                    '入荷累計データ取得(-----在庫マスタの開始在庫から累計-----)
                    IntRtn = FK11.GetRuikeiSumLot(PI_SoukoCd, PI_HinCd, PI_LotRen, ZaikoM.ST_KAZN_YMD, PI_KjnYmd, SumRec, PO_ErrMsg, "7", KjnDataNO, True)
                    ' The accumulation above runs from the master's ST_KAZN_YMD to PI_KjnYmd and
                    ' is limited to lot PI_LotRen. A negative result aborts with -255, and fields
                    ' already set on PO_GenZaiko (minimum and maximum stock) remain set.
                    If IntRtn < 0 Then
                        Exit Try
                    End If

                    '充填対象残数不足リスト取得
                    IntRtn = FK11.GetJyuZanSur(PI_SoukoCd, PI_HinCd, ZanSur, ZanJur, PO_ErrMsg, JogaiMeisai, 0, 0, PI_LotRen)
                    ' GetJyuZanSur receives PI_LotRen as its last argument, so ZanSur and ZanJur
                    ' are the shortage figures for this lot only.
                    If IntRtn < 0 Then
                        Exit Try
                    End If

                    '現在の入力データから計算
                    IntRtn = GetMeisaiSurLot(PI_HinCd _
                                        , PI_SoukoCd _
                                        , PI_LotRen _
                                        , MeiSur _
                                        , MeiJur _
                                        , PO_ErrMsg _
                                         )
                    ' The grid total is filtered by the same warehouse, item and lot, so it
                    ' matches the scope of SumRec before it is merged in.
                    If IntRtn < 0 Then
                        Exit Try
                    End If

                    ' The sign of the grid total depends on the selected process. Furi and
                    ' Nyuuko add it. NyuSyukko subtracts it when PI_CalcKbn is 1
                    ' (the default) and adds it otherwise. Every other process subtracts it.
                    ' SelectedIndex is compared with SyoriKbnIdx values, so the combo items must
                    ' stay in enum order.
                    Select Case cboSyoriKbn.SelectedIndex
                        Case SyoriKbnIdx.Furi
                            SumRec.SUR += MeiSur
                            SumRec.JUR += MeiJur
                        Case SyoriKbnIdx.NyuSyukko
                            If PI_CalcKbn = 1 Then
                                SumRec.SUR -= MeiSur
                                SumRec.JUR -= MeiJur
                            Else
                                SumRec.SUR += MeiSur
                                SumRec.JUR += MeiJur
                            End If

                        Case SyoriKbnIdx.Nyuuko
                            SumRec.SUR += MeiSur
                            SumRec.JUR += MeiJur
                        Case Else
                            SumRec.SUR -= MeiSur
                            SumRec.JUR -= MeiJur
                    End Select

                    '総在庫内訳データセット
                    '現在の在庫数
                    PO_GenZaiko.JituSur = ZaikoM.ST_KAZN_SUR + SumRec.SUR
                    ' Current stock uses SumRec after the grid adjustment above. For example,
                    ' opening 100, accumulated 30 and a grid total of 5 under Nyuuko gives 135;
                    ' under a subtracting process it gives 125.
                    PO_GenZaiko.JituJur = ZaikoM.ST_KAZN_JUR + SumRec.JUR
                    '現在の有効在庫数
                    PO_GenZaiko.YukoSur = ZaikoM.ST_KAZN_SUR + SumRec.SUR - ZanSur
                    ' Opening 100, accumulation 30 and shortage 10 give available stock of 120.
                    ' Current stock above is the opening balance plus the accumulation.
                    PO_GenZaiko.YukoJur = ZaikoM.ST_KAZN_JUR + SumRec.JUR - ZanJur

                    ' Reached only inside the 0 or 15 branch after every sub-call succeeded.
                    RtnCode = 0

            End Select

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with this class's
            ' type name and the method name; RtnCode stays -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try

        Return RtnCode

    End Function

    ''' <summary>
    ''' Follows the same steps as CalcGenZaikoLot but over all lots. It also reads a second
    ''' accumulation, SumRec2, used only for available stock. Allocation figures are added to
    ''' available stock when the global flag FK01.gunyYUKOUZAIKO_KBN is Yes.
    ''' </summary>
    Private Function CalcGenZaiko(ByVal PI_SoukoCd As String _
                                 , ByVal PI_HinCd As String _
                                 , ByVal PI_KjnYmd As String _
                                 , ByRef PO_GenZaiko As FKDef_input.typDef_input_GenZaiko _
                                 , ByRef PO_ErrMsg As String _
                                 , Optional ByVal PI_CalcKbn As Integer = 1 _
                                  ) As Integer
        Const THIS_PROC_NAME As String = "CalcGenZaiko"

        Dim RtnCode As Integer = -255

        Dim IntRtn As Integer

        Dim ZaikoM As FK11.gtypFK11ZaikoM = Nothing

        Dim KjnYmd As String = ""

        Dim SumRec As FK11.gtypFK11RuikeiSum = Nothing
        Dim SumRec2 As FK11.gtypFK11RuikeiSum = Nothing

        Dim GenMst As FKDef.genmZaikoYouhi = Nothing

        Dim HtuSur As Decimal = 0
        Dim HtuJur As Decimal = 0

        Dim ZanSur As Decimal = 0
        Dim ZanJur As Decimal = 0

        Dim KjnDataNO As Integer = 0

        Dim MeiSur As Decimal = 0
        Dim MeiJur As Decimal = 0

        Dim JogaiMeisai As New List(Of FK11.gtypFK11JogaiMeisai)

        Try

            PO_ErrMsg = ""

            'クラス初期化
            PO_GenZaiko.Initialize()

            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_HinCd = Trim(PI_HinCd)

            If PI_SoukoCd = "" OrElse PI_HinCd = "" Then
                RtnCode = -150
                Exit Try
            End If

            ' KjnYmd holds the same value as PI_KjnYmd. Only GetRuikeiSum receives the copy; the
            ' later calls use the parameter directly.
            KjnYmd = PI_KjnYmd

            '在庫マスタ/原料マスタ
            IntRtn = FK11.Read_M53_SOUKO_HIN(PI_SoukoCd, PI_HinCd, ZaikoM, GenMst, PO_ErrMsg, 0)

            Select Case IntRtn
                Case 0, 15
                    '在庫マスタが存在しない場合(defaultに0が設定済)

                    '在庫マスタの特定の項目をセット
                    PO_GenZaiko.SaiteiZai = ZaikoM.SAITEI_ZAI
                    PO_GenZaiko.SaidaiZai = ZaikoM.SAIDAI_ZAI

                    ' In the two add modes KjnDataNO stays 0; otherwise the previous record's data
                    ' number is passed to both accumulation queries.
                    Select Case m_Mode
                        Case MyMode.AddSelectWarehouse, MyMode.AddEntry
                        Case Else
                            KjnDataNO = m_NskOld.DATA_NO '前回のデータNO
                    End Select

                    '入荷累計データ取得(-----在庫マスタの開始在庫から累計-----)
                    IntRtn = FK11.GetRuikeiSum(PI_SoukoCd, PI_HinCd, ZaikoM.ST_KAZN_YMD, KjnYmd, SumRec, PO_ErrMsg, "7", KjnDataNO, True, "", 0)
                    ' SumRec covers the master's ST_KAZN_YMD to KjnYmd and feeds only current
                    ' stock. A negative result aborts with -255.
                    If IntRtn < 0 Then
                        Exit Try
                    End If

                    '工程前在庫の為無効在庫も計算
                    IntRtn = FK11.GetRuikeiSum_Moto(PI_SoukoCd, PI_HinCd, ZaikoM.ST_KAZN_YMD, PI_KjnYmd, SumRec2, PO_ErrMsg, "7", KjnDataNO)
                    ' SumRec2 uses the same date range and data number as SumRec. It feeds only
                    ' the available-stock formulas below.
                    If IntRtn < 0 Then
                        Exit Try
                    End If

                    '引当(未実績充填)(出荷累計-返品累計)
                    '引当(未実績受入)(出荷累計-返品累計)
                    IntRtn = FK11.GetHtuZanSur(PI_SoukoCd, PI_HinCd, PI_KjnYmd, PI_KjnYmd, HtuSur, HtuJur, PO_ErrMsg, 0, 0, 0)
                    ' The allocation query receives PI_KjnYmd as both range bounds. HtuSur and
                    ' HtuJur are used only when the available-stock flag is Yes.
                    If IntRtn < 0 Then
                        Exit Try
                    End If

                    '充填対象残数不足リスト取得
                    IntRtn = FK11.GetJyuZanSur(PI_SoukoCd, PI_HinCd, ZanSur, ZanJur, PO_ErrMsg, JogaiMeisai, 0, 0, 0)
                    ' The final argument here is 0, unlike the lot version's lot number, so the
                    ' shortage covers the item in this warehouse without a lot filter.
                    If IntRtn < 0 Then
                        Exit Try
                    End If

                    '現在の入力データから計算
                    IntRtn = GetMeisaiSur(PI_HinCd _
                                        , PI_SoukoCd _
                                        , MeiSur _
                                        , MeiJur _
                                        , PO_ErrMsg _
                                         )
                    ' GetMeisaiSur has no lot filter, so every matching grid row counts regardless
                    ' of its lot.
                    If IntRtn < 0 Then
                        Exit Try
                    End If

                    '-----計算開始-----
                    Select Case cboSyoriKbn.SelectedIndex
                        ' Both accumulations receive the same signed grid total, so current and
                        ' available stock move together. The sign rules match the lot version:
                        ' Furi and Nyuuko add, NyuSyukko depends on PI_CalcKbn, and everything
                        ' else subtracts.
                        Case SyoriKbnIdx.Furi
                            SumRec.SUR += MeiSur
                            SumRec.JUR += MeiJur
                            SumRec2.SUR += MeiSur
                            SumRec2.JUR += MeiJur
                        Case SyoriKbnIdx.NyuSyukko
                            If PI_CalcKbn = 1 Then
                                SumRec.SUR -= MeiSur
                                SumRec.JUR -= MeiJur
                                SumRec2.SUR -= MeiSur
                                SumRec2.JUR -= MeiJur
                            Else
                                SumRec.SUR += MeiSur
                                SumRec.JUR += MeiJur
                                SumRec2.SUR += MeiSur
                                SumRec2.JUR += MeiJur
                            End If

                        Case SyoriKbnIdx.Nyuuko
                            SumRec.SUR += MeiSur
                            SumRec.JUR += MeiJur
                            SumRec2.SUR += MeiSur
                            SumRec2.JUR += MeiJur
                        Case Else
                            SumRec.SUR -= MeiSur
                            SumRec.JUR -= MeiJur
                            SumRec2.SUR -= MeiSur
                            SumRec2.JUR -= MeiJur
                    End Select

                    '総在庫内訳データセット
                    '現在の在庫数=在庫マスタ開始棚卸+入荷累計
                    PO_GenZaiko.JituSur = ZaikoM.ST_KAZN_SUR + SumRec.SUR
                    ' Current stock ignores SumRec2, allocation and shortage; it is the opening
                    ' balance plus SumRec alone.
                    PO_GenZaiko.JituJur = ZaikoM.ST_KAZN_JUR + SumRec.JUR
                    '現在の有効在庫数
                    '選択による
                    If FK01.gunyYUKOUZAIKO_KBN = FKDef.genmYukoZaikoKbn.Yes Then
                        ' When the flag is Yes, allocation is added. For example, opening 50,
                        ' SumRec2 20, allocation 4 and shortage 6 give an available stock of 68.
                        PO_GenZaiko.YukoSur = ZaikoM.ST_KAZN_SUR + SumRec2.SUR + HtuSur - ZanSur
                        PO_GenZaiko.YukoJur = ZaikoM.ST_KAZN_JUR + SumRec2.JUR + HtuJur - ZanJur
                    Else
                        ' Without the flag, allocation is left out. The same numbers give 50 + 20
                        ' - 6 = 64.
                        PO_GenZaiko.YukoSur = ZaikoM.ST_KAZN_SUR + SumRec2.SUR - ZanSur
                        PO_GenZaiko.YukoJur = ZaikoM.ST_KAZN_JUR + SumRec2.JUR - ZanJur
                    End If

                    ' Success is reached only after the master read returned 0 or 15 and every
                    ' later call returned a non-negative result.
                    RtnCode = 0

            End Select

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try

        Return RtnCode

    End Function

    '---------------------------------------------------------------------------
    '入力明細の数量・重量集計
    '
    '[引  数]  :  
    '[戻 り 値]  :  
    '---------------------------------------------------------------------------
    Private Function GetMeisaiSur(ByVal PI_HinCd As String _
                                , ByVal PI_SoukoCd As String _
                                , ByRef PO_Sur As Decimal _
                                , ByRef PO_Jur As Decimal _
                                , ByRef PO_ErrMsg As String
                                 ) As Integer

        ' Sums quantity from Fld(14) and weight from Fld(15) over non-cancelled grid records whose
        ' item matches PI_HinCd. In Furi the warehouse must also match. CalcGenZaiko then signs
        ' the result by process.
        Const THIS_PROC_NAME As String = "GetMeisaiSur"
        Dim RtnCode As Integer = -255

        'SPD Row/Col情報
        Dim intRow As Integer
        Dim intLastRow As Integer

        'SPD項目値格納用
        Dim rowTorikesi As Boolean = False
        Dim rowSyoriKbn As String = ""
        Dim rowSoukoCd As String = ""
        Dim rowHinCd As String = ""

        '画面内ローカル変数
        Dim MeiSur As Decimal = 0
        Dim MeiJur As Decimal = 0

        Try

            PO_ErrMsg = ""

            ' Outputs are zeroed first and written only after the loop, so an exception returns
            ' -255 with both totals at 0 rather than a partial sum.
            PO_Sur = 0 '入力数
            PO_Jur = 0 '入力重量

            '製品コードに空白がある時はトリムする
            PI_HinCd = Trim(PI_HinCd)

            '処理行数を判定
            intLastRow = spd1_Main.RowCount - 1
            ' When RowAdd is allowed, the final block of DanSuu rows is left out of the sum. For
            ' example, RowCount 10 and DanSuu 2 give intLastRow 7, so the loop visits starts 0, 2,
            ' 4 and 6 and skips rows 8 and 9.
            If m_GamenKyoka.RowAdd Then
                intLastRow -= m_SpdInfo.DanSuu
            End If

            With m_SpdInfo

                ' Each grid record spans DanSuu physical rows. Fld(n).Dan is the row offset inside
                ' the record and Retu is the column. The upper bound is the start row of the last
                ' complete record.
                For intRow = 0 To intLastRow - .DanSuu + 1 Step .DanSuu

                    '取消行はスキップ(NULLはFalseとして扱う)
                    rowTorikesi = SpdComm.GetCellValue_Boolean(spd1_Main, intRow + .Fld(0).Dan, .Fld(0).Retu)

                    '処理区分
                    rowSyoriKbn = SpdComm.GetCellValue_String(spd1_Main, intRow + .Fld(23).Dan, .Fld(23).Retu)

                    '元倉庫コード
                    If cboSyoriKbn.SelectedIndex = SyoriKbnIdx.Furi Then
                        ' Only Furi reads each row's own source warehouse from Fld(5). Other
                        ' processes treat every row as belonging to PI_SoukoCd, so only the item
                        ' and cancel checks filter them.
                        rowSoukoCd = SpdComm.GetCellValue_String(spd1_Main, intRow + .Fld(5).Dan, .Fld(5).Retu)
                    Else
                        rowSoukoCd = PI_SoukoCd
                    End If

                    '原料コード
                    rowHinCd = SpdComm.GetCellValue_String(spd1_Main, intRow + .Fld(2).Dan, .Fld(2).Retu)

                    '対象行のデータから計算

                    If (rowTorikesi = False) AndAlso
                       (rowSoukoCd = PI_SoukoCd) AndAlso
                       (rowHinCd = PI_HinCd) Then

                        ' In Furi, rows with process code "712" subtract and every other matching
                        ' row adds. For example, a "712" row of 3 and another row of 5 give a
                        ' total of 2.
                        If cboSyoriKbn.SelectedIndex = SyoriKbnIdx.Furi AndAlso
                           rowSyoriKbn = "712" Then '出庫（ＬＴへ）

                            MeiSur -= SpdComm.GetCellValue_Decimal(spd1_Main, intRow + .Fld(14).Dan, .Fld(14).Retu)
                            MeiJur -= SpdComm.GetCellValue_Decimal(spd1_Main, intRow + .Fld(15).Dan, .Fld(15).Retu)

                        Else

                            ' A cell read as 0 by GetCellValue_Decimal adds nothing, so a record
                            ' with empty amount cells does not change the totals.
                            MeiSur += SpdComm.GetCellValue_Decimal(spd1_Main, intRow + .Fld(14).Dan, .Fld(14).Retu)
                            MeiJur += SpdComm.GetCellValue_Decimal(spd1_Main, intRow + .Fld(15).Dan, .Fld(15).Retu)

                        End If

                    End If 'If rowTorikesi = False AndAlso rowHinCd = PI_HinCd Then


                Next 'intRow

            End With

            PO_Sur = MeiSur '入力数
            PO_Jur = MeiJur '入力重量

            ' A grid with no matching rows still succeeds and returns totals of 0.
            RtnCode = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' Same handler as the calculators: RtnCode stays -255 and the message names this
            ' method.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try

        Return RtnCode

    End Function

    '---------------------------------------------------------------------------
    '入力明細の数量・重量集計(LOT連単位)
    '
    '[引  数]  :  
    '[戻 り 値]  :  
    '---------------------------------------------------------------------------
    Private Function GetMeisaiSurLot(ByVal PI_HinCd As String _
                                   , ByVal PI_SoukoCd As String _
                                   , ByVal PI_LotRen As Integer _
                                   , ByRef PO_Sur As Decimal _
                                   , ByRef PO_Jur As Decimal _
                                   , ByRef PO_ErrMsg As String
                                    ) As Integer

        ' Works like GetMeisaiSur but also reads the lot number from Fld(8) and keeps only rows
        ' equal to PI_LotRen. CalcGenZaikoLot uses it so the grid total matches its lot-filtered
        ' accumulation.
        Const THIS_PROC_NAME As String = "GetMeisaiSurLot"
        Dim RtnCode As Integer = -255

        'SPD Row/Col情報
        Dim intRow As Integer
        Dim intLastRow As Integer

        'SPD項目値格納用
        Dim rowTorikesi As Boolean = False
        Dim rowSyoriKbn As String = ""
        Dim rowSoukoCd As String = ""
        Dim rowHinCd As String = ""
        Dim rowLotRen As Integer = 0

        '画面内ローカル変数
        Dim MeiSur As Decimal = 0
        Dim MeiJur As Decimal = 0

        Try

            PO_ErrMsg = ""

            ' Zeroed before the loop and assigned only at the end, so a failure returns both
            ' totals at 0.
            PO_Sur = 0 '入力数
            PO_Jur = 0 '入力重量

            '製品コードに空白がある時はトリムする
            PI_HinCd = Trim(PI_HinCd)

            '処理行数を判定
            intLastRow = spd1_Main.RowCount - 1
            ' The same trailing-block exclusion as GetMeisaiSur applies when RowAdd is on, so both
            ' totals stay consistent for the same grid.
            If m_GamenKyoka.RowAdd Then
                intLastRow -= m_SpdInfo.DanSuu
            End If

            With m_SpdInfo

                ' Steps one record of DanSuu rows at a time, using the same Fld offsets as
                ' GetMeisaiSur plus Fld(8) for the lot.
                For intRow = 0 To intLastRow - .DanSuu + 1 Step .DanSuu

                    '取消行はスキップ(NULLはFalseとして扱う)
                    rowTorikesi = SpdComm.GetCellValue_Boolean(spd1_Main, intRow + .Fld(0).Dan, .Fld(0).Retu)

                    '処理区分
                    rowSyoriKbn = SpdComm.GetCellValue_String(spd1_Main, intRow + .Fld(23).Dan, .Fld(23).Retu)

                    '元倉庫コード
                    If cboSyoriKbn.SelectedIndex = SyoriKbnIdx.Furi Then
                        ' As in GetMeisaiSur, only Furi compares a per-row source warehouse; other
                        ' processes assume PI_SoukoCd.
                        rowSoukoCd = SpdComm.GetCellValue_String(spd1_Main, intRow + .Fld(5).Dan, .Fld(5).Retu)
                    Else
                        rowSoukoCd = PI_SoukoCd
                    End If

                    '原料コード
                    rowHinCd = SpdComm.GetCellValue_String(spd1_Main, intRow + .Fld(2).Dan, .Fld(2).Retu)

                    'LOT連
                    rowLotRen = SpdComm.GetCellValue_Integer(spd1_Main, intRow + .Fld(8).Dan, .Fld(8).Retu)

                    '対象行のデータから計算
                    If (rowTorikesi = False) AndAlso
                       (rowSoukoCd = PI_SoukoCd) AndAlso
                       (rowHinCd = PI_HinCd) AndAlso
                       (rowLotRen = PI_LotRen) Then

                        ' Matching lot rows follow the same sign rule: "712" under Furi subtracts
                        ' and everything else adds.
                        If cboSyoriKbn.SelectedIndex = SyoriKbnIdx.Furi AndAlso
                           rowSyoriKbn = "712" Then '出庫（ＬＴへ）

                            MeiSur -= SpdComm.GetCellValue_Decimal(spd1_Main, intRow + .Fld(14).Dan, .Fld(14).Retu)
                            MeiJur -= SpdComm.GetCellValue_Decimal(spd1_Main, intRow + .Fld(15).Dan, .Fld(15).Retu)

                        Else

                            MeiSur += SpdComm.GetCellValue_Decimal(spd1_Main, intRow + .Fld(14).Dan, .Fld(14).Retu)
                            MeiJur += SpdComm.GetCellValue_Decimal(spd1_Main, intRow + .Fld(15).Dan, .Fld(15).Retu)

                        End If

                    End If 'If rowTorikesi = False AndAlso rowHinCd = PI_HinCd Then


                Next 'intRow

            End With

            PO_Sur = MeiSur '入力数
            PO_Jur = MeiJur '入力重量

            ' A lot with no matching grid rows succeeds with totals of 0.
            RtnCode = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try

        ' Callers treat any negative value as failure and abort their calculation with -255.
        Return RtnCode

    End Function


End Class
