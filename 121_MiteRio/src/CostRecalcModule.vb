' Recalculates cost prices and cost amounts of stock movement, production and sales lines over the
' period and writes them to the line tables, to R31 and to the product master M52. RecalcGenkaMain
' opens one transaction and calls RecalcGenka for each day in date order. Each day prices that
' day's lines by their product's costing method and queues the ones that changed. Each day's new
' amounts go back into WF10_RUIKEI, which InsertWF10_RUIKEI fills beforehand, so later days
' average over them. After the last day the queues pass through WF10_CALC_GENKA into the data
' tables, M52 prices are refreshed, logs are optionally written, and the transaction commits.
Imports System.Text

''' <summary>
''' Every field below is module-level and shared by all calls. RecalcGenkaMain recreates the slip
''' helpers and the three queues at the start of each run, and RecalcGenka rebuilds m_dsRuikei for
''' each day. m_ZaikoTbl is replaced only when monthly prices are loaded. A run therefore never sees
''' lines queued by an earlier run.
''' </summary>
Module CostRecalcModule

#Region "定数・変数"

    Private Const C_INCLUDE_TOUJITU_NYUUKO As Boolean = True '入庫分に当日入庫分(伝区CD=1)を含む場合＝True

    ''' <summary>
    ''' Monthly prices per product for PI_ZaikoYm. Filled only when m_CalcGenkaSoukoAVG_Only is
    ''' False.
    ''' </summary>
    Private m_ZaikoTbl As DataTable

    ''' <summary>
    ''' Cumulative sums per warehouse and product for the day being processed. Rebuilt each day and
    ''' disposed at the end of the pass.
    ''' </summary>
    Private m_dsRuikei As DataSet  '倉庫商品別累計表 取得結果

    ''' <summary>
    ''' Slip helpers bound to gcnnMain and recreated by RecalcGenkaMain for each run. Within the run
    ''' they write, for each updated document, the header log and the log of all its lines. They do
    ''' so only after every data and master update has been issued.
    ''' </summary>
    Private m_clsNsk As StockMovementSlips
    Private m_clsUri As CLS_D11_Uri
    Private m_clsPrd As ProductionSlipStore

    ''' <summary>
    ''' One queued line change, later written to WF10_CALC_GENKA by InsertWk. DEM_BNR_CD goes into
    ''' the DEN_BNR_CD column and is '7', 'A' or '5'. For sales, GEN_ZEIOFF includes HAIFU_KIN and
    ''' GEN_ZEIOFF_MOTO does not. For movement and production lines both hold the same amount.
    ''' GENTANKA_JUR is filled only for movement lines and stays 0 for the others.
    ''' </summary>
    Private Structure typInsertWk
        Dim DEM_BNR_CD As String
        Dim DATA_NO As Integer
        Dim MEI_SEQ As Integer
        Dim DENKU_CD As String
        Dim SUR As Decimal
        Dim JUR As Decimal
        Dim G_TANKA_FL As String
        Dim URI_HAIFU_KIN As Decimal '売上の場合に必要
        Dim GENTANKA As Decimal
        Dim GENTANKA_JUR As Decimal
        Dim GEN_ZEIOFF As Decimal
        Dim GEN_ZEIOFF_MOTO As Decimal '売上の場合に必要

        ''' <summary>
        ''' Clears every field, so a reused variable carries nothing over from the previous queued
        ''' line. RecalcGenka calls it before filling each entry. Any field a section does not set
        ''' therefore reaches WF10_CALC_GENKA as 0 or an empty string.
        ''' </summary>
        Public Sub Initialize()
            Me.DEM_BNR_CD = ""
            Me.DATA_NO = 0
            Me.MEI_SEQ = 0
            Me.DENKU_CD = ""
            Me.SUR = 0
            Me.JUR = 0
            Me.G_TANKA_FL = ""
            Me.URI_HAIFU_KIN = 0
            Me.GENTANKA = 0
            Me.GENTANKA_JUR = 0
            Me.GEN_ZEIOFF = 0
            Me.GEN_ZEIOFF_MOTO = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Key of a recalculated line and its new unsigned cost amount, applied to WF10_RUIKEI at the
    ''' end of the day.
    ''' </summary>
    Private Structure typInfoRuiZeioff
        Dim DEN_BNR_CD As String
        Dim DATA_NO As Integer
        Dim MEI_SEQ As Integer
        Dim ZEIOFF As Decimal

        ''' <summary>
        ''' Resets the key and the amount before each use. RecalcGenka fills all four fields right
        ''' after, so the reset only guards against a field being left out.
        ''' </summary>
        Public Sub Initialize()
            Me.DEN_BNR_CD = ""
            Me.DATA_NO = 0
            Me.MEI_SEQ = 0
            Me.ZEIOFF = 0
        End Sub
    End Structure

    ''' <summary>
    ''' A movement line as read. The *_Old fields keep the stored values for the change test, while
    ''' the working fields receive the new ones. Initialize defaults G_TANKA_FL to "P" and the
    ''' method to StandardCost.
    ''' </summary>
    Private Structure NskDetail
        Dim MEI_SEQ As Integer
        Dim LINE_NO As Integer
        Dim DENKU_CD As String
        Dim HIN_CD As String
        Dim SOUKO_CD As String
        Dim G_TANKA_FL As String
        Dim SUR As Decimal
        Dim JUR As Decimal
        Dim LOT_RENBAN As Integer
        Dim TANKA As Decimal
        Dim TANKA_JUR As Decimal
        Dim KIN As Decimal
        Dim ZEIOFF As Decimal
        Dim ZEI As Decimal
        ''' <summary>
        ''' Snapshots of TANKA, TANKA_JUR and KIN, which SetNskBdStruct takes from the same columns.
        ''' The working fields are overwritten with the new values. The change test in RecalcGenka
        ''' still compares against what the database held before the run, because the line tables
        ''' are written only after the last day.
        ''' </summary>
        Dim TANKA_Old As Decimal
        Dim TANKA_JUR_Old As Decimal
        Dim KIN_Old As Decimal
        ''' <summary>
        ''' Costing method of the line's product, from M52.GENKA_HOU in the selection query.
        ''' RecalcGenka uses it to choose which price getter runs for the line. The queries admit
        ''' only warehouse moving average, last purchase, monthly average and lot.
        ''' </summary>
        Dim Hin_GENKA_HOU As genmGenkaHou
        Dim NeedKousinFl As Boolean

        Public Sub Initialize()
            Me.MEI_SEQ = 0
            Me.LINE_NO = 0
            Me.DENKU_CD = ""
            Me.HIN_CD = ""
            Me.SOUKO_CD = ""
            Me.G_TANKA_FL = "P"
            Me.SUR = 0
            Me.JUR = 0
            Me.LOT_RENBAN = 0
            Me.TANKA = 0
            Me.TANKA_JUR = 0
            Me.KIN = 0
            Me.ZEIOFF = 0
            Me.ZEI = 0
            Me.TANKA_Old = 0
            Me.TANKA_JUR_Old = 0
            Me.KIN_Old = 0
            Me.Hin_GENKA_HOU = genmGenkaHou.StandardCost
            Me.NeedKousinFl = False
        End Sub
    End Structure

    ''' <summary>
    ''' One movement document and its selected lines in query order. Lines is a List, so copies of
    ''' this structure share the same list.
    ''' </summary>
    Private Structure NskHeader
        ''' <summary>
        ''' Document key. SetNskList closes the current header and starts a new one whenever this
        ''' value changes between consecutive rows. The queued work rows carry it so the update
        ''' statements can find the D41, D42 and R31 rows again.
        ''' </summary>
        Dim DATA_NO As Integer
        Dim DEN_YMD As String
        Dim DEN_NO As Integer
        ''' <summary>
        ''' Filled by SetNskHdStruct from the row that starts the document. When it is not blank,
        ''' RecalcGenka uses it as the warehouse whose moving average prices every warehouse
        ''' moving-average line of the document.
        ''' </summary>
        Dim SYUSOUKO_CD As String
        Dim Lines As List(Of NskDetail)
        Dim NeedKousinFl As Boolean

        Public Sub Initialize()
            Me.DATA_NO = 0
            Me.DEN_YMD = ""
            Me.DEN_NO = 0
            Me.SYUSOUKO_CD = ""
            Me.Lines = New List(Of NskDetail)
            Me.Lines.Clear()
            Me.NeedKousinFl = False
        End Sub
    End Structure

    ''' <summary>
    ''' A sales line as read. GENTANKA_Old and GEN_ZEIOFF_MOTO_Old keep the stored values for the
    ''' change test.
    ''' </summary>
    Private Structure typUriBd
        Dim MEI_SEQ As Integer
        Dim LINE_NO As Integer
        Dim DENKU_CD As String
        Dim SOUKO_CD As String
        Dim HIN_CD As String
        ''' <summary>
        ''' Tax rate of the sales line. It is passed to the last-purchase, monthly and lot getters
        ''' for sales lines, while movement and production lines pass 0 instead.
        ''' </summary>
        Dim ZEIRIT As Integer
        Dim SUR As Decimal
        Dim JUR As Decimal
        Dim G_TANKA_FL As String
        Dim GENTANKA As Decimal
        Dim GEN_ZEIOFF_MOTO As Decimal
        Dim GEN_ZEIOFF As Decimal
        ''' <summary>
        ''' Allocated amount carried from D12 and never recalculated here. RecalcGenka adds it to
        ''' the rounded cost amount to form GEN_ZEIOFF. It is left out of the amount sent to
        ''' WF10_RUIKEI and to R31.
        ''' </summary>
        Dim HAIFU_KIN As Decimal
        Dim LOT_RENBAN As Integer
        Dim Hin_GENKA_HOU As genmGenkaHou
        Dim GENTANKA_Old As Decimal
        Dim GEN_ZEIOFF_MOTO_Old As Decimal
        Dim NeedKousinFl As Boolean

        Public Sub Initialize()
            Me.MEI_SEQ = 0
            Me.LINE_NO = 0
            Me.DENKU_CD = ""
            Me.SOUKO_CD = ""
            Me.HIN_CD = ""
            Me.ZEIRIT = 0
            Me.SUR = 0
            Me.JUR = 0
            Me.G_TANKA_FL = ""
            Me.GENTANKA = 0
            Me.GEN_ZEIOFF_MOTO = 0
            Me.GEN_ZEIOFF = 0
            Me.HAIFU_KIN = 0
            Me.LOT_RENBAN = 0
            Me.Hin_GENKA_HOU = genmGenkaHou.StandardCost
            Me.GENTANKA_Old = 0
            Me.GEN_ZEIOFF_MOTO_Old = 0
            Me.NeedKousinFl = False
        End Sub
    End Structure

    ''' <summary>
    ''' One sales document with its tax settings and selected lines. Initialize creates a new Lines
    ''' list, so a reused variable does not keep the previous document's lines.
    ''' </summary>
    Private Structure typUriHd
        Dim DATA_NO As Integer
        Dim DEN_YMD As String
        Dim DEN_NO As Integer
        Dim TOKSK_CD As String
        ''' <summary>
        ''' Tax handling of the sales document, passed to every price getter for its lines. Movement
        ''' and production lines pass genmTaxProcFl.Nasi instead.
        ''' </summary>
        Dim TAX_PROC_FL As genmTaxProcFl
        Dim TAX_HSU_FL As genmTaxHsuFl
        Dim Lines As List(Of typUriBd)
        Dim NeedKousinFl As Boolean

        Public Sub Initialize()
            Me.DATA_NO = 0
            Me.DEN_YMD = ""
            Me.DEN_NO = 0
            Me.TOKSK_CD = ""
            Me.TAX_PROC_FL = genmTaxProcFl.SeiqSoto
            Me.TAX_HSU_FL = genmTaxHsuFl.Down
            Me.Lines = New List(Of typUriBd)
            Me.Lines.Clear()
            Me.NeedKousinFl = False
        End Sub
    End Structure


    ''' <summary>
    ''' A production detail line as read. It holds one price field, whose meaning depends on
    ''' G_TANKA_FL.
    ''' </summary>
    Private Structure PrdDetail
        Dim MEI_SEQ As Integer
        Dim LINE_NO As Integer
        Dim SOUKO_CD As String
        Dim HIN_CD As String
        ''' <summary>
        ''' 'K' means TANKA and KIN are costed per JUR, and any other value means per SUR. After the
        ''' change test, RecalcGenka stores into TANKA only the price that matches this flag.
        ''' </summary>
        Dim G_TANKA_FL As String
        Dim JUR As Decimal
        Dim SUR As Decimal
        Dim TANKA As Decimal
        Dim KIN As Decimal
        Dim LOT_RENBAN As Integer
        Dim Hin_GENKA_HOU As genmGenkaHou
        Dim TANKA_Old As Decimal
        Dim KIN_Old As Decimal
        Dim NeedKousinFl As Boolean
        Dim KousinKaisuu As Integer

        Public Sub Initialize()
            Me.MEI_SEQ = 0
            Me.LINE_NO = 0
            Me.SOUKO_CD = ""
            Me.HIN_CD = ""
            Me.G_TANKA_FL = "P"
            Me.JUR = 0
            Me.SUR = 0
            Me.TANKA = 0
            Me.KIN = 0
            Me.LOT_RENBAN = 0
            Me.Hin_GENKA_HOU = genmGenkaHou.StandardCost
            Me.TANKA_Old = 0
            Me.KIN_Old = 0
            Me.NeedKousinFl = False
            Me.KousinKaisuu = 0
        End Sub
    End Structure

    ''' <summary>
    ''' A production header and its lines, grouped the same way as movement documents.
    ''' </summary>
    Private Structure PrdHeader
        ''' <summary>
        ''' RecalcGenka prices only the detail lines of a production document. The header's own
        ''' TANKA and KIN are not changed during the day passes; UpdateD61_PRD_HD_KIN resums them
        ''' from the details as a separate step.
        ''' </summary>
        Dim DATA_NO As Integer
        Dim DEN_NO As Integer
        Dim KANSEIHIN_CD As String
        Dim SOUKO_CD As String
        Dim JUR As Decimal
        Dim SUR As Decimal
        Dim TANKA As Decimal
        Dim KIN As Decimal
        Dim START_YMD As String
        Dim LOT_RENBAN As Integer
        Dim Lines As List(Of PrdDetail)
        Dim KANSEIHIN_KNG_HSU_FL As genmKngHsuFl
        Dim KANSEIHIN_G_TANKA_FL As String
        Dim TANKA_Old As Decimal
        Dim KIN_Old As Decimal
        Dim NeedKousinFl As Boolean
        Dim KousinKaisuu As Integer

        Public Sub Initialize()
            Me.DATA_NO = 0
            Me.DEN_NO = 0
            Me.KANSEIHIN_CD = ""
            Me.SOUKO_CD = ""
            Me.JUR = 0
            Me.SUR = 0
            Me.TANKA = 0
            Me.KIN = 0
            Me.START_YMD = ""
            Me.LOT_RENBAN = 0
            Me.Lines = New List(Of PrdDetail)
            Me.Lines.Clear()
            Me.KANSEIHIN_KNG_HSU_FL = genmKngHsuFl.Down
            Me.KANSEIHIN_G_TANKA_FL = "P"
            Me.TANKA_Old = 0
            Me.KIN_Old = 0
            Me.NeedKousinFl = False
            Me.KousinKaisuu = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Queued changes per section, collected over all days of the run and written once after the
    ''' last day. Each selection query filters on a single date, so a line is queued in at most one
    ''' pass.
    ''' </summary>
    Private m_LstInsertWk_Nsk As List(Of typInsertWk)
    Private m_LstInsertWk_Prd As List(Of typInsertWk)
    Private m_LstInsertWk_Uri As List(Of typInsertWk)

#End Region

    ''' <summary>
    ''' Returns 0 after Commit and 100 after a cancel. When a day pass or a work-table step fails,
    ''' it returns that helper's nonzero code, and -255 for the remaining failures. Any transaction
    ''' opened here is rolled back on every nonzero return, and PO_ErrMsg, when set, gets the
    ''' heading added in Finally. PI_MakeRireki switches the logs on, and PI_ZaikoYm picks the month
    ''' used for monthly-average prices.
    ''' </summary>
    Public Function RecalcGenkaMain(PI_MakeRireki As Boolean,
                                    PI_OwnerForm As Form,
                                    PI_ZaikoYm As String,
                                    PI_NoticeMsg As String,
                                    ByRef PO_ErrMsg As String) As Integer
        ' -255 stays the result for every failure path that does not assign its own code. This
        ' includes a failed log write and an exception caught below.
        RecalcGenkaMain = -255
        Dim WW_FNC_RtnCode As Integer

        Dim WW_DsWk As DataSet = Nothing
        Dim WW_DsZaiko As DataSet = Nothing
        Dim WW_COM01ERR As Com01Def.Com01Err
        Dim WW_Trn As Boolean = False
        Dim WW_Frm09_00101 As FRM_COM09_001 = Nothing
        Dim WW_RirekiListRowIdx As Integer
        Dim WW_SvrDateTime As String
        Dim WW_KikanFrom As Date = Com06.Com06_ToDate(g_strKikanFrom, Com06.DATESTR_TYPE.YMD)
        Dim WW_KikanTo As Date = Com06.Com06_ToDate(g_strKikanTo, Com06.DATESTR_TYPE.YMD)
        ' The day count includes both ends: a period from the 1st to the 3rd gives 3 passes.
        ' g_strKikanFrom and g_strKikanTo must parse as YMD strings.
        Dim WW_DayCntWK As Integer = DateDiff(DateInterval.DayOfYear, WW_KikanFrom, WW_KikanTo) + 1
        Dim WW_DayCnt As Integer
        Dim WW_Day As Date = WW_KikanFrom

        Dim WW_TargetYmd As String = WW_Day.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

        ' One server time is used for every MNT_YMD and CHG_YMD stamp of the run. The log loops
        ' below take a fresh one per document.
        WW_SvrDateTime = gcnnMain.GetSvrTime(False)
        Try
            PO_ErrMsg = ""

            ' The three helpers are built on gcnnMain. That is also the connection that begins,
            ' commits and rolls back this run's transaction.
            m_clsNsk = New StockMovementSlips(gcnnMain)
            m_clsUri = New CLS_D11_Uri(gcnnMain)
            m_clsPrd = New ProductionSlipStore(gcnnMain)

            '累計表更新用ワーク
            m_LstInsertWk_Nsk = New List(Of typInsertWk)
            m_LstInsertWk_Nsk.Clear()
            m_LstInsertWk_Prd = New List(Of typInsertWk)
            m_LstInsertWk_Prd.Clear()
            m_LstInsertWk_Uri = New List(Of typInsertWk)
            m_LstInsertWk_Uri.Clear()

            '確認フォーム設定
            WW_Frm09_00101 = New FRM_COM09_001(PI_OwnerForm, True, {PI_NoticeMsg})

            '●重要な条件は、対象期間内の入荷、移動、出荷、生産データの商品コードが見つかった商品コードに対してのみ
            '　原価の再計算をするということ
            '----------------------------------------------------------------------
            Dim WW_ZaikoSql As String
            ' m_CalcGenkaSoukoAVG_Only decides two things together: whether monthly prices are
            ' loaded here, and whether the selection queries admit only warehouse moving-average
            ' products. When it is True, m_ZaikoTbl keeps whatever it held before, but no line
            ' then reaches CalcMonthlySoukoAve.
            If MDL_Main.m_CalcGenkaSoukoAVG_Only = False Then '累計データ有の場合(月次累計処理実施済)
                WW_ZaikoSql = MakeSqlReadZaikoTbl(PI_ZaikoYm)
                WW_DsZaiko = New DataSet
                m_ZaikoTbl = New DataTable
                ' Monthly average prices of PI_ZaikoYm are loaded before the transaction, and only
                ' when monthly cumulative data exists. No rows (Inv) is accepted and leaves an
                ' empty table, so monthly-average lines then price at 0 and are left unchanged.
                Select Case gcnnMain.ExecuteAdapter(WW_ZaikoSql, WW_DsZaiko, "")
                    Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                        m_ZaikoTbl = WW_DsZaiko.Tables(0)
                    Case Else
                        PO_ErrMsg = "月別平均単価の取得に失敗しました"
                        ' This exit comes before BeginTrans, so WW_Trn is still False. Finally
                        ' only adds the heading and disposes the objects, and the result is the
                        ' default -255.
                        Exit Function
                End Select
            End If

            ' The transaction covers every day's work-table update, all data and master updates,
            ' and the logs. Any Exit Function before Commit, including a cancel, passes through
            ' Finally, which rolls back while WW_Trn is True.
            WW_COM01ERR = gcnnMain.BeginTrans

            ' Any nonzero code from BeginTrans counts as failure. WW_Trn stays False on that path,
            ' so Finally issues no rollback for a transaction that never started.
            If WW_COM01ERR <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            Else
                WW_Trn = True
            End If

            ' One pass per day, from the period start to its end, in date order. At the end of
            ' each pass RecalcGenka writes the new cost amounts of that day's changed lines into
            ' WF10_RUIKEI, and the next pass reads its cumulative sums from there. A warehouse
            ' moving average on a later day therefore already includes the recalculated costs of
            ' earlier days. Running the days out of order, or skipping one, would average amounts
            ' that have not been recalculated yet. Every pass runs inside the one transaction
            ' begun above.
            For WW_DayCnt = 0 To WW_DayCntWK - 1
                '再計算処理メイン
                WW_FNC_RtnCode = RecalcGenka(DateAdd(DateInterval.DayOfYear, WW_DayCnt, WW_KikanFrom).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo), PO_ErrMsg)
                ' Each day string is built with the invariant culture as yyyyMMdd, the form the
                ' selection and sum queries compare with their stored date columns. For a period
                ' from the 1st to the 3rd, WW_DayCnt runs 0, 1, 2 and the passes get the 1st, 2nd
                ' and 3rd. A failing day ends the run at once, and the rollback discards the
                ' WF10_RUIKEI changes of the days before it.
                If WW_FNC_RtnCode <> 0 Then
                    RecalcGenkaMain = WW_FNC_RtnCode
                    Exit Function
                End If
                ' Progress counts completed days, so after the first pass it shows 1 of
                ' WW_DayCntWK. DoEvents lets the progress form repaint and register a cancel click
                ' while this loop runs on the calling thread.
                WW_Frm09_00101.ShowProgress(0, WW_DayCnt + 1, WW_DayCntWK)
                Application.DoEvents()

                ' Checked after each completed day. A cancel returns 100, and the rollback
                ' discards every day already processed.
                If WW_Frm09_00101.CancelClicked Then
                    RecalcGenkaMain = 100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            Next

            '------------------------------------------------------------------------------------------
            '原価計算用ワーク削除
            '------------------------------------------------------------------------------------------
            Dim WW_Sb As New System.Text.StringBuilder
            WW_Sb.Length = 0
            WW_Sb.AppendLine(" DELETE FROM WF10_CALC_GENKA ")

            ' The work table is emptied inside the transaction before the queued rows go in. The
            ' Update*_and_R31 statements join the whole table by section code, so any row left
            ' over would be applied again.
            WW_COM01ERR = gcnnMain.RunSql(WW_Sb.ToString, 0)
            ' A negative RunSql result is the failure signal here and for every later statement in
            ' this module. Zero or a positive row count is success, so an already empty work table
            ' passes.
            If WW_COM01ERR < 0 Then
                PO_ErrMsg = "原価計算用ワークのクリアに失敗しました"
                Exit Function
            End If

            '----------------------------------------------------------------------
            'ワーク→データ更新
            '----------------------------------------------------------------------

            '----------------------------------------------------------------------
            '入出庫 ↓↓↓
            '----------------------------------------------------------------------
            If m_LstInsertWk_Nsk.Count <> 0 Then
                ' Each section's rows must be inserted before its Update*_and_R31 call, because
                ' that update reads only from WF10_CALC_GENKA. The sections are kept apart by
                ' DEN_BNR_CD, so their order among themselves does not change the data.
                WW_FNC_RtnCode = InsertWk(m_LstInsertWk_Nsk, PO_ErrMsg)
                ' InsertWk returns 0 or -255. On -255 the run ends here, and Finally rolls back
                ' every day pass along with the cleared work table.
                If WW_FNC_RtnCode <> 0 Then
                    RecalcGenkaMain = WW_FNC_RtnCode
                    Exit Function
                End If
            End If

            ' Both Count checks test the same list, so a section with no changed lines skips its
            ' insert and its update together. Its headers then keep their MNT_YMD and CHG_YMD,
            ' because the update statements stamp only documents found in WF10_CALC_GENKA.
            If m_LstInsertWk_Nsk.Count <> 0 Then
                WW_FNC_RtnCode = UpdateNskBd_and_R31(WW_SvrDateTime, PO_ErrMsg)
                If WW_FNC_RtnCode <> 0 Then
                    RecalcGenkaMain = WW_FNC_RtnCode
                    Exit Function
                End If
            End If
            '----------------------------------------------------------------------
            '入出庫 ↑↑↑
            '----------------------------------------------------------------------

            '----------------------------------------------------------------------
            '生産 ↓↓↓
            '----------------------------------------------------------------------
            If m_LstInsertWk_Prd.Count <> 0 Then
                WW_FNC_RtnCode = InsertWk(m_LstInsertWk_Prd, PO_ErrMsg)
                If WW_FNC_RtnCode <> 0 Then
                    RecalcGenkaMain = WW_FNC_RtnCode
                    Exit Function
                End If
            End If

            If m_LstInsertWk_Prd.Count <> 0 Then
                WW_FNC_RtnCode = UpdatePrdBd_and_R31(WW_SvrDateTime, PO_ErrMsg)
                If WW_FNC_RtnCode <> 0 Then
                    RecalcGenkaMain = WW_FNC_RtnCode
                    Exit Function
                End If
            End If
            '----------------------------------------------------------------------
            '生産 ↑↑↑
            '----------------------------------------------------------------------

            '----------------------------------------------------------------------
            '売上 ↓↓↓
            '----------------------------------------------------------------------
            If m_LstInsertWk_Uri.Count <> 0 Then
                WW_FNC_RtnCode = InsertWk(m_LstInsertWk_Uri, PO_ErrMsg)
                If WW_FNC_RtnCode <> 0 Then
                    RecalcGenkaMain = WW_FNC_RtnCode
                    Exit Function
                End If
            End If

            If m_LstInsertWk_Uri.Count <> 0 Then
                WW_FNC_RtnCode = UpdateUriBd_and_R31(WW_SvrDateTime, PO_ErrMsg)
                If WW_FNC_RtnCode <> 0 Then
                    RecalcGenkaMain = WW_FNC_RtnCode
                    Exit Function
                End If
            End If
            '----------------------------------------------------------------------
            '売上 ↑↑↑
            '----------------------------------------------------------------------

            '----------------------------------------------------------------------
            '商品マスタ　↓↓
            '----------------------------------------------------------------------
            '商品マスタ在庫単価　更新　処理(再計算単価)
            WW_FNC_RtnCode = UpdateM52_R32_CalcGentanka(PO_ErrMsg)
            ' The three method-specific updates that follow overwrite this result for their own
            ' products wherever they find a price that rounds to nonzero. This step's value
            ' therefore remains only where those find nothing.
            If WW_FNC_RtnCode <> 0 Then
                ' A failed master update ends the run like any other failure. None of the data
                ' table changes made above survive the rollback.
                RecalcGenkaMain = WW_FNC_RtnCode
                Exit Function
            End If

            '商品マスタ在庫単価　更新　処理(1.最終仕入)
            WW_FNC_RtnCode = UpdateM52ZaiTnk_LastSir(PO_ErrMsg)
            If WW_FNC_RtnCode <> 0 Then
                RecalcGenkaMain = WW_FNC_RtnCode
                Exit Function
            End If

            '商品マスタ在庫単価　更新　処理(12.移動平均)
            WW_FNC_RtnCode = UpdateM52ZaiTnk_SoukoMovingAvg(PO_ErrMsg)
            If WW_FNC_RtnCode <> 0 Then
                RecalcGenkaMain = WW_FNC_RtnCode
                Exit Function
            End If

            '商品マスタ在庫単価　更新　処理(13.月別総平均)
            WW_FNC_RtnCode = UpdateM52ZaiTnk_MonthlySoukoAve(PI_ZaikoYm, PO_ErrMsg)
            If WW_FNC_RtnCode <> 0 Then
                RecalcGenkaMain = WW_FNC_RtnCode
                Exit Function
            End If

            '----------------------------------------------------------------------
            '商品マスタ　↑↑
            '----------------------------------------------------------------------

            '----------------------------------------------------------------------
            'ログ作成
            '----------------------------------------------------------------------
            If PI_MakeRireki = True Then

                '入出庫↓↓↓
                For WW_RirekiListRowIdx = 0 To m_UpdNskDataNo.Count - 1

                    WW_SvrDateTime = gcnnMain.GetSvrTime(False)

                    'ログ作成
                    WW_FNC_RtnCode = m_clsNsk.Insert_DR41_NYUSYU_HD_LOG(gstrKaiCd,
                                                                        m_UpdNskDataNo(WW_RirekiListRowIdx),
                                                                        genmLogKbn.Update,
                                                                        WW_SvrDateTime,
                                                                        PO_ErrMsg)
                    ' A failed log write leaves the return value at -255 and rolls back the whole
                    ' recalculation together with it.
                    If WW_FNC_RtnCode <> 0 Then
                        Exit Function
                    End If

                    ' For each data number in m_UpdNskDataNo, the header log is written first and
                    ' then the log of all its lines, both stamped with the same fresh server time.
                    ' Sales and production repeat the same header-then-lines order with their own
                    ' lists.
                    WW_FNC_RtnCode = m_clsNsk.Insert_DR42_NYUSYU_BD_LOG_All(gstrKaiCd,
                                                                        m_UpdNskDataNo(WW_RirekiListRowIdx),
                                                                        genmLogKbn.Update,
                                                                        WW_SvrDateTime,
                                                                        PO_ErrMsg)
                    If WW_FNC_RtnCode <> 0 Then
                        Exit Function
                    End If

                Next
                '入出庫↑↑↑

                '売上↓↓↓
                For WW_RirekiListRowIdx = 0 To m_UpdUriDataNo.Count - 1

                    WW_SvrDateTime = gcnnMain.GetSvrTime(False)

                    'ログ作成
                    WW_FNC_RtnCode = m_clsUri.Insert_DR11_URI_HD_LOG(gstrKaiCd,
                                                                        m_UpdUriDataNo(WW_RirekiListRowIdx),
                                                                        genmLogKbn.Update,
                                                                        WW_SvrDateTime,
                                                                        PO_ErrMsg)
                    If WW_FNC_RtnCode <> 0 Then
                        Exit Function
                    End If

                    WW_FNC_RtnCode = m_clsUri.Insert_DR12_URI_BD_LOG_All(gstrKaiCd,
                                                                        m_UpdUriDataNo(WW_RirekiListRowIdx),
                                                                        genmLogKbn.Update,
                                                                        WW_SvrDateTime,
                                                                        PO_ErrMsg)
                    If WW_FNC_RtnCode <> 0 Then
                        Exit Function
                    End If

                Next
                '売上↑↑↑

                '生産↓↓↓
                For WW_RirekiListRowIdx = 0 To m_UpdPrdDataNo.Count - 1

                    WW_SvrDateTime = gcnnMain.GetSvrTime(False)

                    'ログ作成
                    WW_FNC_RtnCode = m_clsPrd.Insert_DR61_PRD_HD_LOG(gstrKaiCd,
                                                                        m_UpdPrdDataNo(WW_RirekiListRowIdx),
                                                                        genmLogKbn.Update,
                                                                        WW_SvrDateTime,
                                                                        PO_ErrMsg)
                    If WW_FNC_RtnCode <> 0 Then
                        Exit Function
                    End If

                    WW_FNC_RtnCode = m_clsPrd.Insert_DR62_PRD_BD_LOG_All(gstrKaiCd,
                                                                        m_UpdPrdDataNo(WW_RirekiListRowIdx),
                                                                        genmLogKbn.Update,
                                                                        WW_SvrDateTime,
                                                                        PO_ErrMsg)
                    If WW_FNC_RtnCode <> 0 Then
                        Exit Function
                    End If

                Next
                '生産↑↑↑
            End If
            ' Clearing WW_Trn right after Commit is what keeps Finally from rolling back the
            ' committed work. Every earlier exit leaves the flag set.
            gcnnMain.Commit()
            WW_Trn = False
            RecalcGenkaMain = 0

        Catch ex As Exception
            Dim _typMethodBaseChild As System.Diagnostics.StackFrame =
               New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = "【原価の再計算】" & vbCrLf & PO_ErrMsg
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _typMethodBaseChild.GetMethod().ReflectedType.ToString &
                        vbCrLf & _typMethodBaseChild.GetMethod().Name
        Finally
            ' The heading is added here once, for every error path that left a message.
            If PO_ErrMsg <> "" Then
                PO_ErrMsg = "【原価の再計算】" & vbCrLf & PO_ErrMsg
            End If

            ' Reached with WW_Trn still True on every exit except the one after Commit.
            If WW_Trn = True Then
                gcnnMain.RollBack()
                WW_Trn = False
            End If

            ' Each cleanup step has its own Try with an empty Catch. A failure while disposing or
            ' closing therefore cannot stop the next step or replace the return value and message
            ' already set.
            Try
                If Not WW_DsWk Is Nothing Then
                    WW_DsWk.Dispose()
                    WW_DsWk = Nothing
                End If
            Catch ex As Exception
            End Try

            Try
                If Not WW_DsZaiko Is Nothing Then
                    WW_DsZaiko.Dispose()
                    WW_DsZaiko = Nothing
                End If
            Catch ex As Exception
            End Try

            Try
                If Not WW_Frm09_00101 Is Nothing Then
                    ' Because this runs in Finally, the progress form is closed on every exit,
                    ' whether the run succeeded, failed or was cancelled.
                    WW_Frm09_00101.Close()
                    WW_Frm09_00101 = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

    End Function

    ''' <summary>
    ''' 倉庫商品別月別平均単価用ワーク作成用SQL作成
    ''' </summary>
    ''' <param name="PI_ZaikoYm">対象年月</param>
    ''' <remarks>
    '''  作成日 2011/03/13
    '''  備  考
    '''    ・参照系処理
    '''    ・月別平均単価用一時ワークの作成
    ''' </remarks>
    Private Function MakeSqlReadZaikoTbl(ByVal PI_ZaikoYm As String) As String
        ' Returns one row per product for the month and the current company, ordered by HIN_CD.
        ' Single quotes in PI_ZaikoYm are doubled before the value is embedded in the text.
        Dim WW_Sb As New StringBuilder
        WW_Sb.Length = 0

        WW_Sb.AppendLine("SELECT  ")
        WW_Sb.AppendLine("M65.HIN_CD, ")
        WW_Sb.AppendLine("M65.SUR_ZAIKO_TANKA, ")
        WW_Sb.AppendLine("M65.JUR_ZAIKO_TANKA ")
        WW_Sb.AppendLine("FROM M65_HIN_ZAIKO_TNK  AS M65 ")
        WW_Sb.AppendLine("WHERE  ")
        WW_Sb.AppendLine("M65.ZAIKO_YM='" & Replace(PI_ZaikoYm, "'", "''") & "' " & "AND M65.KAISYA_CD ='" & gstrKaiCd & "' ")

        WW_Sb.AppendLine("ORDER BY  ")
        WW_Sb.AppendLine("M65.HIN_CD ")

        Return WW_Sb.ToString

    End Function


    ''' <summary>
    ''' 再計算処理メイン
    ''' </summary>
    ''' <param name="PI_TargetYmd">対象日付</param>
    Public Function RecalcGenka(PI_TargetYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' One day pass: it builds the three selection queries for PI_TargetYmd, loads the day's
        ' movement, sales and production lines, and loads the cumulative sums if any line needs
        ' them. It then prices each line, queues the changed ones in the module queues and
        ' rewrites WF10_RUIKEI for them. It returns 0 when the day is done or had nothing to do,
        ' and leaves -255 when a step fails.
        RecalcGenka = -255

        Dim WW_Sb_Nsk_WithOut_OrderBy As New StringBuilder
        Dim WW_FNC_RtnCode As Integer

        Dim WW_Sql_Nsk_WithOut_OrderBy As String = ""
        Dim WW_Sql_Nsk_With_OrderBy As String = ""
        Dim WW_Sql_Uri_WithOut_OrderBy As String = ""
        Dim WW_Sql_Uri_With_OrderBy As String = ""
        Dim WW_Sql_Prd_WithOut_OrderBy As String = ""
        Dim WW_Sql_Prd_With_OrderBy As String = ""

        Dim LS_LstNskHd As New List(Of NskHeader)
        Dim LS_NskHd_WK As NskHeader = Nothing
        Dim LS_NskBd_WK As NskDetail = Nothing

        Dim LS_LstUriHd As New List(Of typUriHd)
        Dim LS_UriHd_WK As typUriHd = Nothing
        Dim LS_UriBd_WK As typUriBd = Nothing

        Dim LS_LstPrdHd As New List(Of PrdHeader)
        Dim LS_PrdHd_WK As PrdHeader = Nothing
        Dim LS_PrdBd_WK As PrdDetail = Nothing

        ' Set to 1 by SetNskList, SetUriList and SetPrdList when any loaded line uses the
        ' warehouse moving average. Only their sum is tested, to decide whether GetRuikeiDistinct
        ' runs at all.
        Dim LS_NskSeekSoukoMSoukoMovingAvg As Integer = 0
        Dim LS_UriSeekSoukoMSoukoMovingAvg As Integer = 0
        Dim LS_PrdSeekSoukoMSoukoMovingAvg As Integer = 0

        ' Outputs of whichever price getter ran for the current line, reused across all lines of
        ' the day. LS_MovingAvgTnk always receives the per-SUR price and LS_GenTnk_Jur the per-JUR
        ' price, for every costing method and not only the moving average.
        Dim LS_MovingAvgTnk As Decimal
        Dim LS_GenTnk_Jur As Decimal

        Dim LS_Zeioff As Decimal
        Dim WW_InsertWk As typInsertWk = Nothing
        Dim WW_LstInfoRuiZeioff As List(Of typInfoRuiZeioff) = Nothing
        Dim WW_InfoZeioff As typInfoRuiZeioff = Nothing
        Try
            PO_ErrMsg = ""

            ' Collects the changed lines of this day only, for the WF10_RUIKEI rewrite at the end.
            ' The m_LstInsertWk queues, by contrast, keep growing across days.
            WW_LstInfoRuiZeioff = New List(Of typInfoRuiZeioff)

            ' Only WF10_RUIKEI is written during the day passes; the line tables are not. The
            ' three queries therefore read every line with the values stored before the run, and
            ' those become the _Old values of the change test.
            MakeSql_GetNskUpdList(PI_TargetYmd, WW_Sql_Nsk_WithOut_OrderBy, WW_Sql_Nsk_With_OrderBy)
            MakeSql_GetUriUpdList(PI_TargetYmd, WW_Sql_Uri_WithOut_OrderBy, WW_Sql_Uri_With_OrderBy)
            MakeSql_GetPrdUpdList(PI_TargetYmd, WW_Sql_Prd_WithOut_OrderBy, WW_Sql_Prd_With_OrderBy)

            ' Lines are loaded in the order movement, sales, production, but priced below in the
            ' order movement, production, sales. Within one day the pricing order does not change
            ' any result, because every line reads the same cumulative snapshot.
            WW_FNC_RtnCode = SetNskList(WW_Sql_Nsk_With_OrderBy, LS_LstNskHd, LS_NskSeekSoukoMSoukoMovingAvg, PO_ErrMsg)
            If WW_FNC_RtnCode <> 0 Then
                ' A load failure ends the day with -255 and the loader's message, and
                ' RecalcGenkaMain then returns that code.
                Exit Function
            End If

            WW_FNC_RtnCode = SetUriList(WW_Sql_Uri_With_OrderBy, LS_LstUriHd, LS_UriSeekSoukoMSoukoMovingAvg, PO_ErrMsg)
            If WW_FNC_RtnCode <> 0 Then
                Exit Function
            End If

            WW_FNC_RtnCode = SetPrdList(WW_Sql_Prd_With_OrderBy, LS_LstPrdHd, LS_PrdSeekSoukoMSoukoMovingAvg, PO_ErrMsg)
            If WW_FNC_RtnCode <> 0 Then
                Exit Function
            End If

            ' When nothing was selected for the day, the pass returns success without loading sums
            ' or touching WF10_RUIKEI.
            If LS_LstNskHd.Count = 0 AndAlso LS_LstUriHd.Count = 0 AndAlso LS_LstPrdHd.Count = 0 Then

                RecalcGenka = 0
                Exit Function
            End If

            '9. 倉庫毎移動平均単価計算の場合は累計を取得する
            If LS_NskSeekSoukoMSoukoMovingAvg + LS_UriSeekSoukoMSoukoMovingAvg + LS_PrdSeekSoukoMSoukoMovingAvg <> 0 Then
                ' The sums are read once, before any line of the day is priced, and only when at
                ' least one line uses the warehouse moving average. Lines of the same day
                ' therefore never see each other's recalculated amounts, because those reach
                ' WF10_RUIKEI only at the end of this pass. Otherwise m_dsRuikei stays Nothing,
                ' which holds up because CalcSoukoAvgTnk is called only for such lines.
                WW_FNC_RtnCode = GetRuikeiDistinct(WW_Sql_Nsk_WithOut_OrderBy,
                                                   WW_Sql_Uri_WithOut_OrderBy,
                                                   WW_Sql_Prd_WithOut_OrderBy,
                                                   PI_TargetYmd,
                                                   PO_ErrMsg)

                If WW_FNC_RtnCode <> 0 Then
                    Exit Function
                End If
            End If

            '入出庫データ
            If LS_LstNskHd.Count > 0 Then
                ' Documents and lines are walked in query order: DATA_NO, then LINE_NO, then
                ' MEI_SEQ. Changed lines are appended to m_LstInsertWk_Nsk and to the day list in
                ' the same order.
                For WW_NskHdIdx = 0 To LS_LstNskHd.Count - 1

                    LS_NskHd_WK = LS_LstNskHd(WW_NskHdIdx)

                    For WW_NskBdIdx = 0 To LS_NskHd_WK.Lines.Count - 1

                        ' LS_NskBd_WK is a copy of the list element. The movement loop does not
                        ' store it back, so the Lines list keeps the values as read. The new
                        ' prices travel only in the queued work row and the day list.
                        LS_NskBd_WK = LS_NskHd_WK.Lines(WW_NskBdIdx)

                        '倉庫毎移動平均単価
                        If LS_NskBd_WK.Hin_GENKA_HOU = genmGenkaHou.SoukoMovingAvg Then
                            Dim WW_TargetSoukoCd As String

                            ' The warehouse for the average is the header's SYUSOUKO_CD when it is
                            ' set, otherwise the line's SOUKO_CD. The selection query already puts
                            ' D42.SOUKO_CD into SYUSOUKO_CD for header code '714'.
                            ' GetRuikeiDistinct lists the cumulative pairs with the same
                            ' fallback to the line's SOUKO_CD.
                            If Trim(LS_NskHd_WK.SYUSOUKO_CD) <> "" Then
                                WW_TargetSoukoCd = Trim(LS_NskHd_WK.SYUSOUKO_CD)
                            Else
                                WW_TargetSoukoCd = Trim(LS_NskBd_WK.SOUKO_CD)
                            End If

                            ' Movement lines pass genmTaxProcFl.Nasi and rate 0. Both prices come
                            ' from one cumulative row: RUIKEI_ZEIOFF over RUIKEI_SUR, and
                            ' RUIKEI_ZEIOFF over RUIKEI_JUR.
                            WW_FNC_RtnCode = CalcSoukoAvgTnk(m_dsRuikei.Tables(0),
                                                             WW_TargetSoukoCd,
                                                             LS_NskBd_WK.HIN_CD,
                                                             LS_NskBd_WK.G_TANKA_FL,
                                                             genmTaxProcFl.Nasi,
                                                             0,
                                                             LS_MovingAvgTnk,
                                                             LS_GenTnk_Jur,
                                                             PO_ErrMsg)
                        End If

                        ' The other costing methods are priced only when monthly cumulative data
                        ' exists (m_CalcGenkaSoukoAVG_Only False). When the flag is True, the
                        ' selection queries return warehouse moving average lines only, so no
                        ' other method reaches this block.
                        If MDL_Main.m_CalcGenkaSoukoAVG_Only = False Then '累計データ有の場合(月次累計処理実施済)

                            ' The three method checks are separate Ifs, not ElseIf. Each line has
                            ' one GENKA_HOU, so at most one getter runs per line, and a warehouse
                            ' moving-average line matches none of them.
                            If LS_NskBd_WK.Hin_GENKA_HOU = genmGenkaHou.LastSir Then

                                ' The lookup is dated by PI_TargetYmd. A purchase dated later in
                                ' the period can therefore give later days a newer price than
                                ' earlier days of the same run.
                                WW_FNC_RtnCode = GetLastSirTnk(PI_TargetYmd,
                                                               LS_NskBd_WK.HIN_CD,
                                                               LS_NskBd_WK.G_TANKA_FL,
                                                               genmTaxProcFl.Nasi,
                                                               0,
                                                               LS_MovingAvgTnk,
                                                               LS_GenTnk_Jur,
                                                               PO_ErrMsg)

                            End If

                            If LS_NskBd_WK.Hin_GENKA_HOU = genmGenkaHou.MonthAvg Then
                                ' The monthly price depends only on the product. Every
                                ' monthly-average line in the run, whatever its day or warehouse,
                                ' gets the same M65 price for its product.
                                WW_FNC_RtnCode = CalcMonthlySoukoAve(LS_NskBd_WK.HIN_CD,
                                                                         LS_NskBd_WK.G_TANKA_FL,
                                                                         genmTaxProcFl.Nasi,
                                                                         0,
                                                                         LS_MovingAvgTnk,
                                                                         LS_GenTnk_Jur,
                                                                         PO_ErrMsg)
                            End If

                            ' Lot lines are priced by their own LOT_RENBAN in R33, so two lines of
                            ' the same product on the same day can receive different prices.
                            If LS_NskBd_WK.Hin_GENKA_HOU = genmGenkaHou.Lot Then
                                'LOT管理
                                WW_FNC_RtnCode = GetLotTnk(LS_NskBd_WK.LOT_RENBAN,
                                                           LS_NskBd_WK.G_TANKA_FL,
                                                           genmTaxProcFl.Nasi,
                                                           0,
                                                           LS_MovingAvgTnk,
                                                           LS_GenTnk_Jur,
                                                           PO_ErrMsg)
                            End If
                        End If
                        ' Checked once, after whichever getter ran. Each getter sets both output
                        ' prices to 0 at its start, so an empty lookup leaves 0 rather than the
                        ' previous line's price.
                        If WW_FNC_RtnCode <> 0 Then
                            Exit Function
                        End If

                        '計算した結果、税抜金額、単価が、変更前の税抜金額、単価と異なっていれば再計算
                        If LS_NskBd_WK.G_TANKA_FL = "K" Then
                            ' 'K' lines are costed on JUR with the JUR price; every other flag
                            ' value is costed on SUR with the SUR price. The result is rounded to
                            ' 0 decimal places by COM07_RoundDecimal with UpDown. For example, SUR
                            ' 3 × 123.456 = 370.368 before rounding.
                            LS_Zeioff = CDec(Com07.COM07_RoundDecimal(LS_NskBd_WK.JUR * LS_GenTnk_Jur, 0, Com07.Com07_RoundKbn.UpDown, False))
                        Else
                            LS_Zeioff = CDec(Com07.COM07_RoundDecimal(LS_NskBd_WK.SUR * LS_MovingAvgTnk, 0, Com07.Com07_RoundKbn.UpDown, False))
                        End If

                        ' A line is rewritten only when a nonzero price came back and the price or
                        ' the rounded amount differs from what was read. If every source gives 0,
                        ' both halves are false and the line keeps its old values. That happens
                        ' with no cumulative row, no qualifying purchase, no lot row or no monthly
                        ' row. Both prices are kept whatever G_TANKA_FL says: TANKA gets the
                        ' per-SUR price and TANKA_JUR the per-JUR price.
                        If (LS_MovingAvgTnk <> 0 AndAlso (LS_NskBd_WK.TANKA_Old <> LS_MovingAvgTnk Or
                            LS_NskBd_WK.KIN_Old <> LS_Zeioff)) OrElse
                           (LS_GenTnk_Jur <> 0 AndAlso (LS_NskBd_WK.TANKA_JUR_Old <> LS_GenTnk_Jur Or
                            LS_NskBd_WK.KIN_Old <> LS_Zeioff)) Then
                            ' Both prices are written even when one of them is 0, so a price the
                            ' source did not provide ends up as 0 on the line.
                            LS_NskBd_WK.TANKA = LS_MovingAvgTnk
                            LS_NskBd_WK.TANKA_JUR = LS_GenTnk_Jur
                            ' KIN and ZEIOFF both take the rounded amount. UpdateNskBd_and_R31
                            ' later copies GEN_ZEIOFF into both of these D42 columns.
                            LS_NskBd_WK.KIN = LS_Zeioff
                            LS_NskBd_WK.ZEIOFF = LS_Zeioff
                            LS_NskBd_WK.ZEI = 0
                            LS_NskBd_WK.NeedKousinFl = True

                            '登録用ワークにデータ格納
                            WW_InsertWk.Initialize()
                            ' The section codes '7', 'A' and '5' written here must match the codes
                            ' that the Update*_and_R31 statements use to filter WF10_CALC_GENKA
                            ' and R31. They must also match the DEN_BNR_CD values
                            ' Update_WF10_RUIKEI looks for. A movement line's GEN_ZEIOFF_MOTO gets
                            ' the same amount as GEN_ZEIOFF, and UpdateNskBd_and_R31 derives the
                            ' per-SUR and per-JUR prices of non-matching flags from it.
                            WW_InsertWk.DEM_BNR_CD = "7"

                            ' DATA_NO and MEI_SEQ together are the key UpdateNskBd_and_R31 joins
                            ' on to find the D42 line and its R31 rows. LINE_NO is not carried.
                            WW_InsertWk.DATA_NO = LS_NskHd_WK.DATA_NO
                            WW_InsertWk.MEI_SEQ = LS_NskBd_WK.MEI_SEQ
                            WW_InsertWk.DENKU_CD = LS_NskBd_WK.DENKU_CD
                            WW_InsertWk.SUR = LS_NskBd_WK.SUR
                            WW_InsertWk.JUR = LS_NskBd_WK.JUR
                            WW_InsertWk.G_TANKA_FL = LS_NskBd_WK.G_TANKA_FL
                            WW_InsertWk.GENTANKA = LS_NskBd_WK.TANKA
                            WW_InsertWk.GENTANKA_JUR = LS_NskBd_WK.TANKA_JUR
                            WW_InsertWk.GEN_ZEIOFF = LS_NskBd_WK.ZEIOFF
                            WW_InsertWk.GEN_ZEIOFF_MOTO = LS_NskBd_WK.ZEIOFF

                            ' The line is only queued here. Nothing reaches D42 until
                            ' RecalcGenkaMain inserts the whole queue into WF10_CALC_GENKA after
                            ' the last day.
                            m_LstInsertWk_Nsk.Add(WW_InsertWk)

                            ' The day list gets the same key under the same section code, so
                            ' WF10_RUIKEI is rewritten for exactly the lines just queued.
                            WW_InfoZeioff.Initialize()
                            WW_InfoZeioff.DEN_BNR_CD = "7"
                            WW_InfoZeioff.DATA_NO = LS_NskHd_WK.DATA_NO
                            WW_InfoZeioff.MEI_SEQ = LS_NskBd_WK.MEI_SEQ

                            ' The cumulative work gets the unrounded quantity × unit price, while
                            ' KIN and ZEIOFF hold the rounded amount. For example, SUR 3 × 123.456
                            ' puts 370.368 in the work, against a rounded KIN. It falls back to
                            ' the rounded amount only when the price or the quantity is 0.
                            If LS_NskBd_WK.G_TANKA_FL = "K" Then
                                If LS_NskBd_WK.TANKA_JUR = 0 Or LS_NskBd_WK.JUR = 0 Then
                                    WW_InfoZeioff.ZEIOFF = LS_NskBd_WK.ZEIOFF
                                Else
                                    ' For example, a 'K' line with JUR 2.5 and TANKA_JUR 80 sends
                                    ' 200 unsigned, and Update_WF10_RUIKEI then applies each work
                                    ' row's FUGOU.
                                    WW_InfoZeioff.ZEIOFF = LS_NskBd_WK.JUR * LS_NskBd_WK.TANKA_JUR
                                End If
                            Else
                                If LS_NskBd_WK.TANKA = 0 Or LS_NskBd_WK.SUR = 0 Then
                                    WW_InfoZeioff.ZEIOFF = LS_NskBd_WK.ZEIOFF
                                Else
                                    WW_InfoZeioff.ZEIOFF = LS_NskBd_WK.SUR * LS_NskBd_WK.TANKA
                                End If
                            End If

                            WW_LstInfoRuiZeioff.Add(WW_InfoZeioff)

                        End If

                    Next
                Next
            End If

            '生産データ
            If LS_LstPrdHd.Count > 0 Then
                For WW_PrdHdIdx = 0 To LS_LstPrdHd.Count - 1

                    LS_PrdHd_WK = LS_LstPrdHd(WW_PrdHdIdx)

                    For WW_PrdBdIdx = 0 To LS_PrdHd_WK.Lines.Count - 1

                        LS_PrdBd_WK = LS_PrdHd_WK.Lines(WW_PrdBdIdx)

                        '倉庫毎移動平均単価
                        If LS_PrdBd_WK.Hin_GENKA_HOU = genmGenkaHou.SoukoMovingAvg Then
                            ' Production lines use the detail's own SOUKO_CD, loaded from the
                            ' Bd_SOUKO_CD alias, with no header fallback as movement lines have.
                            ' GetRuikeiDistinct lists the production pairs from the same column,
                            ' so the lookup finds the pair that was summed.
                            WW_FNC_RtnCode = CalcSoukoAvgTnk(m_dsRuikei.Tables(0),
                                                             LS_PrdBd_WK.SOUKO_CD,
                                                             LS_PrdBd_WK.HIN_CD,
                                                             LS_PrdBd_WK.G_TANKA_FL,
                                                             genmTaxProcFl.Nasi,
                                                             0,
                                                             LS_MovingAvgTnk,
                                                             LS_GenTnk_Jur,
                                                             PO_ErrMsg)
                        End If

                        If MDL_Main.m_CalcGenkaSoukoAVG_Only = False Then '累計データ有の場合(月次累計処理実施済)

                            If LS_PrdBd_WK.Hin_GENKA_HOU = genmGenkaHou.LastSir Then

                                WW_FNC_RtnCode = GetLastSirTnk(PI_TargetYmd,
                                                               LS_PrdBd_WK.HIN_CD,
                                                               LS_PrdBd_WK.G_TANKA_FL,
                                                               genmTaxProcFl.Nasi,
                                                               0,
                                                               LS_MovingAvgTnk,
                                                               LS_GenTnk_Jur,
                                                               PO_ErrMsg)

                            End If

                            If LS_PrdBd_WK.Hin_GENKA_HOU = genmGenkaHou.MonthAvg Then
                                WW_FNC_RtnCode = CalcMonthlySoukoAve(LS_PrdBd_WK.HIN_CD,
                                                                         LS_PrdBd_WK.G_TANKA_FL,
                                                                         genmTaxProcFl.Nasi,
                                                                         0,
                                                                         LS_MovingAvgTnk,
                                                                         LS_GenTnk_Jur,
                                                                         PO_ErrMsg)
                            End If

                            If LS_PrdBd_WK.Hin_GENKA_HOU = genmGenkaHou.Lot Then
                                'LOT管理
                                WW_FNC_RtnCode = GetLotTnk(LS_PrdBd_WK.LOT_RENBAN,
                                                           LS_PrdBd_WK.G_TANKA_FL,
                                                           genmTaxProcFl.Nasi,
                                                           0,
                                                           LS_MovingAvgTnk,
                                                           LS_GenTnk_Jur,
                                                           PO_ErrMsg)
                            End If
                        End If
                        If WW_FNC_RtnCode <> 0 Then
                            Exit Function
                        End If

                        '計算した結果、税抜金額、単価が、変更前の税抜金額、単価と異なっていれば再計算
                        If LS_PrdBd_WK.G_TANKA_FL = "K" Then
                            ' The rounding rule is the same as for movement lines: 0 decimals with
                            ' UpDown. 'K' lines use JUR with the JUR price; all others use SUR
                            ' with the SUR price.
                            LS_Zeioff = CDec(Com07.COM07_RoundDecimal(LS_PrdBd_WK.JUR * LS_GenTnk_Jur, 0, Com07.Com07_RoundKbn.UpDown, False))
                        Else
                            LS_Zeioff = CDec(Com07.COM07_RoundDecimal(LS_PrdBd_WK.SUR * LS_MovingAvgTnk, 0, Com07.Com07_RoundKbn.UpDown, False))
                        End If
                        If (LS_MovingAvgTnk <> 0 AndAlso (LS_PrdBd_WK.TANKA_Old <> LS_MovingAvgTnk Or
                            LS_PrdBd_WK.KIN_Old <> LS_Zeioff)) OrElse
                           (LS_GenTnk_Jur <> 0 AndAlso (LS_PrdBd_WK.TANKA_Old <> LS_GenTnk_Jur Or
                            LS_PrdBd_WK.KIN_Old <> LS_Zeioff)) Then
                            ' A production line keeps a single price: the JUR price for 'K' lines,
                            ' the SUR price otherwise. The change test compares TANKA_Old against
                            ' both computed prices.
                            If LS_PrdBd_WK.G_TANKA_FL = "K" Then
                                LS_PrdBd_WK.TANKA = LS_GenTnk_Jur
                            Else
                                LS_PrdBd_WK.TANKA = LS_MovingAvgTnk
                            End If
                            LS_PrdBd_WK.KIN = LS_Zeioff
                            LS_PrdBd_WK.NeedKousinFl = True

                            '登録用ワークにデータ格納
                            WW_InsertWk.Initialize()
                            WW_InsertWk.DEM_BNR_CD = "A"

                            WW_InsertWk.DATA_NO = LS_PrdHd_WK.DATA_NO
                            WW_InsertWk.MEI_SEQ = LS_PrdBd_WK.MEI_SEQ
                            ' Every production work row carries DENKU_CD 'A11'.
                            ' UpdatePrdBd_and_R31 looks up the C06 sign by that code, so all
                            ' production lines get the same sign.
                            WW_InsertWk.DENKU_CD = "A11"
                            WW_InsertWk.SUR = LS_PrdBd_WK.SUR
                            WW_InsertWk.JUR = LS_PrdBd_WK.JUR
                            WW_InsertWk.G_TANKA_FL = LS_PrdBd_WK.G_TANKA_FL
                            WW_InsertWk.GENTANKA = LS_PrdBd_WK.TANKA
                            ' Both amount fields take the rounded KIN. UpdatePrdBd_and_R31 writes
                            ' GEN_ZEIOFF into D62.KIN and uses GEN_ZEIOFF_MOTO to derive the price
                            ' of the other quantity for R31.
                            WW_InsertWk.GEN_ZEIOFF = LS_PrdBd_WK.KIN
                            WW_InsertWk.GEN_ZEIOFF_MOTO = LS_PrdBd_WK.KIN

                            m_LstInsertWk_Prd.Add(WW_InsertWk)

                            WW_InfoZeioff.Initialize()
                            WW_InfoZeioff.DEN_BNR_CD = "A"
                            WW_InfoZeioff.DATA_NO = LS_PrdHd_WK.DATA_NO
                            WW_InfoZeioff.MEI_SEQ = LS_PrdBd_WK.MEI_SEQ

                            ' The rule is the same as for movement lines, using the line's single
                            ' TANKA. The amount is the unrounded quantity × TANKA, with JUR for
                            ' 'K' and SUR otherwise, or KIN when either factor is 0. For example,
                            ' JUR 2.5 at 80 sends 200.
                            If LS_PrdBd_WK.G_TANKA_FL = "K" Then
                                If LS_PrdBd_WK.TANKA = 0 Or LS_PrdBd_WK.JUR = 0 Then
                                    WW_InfoZeioff.ZEIOFF = LS_PrdBd_WK.KIN
                                Else
                                    WW_InfoZeioff.ZEIOFF = LS_PrdBd_WK.JUR * LS_PrdBd_WK.TANKA
                                End If
                            Else
                                If LS_PrdBd_WK.TANKA = 0 Or LS_PrdBd_WK.SUR = 0 Then
                                    WW_InfoZeioff.ZEIOFF = LS_PrdBd_WK.KIN
                                Else
                                    WW_InfoZeioff.ZEIOFF = LS_PrdBd_WK.SUR * LS_PrdBd_WK.TANKA
                                End If
                            End If

                            WW_LstInfoRuiZeioff.Add(WW_InfoZeioff)

                        End If
                    Next
                Next
            End If

            '売上データ
            If LS_LstUriHd.Count > 0 Then
                For WW_UriHdIdx = 0 To LS_LstUriHd.Count - 1

                    LS_UriHd_WK = LS_LstUriHd(WW_UriHdIdx)

                    For WW_UriBdIdx = 0 To LS_UriHd_WK.Lines.Count - 1

                        LS_UriBd_WK = LS_UriHd_WK.Lines(WW_UriBdIdx)

                        '倉庫毎移動平均単価
                        If LS_UriBd_WK.Hin_GENKA_HOU = genmGenkaHou.SoukoMovingAvg Then
                            ' Sales lines pass the document's TAX_PROC_FL to every getter. The
                            ' warehouse average gets rate 0, and the other getters get the line's
                            ' ZEIRIT.
                            WW_FNC_RtnCode = CalcSoukoAvgTnk(m_dsRuikei.Tables(0),
                                                             LS_UriBd_WK.SOUKO_CD,
                                                             LS_UriBd_WK.HIN_CD,
                                                             LS_UriBd_WK.G_TANKA_FL,
                                                             LS_UriHd_WK.TAX_PROC_FL,
                                                             0,
                                                             LS_MovingAvgTnk,
                                                             LS_GenTnk_Jur,
                                                             PO_ErrMsg)
                        End If

                        If MDL_Main.m_CalcGenkaSoukoAVG_Only = False Then '累計データ有の場合(月次累計処理実施済)

                            If LS_UriBd_WK.Hin_GENKA_HOU = genmGenkaHou.LastSir Then

                                WW_FNC_RtnCode = GetLastSirTnk(PI_TargetYmd,
                                                               LS_UriBd_WK.HIN_CD,
                                                               LS_UriBd_WK.G_TANKA_FL,
                                                               LS_UriHd_WK.TAX_PROC_FL,
                                                               LS_UriBd_WK.ZEIRIT,
                                                               LS_MovingAvgTnk,
                                                               LS_GenTnk_Jur,
                                                               PO_ErrMsg)

                            End If

                            If LS_UriBd_WK.Hin_GENKA_HOU = genmGenkaHou.MonthAvg Then
                                WW_FNC_RtnCode = CalcMonthlySoukoAve(LS_UriBd_WK.HIN_CD,
                                                                         LS_UriBd_WK.G_TANKA_FL,
                                                                         LS_UriHd_WK.TAX_PROC_FL,
                                                                         LS_UriBd_WK.ZEIRIT,
                                                                         LS_MovingAvgTnk,
                                                                         LS_GenTnk_Jur,
                                                                         PO_ErrMsg)
                            End If

                            If LS_UriBd_WK.Hin_GENKA_HOU = genmGenkaHou.Lot Then
                                'LOT管理
                                WW_FNC_RtnCode = GetLotTnk(LS_UriBd_WK.LOT_RENBAN,
                                                           LS_UriBd_WK.G_TANKA_FL,
                                                           LS_UriHd_WK.TAX_PROC_FL,
                                                           LS_UriBd_WK.ZEIRIT,
                                                           LS_MovingAvgTnk,
                                                           LS_GenTnk_Jur,
                                                           PO_ErrMsg)
                            End If
                        End If
                        If WW_FNC_RtnCode <> 0 Then
                            Exit Function
                        End If

                        '計算した結果、税抜金額、単価が、変更前の税抜金額、単価と異なっていれば再計算
                        If LS_UriBd_WK.G_TANKA_FL = "K" Then
                            LS_Zeioff = CDec(Com07.COM07_RoundDecimal(LS_UriBd_WK.JUR * LS_GenTnk_Jur, 0, Com07.Com07_RoundKbn.UpDown, False))
                        Else
                            LS_Zeioff = CDec(Com07.COM07_RoundDecimal(LS_UriBd_WK.SUR * LS_MovingAvgTnk, 0, Com07.Com07_RoundKbn.UpDown, False))
                        End If

                        ' The test compares only GENTANKA_Old and GEN_ZEIOFF_MOTO_Old, so
                        ' HAIFU_KIN has no part in deciding whether a sales line is rewritten.
                        If (LS_MovingAvgTnk <> 0 AndAlso (LS_UriBd_WK.GENTANKA_Old <> LS_MovingAvgTnk Or
                            LS_UriBd_WK.GEN_ZEIOFF_MOTO_Old <> LS_Zeioff)) OrElse
                           (LS_GenTnk_Jur <> 0 AndAlso (LS_UriBd_WK.GENTANKA_Old <> LS_GenTnk_Jur Or
                            LS_UriBd_WK.GEN_ZEIOFF_MOTO_Old <> LS_Zeioff)) Then

                            ' GENTANKA holds the price that matches G_TANKA_FL. GEN_ZEIOFF_MOTO is
                            ' the rounded cost amount, and GEN_ZEIOFF adds the line's HAIFU_KIN,
                            ' e.g. 370 + 30 = 400.
                            If LS_UriBd_WK.G_TANKA_FL = "K" Then
                                LS_UriBd_WK.GENTANKA = LS_GenTnk_Jur
                            Else
                                LS_UriBd_WK.GENTANKA = LS_MovingAvgTnk
                            End If

                            LS_UriBd_WK.GEN_ZEIOFF_MOTO = LS_Zeioff
                            LS_UriBd_WK.GEN_ZEIOFF = LS_UriBd_WK.GEN_ZEIOFF_MOTO + LS_UriBd_WK.HAIFU_KIN
                            LS_UriBd_WK.NeedKousinFl = True

                            '登録用ワークにデータ格納
                            WW_InsertWk.Initialize()
                            WW_InsertWk.DEM_BNR_CD = "5"

                            WW_InsertWk.DATA_NO = LS_UriHd_WK.DATA_NO
                            WW_InsertWk.MEI_SEQ = LS_UriBd_WK.MEI_SEQ
                            WW_InsertWk.DENKU_CD = LS_UriBd_WK.DENKU_CD
                            WW_InsertWk.SUR = LS_UriBd_WK.SUR
                            WW_InsertWk.JUR = LS_UriBd_WK.JUR
                            WW_InsertWk.G_TANKA_FL = LS_UriBd_WK.G_TANKA_FL
                            WW_InsertWk.GENTANKA = LS_UriBd_WK.GENTANKA
                            WW_InsertWk.GEN_ZEIOFF_MOTO = LS_UriBd_WK.GEN_ZEIOFF_MOTO '売上の場合に必要
                            WW_InsertWk.GEN_ZEIOFF = LS_UriBd_WK.GEN_ZEIOFF

                            m_LstInsertWk_Uri.Add(WW_InsertWk)

                            WW_InfoZeioff.Initialize()
                            WW_InfoZeioff.DEN_BNR_CD = "5"
                            WW_InfoZeioff.DATA_NO = LS_UriHd_WK.DATA_NO
                            WW_InfoZeioff.MEI_SEQ = LS_UriBd_WK.MEI_SEQ

                            ' The amount sent to WF10_RUIKEI leaves out HAIFU_KIN. It is quantity
                            ' × GENTANKA, unrounded, or GEN_ZEIOFF_MOTO when either factor is 0.
                            If LS_UriBd_WK.G_TANKA_FL = "K" Then
                                If LS_UriBd_WK.GENTANKA = 0 Or LS_UriBd_WK.JUR = 0 Then
                                    WW_InfoZeioff.ZEIOFF = LS_UriBd_WK.GEN_ZEIOFF_MOTO
                                Else
                                    ' For example, JUR 2.5 at a GENTANKA of 80 sends 200.
                                    ' UpdateUriBd_and_R31 later writes the same product to R31,
                                    ' signed by the line's C06 entry.
                                    WW_InfoZeioff.ZEIOFF = LS_UriBd_WK.JUR * LS_UriBd_WK.GENTANKA
                                End If
                            Else
                                If LS_UriBd_WK.GENTANKA = 0 Or LS_UriBd_WK.SUR = 0 Then
                                    WW_InfoZeioff.ZEIOFF = LS_UriBd_WK.GEN_ZEIOFF_MOTO
                                Else
                                    WW_InfoZeioff.ZEIOFF = LS_UriBd_WK.SUR * LS_UriBd_WK.GENTANKA
                                End If
                            End If

                            WW_LstInfoRuiZeioff.Add(WW_InfoZeioff)

                        End If

                        ' typUriBd is a structure, so LS_UriBd_WK is a copy. Storing it back
                        ' writes into the List that LS_UriHd_WK.Lines points to, and that same
                        ' List is held by the header in LS_LstUriHd.
                        LS_UriHd_WK.Lines(WW_UriBdIdx) = LS_UriBd_WK

                    Next
                Next
            End If

            '■更新したデータで累計ワークの金額を更新する
            If WW_LstInfoRuiZeioff.Count <> 0 Then
                ' This has to stay the last step of the day. Tomorrow's GetRuikeiDistinct sums
                ' WF10_RUIKEI, so these rewritten amounts are what carry today's new costs into
                ' tomorrow's averages. It is skipped when no line changed, which leaves the work
                ' table as it was.
                WW_FNC_RtnCode = Update_WF10_RUIKEI(WW_LstInfoRuiZeioff, PO_ErrMsg)

                If WW_FNC_RtnCode <> 0 Then
                    Exit Function
                End If
            End If

            ' Reached only when every step of the day succeeded, including the WF10_RUIKEI rewrite
            ' or its skip.
            RecalcGenka = 0

        Catch ex As Exception
            Dim _typMethodBaseChild As System.Diagnostics.StackFrame =
                New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        _typMethodBaseChild.GetMethod().ReflectedType.ToString & vbCrLf &
                        _typMethodBaseChild.GetMethod().Name
            ' The target day is appended so the message shows which pass failed.
            PO_ErrMsg = PO_ErrMsg & PI_TargetYmd
            Exit Function
        Finally
            ' The cumulative set is dropped after every day, whether the day succeeded or failed.
            ' The next day can then never reuse sums taken before today's WF10_RUIKEI update, and
            ' GetRuikeiDistinct builds a fresh set when one is needed.
            Try
                If Not m_dsRuikei Is Nothing Then
                    m_dsRuikei.Dispose()
                    m_dsRuikei = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try


    End Function

    ''' <summary>
    ''' 更新対象入出庫データ取得SQL作成
    ''' </summary>
    ''' <param name="PI_TargetYmd">対象日付</param>
    ''' <param name="PO_Sql_WithOut_OrderBy">作成SQL(OrderBy句無し)</param>
    ''' <param name="PO_Sql_With_OrderBy">作成SQL(OrderBy句有り)</param>
    Private Sub MakeSql_GetNskUpdList(PI_TargetYmd As String,
                                      ByRef PO_Sql_WithOut_OrderBy As String,
                                      ByRef PO_Sql_With_OrderBy As String)

        ' Builds the day's movement selection: header joined to lines and to the product master.
        ' It is limited to the company, the target DEN_YMD, and the products chosen by
        ' m_CalcGenkaTaisyo and m_CalcGenkaSoukoAVG_Only.
        Dim WW_Sb As New StringBuilder
        PO_Sql_WithOut_OrderBy = ""
        PO_Sql_With_OrderBy = ""

        WW_Sb.Length = 0
        WW_Sb.AppendLine("SELECT ")
        WW_Sb.AppendLine(" D41.DATA_NO, ")
        WW_Sb.AppendLine(" D41.DEN_YMD, ")
        WW_Sb.AppendLine(" D41.DEN_NO, ")
        ' For header code '714', the line's warehouse is returned as SYUSOUKO_CD. That column
        ' decides which warehouse's average a movement line gets and which cumulative pairs are
        ' fetched.
        WW_Sb.AppendLine(" CASE D41.DENKU_CD WHEN '714' THEN D42.SOUKO_CD ELSE D41.SYUSOUKO_CD END AS SYUSOUKO_CD, ")
        ' MEI_SEQ, not LINE_NO, is the key carried into the queued work rows and matched against
        ' D42 and R31.
        WW_Sb.AppendLine(" D42.MEI_SEQ, ")
        WW_Sb.AppendLine(" D42.LINE_NO, ")
        ' The line's code is aliased Bd_DENKU_CD because SetNskBdStruct reads it under that name.
        ' The header's DENKU_CD is used only by the CASE above.
        WW_Sb.AppendLine(" D42.DENKU_CD AS Bd_DENKU_CD, ")
        WW_Sb.AppendLine(" D42.HIN_CD, ")
        WW_Sb.AppendLine(" D42.SOUKO_CD, ")
        WW_Sb.AppendLine(" D42.LOT_NO, ")
        WW_Sb.AppendLine(" D42.LOT_RENBAN, ")
        WW_Sb.AppendLine(" D42.SUR, ")
        WW_Sb.AppendLine(" D42.JUR, ")
        WW_Sb.AppendLine(" D42.G_TANKA_FL, ")
        WW_Sb.AppendLine(" D42.TANKA, ")
        WW_Sb.AppendLine(" D42.TANKA_JUR, ")
        WW_Sb.AppendLine(" D42.KIN, ")
        WW_Sb.AppendLine(" D42.ZEIOFF, ")
        WW_Sb.AppendLine(" D42.ZEI, ")
        ' The inner join to M52 already drops lines whose product has no master row. The ISNULL
        ' default therefore applies only to a NULL GENKA_HOU, and such a row is then excluded by
        ' the GENKA_HOU filter below.
        WW_Sb.AppendLine(" ISNULL(M52.GENKA_HOU, " & CInt(genmGenkaHou.StandardCost) & ") AS Hin_GENKA_HOU ")
        WW_Sb.AppendLine("FROM ")
        WW_Sb.AppendLine(" D41_NYUSYU_HD AS D41 ")
        WW_Sb.AppendLine(" INNER JOIN D42_NYUSYU_BD AS D42 ON ")
        WW_Sb.AppendLine(" D42.DATA_NO = D41.DATA_NO AND ")
        WW_Sb.AppendLine(" D42.KAISYA_CD = '" & gstrKaiCd & "' ")
        WW_Sb.AppendLine(" INNER JOIN M52_HIN AS M52 ON ")
        WW_Sb.AppendLine(" M52.HIN_CD = D42.HIN_CD AND ")
        WW_Sb.AppendLine(" M52.KAISYA_CD = '" & gstrKaiCd & "' ")
        WW_Sb.AppendLine("WHERE ")
        ' Lines with detail codes '711' and '790' are never recalculated. Products are limited to
        ' the handled costing methods, so StandardCost never reaches the recalculation loops.
        WW_Sb.AppendLine(" NOT (D42.DENKU_CD = '711' OR D42.DENKU_CD = '790') AND ")
        ' Lines with a blank product code are left out. Unlike sales and production, movement
        ' lines are not filtered on a blank SOUKO_CD.
        WW_Sb.AppendLine(" RTRIM(D42.HIN_CD) <> '' AND ")
        ' m_CalcGenkaTaisyo 0 selects products with KOUSEI_FL 0, and any other value selects
        ' KOUSEI_FL 1. The same split appears in all three selection queries.
        If CInt(m_CalcGenkaTaisyo) = 0 Then
            WW_Sb.AppendLine(" M52.KOUSEI_FL = 0 AND ")
        Else
            WW_Sb.AppendLine(" M52.KOUSEI_FL = 1 AND ")
        End If
        If m_CalcGenkaSoukoAVG_Only = True Then
            WW_Sb.AppendLine(" M52.GENKA_HOU = " & genmGenkaHou.SoukoMovingAvg & " AND ")
        Else
            WW_Sb.AppendLine(" M52.GENKA_HOU IN (" & genmGenkaHou.LastSir & "," & genmGenkaHou.SoukoMovingAvg & "," & genmGenkaHou.MonthAvg & "," & genmGenkaHou.Lot & ") AND ")
        End If
        WW_Sb.AppendLine(" D41.DEN_YMD = '" & PI_TargetYmd & "' AND ")
        WW_Sb.AppendLine(" D41.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' This version without ORDER BY is nested as a derived table inside GetRuikeiDistinct,
        ' where SQL Server does not accept ORDER BY without TOP. Both strings come from the same
        ' builder, so the select list and filters stay identical.
        PO_Sql_WithOut_OrderBy = WW_Sb.ToString

        WW_Sb.AppendLine("ORDER BY ")
        ' LINE_NO and then MEI_SEQ fix the order in which a document's lines are priced and
        ' queued.
        WW_Sb.AppendLine(" D41.DATA_NO, D42.LINE_NO, D42.MEI_SEQ ")

        PO_Sql_With_OrderBy = WW_Sb.ToString

    End Sub

    ''' <summary>
    ''' 更新対象売上データ取得SQL作成
    ''' </summary>
    ''' <param name="PI_TargetYmd">対象日付</param>
    ''' <param name="PO_Sql_WithOut_OrderBy">作成SQL(OrderBy句無し)</param>
    ''' <param name="PO_Sql_With_OrderBy">作成SQL(OrderBy句有り)</param>
    Private Sub MakeSql_GetUriUpdList(PI_TargetYmd As String,
                                      ByRef PO_Sql_WithOut_OrderBy As String,
                                      ByRef PO_Sql_With_OrderBy As String)

        ' Builds the day's sales selection: header, customer master M32, lines and product master.
        ' It is limited to line codes '510', '520', '511' and '521', a non-blank warehouse and
        ' product, and the same product filters as the movement query.
        Dim WW_Sb As New StringBuilder
        PO_Sql_WithOut_OrderBy = ""
        PO_Sql_With_OrderBy = ""

        WW_Sb.Length = 0
        WW_Sb.AppendLine("SELECT ")
        WW_Sb.AppendLine(" D11.DATA_NO, ")
        WW_Sb.AppendLine(" D11.DEN_YMD, ")
        WW_Sb.AppendLine(" D11.DEN_NO, ")
        WW_Sb.AppendLine(" D11.TOKSK_CD, ")
        WW_Sb.AppendLine(" D11.TAX_PROC_FL, ")
        ' TAX_HSU_FL comes from the customer master through an inner join. A sales document whose
        ' customer has no M32 row is therefore not selected and never recalculated.
        WW_Sb.AppendLine(" M32.TAX_HSU_FL, ")
        WW_Sb.AppendLine(" D12.MEI_SEQ, ")
        WW_Sb.AppendLine(" D12.LINE_NO, ")
        WW_Sb.AppendLine(" D12.DENKU_CD, ")
        WW_Sb.AppendLine(" D12.SOUKO_CD, ")
        WW_Sb.AppendLine(" D12.HIN_CD, ")
        WW_Sb.AppendLine(" D12.ZEIRIT, ")
        WW_Sb.AppendLine(" D12.SUR, ")
        WW_Sb.AppendLine(" D12.JUR, ")
        WW_Sb.AppendLine(" D12.G_TANKA_FL, ")
        ' GENTANKA and GEN_ZEIOFF_MOTO as stored become the _Old values of the change test.
        ' HAIFU_KIN is read so GEN_ZEIOFF can be rebuilt on top of the new amount.
        WW_Sb.AppendLine(" D12.GENTANKA, ")
        WW_Sb.AppendLine(" D12.HAIFU_KIN, ")
        WW_Sb.AppendLine(" D12.GEN_ZEIOFF_MOTO, ")
        WW_Sb.AppendLine(" D12.GEN_ZEIOFF, ")
        WW_Sb.AppendLine(" D12.LOT_RENBAN, ")
        WW_Sb.AppendLine(" ISNULL(M52.GENKA_HOU, " & CInt(genmGenkaHou.StandardCost) & ") AS Hin_GENKA_HOU ")
        WW_Sb.AppendLine("FROM ")
        WW_Sb.AppendLine(" D11_URI_HD AS D11 ")
        WW_Sb.AppendLine(" INNER JOIN M32_TOKSK AS M32 ON ")
        WW_Sb.AppendLine("   M32.TOKSK_CD = D11.TOKSK_CD AND ")
        WW_Sb.AppendLine("   M32.KAISYA_CD = '" & gstrKaiCd & "' ")
        WW_Sb.AppendLine(" INNER JOIN D12_URI_BD AS D12 ON ")
        WW_Sb.AppendLine("   D12.DATA_NO = D11.DATA_NO AND ")
        WW_Sb.AppendLine("   D12.KAISYA_CD = '" & gstrKaiCd & "' ")
        WW_Sb.AppendLine(" INNER JOIN M52_HIN AS M52 ON ")
        WW_Sb.AppendLine("   M52.HIN_CD = D12.HIN_CD AND ")
        WW_Sb.AppendLine("   M52.KAISYA_CD = '" & gstrKaiCd & "' ")
        WW_Sb.AppendLine("WHERE ")
        WW_Sb.AppendLine(" RTRIM(D12.SOUKO_CD) <> '' AND ")
        WW_Sb.AppendLine(" RTRIM(D12.HIN_CD) <> '' AND ")
        WW_Sb.AppendLine(" D12.DENKU_CD IN ('510', '520', '511', '521') AND ")
        If CInt(m_CalcGenkaTaisyo) = 0 Then
            WW_Sb.AppendLine(" M52.KOUSEI_FL = 0 AND ")
        Else
            WW_Sb.AppendLine(" M52.KOUSEI_FL = 1 AND ")
        End If
        If m_CalcGenkaSoukoAVG_Only = True Then
            WW_Sb.AppendLine(" M52.GENKA_HOU = " & genmGenkaHou.SoukoMovingAvg & " AND ")
        Else
            WW_Sb.AppendLine(" M52.GENKA_HOU IN (" & genmGenkaHou.LastSir & "," & genmGenkaHou.SoukoMovingAvg & "," & genmGenkaHou.MonthAvg & "," & genmGenkaHou.Lot & ") AND ")
        End If

        ' Sales lines are picked by HAIT_YMD when gunyZAIKO_KJN is HaitYmd, otherwise by DEN_YMD.
        ' Movement lines always use DEN_YMD and production lines START_YMD.
        If gunyZAIKO_KJN = genmZaikoKjn.HaitYmd Then
            WW_Sb.AppendLine(" D11.HAIT_YMD = '" & PI_TargetYmd & "' AND ")
        Else
            WW_Sb.AppendLine(" D11.DEN_YMD = '" & PI_TargetYmd & "' AND ")
        End If

        WW_Sb.AppendLine(" D11.KAISYA_CD = '" & gstrKaiCd & "' ")

        PO_Sql_WithOut_OrderBy = WW_Sb.ToString

        WW_Sb.AppendLine("ORDER BY ")
        WW_Sb.AppendLine(" D11.DATA_NO, D12.LINE_NO, D12.MEI_SEQ ")

        PO_Sql_With_OrderBy = WW_Sb.ToString

    End Sub

    ''' <summary>
    ''' 更新対象生産データ取得SQL作成
    ''' </summary>
    ''' <param name="PI_TargetYmd">対象日付</param>
    ''' <param name="PO_Sql_WithOut_OrderBy">作成SQL(OrderBy句無し)</param>
    ''' <param name="PO_Sql_With_OrderBy">作成SQL(OrderBy句有り)</param>
    Private Sub MakeSql_GetPrdUpdList(PI_TargetYmd As String,
                                      ByRef PO_Sql_WithOut_OrderBy As String,
                                      ByRef PO_Sql_With_OrderBy As String)

        ' Builds the day's production selection: one row per detail line, with its header's
        ' columns repeated. It joins M52 twice: as M52_H for the finished product, and as M52 for
        ' the line's component product. The component's method and KOUSEI_FL decide whether the
        ' line is selected.
        Dim WW_Sb As New StringBuilder
        PO_Sql_WithOut_OrderBy = ""
        PO_Sql_With_OrderBy = ""

        WW_Sb.Length = 0
        WW_Sb.AppendLine("SELECT ")
        WW_Sb.AppendLine(" D61.DATA_NO, ")
        WW_Sb.AppendLine(" D61.START_YMD, ")
        WW_Sb.AppendLine(" D61.DEN_NO, ")
        WW_Sb.AppendLine(" D61.SOUKO_CD, ")
        WW_Sb.AppendLine(" D61.KANSEIHIN_CD, ")
        WW_Sb.AppendLine(" D61.SUR, ")
        WW_Sb.AppendLine(" D61.JUR, ")
        WW_Sb.AppendLine(" D61.G_TANKA_FL, ")
        WW_Sb.AppendLine(" D61.KIN, ")
        WW_Sb.AppendLine(" D61.TANKA, ")
        WW_Sb.AppendLine(" D61.LOT_RENBAN AS Hd_LOT_RENBAN, ")
        ' When the finished product's master flags are NULL, they fall back to 0 and 'P'.
        WW_Sb.AppendLine(" ISNULL(M52_H.KNG_HSU_FL, 0) AS KANSEIHIN_KNG_HSU_FL, ")
        WW_Sb.AppendLine(" ISNULL(M52_H.G_TANKA_FL, 'P') AS KANSEIHIN_G_TANKA_FL, ")
        WW_Sb.AppendLine(" D62.MEI_SEQ, ")
        WW_Sb.AppendLine(" D62.LINE_NO, ")
        ' Line columns carry the Bd_ prefix so they do not clash with the header's SOUKO_CD,
        ' G_TANKA_FL, JUR, SUR, TANKA and KIN in the same row. SetPrdBdStruct reads the prefixed
        ' names.
        WW_Sb.AppendLine(" D62.SOUKO_CD AS Bd_SOUKO_CD, ")
        WW_Sb.AppendLine(" D62.HIN_CD, ")
        WW_Sb.AppendLine(" D62.LOT_RENBAN, ")
        WW_Sb.AppendLine(" D62.G_TANKA_FL AS Bd_G_TANKA_FL, ")
        WW_Sb.AppendLine(" D62.JUR AS Bd_JUR, ")
        WW_Sb.AppendLine(" D62.SUR AS Bd_SUR, ")
        WW_Sb.AppendLine(" D62.TANKA AS Bd_TANKA, ")
        WW_Sb.AppendLine(" D62.KIN AS Bd_KIN, ")
        WW_Sb.AppendLine(" ISNULL(M52.GENKA_HOU, " & CInt(genmGenkaHou.StandardCost) & ") AS Hin_GENKA_HOU ")
        WW_Sb.AppendLine("FROM ")
        WW_Sb.AppendLine(" D61_PRD_HD AS D61 ")
        WW_Sb.AppendLine(" INNER JOIN D62_PRD_BD AS D62 ON ")
        WW_Sb.AppendLine("   D62.DATA_NO = D61.DATA_NO AND ")
        WW_Sb.AppendLine("   D62.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' This is an inner join on the finished product, so a production document whose
        ' KANSEIHIN_CD has no master row is not selected.
        WW_Sb.AppendLine(" INNER JOIN M52_HIN AS M52_H ON ")
        WW_Sb.AppendLine("   M52_H.HIN_CD = D61.KANSEIHIN_CD AND ")
        WW_Sb.AppendLine("   M52_H.KAISYA_CD = '" & gstrKaiCd & "' ")
        WW_Sb.AppendLine(" INNER JOIN M52_HIN AS M52 ON ")
        WW_Sb.AppendLine("   M52.HIN_CD = D62.HIN_CD AND ")
        WW_Sb.AppendLine("   M52.KAISYA_CD = '" & gstrKaiCd & "' ")

        WW_Sb.AppendLine("WHERE ")
        WW_Sb.AppendLine(" RTRIM(D62.SOUKO_CD) <> '' AND ")
        WW_Sb.AppendLine(" RTRIM(D62.HIN_CD) <> '' AND ")
        If CInt(m_CalcGenkaTaisyo) = 0 Then
            WW_Sb.AppendLine(" M52.KOUSEI_FL = 0 AND ")
        Else
            WW_Sb.AppendLine(" M52.KOUSEI_FL = 1 AND ")
        End If
        If m_CalcGenkaSoukoAVG_Only = True Then
            WW_Sb.AppendLine(" M52.GENKA_HOU = " & genmGenkaHou.SoukoMovingAvg & " AND ")
        Else
            WW_Sb.AppendLine(" M52.GENKA_HOU IN (" & genmGenkaHou.LastSir & "," & genmGenkaHou.SoukoMovingAvg & "," & genmGenkaHou.MonthAvg & "," & genmGenkaHou.Lot & ") AND ")
        End If

        WW_Sb.AppendLine(" D61.START_YMD = '" & PI_TargetYmd & "' AND ")
        WW_Sb.AppendLine(" D61.KAISYA_CD = '" & gstrKaiCd & "' ")

        PO_Sql_WithOut_OrderBy = WW_Sb.ToString

        WW_Sb.AppendLine("ORDER BY ")
        ' D62.DATA_NO equals D61.DATA_NO through the join, so this order still keeps each
        ' document's rows together for SetPrdList.
        WW_Sb.AppendLine(" D62.DATA_NO, D62.LINE_NO, D62.MEI_SEQ ")

        PO_Sql_With_OrderBy = WW_Sb.ToString

    End Sub

    ''' <summary>
    ''' 更新対象データリスト取得（入出庫）
    ''' </summary>
    Private Function SetNskList(PI_Sql As String,
                                ByRef PO_List As List(Of NskHeader),
                                ByRef PO_SeekSoukoMSoukoMovingAvg As Integer,
                                ByRef PO_ErrMsg As String) As Integer
        ' Turns the ordered movement query into one NskHeader per document, each holding its
        ' lines, and reports whether any line uses the warehouse moving average. Returns 0 for
        ' success, including no rows, and -255 with a message otherwise.
        Dim WW_FNC_RtnCode As Integer = -255
        Dim WW_COM01ERR As Com01Def.Com01Err
        Dim WW_ds As DataSet = Nothing
        Dim WW_TblRow As DataRow
        Dim WW_Hd As NskHeader = Nothing
        Dim WW_Bd As NskDetail = Nothing

        Try
            ' Reset first, so any failure leaves an empty list and flag 0 rather than data from a
            ' previous day.
            PO_List.Clear()
            PO_ErrMsg = ""
            PO_SeekSoukoMSoukoMovingAvg = 0

            WW_ds = New DataSet
            WW_COM01ERR = gcnnMain.ExecuteAdapter(PI_Sql, WW_ds, "")
            If WW_COM01ERR <> 0 Then
                ' Com01Err.Inv is how ExecuteAdapter reports an empty result here. It is treated
                ' as success with nothing loaded.
                If WW_COM01ERR = Com01Def.Com01Err.Inv Then
                    '抽出結果が存在しない場合
                    WW_FNC_RtnCode = 0
                    ' Exit Try passes through Finally and returns WW_FNC_RtnCode, here 0 with the
                    ' list still empty.
                    Exit Try
                Else
                    PO_ErrMsg = "入出庫データの読み込みに失敗しました。"
                    Exit Try
                End If
            End If

            With WW_ds.Tables(0)
                ' Rows(0) is read with no count check. An empty result is expected to come back as
                ' Inv above, which returns 0 with an empty list.
                WW_TblRow = .Rows(0)
                ' The first row seeds the current header, so the loop's first comparison matches
                ' and no empty header is added.
                SetNskHdStruct(WW_TblRow, WW_Hd)

                ' A new header starts whenever DATA_NO differs from the current one, so the query
                ' must return each document's rows together. The ORDER BY that begins with DATA_NO
                ' guarantees this. If a document's rows were split, they would become two headers
                ' with the same DATA_NO.
                For i As Integer = 0 To .Rows.Count - 1
                    '伝票が変わったらヘッダを確定する
                    If CInt(.Rows(i)("DATA_NO")) <> WW_Hd.DATA_NO Then
                        ' WW_Hd is a structure, so Add stores a copy. SetNskHdStruct then calls
                        ' Initialize, which gives the next header a new Lines list instead of
                        ' clearing the list the stored copy still points to.
                        PO_List.Add(WW_Hd)

                        WW_TblRow = .Rows(i)
                        SetNskHdStruct(WW_TblRow, WW_Hd)

                    End If

                    WW_TblRow = .Rows(i)
                    SetNskBdStruct(WW_TblRow, WW_Bd)
                    ' SetNskBdStruct overwrites every field of WW_Bd and Add copies the structure,
                    ' so one variable can be reused for every row.
                    WW_Hd.Lines.Add(WW_Bd)

                    '9. 倉庫毎移動平均単価の場合は累計の取得が必要
                    If CInt(.Rows(i)("Hin_GENKA_HOU")) = CInt(genmGenkaHou.SoukoMovingAvg) Then
                        ' Set as soon as any line in any document uses the warehouse moving
                        ' average. RecalcGenka then loads the cumulative sums once for the day.
                        PO_SeekSoukoMSoukoMovingAvg = 1
                    End If
                Next

                '最終の１件を取り込む
                PO_List.Add(WW_Hd)

            End With

            WW_FNC_RtnCode = 0

        Catch ex As Exception
            Dim _typMethodBaseChild As System.Diagnostics.StackFrame =
                   New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        _typMethodBaseChild.GetMethod().ReflectedType.ToString & vbCrLf &
                        _typMethodBaseChild.GetMethod().Name
            Exit Try
        Finally
            Try
                ' The DataSet is disposed on every path. The structures hold converted values, not
                ' references to its rows.
                If Not WW_ds Is Nothing Then
                    WW_ds.Dispose()
                    WW_ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return WW_FNC_RtnCode

    End Function

    ''' <summary>
    ''' 入出庫ヘッダ情報設定
    ''' </summary>
    ''' <param name="PI_dr">入出庫データ</param>
    ''' <param name="PO_HdStruct">ヘッダ情報</param>
    Private Sub SetNskHdStruct(ByRef PI_dr As DataRow, ByRef PO_HdStruct As NskHeader)

        ' Initialize replaces Lines with a new list. SetNskList reuses one header variable, so
        ' without this call consecutive documents would share and mix their lines.
        PO_HdStruct.Initialize()

        PO_HdStruct.DATA_NO = CInt(PI_dr("DATA_NO"))
        PO_HdStruct.DEN_YMD = CStr(PI_dr("DEN_YMD")).Trim
        PO_HdStruct.DEN_NO = CInt(PI_dr("DEN_NO"))
        PO_HdStruct.SYUSOUKO_CD = CStr(PI_dr("SYUSOUKO_CD")).Trim
        PO_HdStruct.NeedKousinFl = False
    End Sub

    ''' <summary>
    ''' 入出庫明細情報設定
    ''' </summary>
    ''' <param name="PI_dr">入出庫データ</param>
    ''' <param name="PO_BdStruct">明細情報</param>
    Private Sub SetNskBdStruct(ByRef PI_dr As DataRow, ByRef PO_BdStruct As NskDetail)

        ' Every column goes through CInt, CStr or CDec, which throw on a NULL value. SetNskList's
        ' Catch turns that into -255 with the exception message.
        PO_BdStruct.Initialize()

        PO_BdStruct.MEI_SEQ = CInt(PI_dr("MEI_SEQ"))
        PO_BdStruct.LINE_NO = CInt(PI_dr("LINE_NO"))
        PO_BdStruct.DENKU_CD = CStr(PI_dr("Bd_DENKU_CD")).Trim
        PO_BdStruct.HIN_CD = CStr(PI_dr("HIN_CD")).Trim
        PO_BdStruct.SOUKO_CD = CStr(PI_dr("SOUKO_CD")).Trim
        ' Not trimmed. The later comparisons use = "K" exactly, so a value padded with spaces
        ' would never match 'K'.
        PO_BdStruct.G_TANKA_FL = CStr(PI_dr("G_TANKA_FL"))
        PO_BdStruct.JUR = CDec(PI_dr("JUR"))
        PO_BdStruct.SUR = CDec(PI_dr("SUR"))
        PO_BdStruct.LOT_RENBAN = CInt(PI_dr("LOT_RENBAN"))
        PO_BdStruct.TANKA = CDec(PI_dr("TANKA"))
        PO_BdStruct.TANKA_JUR = CDec(PI_dr("TANKA_JUR"))
        PO_BdStruct.KIN = CDec(PI_dr("KIN"))
        PO_BdStruct.ZEIOFF = CDec(PI_dr("ZEIOFF"))
        PO_BdStruct.ZEI = CDec(PI_dr("ZEI"))

        '変更前の単価などを保持
        PO_BdStruct.TANKA_Old = CDec(PI_dr("TANKA"))
        PO_BdStruct.TANKA_JUR_Old = CDec(PI_dr("TANKA_JUR"))
        PO_BdStruct.KIN_Old = CDec(PI_dr("KIN"))

        PO_BdStruct.Hin_GENKA_HOU = CInt(PI_dr("Hin_GENKA_HOU"))

        PO_BdStruct.NeedKousinFl = False
    End Sub

    ''' <summary>
    ''' 更新対象データリスト取得（売上）
    ''' </summary>
    Private Function SetUriList(PI_Sql As String,
                                ByRef PO_List As List(Of typUriHd),
                                ByRef PO_SeekSoukoMSoukoMovingAvg As Integer,
                                ByRef PO_ErrMsg As String) As Integer
        ' Same grouping as SetNskList, for sales documents with their customer tax settings. It
        ' likewise returns 0 for no rows and -255 with a message on a read failure or an
        ' exception.
        Dim WW_FNC_RtnCode As Integer = -255
        Dim WW_COM01ERR As Com01Def.Com01Err
        Dim WW_ds As DataSet = Nothing
        Dim WW_TblRow As DataRow
        Dim WW_Hd As typUriHd = Nothing
        Dim WW_Bd As typUriBd = Nothing

        Try
            PO_List.Clear()
            PO_ErrMsg = ""
            PO_SeekSoukoMSoukoMovingAvg = 0

            WW_ds = New DataSet
            WW_COM01ERR = gcnnMain.ExecuteAdapter(PI_Sql, WW_ds, "")
            If WW_COM01ERR <> 0 Then
                If WW_COM01ERR = Com01Def.Com01Err.Inv Then
                    '抽出結果が存在しない場合
                    WW_FNC_RtnCode = 0
                    Exit Try
                Else
                    PO_ErrMsg = "売上データの読み込みに失敗しました。"
                    Exit Try
                End If
            End If

            With WW_ds.Tables(0)
                WW_TblRow = .Rows(0)
                SetUriHdStruct(WW_TblRow, WW_Hd)

                For i As Integer = 0 To .Rows.Count - 1
                    '伝票が変わったらヘッダを確定する
                    If CInt(.Rows(i)("DATA_NO")) <> WW_Hd.DATA_NO Then
                        ' As in SetNskList, the finished header is added as a copy before
                        ' SetUriHdStruct reinitializes WW_Hd with a new Lines list.
                        PO_List.Add(WW_Hd)

                        WW_TblRow = .Rows(i)
                        SetUriHdStruct(WW_TblRow, WW_Hd)
                    End If
                    SetUriBdStruct(.Rows(i), WW_Bd)
                    WW_Hd.Lines.Add(WW_Bd)

                    '9. 倉庫毎移動平均単価の場合は累計の取得が必要
                    If CInt(.Rows(i)("Hin_GENKA_HOU")) = CInt(genmGenkaHou.SoukoMovingAvg) Then
                        PO_SeekSoukoMSoukoMovingAvg = 1
                    End If

                Next

                '最終の１件を取り込む
                PO_List.Add(WW_Hd)

            End With

            WW_FNC_RtnCode = 0

        Catch ex As Exception
            Dim _typMethodBaseChild As System.Diagnostics.StackFrame =
                   New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        _typMethodBaseChild.GetMethod().ReflectedType.ToString & vbCrLf &
                        _typMethodBaseChild.GetMethod().Name
            Exit Try
        Finally
            Try
                If Not WW_ds Is Nothing Then
                    WW_ds.Dispose()
                    WW_ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return WW_FNC_RtnCode

    End Function

    ''' <summary>
    ''' 売上ヘッダ情報設定
    ''' </summary>
    ''' <param name="PI_dr">売上データ</param>
    ''' <param name="PO_HdStruct">ヘッダ情報</param>
    Private Sub SetUriHdStruct(ByRef PI_dr As DataRow, ByRef PO_HdStruct As typUriHd)

        PO_HdStruct.Initialize()

        PO_HdStruct.DATA_NO = CInt(PI_dr("DATA_NO"))
        PO_HdStruct.DEN_YMD = CStr(PI_dr("DEN_YMD")).Trim
        PO_HdStruct.DEN_NO = CInt(PI_dr("DEN_NO"))
        PO_HdStruct.TOKSK_CD = CStr(PI_dr("TOKSK_CD")).Trim
        PO_HdStruct.TAX_PROC_FL = CInt(PI_dr("TAX_PROC_FL"))
        PO_HdStruct.TAX_HSU_FL = CInt(PI_dr("TAX_HSU_FL"))
        PO_HdStruct.NeedKousinFl = False
    End Sub

    ''' <summary>
    ''' 売上明細情報設定
    ''' </summary>
    ''' <param name="PI_dr">売上データ</param>
    ''' <param name="PO_BdStruct">明細情報</param>
    Private Sub SetUriBdStruct(ByVal PI_dr As DataRow, ByRef PO_BdStruct As typUriBd)

        PO_BdStruct.Initialize()

        PO_BdStruct.MEI_SEQ = CInt(PI_dr("MEI_SEQ"))
        PO_BdStruct.LINE_NO = CInt(PI_dr("LINE_NO"))
        PO_BdStruct.DENKU_CD = CStr(PI_dr("DENKU_CD")).Trim
        PO_BdStruct.SOUKO_CD = CStr(PI_dr("SOUKO_CD")).Trim
        PO_BdStruct.HIN_CD = CStr(PI_dr("HIN_CD")).Trim
        PO_BdStruct.LOT_RENBAN = CInt(PI_dr("LOT_RENBAN"))
        PO_BdStruct.G_TANKA_FL = CStr(PI_dr("G_TANKA_FL"))
        PO_BdStruct.ZEIRIT = CInt(PI_dr("ZEIRIT"))
        PO_BdStruct.JUR = CDec(PI_dr("JUR"))
        PO_BdStruct.SUR = CDec(PI_dr("SUR"))
        PO_BdStruct.GENTANKA = CDec(PI_dr("GENTANKA"))
        PO_BdStruct.GEN_ZEIOFF_MOTO = CDec(PI_dr("GEN_ZEIOFF_MOTO"))
        PO_BdStruct.GEN_ZEIOFF = CDec(PI_dr("GEN_ZEIOFF"))
        PO_BdStruct.HAIFU_KIN = CDec(PI_dr("HAIFU_KIN"))

        '変更前の単価などを保持
        PO_BdStruct.GENTANKA_Old = CDec(PI_dr("GENTANKA"))
        PO_BdStruct.GEN_ZEIOFF_MOTO_Old = CDec(PI_dr("GEN_ZEIOFF_MOTO"))

        PO_BdStruct.Hin_GENKA_HOU = CInt(PI_dr("Hin_GENKA_HOU"))

        PO_BdStruct.NeedKousinFl = False

    End Sub

    ''' <summary>
    ''' 更新対象データリスト取得（生産）
    ''' </summary>
    Private Function SetPrdList(PI_Sql As String,
                                ByRef PO_List As List(Of PrdHeader),
                                ByRef PO_SeekSoukoMSoukoMovingAvg As Integer,
                                ByRef PO_ErrMsg As String) As Integer
        ' Same grouping as SetNskList, for production. Each row repeats its header's columns, and
        ' SetPrdHdStruct reads them from the row that starts each document.
        Dim WW_FNC_RtnCode As Integer = -255
        Dim WW_COM01ERR As Com01Def.Com01Err
        Dim WW_ds As DataSet = Nothing
        Dim WW_TblRow As DataRow
        Dim WW_Hd As PrdHeader = Nothing
        Dim WW_Bd As PrdDetail = Nothing

        Try
            PO_List.Clear()
            PO_ErrMsg = ""
            PO_SeekSoukoMSoukoMovingAvg = 0

            WW_ds = New DataSet
            WW_COM01ERR = gcnnMain.ExecuteAdapter(PI_Sql, WW_ds, "")
            If WW_COM01ERR <> 0 Then
                If WW_COM01ERR = Com01Def.Com01Err.Inv Then
                    '抽出結果が存在しない場合
                    WW_FNC_RtnCode = 0
                    Exit Try
                Else
                    PO_ErrMsg = "生産データの読み込みに失敗しました。"
                    Exit Try
                End If
            End If

            With WW_ds.Tables(0)
                WW_TblRow = .Rows(0)
                SetPrdHdStruct(WW_TblRow, WW_Hd)

                For i As Integer = 0 To .Rows.Count - 1
                    '伝票が変わったらヘッダを確定する
                    If CInt(.Rows(i)("DATA_NO")) <> WW_Hd.DATA_NO Then
                        PO_List.Add(WW_Hd)

                        WW_TblRow = .Rows(i)
                        SetPrdHdStruct(WW_TblRow, WW_Hd)

                    End If

                    SetPrdBdStruct(.Rows(i), WW_Bd)
                    WW_Hd.Lines.Add(WW_Bd)

                    '9. 倉庫毎移動平均単価の場合は累計の取得が必要
                    If CInt(.Rows(i)("Hin_GENKA_HOU")) = CInt(genmGenkaHou.SoukoMovingAvg) Then
                        PO_SeekSoukoMSoukoMovingAvg = 1
                    End If
                Next

                '最終の１件を取り込む
                PO_List.Add(WW_Hd)

            End With

            WW_FNC_RtnCode = 0

        Catch ex As Exception
            Dim _typMethodBaseChild As System.Diagnostics.StackFrame =
                   New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        _typMethodBaseChild.GetMethod().ReflectedType.ToString & vbCrLf &
                        _typMethodBaseChild.GetMethod().Name
            Exit Try
        Finally
            Try
                If Not WW_ds Is Nothing Then
                    WW_ds.Dispose()
                    WW_ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return WW_FNC_RtnCode

    End Function

    ''' <summary>
    ''' 生産ヘッダ情報設定
    ''' </summary>
    ''' <param name="PI_dr">生産データ</param>
    ''' <param name="PO_HdStruct">ヘッダ情報</param>
    Private Sub SetPrdHdStruct(ByRef PI_dr As DataRow, ByRef PO_HdStruct As PrdHeader)

        PO_HdStruct.Initialize()

        PO_HdStruct.DATA_NO = CInt(PI_dr("DATA_NO"))
        PO_HdStruct.DEN_NO = CInt(PI_dr("DEN_NO"))
        PO_HdStruct.KANSEIHIN_CD = CStr(PI_dr("KANSEIHIN_CD")).Trim
        PO_HdStruct.SOUKO_CD = CStr(PI_dr("SOUKO_CD")).Trim
        ' These are the header's own columns. The line's quantities, price and amount come from
        ' the Bd_ aliases in SetPrdBdStruct.
        PO_HdStruct.JUR = CDec(PI_dr("JUR"))
        PO_HdStruct.SUR = CDec(PI_dr("SUR"))
        PO_HdStruct.TANKA = CDec(PI_dr("TANKA"))
        PO_HdStruct.KIN = CDec(PI_dr("KIN"))
        PO_HdStruct.START_YMD = CStr(PI_dr("START_YMD")).Trim
        PO_HdStruct.LOT_RENBAN = CInt(PI_dr("LOT_RENBAN"))
        PO_HdStruct.KANSEIHIN_KNG_HSU_FL = CInt(PI_dr("KANSEIHIN_KNG_HSU_FL"))
        PO_HdStruct.KANSEIHIN_G_TANKA_FL = CStr(PI_dr("KANSEIHIN_G_TANKA_FL"))

        '変更前の単価などを保持
        PO_HdStruct.TANKA_Old = CDec(PI_dr("TANKA"))
        PO_HdStruct.KIN_Old = CDec(PI_dr("KIN"))

        PO_HdStruct.NeedKousinFl = False
        PO_HdStruct.KousinKaisuu = 0

    End Sub

    ''' <summary>
    ''' 生産明細情報設定
    ''' </summary>
    ''' <param name="PI_dr">生産データ</param>
    ''' <param name="PO_BdStruct">明細情報</param>
    Private Sub SetPrdBdStruct(ByVal PI_dr As DataRow, ByRef PO_BdStruct As PrdDetail)

        PO_BdStruct.Initialize()

        PO_BdStruct.MEI_SEQ = CInt(PI_dr("MEI_SEQ"))
        PO_BdStruct.LINE_NO = CInt(PI_dr("LINE_NO"))
        ' Warehouse, price flag, quantities, price and amount are read from the Bd_ aliases.
        ' MEI_SEQ, LINE_NO, HIN_CD and LOT_RENBAN need no prefix: the header's lot number is
        ' aliased Hd_LOT_RENBAN, and the query selects no header columns with the other names.
        PO_BdStruct.SOUKO_CD = CStr(PI_dr("Bd_SOUKO_CD")).Trim
        PO_BdStruct.HIN_CD = CStr(PI_dr("HIN_CD")).Trim
        PO_BdStruct.G_TANKA_FL = CStr(PI_dr("Bd_G_TANKA_FL"))
        PO_BdStruct.LOT_RENBAN = CInt(PI_dr("LOT_RENBAN"))
        PO_BdStruct.JUR = CDec(PI_dr("Bd_JUR"))
        PO_BdStruct.SUR = CDec(PI_dr("Bd_SUR"))
        PO_BdStruct.TANKA = CDec(PI_dr("Bd_TANKA"))
        PO_BdStruct.KIN = CDec(PI_dr("Bd_KIN"))

        '変更前の単価などを保持
        PO_BdStruct.TANKA_Old = CDec(PI_dr("Bd_TANKA"))
        PO_BdStruct.KIN_Old = CDec(PI_dr("Bd_KIN"))

        PO_BdStruct.Hin_GENKA_HOU = CInt(PI_dr("Hin_GENKA_HOU"))

        PO_BdStruct.NeedKousinFl = False
        PO_BdStruct.KousinKaisuu = 0

    End Sub

    ''' <summary>
    ''' 対象倉庫商品の累計取得
    ''' </summary>
    ''' <param name="PI_NskSqlWithOut_OrderBy">入出庫データ読込SQL（OrderBy句無し）</param>
    ''' <param name="PI_UriSqlWithOut_OrderBy">売上データ読込SQL（OrderBy句無し）</param>
    ''' <param name="PI_PrdSqlWithOut_OrderBy">生産データ読込SQL（OrderBy句無し）</param>
    ''' <param name="PI_TargetYmd">対象日付</param>
    ''' <param name="PO_ErrMsg">メッセージ</param>
    Private Function GetRuikeiDistinct(PI_NskSqlWithOut_OrderBy As String,
                                       PI_UriSqlWithOut_OrderBy As String,
                                       PI_PrdSqlWithOut_OrderBy As String,
                                       PI_TargetYmd As String,
                                       ByRef PO_ErrMsg As String) As Integer

        ' Builds the day's warehouse/product pairs from the three selection queries and loads
        ' their cumulative sums into m_dsRuikei. Returns 0 for success, including an empty result,
        ' and -255 with a message otherwise.
        Dim WW_FNC_RtnCode As Integer = -255
        Dim WW_COM01ERR As Com01Def.Com01Err
        Dim WW_Sb As New System.Text.StringBuilder
        Dim WW_Sql As String = ""
        Dim WW_Sql_Ruikei As String

        Try
            PO_ErrMsg = ""

            WW_Sb.Length = 0
            ' This builds the distinct warehouse/product pairs touched by the day's movement,
            ' sales and production lines, whatever their costing method. UNION ALL keeps
            ' duplicates across the three sources and the outer DISTINCT removes them. Movement
            ' lines contribute their SYUSOUKO_CD, or their own SOUKO_CD when that is blank.
            WW_Sb.AppendLine("SELECT ")
            WW_Sb.AppendLine(" DISTINCT Z.SOUKO_CD, Z.HIN_CD ")
            WW_Sb.AppendLine(" FROM ")
            WW_Sb.AppendLine(" ( ")
            WW_Sb.AppendLine("  ( ")
            WW_Sb.AppendLine("   SELECT ")
            WW_Sb.AppendLine("    DISTINCT CASE WHEN RTRIM(Nsk.SYUSOUKO_CD) <> '' THEN Nsk.SYUSOUKO_CD ELSE Nsk.SOUKO_CD END AS SOUKO_CD, Nsk.HIN_CD ")
            WW_Sb.AppendLine("   FROM ")
            WW_Sb.AppendLine("    ( ")
            WW_Sb.AppendLine("")
            ' The selection SQL is pasted in without its ORDER BY as a derived table. The outer
            ' select reads its SYUSOUKO_CD, SOUKO_CD and HIN_CD columns.
            WW_Sb.AppendLine(PI_NskSqlWithOut_OrderBy)
            WW_Sb.AppendLine("")
            WW_Sb.AppendLine("    ) AS Nsk ")
            WW_Sb.AppendLine("  ) ")
            WW_Sb.AppendLine("  UNION ALL ")
            WW_Sb.AppendLine("  ( ")
            WW_Sb.AppendLine("   SELECT ")
            ' Sales contribute the line's SOUKO_CD, which their selection already requires to be
            ' non-blank.
            WW_Sb.AppendLine("    DISTINCT Uri.SOUKO_CD, Uri.HIN_CD ")
            WW_Sb.AppendLine("   FROM ")
            WW_Sb.AppendLine("    ( ")
            WW_Sb.AppendLine("")
            WW_Sb.AppendLine(PI_UriSqlWithOut_OrderBy)
            WW_Sb.AppendLine("")
            WW_Sb.AppendLine("    ) AS Uri ")
            WW_Sb.AppendLine("  ) ")
            WW_Sb.AppendLine("  UNION ALL ")
            WW_Sb.AppendLine("  ( ")
            WW_Sb.AppendLine("   SELECT ")
            ' Renamed SOUKO_CD so the three branches line up. For example, a movement line and a
            ' sales line on warehouse W1 and product X give that pair twice in the union and once
            ' after the outer DISTINCT.
            WW_Sb.AppendLine("    DISTINCT Prd.Bd_SOUKO_CD AS SOUKO_CD, Prd.HIN_CD ")
            WW_Sb.AppendLine("   FROM ")
            WW_Sb.AppendLine("    ( ")
            WW_Sb.AppendLine("")
            WW_Sb.AppendLine(PI_PrdSqlWithOut_OrderBy)
            WW_Sb.AppendLine("")
            WW_Sb.AppendLine("    ) AS Prd ")
            WW_Sb.AppendLine("  ) ")
            WW_Sb.AppendLine(" ) AS Z ")

            WW_Sql = WW_Sb.ToString

            ' The pair list is never run on its own. It is embedded in the sum query, so a single
            ' round trip returns the sums.
            WW_Sql_Ruikei = MakeSql_GetRuikeiSum(PI_TargetYmd, WW_Sql)

            ' m_dsRuikei is assigned before the query runs and stays assigned on failure.
            ' RecalcGenka's Finally disposes it either way.
            m_dsRuikei = New DataSet
            WW_COM01ERR = gcnnMain.ExecuteAdapter(WW_Sql_Ruikei, m_dsRuikei, "")

            Select Case WW_COM01ERR
                ' No rows counts as success. m_dsRuikei then holds an empty table, and
                ' CalcSoukoAvgTnk returns 0 prices for every lookup.
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    WW_FNC_RtnCode = 0
                Case Else
                    PO_ErrMsg = "倉庫商品累計の読み込みに失敗しました。"
            End Select

        Catch ex As Exception
            Dim _typMethodBaseChild As System.Diagnostics.StackFrame =
                   New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        _typMethodBaseChild.GetMethod().ReflectedType.ToString & vbCrLf &
                        _typMethodBaseChild.GetMethod().Name
        End Try

        Return WW_FNC_RtnCode
    End Function

    ''' <summary>
    ''' 累計情報取得SQL文
    ''' </summary>
    ''' <param name="PI_TargetYmd">対象日付</param>
    ''' <param name="PI_Sql_SoukoHinLst">対象倉庫商品一覧SQL</param>
    ''' <returns>累計情報取得SQL文</returns>
    Private Function MakeSql_GetRuikeiSum(PI_TargetYmd As String,
                                          PI_Sql_SoukoHinLst As String) As String

        ' Only builds the text. The result columns KAISYA_CD, SOUKO_CD, HIN_CD, RUIKEI_SUR,
        ' RUIKEI_JUR and RUIKEI_ZEIOFF are the names CalcSoukoAvgTnk reads.
        Dim WW_Sb As New System.Text.StringBuilder

        WW_Sb.Length = 0
        ' Sums SUR, JUR and ZEIOFF per warehouse and product over WF10_RUIKEI, limited to the
        ' day's pairs by the inner join. Rewritten rows carry their FUGOU sign in ZEIOFF.
        WW_Sb.AppendLine("SELECT ")
        WW_Sb.AppendLine(" WK.KAISYA_CD, WK.SOUKO_CD, WK.HIN_CD, ")
        WW_Sb.AppendLine(" SUM(WK.SUR) AS RUIKEI_SUR, ")
        WW_Sb.AppendLine(" SUM(WK.JUR) AS RUIKEI_JUR, ")
        WW_Sb.AppendLine(" SUM(WK.ZEIOFF) AS RUIKEI_ZEIOFF ")
        WW_Sb.AppendLine("FROM ")
        WW_Sb.AppendLine(" WF10_RUIKEI AS WK ")
        WW_Sb.AppendLine(" INNER JOIN ")
        WW_Sb.AppendLine("  (")
        WW_Sb.AppendLine("")
        WW_Sb.AppendLine(PI_Sql_SoukoHinLst)
        WW_Sb.AppendLine("")
        WW_Sb.AppendLine("  ) AS Target ON ")
        WW_Sb.AppendLine("   Target.SOUKO_CD = WK.SOUKO_CD AND ")
        WW_Sb.AppendLine("   Target.HIN_CD = WK.HIN_CD ")

        WW_Sb.AppendLine("WHERE ")
        If gunyZAIKO_KJN = genmZaikoKjn.HaitYmd Then
            ' Rows dated before the stock start date gunyZAIKO_KAISI_YMD are ignored. The date
            ' column follows gunyZAIKO_KJN, as in the branch below.
            WW_Sb.AppendLine(" WK.INOUT_YMD" & " >= " & gunyZAIKO_KAISI_YMD & " AND ")
        Else
            WW_Sb.AppendLine(" WK.DEN_YMD" & " >= " & gunyZAIKO_KAISI_YMD & " AND ")
        End If
        ' Inbound-side rows (DEN_BNR_CD '1', or DENKU_CD '711', '' or 'A10') count up to and
        ' including the target day. Every other row counts only up to the day before. The
        ' opening-balance rows written by InsertWF10_RUIKEI carry DENKU_CD '' and are dated the
        ' day before the period, so they are always included. The two branches differ only in the
        ' date column: INOUT_YMD for HaitYmd, otherwise DEN_YMD.
        If gunyZAIKO_KJN = genmZaikoKjn.HaitYmd Then
            ' For a target day of the 10th, a row with DEN_BNR_CD '1' dated the 10th is counted. A
            ' row with DEN_BNR_CD '5' and DENKU_CD '510' dated the 10th is not, but the same row
            ' dated the 9th is. A line priced on the 10th therefore sees that day's inbound rows
            ' but none of its other rows.
            WW_Sb.AppendLine(" (")
            WW_Sb.AppendLine("   (")
            WW_Sb.AppendLine("     /* ↓↓↓ 入庫分は当日含む ↓↓↓ */")
            WW_Sb.AppendLine("     (")
            WW_Sb.AppendLine("       (WK.DEN_BNR_CD = '1') OR ")
            WW_Sb.AppendLine("        (WK.DENKU_CD = '711') OR ")
            WW_Sb.AppendLine("        (WK.DENKU_CD = '') OR ")
            WW_Sb.AppendLine("        (WK.DENKU_CD = 'A10') ")
            WW_Sb.AppendLine("     ) AND ")
            WW_Sb.AppendLine("     (")
            WW_Sb.AppendLine("       WK.INOUT_YMD <= '" & PI_TargetYmd & "' ")
            WW_Sb.AppendLine("     )")
            WW_Sb.AppendLine("     /* ↑↑↑ 入庫分は当日含む ↑↑↑ */")
            WW_Sb.AppendLine("   ) OR ")
            WW_Sb.AppendLine("   (")
            WW_Sb.AppendLine("     /* ↓↓↓ 出庫分は前日まで ↓↓↓ */")
            WW_Sb.AppendLine("     (")
            WW_Sb.AppendLine("       (WK.DEN_BNR_CD <> '1') AND ")
            WW_Sb.AppendLine("       (WK.DENKU_CD <> 'A10') AND ")
            WW_Sb.AppendLine("       ( ")
            WW_Sb.AppendLine("        (WK.DENKU_CD <> '711')  ")
            WW_Sb.AppendLine("       ) ")
            WW_Sb.AppendLine("     ) AND ")
            WW_Sb.AppendLine("     (")
            WW_Sb.AppendLine("       WK.INOUT_YMD < '" & PI_TargetYmd & "' ")
            WW_Sb.AppendLine("     )")
            WW_Sb.AppendLine("     /* ↑↑↑ 出庫分は前日まで ↑↑↑ */")
            WW_Sb.AppendLine("   )")
            WW_Sb.AppendLine(" ) AND ")
        Else
            WW_Sb.AppendLine(" (")
            WW_Sb.AppendLine("   (")
            WW_Sb.AppendLine("     /* ↓↓↓ 入庫分は当日含む ↓↓↓ */")
            WW_Sb.AppendLine("     (")
            WW_Sb.AppendLine("       (WK.DEN_BNR_CD = '1') OR ")
            WW_Sb.AppendLine("        (WK.DENKU_CD = '711') OR ")
            WW_Sb.AppendLine("        (WK.DENKU_CD = '') OR ")
            WW_Sb.AppendLine("        (WK.DENKU_CD = 'A10') ")
            WW_Sb.AppendLine("     ) AND ")
            WW_Sb.AppendLine("     (")
            WW_Sb.AppendLine("       WK.DEN_YMD <= '" & PI_TargetYmd & "' ")
            WW_Sb.AppendLine("     )")
            WW_Sb.AppendLine("     /* ↑↑↑ 入庫分は当日含む ↑↑↑ */")
            WW_Sb.AppendLine("   ) OR ")
            WW_Sb.AppendLine("   (")
            WW_Sb.AppendLine("     /* ↓↓↓ 出庫分は前日まで ↓↓↓ */")
            WW_Sb.AppendLine("     (")
            WW_Sb.AppendLine("       (WK.DEN_BNR_CD <> '1') AND ")
            WW_Sb.AppendLine("       (WK.DENKU_CD <> 'A10') AND ")
            WW_Sb.AppendLine("       ( ")
            WW_Sb.AppendLine("        (WK.DENKU_CD <> '711')  ")
            WW_Sb.AppendLine("       ) ")
            WW_Sb.AppendLine("     ) AND ")
            WW_Sb.AppendLine("     (")
            WW_Sb.AppendLine("       WK.DEN_YMD < '" & PI_TargetYmd & "' ")
            WW_Sb.AppendLine("     )")
            WW_Sb.AppendLine("     /* ↑↑↑ 出庫分は前日まで ↑↑↑ */")
            WW_Sb.AppendLine("   )")
            WW_Sb.AppendLine(" ) AND ")
        End If

        ' Only the current company's work rows are summed. The pair list is limited to the company
        ' through the selection queries.
        WW_Sb.AppendLine(" WK.KAISYA_CD = '" & gstrKaiCd & "' ")

        WW_Sb.AppendLine("GROUP BY ")
        WW_Sb.AppendLine(" WK.KAISYA_CD, WK.SOUKO_CD, WK.HIN_CD ")

        MakeSql_GetRuikeiSum = WW_Sb.ToString
    End Function

    ''' <summary>
    ''' LOT管理別単価取得
    ''' </summary>
    ''' <remarks>LOTマスタを検索、対象データより得たLOT(LOT管理時のみ存在)を検索キーとし単価を設定</remarks>
    Private Function GetLotTnk(ByVal PI_LotRenban As Integer,
                                ByVal PI_GTankaKbn As String,
                                ByRef PI_TaxProcFl As genmTaxProcFl,
                                ByVal PI_Zeirit As Integer,
                                ByRef PO_SurTanka As Decimal,
                                ByRef PO_JurTanka As Decimal,
                                ByRef PO_ErrMsg As String) As Integer

        ' Reads the lot's two unit prices from R33 by LOT_RENBAN for the current company. Returns
        ' -255 with a message on a read failure or an exception.
        Dim WW_FNC_RtnCode As Integer = -255
        Dim WW_COM01ERR As Com01Def.Com01Err
        Dim WW_ds As DataSet = Nothing
        Dim WW_Sb As New System.Text.StringBuilder
        Dim WW_TblRow As DataRow

        Try
            PO_ErrMsg = ""
            PO_SurTanka = 0
            PO_JurTanka = 0

            WW_Sb.Length = 0
            WW_Sb.AppendLine("SELECT ")
            WW_Sb.AppendLine("LOT_GENTANKA_SUR,LOT_GENTANKA_JUR  ")
            WW_Sb.AppendLine("FROM R33_LOT ")
            WW_Sb.AppendLine("WHERE ")
            WW_Sb.AppendLine("LOT_RENBAN =" & PI_LotRenban & " AND ")
            WW_Sb.AppendLine("KAISYA_CD = '" & gstrKaiCd & "' ")

            WW_ds = New DataSet
            WW_COM01ERR = gcnnMain.ExecuteAdapter(WW_Sb.ToString, WW_ds, "")

            If WW_COM01ERR <> 0 Then
                If WW_COM01ERR = Com01Def.Com01Err.Inv Then
                    WW_FNC_RtnCode = 0
                    Exit Try    '抽出結果が存在しない場合
                Else
                    PO_ErrMsg = "LOT単価の取得に失敗しました"
                    Exit Try
                End If
            End If

            ' Reached only when the lot exists. An unknown LOT_RENBAN returns Inv above, which
            ' leaves both prices at 0 and returns success.
            WW_TblRow = WW_ds.Tables(0).Rows(0)

            ' Both prices are returned. RecalcGenka uses the one that matches the line's
            ' G_TANKA_FL when it computes the amount.
            PO_JurTanka = CDec(WW_TblRow("LOT_GENTANKA_JUR"))
            PO_SurTanka = CDec(WW_TblRow("LOT_GENTANKA_SUR"))

            WW_TblRow = Nothing

            WW_FNC_RtnCode = 0

        Catch ex As Exception
            Dim _typMethodBaseChild As System.Diagnostics.StackFrame =
                   New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        _typMethodBaseChild.GetMethod().ReflectedType.ToString & vbCrLf &
                        _typMethodBaseChild.GetMethod().Name

            Exit Try
        Finally
            Try
                If Not WW_ds Is Nothing Then
                    WW_ds.Dispose()
                    WW_ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return WW_FNC_RtnCode

    End Function

    ''' <summary>
    ''' 直近の仕入実績から単価を取得する処理
    ''' </summary>
    Private Function GetLastSirTnk(PI_TargetYmd As String,
                                   PI_HinCd As String,
                                   ByVal PI_GTankaKbn As String,
                                   ByRef PI_TaxProcFl As genmTaxProcFl,
                                   ByVal PI_Zeirit As Integer,
                                   ByRef PO_SurTanka As Decimal,
                                   ByRef PO_JurTanka As Decimal,
                                   ByRef PO_ErrMsg As String) As Integer

        ' Runs one query per call, so the price is looked up afresh for each last-purchase line,
        ' even for the same product on the same day.
        Dim WW_FNC_RtnCode As Integer = -255
        Dim WW_COM01ERR As Com01Def.Com01Err
        Dim WW_ds As DataSet = Nothing
        Dim WW_Sb As New System.Text.StringBuilder
        Dim WW_TblRow As DataRow

        Try
            PO_ErrMsg = ""
            PO_SurTanka = 0
            PO_JurTanka = 0

            WW_Sb.Length = 0
            ' Takes the newest purchase line for the product on or before the target day. Only
            ' lines whose C06 entry has TANKA_UPD_FL not 0 count, and only when the supplier
            ' exists in M42. Ties on date go to the highest DATA_NO, then LINE_NO, then MEI_SEQ.
            ' When no such purchase exists, both prices are 0 and the result is success.
            WW_Sb.AppendLine("SELECT TOP 1 ")
            ' The purchase line's stored prices are returned as they are, with no rounding or tax
            ' adjustment here.
            WW_Sb.AppendLine(" D32.HAIFU_TANKA, D32.JUR_HAIFU_TANKA ")
            WW_Sb.AppendLine("FROM ")
            WW_Sb.AppendLine(" D31_SIR_HD AS D31 ")
            WW_Sb.AppendLine(" INNER JOIN D32_SIR_BD AS D32 ON ")
            WW_Sb.AppendLine("  (D31.KAISYA_CD = D32.KAISYA_CD AND ")
            WW_Sb.AppendLine("   D31.DATA_NO = D32.DATA_NO) ")
            WW_Sb.AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
            WW_Sb.AppendLine("  (D32.KAISYA_CD = C06.KAISYA_CD AND ")
            WW_Sb.AppendLine("   D32.DENKU_CD = C06.DENKU_CD) ")
            WW_Sb.AppendLine(" INNER JOIN M42_SIRSK AS M42 ON ")
            WW_Sb.AppendLine("  (D31.KAISYA_CD = M42.KAISYA_CD AND ")
            WW_Sb.AppendLine("   D31.SIRSK_CD = M42.SIRSK_CD) ")

            WW_Sb.AppendLine("WHERE ")
            ' The product code is trimmed and its single quotes are doubled before it is embedded.
            WW_Sb.AppendLine(" D32.HIN_CD = '" & Replace(Trim(PI_HinCd), "'", "''") & "' AND ")
            WW_Sb.AppendLine(" C06.TANKA_UPD_FL <> 0 AND ")
            WW_Sb.AppendLine(" D31.DEN_YMD <= '" & PI_TargetYmd & "' AND ")
            WW_Sb.AppendLine(" D31.KAISYA_CD = '" & gstrKaiCd & "' ")

            WW_Sb.AppendLine("ORDER BY ")
            WW_Sb.AppendLine(" D31.DEN_YMD DESC, D31.DATA_NO DESC, D32.LINE_NO DESC, D32.MEI_SEQ DESC ")

            WW_ds = New DataSet

            WW_COM01ERR = gcnnMain.ExecuteAdapter(WW_Sb.ToString, WW_ds, "")

            If WW_COM01ERR <> 0 Then
                If WW_COM01ERR = Com01Def.Com01Err.Inv Then
                    WW_FNC_RtnCode = 0
                    Exit Try        '抽出結果が存在しない場合
                Else
                    PO_ErrMsg = "最終仕入単価の取得に失敗しました。" &
                                vbCrLf & "（仕入データ、伝区マスタ、仕入先マスタの読み込みエラー）"
                    Exit Try
                End If
            End If

            WW_TblRow = WW_ds.Tables(0).Rows(0)

            PO_JurTanka = CDec(WW_TblRow("JUR_HAIFU_TANKA"))
            PO_SurTanka = CDec(WW_TblRow("HAIFU_TANKA"))

            WW_TblRow = Nothing

            WW_FNC_RtnCode = 0


        Catch ex As Exception
            Dim _typMethodBaseChild As System.Diagnostics.StackFrame =
                   New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        _typMethodBaseChild.GetMethod().ReflectedType.ToString & vbCrLf &
                        _typMethodBaseChild.GetMethod().Name

            Exit Try
        Finally
            Try
                If Not WW_ds Is Nothing Then
                    WW_ds.Dispose()
                    WW_ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return WW_FNC_RtnCode

    End Function


    ''' <summary>
    ''' 現場倉庫別移動平均単価計算
    ''' </summary>
    ''' <remarks>
    '''  作成日 2011/04/04
    '''  備  考
    '''    ・倉庫商品別累計から倉庫・商品の一致する行を探して単価を計算
    ''' </remarks>
    Private Function CalcSoukoAvgTnk(ByRef PI_dtRuikeiSum As DataTable,
                                     ByVal PI_SoukoCd As String,
                                     ByVal PI_HinCd As String,
                                     ByVal PI_GTankaKbn As String,
                                     ByRef PI_TaxProcFl As genmTaxProcFl,
                                     ByVal PI_Zeirit As Integer,
                                     ByRef PO_SurTanka As Decimal,
                                     ByRef PO_JurTanka As Decimal,
                                     ByRef PO_ErrMsg As String) As Integer
        ' Finds the row for the given warehouse and product in the day's cumulative sums and
        ' returns the two average prices, with no database access. It returns -255 only when
        ' reading or converting a row throws.
        Dim WW_FNC_RtnCode As Integer = -255
        Dim WW_Tnk As Decimal = 0
        Dim WW_Tnk_Jur As Decimal = 0
        Dim WW_TblRow As DataRow

        Try
            PO_SurTanka = 0
            PO_JurTanka = 0
            PO_ErrMsg = ""

            For WW_Idx = 0 To PI_dtRuikeiSum.Rows.Count - 1
                WW_TblRow = PI_dtRuikeiSum.Rows(WW_Idx)

                ' Plain scan with trimmed comparisons. The query groups by company, warehouse and
                ' product for one company, so at most one row matches. The average is cumulative
                ' cost over cumulative quantity, unrounded: RUIKEI_ZEIOFF 12,000 over RUIKEI_SUR
                ' 40 gives 300. A zero RUIKEI_JUR gives a JUR price of 0 instead of a division
                ' error. With no matching row, both prices stay 0 and the function still returns
                ' 0.
                If CStr(WW_TblRow("SOUKO_CD")).Trim = PI_SoukoCd.Trim Then
                    If CStr(WW_TblRow("HIN_CD")).Trim = PI_HinCd.Trim Then
                        If CDec(WW_TblRow("RUIKEI_JUR")) = 0 Then
                            WW_Tnk_Jur = 0
                        Else
                            WW_Tnk_Jur = CDec(WW_TblRow("RUIKEI_ZEIOFF")) / CDec(WW_TblRow("RUIKEI_JUR"))

                        End If

                        If CDec(WW_TblRow("RUIKEI_SUR")) = 0 Then
                            WW_Tnk = 0
                        Else
                            WW_Tnk = CDec(WW_TblRow("RUIKEI_ZEIOFF")) / CDec(WW_TblRow("RUIKEI_SUR"))

                        End If

                        PO_SurTanka = WW_Tnk
                        PO_JurTanka = WW_Tnk_Jur

                        Exit For

                    ElseIf CStr(WW_TblRow("HIN_CD")).Trim > PI_HinCd.Trim Then
                    End If

                ElseIf CStr(WW_TblRow("SOUKO_CD")).Trim > PI_SoukoCd.Trim Then
                End If

            Next

            WW_FNC_RtnCode = 0
        Catch ex As Exception
            Dim _typMethodBaseChild As System.Diagnostics.StackFrame =
                   New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        _typMethodBaseChild.GetMethod().ReflectedType.ToString & vbCrLf &
                        _typMethodBaseChild.GetMethod().Name

        End Try

        Return WW_FNC_RtnCode

    End Function

    ''' <summary>
    ''' 月別総平均単価取得
    ''' </summary>
    ''' <param name="PI_HinCd">品名CD</param>
    Private Function CalcMonthlySoukoAve(ByVal PI_HinCd As String,
                                          ByVal PI_GTankaKbn As String,
                                          ByRef PI_TaxProcFl As genmTaxProcFl,
                                          ByVal PI_Zeirit As Integer,
                                          ByRef PO_SurTanka As Decimal,
                                          ByRef PO_JurTanka As Decimal,
                                          ByRef PO_ErrMsg As String) As Integer

        ' Looks up the product's monthly prices in m_ZaikoTbl, loaded once at the start of the
        ' run, so there is no database access per line.
        Dim WW_FNC_RtnCode As Integer = -255
        Dim WW_DataRow() As DataRow
        Dim WW_numCol As Decimal = 0
        Dim WW_NumColJUR As Decimal = 0

        Try

            PI_HinCd = PI_HinCd.Trim
            PO_ErrMsg = ""
            PO_SurTanka = 0
            PO_JurTanka = 0

            ' m_ZaikoTbl is filled by RecalcGenkaMain only when m_CalcGenkaSoukoAVG_Only is False,
            ' and this function is reached only then. Single quotes in the product code are
            ' doubled for the DataTable.Select expression. When several rows match, the first one
            ' is used.
            WW_DataRow = m_ZaikoTbl.Select("HIN_CD = '" & Replace(PI_HinCd, "'", "''") & "'")

            If WW_DataRow.Length < 1 Then
                '該当データ無し

                WW_FNC_RtnCode = 0
                Exit Try

            End If

            ' Both monthly prices are returned unrounded. Line pricing uses them as they are until
            ' the amount is rounded, while the master update rounds them to gKetaTANKA_SYOSU_CALC
            ' decimals.
            WW_NumColJUR = CDec(WW_DataRow(0)("JUR_ZAIKO_TANKA"))
            WW_numCol = CDec(WW_DataRow(0)("SUR_ZAIKO_TANKA"))

            PO_SurTanka = WW_numCol
            PO_JurTanka = WW_NumColJUR

            WW_FNC_RtnCode = 0

        Catch ex As Exception
            Dim _typMethodBaseChild As System.Diagnostics.StackFrame =
                  New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        _typMethodBaseChild.GetMethod().ReflectedType.ToString & vbCrLf &
                        _typMethodBaseChild.GetMethod().Name
        End Try


        Return WW_FNC_RtnCode

    End Function

    ''' <summary>
    ''' 入出庫情報更新
    ''' </summary>
    ''' <param name="PI_NskHd">入出庫情報</param>
    ''' <param name="PO_ErrMsg">メッセージ</param>
    Private Function UpdateNskData(PI_NskHd As NskHeader, ByRef PO_ErrMsg As String) As Integer

        Dim WW_RtnCode As Integer = -255
        Dim WW_FNC_RtnCode As Integer

        Dim WW_SvrDateTime As String
        Dim WW_Hd As StockMovementSlips.MovementHeader = Nothing

        Try
            PO_ErrMsg = ""

            WW_SvrDateTime = gcnnMain.GetSvrTime(False)

            '入出庫データ読み込み
            WW_FNC_RtnCode = m_clsNsk.GetOneDenpyo(PI_NskHd.DATA_NO, WW_Hd, PO_ErrMsg, False)
            Select Case WW_FNC_RtnCode
                Case 15
                    PO_ErrMsg = "更新対象の入出庫データを取得できませんでした。" _
                                         & "(データNo＝" & PI_NskHd.DATA_NO & ")"
                Case Is <> 0
                    Exit Try
                Case Else
            End Select

            '各明細行の更新
            For WW_BdIdx = 0 To PI_NskHd.Lines.Count - 1
                For WW_Bdwk_Idx = 0 To WW_Hd.Bd.Count - 1
                    Dim WW_BdWK As New StockMovementSlips.MovementLine
                    WW_BdWK = WW_Hd.Bd(WW_Bdwk_Idx)

                    If PI_NskHd.Lines(WW_BdIdx).MEI_SEQ = WW_BdWK.MEI_SEQ Then
                        WW_BdWK.TANKA = PI_NskHd.Lines(WW_BdIdx).TANKA
                        WW_BdWK.TANKA_JUR = PI_NskHd.Lines(WW_BdIdx).TANKA_JUR
                        WW_BdWK.KIN = PI_NskHd.Lines(WW_BdIdx).KIN
                        WW_BdWK.ZEIOFF = PI_NskHd.Lines(WW_BdIdx).ZEIOFF
                        WW_BdWK.ZEI = PI_NskHd.Lines(WW_BdIdx).ZEI
                        WW_BdWK.KousinSiji = StockMovementSlips.UpdateAction.Update
                        WW_Hd.Bd(WW_Bdwk_Idx) = WW_BdWK
                        Exit For
                    End If
                Next
            Next

            WW_Hd.KousinSiji = StockMovementSlips.UpdateAction.Update
            WW_FNC_RtnCode = m_clsNsk.UpdateOneDenpyo(WW_Hd,
                                                      WW_SvrDateTime,
                                                      False,
                                                      PO_ErrMsg,
                                                      False)
            Select Case WW_FNC_RtnCode
                Case -150, -100
                    WW_RtnCode = WW_FNC_RtnCode
                    Exit Try
                Case 0
                Case Else
                    Exit Try
            End Select

            WW_RtnCode = 0

        Catch ex As Exception
            Dim _typMethodBaseChild As System.Diagnostics.StackFrame =
                  New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        _typMethodBaseChild.GetMethod().ReflectedType.ToString & vbCrLf &
                        _typMethodBaseChild.GetMethod().Name
        End Try

        Return WW_RtnCode

    End Function

    ''' <summary>
    ''' 売上情報更新
    ''' </summary>
    ''' <param name="PI_UriHd">売上情報</param>
    ''' <param name="PO_ErrMsg">メッセージ</param>
    Private Function UpdateUriData(PI_UriHd As typUriHd, ByRef PO_ErrMsg As String) As Integer

        Dim WW_RtnCode As Integer = -255
        Dim WW_FNC_RtnCode As Integer
        Dim WW_SvrDateTime As String
        Dim WW_Hd As CLS_D11_Uri.gtypUriHd = Nothing

        Try
            PO_ErrMsg = ""

            WW_SvrDateTime = gcnnMain.GetSvrTime(False)

            '売上データ読み込み
            WW_FNC_RtnCode = m_clsUri.GetOneDenpyo(PI_UriHd.DATA_NO, WW_Hd, PO_ErrMsg, False)
            Select Case WW_FNC_RtnCode
                Case 15
                    PO_ErrMsg = "更新対象の売上データを取得できませんでした。" _
                                         & "(データNo＝" & PI_UriHd.DATA_NO & ")"
                Case Is <> 0
                    Exit Try
                Case Else
            End Select

            '各明細行の更新
            For WW_BdIdx = 0 To PI_UriHd.Lines.Count - 1
                For WW_Bdwk_Idx = 0 To WW_Hd.Bd.Count - 1
                    Dim WW_BdWK As New CLS_D11_Uri.gtypUriBd
                    WW_BdWK = WW_Hd.Bd(WW_Bdwk_Idx)

                    If PI_UriHd.Lines(WW_BdIdx).MEI_SEQ = WW_BdWK.MEI_SEQ Then

                        WW_BdWK.GEN_ZEIOFF_MOTO = PI_UriHd.Lines(WW_BdIdx).GEN_ZEIOFF_MOTO
                        WW_BdWK.GENTANKA = PI_UriHd.Lines(WW_BdIdx).GENTANKA
                        WW_BdWK.GEN_ZEIOFF = PI_UriHd.Lines(WW_BdIdx).GEN_ZEIOFF
                        WW_BdWK.KousinSiji = CLS_D11_Uri.enmKouSiji.Upd
                        WW_Hd.Bd(WW_Bdwk_Idx) = WW_BdWK
                        Exit For

                    End If
                Next
            Next

            WW_Hd.KousinSiji = CLS_D11_Uri.enmKouSiji.Upd
            WW_FNC_RtnCode = m_clsUri.UpdateOneDenpyo(WW_Hd,
                                                         WW_SvrDateTime,
                                                         False,
                                                         PO_ErrMsg,
                                                         False, False)
            Select Case WW_FNC_RtnCode
                Case -150, -100
                    WW_RtnCode = WW_FNC_RtnCode
                    Exit Try
                Case 0
                Case Else
                    Exit Try
            End Select

            WW_RtnCode = 0

        Catch ex As Exception
            Dim _typMethodBaseChild As System.Diagnostics.StackFrame =
                  New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        _typMethodBaseChild.GetMethod().ReflectedType.ToString & vbCrLf &
                        _typMethodBaseChild.GetMethod().Name
        End Try

        Return WW_RtnCode

    End Function

    ''' <summary>
    ''' 生産情報更新
    ''' </summary>
    ''' <param name="PI_PrdHd">生産情報</param>
    ''' <param name="PO_ErrMsg">メッセージ</param>
    Private Function UpdatePrdData(PI_PrdHd As PrdHeader, ByRef PO_ErrMsg As String) As Integer

        Dim WW_RtnCode As Integer = -255
        Dim WW_FNC_RtnCode As Integer
        Dim WW_SvrDateTime As String
        Dim WW_Hd As ProductionSlipStore.ProductionHeader = Nothing

        Try
            PO_ErrMsg = ""

            WW_SvrDateTime = gcnnMain.GetSvrTime(False)

            '生産データ読み込み
            WW_FNC_RtnCode = m_clsPrd.GetOneDenpyo(PI_PrdHd.DATA_NO, WW_Hd, PO_ErrMsg, False, True)
            Select Case WW_FNC_RtnCode
                Case 15
                    PO_ErrMsg = "更新対象の生産データを取得できませんでした。" _
                                         & "(データNo＝" & PI_PrdHd.DATA_NO & ")"
                Case Is <> 0
                    Exit Try
                Case Else
            End Select

            '各明細行の更新
            For WW_BdIdx = 0 To PI_PrdHd.Lines.Count - 1
                For WW_Bdwk_Idx = 0 To WW_Hd.Bd.Count - 1
                    Dim WW_BdWK As New ProductionSlipStore.ProductionDetail
                    WW_BdWK = WW_Hd.Bd(WW_Bdwk_Idx)

                    If PI_PrdHd.Lines(WW_BdIdx).MEI_SEQ = WW_BdWK.MEI_SEQ Then
                        WW_BdWK.TANKA = PI_PrdHd.Lines(WW_BdIdx).TANKA
                        WW_BdWK.KIN = PI_PrdHd.Lines(WW_BdIdx).KIN
                        WW_BdWK.KousinSiji = ProductionSlipStore.EditAction.Update
                        WW_Hd.Bd(WW_Bdwk_Idx) = WW_BdWK
                        Exit For
                    End If
                Next
            Next

            WW_Hd.KousinSiji = ProductionSlipStore.EditAction.Update
            WW_FNC_RtnCode = m_clsPrd.UpdateOneDenpyo(WW_Hd,
                                                      WW_SvrDateTime,
                                                      False,
                                                      PO_ErrMsg,
                                                      False)
            Select Case WW_FNC_RtnCode
                Case -150, -100
                    WW_RtnCode = WW_FNC_RtnCode
                    Exit Try
                Case 0
                Case Else
                    Exit Try
            End Select

            WW_RtnCode = 0

        Catch ex As Exception
            Dim _typMethodBaseChild As System.Diagnostics.StackFrame =
                  New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        _typMethodBaseChild.GetMethod().ReflectedType.ToString & vbCrLf &
                        _typMethodBaseChild.GetMethod().Name
        End Try

        Return WW_RtnCode

    End Function

    ''' <summary>
    ''' 商品マスタ在庫単価　更新　処理(再計算単価)
    ''' </summary>
    ''' <remarks>期間内で最後に再計算された単価を商品マスタに反映する</remarks>
    Public Function UpdateM52_R32_CalcGentanka(ByRef PO_ErrMsg As String) As Integer
        ' This must run after the three Update*_and_R31 calls, because it reads the
        ' CALC_SUR_GENTANKA and CALC_JUR_GENTANKA they just wrote to R31.
        Dim WW_Sb As New System.Text.StringBuilder
        Dim WW_FNC_RtnCode As Integer = -255


        Try
            PO_ErrMsg = ""

            WW_Sb.Length = 0
            ' For each product it takes R31 rows inside the period whose calculated prices are not
            ' both 0. It picks the latest date among them (INOUT_YMD or DEN_YMD by gunyZAIKO_KJN),
            ' then the highest DATA_NO on that date, then the largest CALC price among that
            ' document's rows. Example: day 10 data 5 price 100; day 12 data 7 price 110 and data
            ' 9 price 112; the result is 112. The LEFT JOIN with ISNULL keeps the master price
            ' wherever nothing qualifies. Lot products are not touched.
            WW_Sb.AppendLine("UPDATE M52_HIN SET  ")
            WW_Sb.AppendLine("ZAIKO_TNK_NUKI =ISNULL(R31.CALC_SUR_GENTANKA,M52.ZAIKO_TNK_NUKI), ")
            WW_Sb.AppendLine("ZAIKO_JUR_TNK_NUKI=ISNULL(R31.CALC_JUR_GENTANKA,M52.ZAIKO_JUR_TNK_NUKI) ")
            WW_Sb.AppendLine("FROM M52_HIN AS M52 ")
            WW_Sb.AppendLine("LEFT JOIN  ")
            WW_Sb.AppendLine("( ")
            WW_Sb.AppendLine("--商品コード・最大日付・最大ﾃﾞｰﾀNoと一致するレコードを ")
            WW_Sb.AppendLine("--商品コード・日付・データNo毎の最大再計算単価テーブルから取得する（RUI） ")
            WW_Sb.AppendLine("SELECT C.HIN_CD,RUI.CALC_SUR_GENTANKA,RUI.CALC_JUR_GENTANKA FROM  ")
            WW_Sb.AppendLine("( ")
            WW_Sb.AppendLine("--商品コード・最大日付・最大ﾃﾞｰﾀNoテーブル（テーブルC） ")
            WW_Sb.AppendLine("SELECT A.HIN_CD,A.MAX_YMD,MAX(B.DATA_NO) AS MAX_DATA_NO FROM  ")
            WW_Sb.AppendLine("( ")
            WW_Sb.AppendLine("--商品コード・最大日付のテーブル（テーブルA) ")
            WW_Sb.AppendLine("SELECT  ")
            WW_Sb.AppendLine("HIN_CD, ")
            If gunyZAIKO_KJN = genmZaikoKjn.HaitYmd Then
                WW_Sb.AppendLine("MAX(INOUT_YMD) AS MAX_YMD ")
            Else
                WW_Sb.AppendLine("MAX(DEN_YMD) AS MAX_YMD ")
            End If
            WW_Sb.AppendLine("FROM R31_SOUKO_HIN ")
            WW_Sb.AppendLine("WHERE  ")
            ' Rows whose two calculated prices are both 0 take no part in finding the latest date
            ' or data number. A document without recalculated prices therefore cannot hide an
            ' earlier one that has them.
            WW_Sb.AppendLine("NOT(CALC_SUR_GENTANKA=0 AND CALC_JUR_GENTANKA=0) AND ")
            If gunyZAIKO_KJN = genmZaikoKjn.HaitYmd Then
                ' All three subqueries are bounded by g_strKikanFrom and g_strKikanTo, so a price
                ' calculated outside the recalculated period is never taken.
                WW_Sb.AppendLine("INOUT_YMD >= '" & g_strKikanFrom & "' AND INOUT_YMD <='" & g_strKikanTo & "' AND  ")
            Else
                WW_Sb.AppendLine("DEN_YMD >= '" & g_strKikanFrom & "' AND DEN_YMD <='" & g_strKikanTo & "' AND  ")
            End If
            WW_Sb.AppendLine("KAISYA_CD ='" & gstrKaiCd & "' ")
            WW_Sb.AppendLine("GROUP BY  ")
            WW_Sb.AppendLine("HIN_CD ")
            WW_Sb.AppendLine(") AS A ")
            WW_Sb.AppendLine("LEFT JOIN  ")
            WW_Sb.AppendLine("( ")
            WW_Sb.AppendLine("--倉庫商品累計の商品コード、日付、ﾃﾞｰﾀNoを一意としたテーブル（テーブルB） ")
            WW_Sb.AppendLine("SELECT DISTINCT  ")
            WW_Sb.AppendLine("HIN_CD, ")
            WW_Sb.AppendLine("DATA_NO, ")
            If gunyZAIKO_KJN = genmZaikoKjn.HaitYmd Then
                WW_Sb.AppendLine("INOUT_YMD ")
            Else
                WW_Sb.AppendLine("DEN_YMD ")
            End If
            WW_Sb.AppendLine("FROM R31_SOUKO_HIN ")
            WW_Sb.AppendLine("WHERE ")
            WW_Sb.AppendLine("NOT(CALC_SUR_GENTANKA=0 AND CALC_JUR_GENTANKA=0) AND ")
            If gunyZAIKO_KJN = genmZaikoKjn.HaitYmd Then
                WW_Sb.AppendLine("INOUT_YMD >= '" & g_strKikanFrom & "' AND INOUT_YMD <='" & g_strKikanTo & "' AND  ")
            Else
                WW_Sb.AppendLine("DEN_YMD >= '" & g_strKikanFrom & "' AND DEN_YMD <='" & g_strKikanTo & "' AND  ")
            End If
            WW_Sb.AppendLine("KAISYA_CD ='" & gstrKaiCd & "' ")
            WW_Sb.AppendLine(") B ON  ")
            WW_Sb.AppendLine("B.HIN_CD = A.HIN_CD AND  ")
            If gunyZAIKO_KJN = genmZaikoKjn.HaitYmd Then
                WW_Sb.AppendLine("B.INOUT_YMD = A.MAX_YMD  ")
            Else
                WW_Sb.AppendLine("B.DEN_YMD = A.MAX_YMD  ")
            End If
            WW_Sb.AppendLine("GROUP BY A.HIN_CD,A.MAX_YMD ")
            WW_Sb.AppendLine(") AS C ")
            WW_Sb.AppendLine("--商品コード・日付・データNo毎の最大再計算単価を取得（RUI） ")
            WW_Sb.AppendLine("LEFT JOIN  ")
            WW_Sb.AppendLine("( ")
            If gunyZAIKO_KJN = genmZaikoKjn.HaitYmd Then
                WW_Sb.AppendLine("SELECT  HIN_CD,INOUT_YMD,DATA_NO,MAX(CALC_SUR_GENTANKA) AS CALC_SUR_GENTANKA,MAX(CALC_JUR_GENTANKA) AS CALC_JUR_GENTANKA FROM R31_SOUKO_HIN ")
            Else
                WW_Sb.AppendLine("SELECT  HIN_CD,DEN_YMD,DATA_NO,MAX(CALC_SUR_GENTANKA) AS CALC_SUR_GENTANKA,MAX(CALC_JUR_GENTANKA) AS CALC_JUR_GENTANKA FROM R31_SOUKO_HIN ")
            End If
            WW_Sb.AppendLine("WHERE  ")
            WW_Sb.AppendLine("NOT(CALC_SUR_GENTANKA=0 AND CALC_JUR_GENTANKA=0) AND ")
            If gunyZAIKO_KJN = genmZaikoKjn.HaitYmd Then
                WW_Sb.AppendLine("INOUT_YMD >= '" & g_strKikanFrom & "' AND INOUT_YMD <='" & g_strKikanTo & "' AND  ")
            Else
                WW_Sb.AppendLine("DEN_YMD >= '" & g_strKikanFrom & "' AND DEN_YMD <='" & g_strKikanTo & "' AND  ")
            End If
            WW_Sb.AppendLine("KAISYA_CD ='" & gstrKaiCd & "' ")
            WW_Sb.AppendLine("GROUP BY  ")
            If gunyZAIKO_KJN = genmZaikoKjn.HaitYmd Then
                WW_Sb.AppendLine(" HIN_CD,INOUT_YMD,DATA_NO ")
            Else
                WW_Sb.AppendLine(" HIN_CD,DEN_YMD,DATA_NO ")
            End If
            WW_Sb.AppendLine(") AS RUI ON  ")
            WW_Sb.AppendLine("RUI.HIN_CD=C.HIN_CD AND  ")
            If gunyZAIKO_KJN = genmZaikoKjn.HaitYmd Then
                WW_Sb.AppendLine("RUI.INOUT_YMD=C.MAX_YMD AND  ")
            Else
                WW_Sb.AppendLine("RUI.DEN_YMD=C.MAX_YMD AND  ")
            End If
            WW_Sb.AppendLine("RUI.DATA_NO=C.MAX_DATA_NO ")
            WW_Sb.AppendLine(") AS R31 ON  ")
            WW_Sb.AppendLine("R31.HIN_CD = M52.HIN_CD AND  ")
            WW_Sb.AppendLine("M52.KAISYA_CD ='" & gstrKaiCd & "' ")
            WW_Sb.AppendLine("WHERE  ")
            WW_Sb.AppendLine("M52.GENKA_HOU IN (" & genmGenkaHou.LastSir & "," & genmGenkaHou.SoukoMovingAvg & "," & genmGenkaHou.MonthAvg & ") AND ")
            WW_Sb.AppendLine("M52.KAISYA_CD ='" & gstrKaiCd & "'  ")

            If gcnnMain.RunSql(WW_Sb.ToString, 0) < 0 Then
                PO_ErrMsg = "商品マスタの更新に失敗しました（最終仕入単価）"
                Exit Try
            Else
                WW_FNC_RtnCode = 0
            End If
        Catch ex As Exception
            Dim _typMethodBaseChild As System.Diagnostics.StackFrame =
                New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _typMethodBaseChild.GetMethod().ReflectedType.ToString &
                        vbCrLf & _typMethodBaseChild.GetMethod().Name
        End Try
        Return WW_FNC_RtnCode
    End Function

    ''' <summary>
    ''' 商品マスタ在庫単価　更新　処理(最終仕入)
    ''' </summary>
    Public Function UpdateM52ZaiTnk_LastSir(ByRef PO_ErrMsg As String) As Integer
        ' Unlike the day passes, which date each lookup by its target day, this looks up to the
        ' period end. It therefore sees purchases up to the last day of the period.
        Dim WW_Sb As New System.Text.StringBuilder
        Dim WW_FNC_RtnCode As Integer = -255

        Try
            PO_ErrMsg = ""

            WW_Sb.Length = 0
            WW_Sb.AppendLine(" UPDATE M52_HIN SET ")
            WW_Sb.AppendLine(" ZAIKO_TNK_NUKI =S_LST_TNK.SUR_TANKA, ")
            WW_Sb.AppendLine(" ZAIKO_JUR_TNK_NUKI =S_LST_TNK.JUR_TANKA ")
            WW_Sb.AppendLine(" FROM M52_HIN AS HN  ")
            WW_Sb.AppendLine(" LEFT JOIN( ")
            WW_Sb.AppendLine(" SELECT  ")
            WW_Sb.AppendLine(" SB.HIN_CD, ")
            WW_Sb.AppendLine(" SB.SUR, ")
            WW_Sb.AppendLine(" SB.JUR, ")
            ' Unit price = (ZEIOFF + HAIFU_KIN) / quantity, rounded to gKetaTANKA_SYOSU_CALC
            ' decimals, e.g. (1,000 + 200) / SUR 4 = 300. NULLIF turns a zero quantity into 0
            ' instead of an error. The line used comes from the highest DATA_NO among purchase
            ' documents carrying the product's latest CHG_YMD. The candidate lines are limited to
            ' those with TANKA_UPD_FL not 0 and DEN_YMD up to the period end. Within that document
            ' the product's highest LINE_NO is used, and rows with LINE_NO 256 are excluded.
            WW_Sb.AppendLine(" ROUND(ISNULL((SB.ZEIOFF+SB.HAIFU_KIN) / NULLIF(SB.SUR,0) ,0)," & gKetaTANKA_SYOSU_CALC & ") AS SUR_TANKA, ")
            WW_Sb.AppendLine(" ROUND(ISNULL((SB.ZEIOFF+SB.HAIFU_KIN) / NULLIF(SB.JUR,0) ,0)," & gKetaTANKA_SYOSU_CALC & ") AS JUR_TANKA ")
            WW_Sb.AppendLine(" FROM D32_SIR_BD AS SB ")
            WW_Sb.AppendLine(" LEFT JOIN ( ")
            WW_Sb.AppendLine(" 	SELECT  ")
            WW_Sb.AppendLine(" 	D32.HIN_CD, ")
            WW_Sb.AppendLine(" 	MAX(D31.DEN_YMD) AS MAX_SIR_YMD ")
            WW_Sb.AppendLine(" 	FROM D31_SIR_HD AS D31 ")
            WW_Sb.AppendLine(" 	INNER JOIN D32_SIR_BD AS D32 ON D32.DATA_NO = D31.DATA_NO AND D32.KAISYA_CD ='" & gstrKaiCd & "' ")
            WW_Sb.AppendLine(" 	INNER JOIN C06_DENKU AS C06 ON C06.DENKU_CD = D32.DENKU_CD AND C06.KAISYA_CD ='" & gstrKaiCd & "' ")
            WW_Sb.AppendLine(" 	WHERE  ")
            WW_Sb.AppendLine(" 	D31.DEN_YMD<='" & g_strKikanTo & "'  AND  ")
            WW_Sb.AppendLine(" 	C06.TANKA_UPD_FL <> 0 ")
            WW_Sb.AppendLine(" 	GROUP BY  ")
            WW_Sb.AppendLine(" 	D32.HIN_CD ")
            WW_Sb.AppendLine(" 	) AS S_MAX_SIR_YMD ON SB.HIN_CD = S_MAX_SIR_YMD.HIN_CD ")
            WW_Sb.AppendLine(" 	LEFT JOIN( ")
            WW_Sb.AppendLine(" 	SELECT  ")
            WW_Sb.AppendLine(" 	S_CHG_YMD.HIN_CD, ")
            WW_Sb.AppendLine(" 	MAX(D31.DATA_NO) AS MAX_DATA_NO ")
            WW_Sb.AppendLine(" 	FROM ")
            WW_Sb.AppendLine(" 	D31_SIR_HD AS D31 ")
            WW_Sb.AppendLine(" 	INNER JOIN D32_SIR_BD AS D32 ON D31.DATA_NO = D32.DATA_NO AND D32.KAISYA_CD='" & gstrKaiCd & "' ")
            WW_Sb.AppendLine(" 	INNER JOIN ( ")
            WW_Sb.AppendLine(" 		SELECT  ")
            WW_Sb.AppendLine(" 		D32.HIN_CD, ")
            WW_Sb.AppendLine(" 		MAX(D31.CHG_YMD) AS MAX_CHG_YMD ")
            WW_Sb.AppendLine(" 		FROM D31_SIR_HD AS D31 ")
            WW_Sb.AppendLine(" 		INNER JOIN D32_SIR_BD AS D32 ON D32.DATA_NO = D31.DATA_NO AND D32.KAISYA_CD ='" & gstrKaiCd & "' ")
            WW_Sb.AppendLine(" 		INNER JOIN C06_DENKU AS C06 ON C06.DENKU_CD = D32.DENKU_CD AND C06.KAISYA_CD ='" & gstrKaiCd & "' ")
            WW_Sb.AppendLine(" 		WHERE  ")
            WW_Sb.AppendLine(" 		D31.DEN_YMD<='" & g_strKikanTo & "'  AND  ")
            WW_Sb.AppendLine(" 		C06.TANKA_UPD_FL <> 0 ")
            WW_Sb.AppendLine(" 		GROUP BY  ")
            WW_Sb.AppendLine(" 		D32.HIN_CD ")
            WW_Sb.AppendLine(" 	) AS S_CHG_YMD ON S_CHG_YMD.HIN_CD =D32.HIN_CD AND S_CHG_YMD.MAX_CHG_YMD=D31.CHG_YMD ")
            WW_Sb.AppendLine(" 	WHERE  ")
            WW_Sb.AppendLine(" 	D31.KAISYA_CD ='" & gstrKaiCd & "' ")
            WW_Sb.AppendLine(" 	GROUP BY  ")
            WW_Sb.AppendLine(" 	S_CHG_YMD.HIN_CD ")
            WW_Sb.AppendLine(" 	) AS S_MAX_DATA_NO ON S_MAX_DATA_NO.HIN_CD =S_MAX_SIR_YMD.HIN_CD ")
            WW_Sb.AppendLine(" 	LEFT JOIN ( ")
            WW_Sb.AppendLine(" 	SELECT  ")
            WW_Sb.AppendLine(" 	D32.HIN_CD, ")
            WW_Sb.AppendLine(" 	D32.DATA_NO, ")
            WW_Sb.AppendLine(" 	MAX(D32.LINE_NO) AS MAX_LINE_NO ")
            WW_Sb.AppendLine(" 	FROM D31_SIR_HD AS D31 ")
            WW_Sb.AppendLine(" 	INNER JOIN D32_SIR_BD AS D32 ON D32.DATA_NO = D31.DATA_NO AND D32.KAISYA_CD ='" & gstrKaiCd & "' ")
            WW_Sb.AppendLine(" 	INNER JOIN C06_DENKU AS C06 ON C06.DENKU_CD = D32.DENKU_CD AND C06.KAISYA_CD ='" & gstrKaiCd & "' ")
            WW_Sb.AppendLine(" 	WHERE  ")
            WW_Sb.AppendLine(" 	D31.DEN_YMD<='" & g_strKikanTo & "'  AND  ")
            WW_Sb.AppendLine(" 	C06.TANKA_UPD_FL <> 0 ")
            WW_Sb.AppendLine(" 	GROUP BY  ")
            WW_Sb.AppendLine(" 	D32.HIN_CD,D32.DATA_NO ")
            WW_Sb.AppendLine(" 	) AS S_MAX_LINE ON S_MAX_LINE.DATA_NO = S_MAX_DATA_NO.MAX_DATA_NO AND S_MAX_LINE.HIN_CD = S_MAX_DATA_NO.HIN_CD ")
            WW_Sb.AppendLine(" WHERE  ")
            WW_Sb.AppendLine(" SB.LINE_NO <>256 AND  ")
            WW_Sb.AppendLine(" SB.DATA_NO = S_MAX_DATA_NO.MAX_DATA_NO AND  ")
            WW_Sb.AppendLine(" SB.LINE_NO = S_MAX_LINE.MAX_LINE_NO ")
            WW_Sb.AppendLine(" ) AS S_LST_TNK ")
            WW_Sb.AppendLine(" ON S_LST_TNK.HIN_CD = HN.HIN_CD AND HN.KAISYA_CD ='" & gstrKaiCd & "'  ")
            ' Products with no qualifying purchase get NULL prices from the LEFT JOIN. A
            ' comparison with NULL is not true, so the condition below excludes them.
            WW_Sb.AppendLine(" WHERE  ")
            WW_Sb.AppendLine(" HN.GENKA_HOU =" & genmGenkaHou.LastSir & " AND ")
            WW_Sb.AppendLine(" (  ")
            ' The master is changed only when both prices round to a nonzero whole number. A price
            ' of 0.4, or no qualifying purchase, leaves ZAIKO_TNK_NUKI as it was.
            WW_Sb.AppendLine(" ROUND(S_LST_TNK.SUR_TANKA, 0)<>0 AND ROUND(S_LST_TNK.JUR_TANKA, 0)<>0")
            WW_Sb.AppendLine(" ) AND  ")
            WW_Sb.AppendLine(" HN.KAISYA_CD ='" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(WW_Sb.ToString, 0) < 0 Then
                PO_ErrMsg = "商品マスタの更新に失敗しました（最終仕入単価）"
                Exit Try
            Else
                WW_FNC_RtnCode = 0
            End If

        Catch ex As Exception
            Dim _typMethodBaseChild As System.Diagnostics.StackFrame =
                New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _typMethodBaseChild.GetMethod().ReflectedType.ToString &
                        vbCrLf & _typMethodBaseChild.GetMethod().Name
        End Try

        Return WW_FNC_RtnCode
    End Function

    ''' <summary>
    ''' 商品マスタ在庫単価　更新　処理(現場倉庫一括移動平均)
    ''' </summary>
    Public Function UpdateM52ZaiTnk_SoukoMovingAvg(ByRef PO_ErrMsg As String) As Integer
        ' Refreshes the master price of moving-average products from a pool of all R31 rows of the
        ' product, not from one warehouse as the line pricing does.
        Dim WW_Sb As New System.Text.StringBuilder
        Dim WW_FNC_RtnCode As Integer = -255

        Try
            PO_ErrMsg = ""

            WW_Sb.Length = 0
            WW_Sb.AppendLine(" UPDATE M52_HIN SET ")
            WW_Sb.AppendLine(" ZAIKO_TNK_NUKI =S_SOUKO_MOVING_AVG.SUR_TANKA, ")
            WW_Sb.AppendLine(" ZAIKO_JUR_TNK_NUKI =S_SOUKO_MOVING_AVG.JUR_TANKA ")
            WW_Sb.AppendLine(" FROM M52_HIN AS HN ")
            WW_Sb.AppendLine(" LEFT JOIN( ")
            WW_Sb.AppendLine(" SELECT  ")
            WW_Sb.AppendLine(" HIN_CD, ")
            ' Pools all warehouses of the product from gunyZAIKO_KAISI_YMD to the period end by
            ' INOUT_YMD. For example, 3,000 over SUR 10 and 1,500 over SUR 5 give 4,500 / 15 =
            ' 300. The same rule applies as for the last purchase price: both prices must round to
            ' a nonzero whole number.
            WW_Sb.AppendLine(" ROUND(ISNULL(SUM(ZEIOFF)  / NULLIF(SUM(SUR) ,0) ,0)," & gKetaTANKA_SYOSU_CALC & ") AS SUR_TANKA, ")
            WW_Sb.AppendLine(" ROUND(ISNULL(SUM(ZEIOFF)  / NULLIF(SUM(JUR) ,0) ,0)," & gKetaTANKA_SYOSU_CALC & ") AS JUR_TANKA ")
            WW_Sb.AppendLine(" FROM  ")
            WW_Sb.AppendLine(" R31_SOUKO_HIN AS R31 ")
            WW_Sb.AppendLine(" WHERE  ")
            ' This average uses INOUT_YMD whatever gunyZAIKO_KJN says. It sums R31 itself rather
            ' than the work table, over every warehouse of the product.
            WW_Sb.AppendLine(" INOUT_YMD >= '" & gunyZAIKO_KAISI_YMD & "' AND INOUT_YMD <='" & g_strKikanTo & "' AND KAISYA_CD ='" & gstrKaiCd & "' ")
            WW_Sb.AppendLine(" GROUP BY  ")
            WW_Sb.AppendLine(" HIN_CD ")
            WW_Sb.AppendLine(" ) AS S_SOUKO_MOVING_AVG ")
            WW_Sb.AppendLine(" ON S_SOUKO_MOVING_AVG.HIN_CD = HN.HIN_CD AND HN.KAISYA_CD ='" & gstrKaiCd & "'  ")
            WW_Sb.AppendLine(" WHERE  ")
            WW_Sb.AppendLine(" HN.GENKA_HOU =" & genmGenkaHou.SoukoMovingAvg & " AND ")
            WW_Sb.AppendLine(" (  ")
            WW_Sb.AppendLine(" ROUND(S_SOUKO_MOVING_AVG.SUR_TANKA, 0)<>0 AND ")
            WW_Sb.AppendLine(" ROUND(S_SOUKO_MOVING_AVG.JUR_TANKA, 0)<>0 ")
            WW_Sb.AppendLine(" ) AND ")
            WW_Sb.AppendLine(" HN.KAISYA_CD ='" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(WW_Sb.ToString, 0) < 0 Then
                PO_ErrMsg = "商品マスタの更新に失敗しました（移動平均単価）"
                Exit Try
            Else
                WW_FNC_RtnCode = 0
            End If

        Catch ex As Exception
            Dim _typMethodBaseChild As System.Diagnostics.StackFrame =
                New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _typMethodBaseChild.GetMethod().ReflectedType.ToString &
                        vbCrLf & _typMethodBaseChild.GetMethod().Name
        End Try

        Return WW_FNC_RtnCode
    End Function

    ''' <summary>
    ''' 商品マスタ在庫単価　更新　処理(月別総平均)
    ''' </summary>
    Public Function UpdateM52ZaiTnk_MonthlySoukoAve(ByVal PI_ZaikoYm As String, ByRef PO_ErrMsg As String) As Integer
        Dim WW_Sb As New System.Text.StringBuilder
        Dim WW_FNC_RtnCode As Integer = -255

        Try
            PO_ErrMsg = ""

            WW_Sb.Length = 0
            WW_Sb.AppendLine(" UPDATE M52_HIN SET ")
            ' Takes the M65 price of PI_ZaikoYm for monthly-average products, rounded to
            ' gKetaTANKA_SYOSU_CALC decimals. Products without an M65 row, or with either price
            ' rounding to 0, keep their master price.
            WW_Sb.AppendLine(" ZAIKO_TNK_NUKI = ROUND(S_MONTHLY_TNK.SUR_ZAIKO_TANKA," & gKetaTANKA_SYOSU_CALC & "), ")
            WW_Sb.AppendLine(" ZAIKO_JUR_TNK_NUKI = ROUND(S_MONTHLY_TNK.JUR_ZAIKO_TANKA," & gKetaTANKA_SYOSU_CALC & ") ")
            WW_Sb.AppendLine(" FROM M52_HIN AS M52 ")
            WW_Sb.AppendLine(" LEFT JOIN ( ")
            WW_Sb.AppendLine(" SELECT  ")
            WW_Sb.AppendLine(" M65.HIN_CD, ")
            WW_Sb.AppendLine(" M65.SUR_ZAIKO_TANKA, ")
            WW_Sb.AppendLine(" M65.JUR_ZAIKO_TANKA ")
            WW_Sb.AppendLine(" FROM M65_HIN_ZAIKO_TNK AS M65 ")
            ' The GENKA_HOU test in WHERE makes this LEFT JOIN act as an inner one. Only M65 rows
            ' whose product is a monthly-average product in M52 are kept.
            WW_Sb.AppendLine(" LEFT JOIN M52_HIN AS M52 ON M52.HIN_CD=M65.HIN_CD AND M52.KAISYA_CD = '" & gstrKaiCd & "' ")
            WW_Sb.AppendLine(" WHERE  ")
            WW_Sb.AppendLine(" M65.ZAIKO_YM ='" & Replace(PI_ZaikoYm, "'", "''") & "' AND M65.KAISYA_CD='" & gstrKaiCd & "' AND M52.GENKA_HOU =" & genmGenkaHou.MonthAvg & " ")
            WW_Sb.AppendLine(" ) AS S_MONTHLY_TNK ON S_MONTHLY_TNK.HIN_CD=M52.HIN_CD  ")
            WW_Sb.AppendLine(" WHERE  ")
            ' When the outer LEFT JOIN finds no M65 row, the comparisons inside NOT are unknown
            ' rather than true, so that product is not updated.
            WW_Sb.AppendLine(" NOT(  ")
            WW_Sb.AppendLine(" ROUND(S_MONTHLY_TNK.SUR_ZAIKO_TANKA, 0)=0 OR ")
            WW_Sb.AppendLine(" ROUND(S_MONTHLY_TNK.JUR_ZAIKO_TANKA, 0)=0 ")
            WW_Sb.AppendLine(" )AND  ")
            WW_Sb.AppendLine(" M52.KAISYA_CD ='" & gstrKaiCd & "' AND M52.GENKA_HOU =" & genmGenkaHou.MonthAvg & "  ")

            If gcnnMain.RunSql(WW_Sb.ToString, 0) < 0 Then
                PO_ErrMsg = "商品マスタの更新に失敗しました（月別総平均）"
                Exit Try
            Else
                WW_FNC_RtnCode = 0
            End If

        Catch ex As Exception
            Dim _typMethodBaseChild As System.Diagnostics.StackFrame =
                New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _typMethodBaseChild.GetMethod().ReflectedType.ToString &
                        vbCrLf & _typMethodBaseChild.GetMethod().Name
        End Try

        Return WW_FNC_RtnCode
    End Function

    ''' <summary>
    ''' 生産ヘッダの金額関連項目を再集計する
    ''' </summary>
    ''' <param name="PI_OwnerForm">オーナーフォーム</param>
    ''' <param name="PI_DenYmdFr">伝票日付　自</param>
    ''' <param name="PI_DenYmdTo">伝票日付　至</param>
    ''' <param name="PI_NoticeMsg">処理中表示メッセージ</param>
    ''' <param name="PO_ErrMsg">メッセージ</param>
    Public Function UpdateD61_PRD_HD_KIN(PI_OwnerForm As Form,
                                         PI_DenYmdFr As String,
                                         PI_DenYmdTo As String,
                                         PI_NoticeMsg As String,
                                         ByRef PO_ErrMsg As String) As Integer

        Dim WW_Sb As New System.Text.StringBuilder
        ' Resums production headers whose START_YMD lies in the range, in three steps. First
        ' header KIN from the detail KIN, then header TANKA from that KIN, then ZEIOFF of the
        ' 'A10' rows in R31 from the header KIN. Each step reads what the previous one wrote.
        ' Returns 0, 100 on cancel, or -255 with a message.
        Dim WW_FNC_RtnCode As Integer = -255
        Dim WW_Frm09_00201 As FRM_COM09_001 = Nothing

        Try
            '確認フォーム設定
            WW_Frm09_00201 = New FRM_COM09_001(PI_OwnerForm, True, {PI_NoticeMsg})

            PO_ErrMsg = ""

            WW_Sb.Length = 0
            ' Header KIN becomes the sum of its detail KIN, e.g. 400 + 600 = 1,000. A header with
            ' no detail rows keeps its KIN through ISNULL.
            WW_Sb.AppendLine(" UPDATE D61_PRD_HD SET KIN =ISNULL(PRD_BD.MEI_KIN,PRD_HD.KIN) ")
            WW_Sb.AppendLine(" FROM D61_PRD_HD AS PRD_HD ")
            WW_Sb.AppendLine(" LEFT JOIN ")
            WW_Sb.AppendLine(" (  ")
            WW_Sb.AppendLine(" SELECT  ")
            WW_Sb.AppendLine(" PRD_MEI.DATA_NO, ")
            WW_Sb.AppendLine(" SUM(PRD_MEI.KIN) AS MEI_KIN ")
            WW_Sb.AppendLine(" FROM  ")
            WW_Sb.AppendLine(" ( ")
            WW_Sb.AppendLine(" SELECT  ")
            WW_Sb.AppendLine(" B.DATA_NO, ")
            WW_Sb.AppendLine(" B.KIN ")
            WW_Sb.AppendLine(" FROM D62_PRD_BD AS B ")
            WW_Sb.AppendLine(" LEFT JOIN D61_PRD_HD AS H ON H.DATA_NO =B.DATA_NO AND H.KAISYA_CD = B.KAISYA_CD ")
            WW_Sb.AppendLine(" ) AS PRD_MEI ")
            WW_Sb.AppendLine(" GROUP BY PRD_MEI.DATA_NO ")
            WW_Sb.AppendLine(" ) AS PRD_BD ON PRD_BD.DATA_NO = PRD_HD.DATA_NO ")
            WW_Sb.AppendLine("  ")
            WW_Sb.AppendLine(" WHERE  ")
            ' Both range bounds are inclusive and compared as strings, with single quotes doubled.
            WW_Sb.AppendLine(" PRD_HD.START_YMD >= '" & Replace(PI_DenYmdFr, "'", "''") & "' AND PRD_HD.START_YMD <= '" & Replace(PI_DenYmdTo, "'", "''") & "' AND  ")
            WW_Sb.AppendLine(" PRD_HD.KAISYA_CD ='" & gstrKaiCd & "' ")
            If gcnnMain.RunSql(WW_Sb.ToString, 0) < 0 Then
                PO_ErrMsg = "生産ﾍｯﾀﾞの金額更新に失敗"
                Exit Try
            End If
            WW_Frm09_00201.ShowProgress(0, 1, 3)
            Application.DoEvents()

            ' A cancel returns 100 without undoing the steps already run, since this function
            ' opens no transaction of its own.
            If WW_Frm09_00201.CancelClicked Then
                WW_FNC_RtnCode = 100
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            WW_Sb.Length = 0
            WW_Sb.AppendLine(" UPDATE D61_PRD_HD ")
            WW_Sb.AppendLine(" SET  ")
            ' This depends on the KIN step above: TANKA = KIN / SUR, rounded, e.g. 1,000 / 8 =
            ' 125. SUR 0 gives 0.
            WW_Sb.AppendLine(" TANKA = ISNULL(ROUND(KIN / NULLIF(SUR, 0)," & gKetaTANKA_SYOSU_CALC & "),0) ")
            WW_Sb.AppendLine(" WHERE  ")
            WW_Sb.AppendLine(" START_YMD >= '" & Replace(PI_DenYmdFr, "'", "''") & "' AND START_YMD <= '" & Replace(PI_DenYmdTo, "'", "''") & "' AND  ")
            WW_Sb.AppendLine(" KAISYA_CD ='" & gstrKaiCd & "' ")
            If gcnnMain.RunSql(WW_Sb.ToString, 0) < 0 Then
                PO_ErrMsg = "生産ﾍｯﾀﾞ数量単価・重量単価の更新に失敗"
                Exit Try
            End If
            WW_Frm09_00201.ShowProgress(0, 2, 3)
            Application.DoEvents()

            If WW_Frm09_00201.CancelClicked Then
                WW_FNC_RtnCode = 100
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            WW_Sb.Length = 0
            ' Copies the header KIN into R31 ZEIOFF only for rows with DENKU_CD 'A10' of the same
            ' data number. Every other row in the INOUT_YMD range is written back with its own
            ' ZEIOFF through ISNULL.
            WW_Sb.AppendLine(" UPDATE R31_SOUKO_HIN SET ZEIOFF = ISNULL(PH.KIN,R31.ZEIOFF)  ")
            WW_Sb.AppendLine(" FROM ")
            WW_Sb.AppendLine(" R31_SOUKO_HIN AS R31 ")
            WW_Sb.AppendLine(" LEFT JOIN D61_PRD_HD AS PH ON ")
            WW_Sb.AppendLine(" R31.DENKU_CD = 'A10' AND  ")
            WW_Sb.AppendLine(" PH.DATA_NO = R31.DATA_NO AND  ")
            WW_Sb.AppendLine(" PH.KAISYA_CD = R31.KAISYA_CD ")
            WW_Sb.AppendLine(" WHERE  ")
            ' The R31 step is limited by INOUT_YMD, whereas the two header steps are limited by
            ' START_YMD.
            WW_Sb.AppendLine(" R31.INOUT_YMD >= '" & Replace(PI_DenYmdFr, "'", "''") & "' AND R31.INOUT_YMD <= '" & Replace(PI_DenYmdTo, "'", "''") & "' AND  ")
            WW_Sb.AppendLine(" R31.KAISYA_CD ='" & gstrKaiCd & "' ")
            If gcnnMain.RunSql(WW_Sb.ToString, 0) < 0 Then
                PO_ErrMsg = "倉庫商品累計に更新に失敗（完成品金額）"
                Exit Try
            End If
            WW_Frm09_00201.ShowProgress(0, 3, 3)
            Application.DoEvents()

            If WW_Frm09_00201.CancelClicked Then
                WW_FNC_RtnCode = 100
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            WW_FNC_RtnCode = 0

        Catch ex As Exception
            Dim _typMethodBaseChild As System.Diagnostics.StackFrame =
               New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _typMethodBaseChild.GetMethod().ReflectedType.ToString &
                        vbCrLf & _typMethodBaseChild.GetMethod().Name
            Exit Try
        Finally
            Try
                If Not WW_Frm09_00201 Is Nothing Then
                    WW_Frm09_00201.Close()
                    WW_Frm09_00201 = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return WW_FNC_RtnCode
    End Function

    ''' <summary>
    ''' 再計算用累計処理ワーク作成
    ''' </summary>
    Public Function InsertWF10_RUIKEI(PI_KikanFrom As String,
                                      PI_KikanTo As String,
                                      ByRef PO_ErrMsg As String) As Integer
        ' The day passes read their cumulative sums only from WF10_RUIKEI, so this has to run for
        ' the same period before RecalcGenkaMain. Returns 0, or -255 with a message.
        Dim WW_Sb As New System.Text.StringBuilder
        Dim WW_FNC_RtnCode As Integer = -255
        Dim WW_KikanZenjitu As String = ""
        Dim WW_KikanDate As Date

        Try
            PO_ErrMsg = ""
            WW_Sb.Length = 0
            ' This clears the whole table before refilling it, with no company filter.
            WW_Sb.AppendLine(" DELETE FROM WF10_RUIKEI ")

            If gcnnMain.RunSql(WW_Sb.ToString, 0) < 0 Then
                PO_ErrMsg = "累計ワークの失敗しました"
                Exit Try
            End If

            '計算期間の前日までの累計数量、金額を集計し累計ワークに格納する
            WW_KikanDate = CDate(PI_KikanFrom.Substring(0, 4) & "/" & PI_KikanFrom.Substring(4, 2) & "/" & PI_KikanFrom.Substring(6, 2))
            ' Opening balances end on the day before the period. A period starting on the 1st of a
            ' month gives the last day of the month before, whatever that month's length.
            WW_KikanDate = WW_KikanDate.AddDays(-1)

            '期間前日の日付を文字列へ変換
            WW_KikanZenjitu = Format(WW_KikanDate, "yyyyMMdd")

            ' The first SELECT writes one opening row per warehouse and product. It sums R31 from
            ' gunyZAIKO_KAISI_YMD to the day before the period, with DATA_NO 0, MEI_SEQ 0,
            ' DEN_BNR_CD '0' and FUGOU 1. Update_WF10_RUIKEI matches by section, data number and
            ' line sequence, so it never touches this row, and the opening balance stays fixed for
            ' the whole run. The second SELECT copies every R31 row inside the period one for one.
            ' Each copy gets FUGOU = SUR_FUGO × ZAIK_FUGO of its C06 entry, or 1 when no entry
            ' exists.
            WW_Sb.Length = 0
            WW_Sb.AppendLine(" INSERT INTO WF10_RUIKEI ")
            WW_Sb.AppendLine(" (KAISYA_CD, ")
            WW_Sb.AppendLine(" SOUKO_CD, ")
            WW_Sb.AppendLine(" HIN_CD, ")
            WW_Sb.AppendLine(" DEN_YMD, ")
            WW_Sb.AppendLine(" INOUT_YMD, ")
            WW_Sb.AppendLine(" DEN_BNR_CD, ")
            WW_Sb.AppendLine(" DATA_NO, ")
            WW_Sb.AppendLine(" MEI_SEQ, ")
            WW_Sb.AppendLine(" DENKU_CD, ")
            WW_Sb.AppendLine(" G_TANKA_FL, ")
            WW_Sb.AppendLine(" FUGOU, ")
            WW_Sb.AppendLine(" SUR, ")
            WW_Sb.AppendLine(" JUR, ")
            WW_Sb.AppendLine(" ZEIOFF ")
            WW_Sb.AppendLine(" ) ")
            WW_Sb.AppendLine(" SELECT  ")
            WW_Sb.AppendLine(" '" & gstrKaiCd & "', ")
            WW_Sb.AppendLine(" SOUKO_CD, ")
            WW_Sb.AppendLine(" HIN_CD, ")
            WW_Sb.AppendLine(" '" & WW_KikanZenjitu & "' AS DEN_YMD, ")
            WW_Sb.AppendLine(" '" & WW_KikanZenjitu & "' AS INOUT_YMD, ")
            WW_Sb.AppendLine(" '0' AS DEN_BNR_CD, ")
            WW_Sb.AppendLine(" 0 AS DATA_NO, ")
            WW_Sb.AppendLine(" 0 AS MEI_SEQ, ")
            WW_Sb.AppendLine(" '' AS DENKU_CD, ")
            WW_Sb.AppendLine(" '' AS G_TANKA_FL, ")
            WW_Sb.AppendLine(" 1 AS FUGOU, ")
            WW_Sb.AppendLine(" SUM(SUR) AS SUR, ")
            WW_Sb.AppendLine(" SUM(JUR) AS JUR, ")
            WW_Sb.AppendLine(" SUM(ZEIOFF) AS ZEIOFF ")

            WW_Sb.AppendLine(" FROM R31_SOUKO_HIN ")
            WW_Sb.AppendLine(" WHERE  ")
            ' gunyZAIKO_KJN 0 selects by DEN_YMD and any other value by INOUT_YMD, for both the
            ' opening sum and the period copy below.
            If CInt(gunyZAIKO_KJN) = 0 Then
                WW_Sb.AppendLine(" DEN_YMD >='" & gunyZAIKO_KAISI_YMD & "' AND DEN_YMD <='" & WW_KikanZenjitu & "' AND ")
            Else
                WW_Sb.AppendLine(" INOUT_YMD >='" & gunyZAIKO_KAISI_YMD & "' AND INOUT_YMD <='" & WW_KikanZenjitu & "' AND ")
            End If
            WW_Sb.AppendLine(" KAISYA_CD ='" & gstrKaiCd & "' ")

            WW_Sb.AppendLine(" GROUP BY  ")
            WW_Sb.AppendLine(" SOUKO_CD, ")
            WW_Sb.AppendLine(" HIN_CD ")

            WW_Sb.AppendLine(" UNION ALL ")

            WW_Sb.AppendLine(" SELECT  ")
            WW_Sb.AppendLine(" R31.KAISYA_CD, ")
            WW_Sb.AppendLine(" R31.SOUKO_CD, ")
            WW_Sb.AppendLine(" R31.HIN_CD, ")
            WW_Sb.AppendLine(" R31.DEN_YMD, ")
            If CInt(gunyZAIKO_KJN) = 0 Then
                ' When gunyZAIKO_KJN is 0, the copy's INOUT_YMD column gets R31.DEN_YMD, so both
                ' date columns of that copy hold the slip date.
                WW_Sb.AppendLine(" R31.DEN_YMD, ")
            Else
                WW_Sb.AppendLine(" R31.INOUT_YMD, ")
            End If
            WW_Sb.AppendLine(" R31.DEN_BNR_CD, ")
            WW_Sb.AppendLine(" R31.DATA_NO, ")
            WW_Sb.AppendLine(" R31.MEI_SEQ, ")
            WW_Sb.AppendLine(" R31.DENKU_CD, ")
            WW_Sb.AppendLine(" R31.G_TANKA_FL, ")
            WW_Sb.AppendLine(" ISNULL(C06.SUR_FUGO * C06.ZAIK_FUGO, 1), ")
            WW_Sb.AppendLine(" R31.SUR, ")
            WW_Sb.AppendLine(" R31.JUR, ")
            ' ZEIOFF is copied with R31's stored value. For recalculated lines only,
            ' Update_WF10_RUIKEI later replaces it with the new unsigned amount × FUGOU.
            WW_Sb.AppendLine(" R31.ZEIOFF ")

            WW_Sb.AppendLine(" FROM R31_SOUKO_HIN AS R31 ")
            WW_Sb.AppendLine(" LEFT JOIN C06_DENKU AS C06 ON ")
            WW_Sb.AppendLine(" C06.DENKU_CD = R31.DENKU_CD AND ")
            WW_Sb.AppendLine(" C06.KAISYA_CD ='" & gstrKaiCd & "' ")
            WW_Sb.AppendLine(" WHERE  ")
            If CInt(gunyZAIKO_KJN) = 0 Then
                WW_Sb.AppendLine(" R31.DEN_YMD >='" & Replace(PI_KikanFrom, "'", "''") & "' AND R31.DEN_YMD <='" & Replace(PI_KikanTo, "'", "''") & "' AND ")
            Else
                WW_Sb.AppendLine(" R31.INOUT_YMD >='" & Replace(PI_KikanFrom, "'", "''") & "' AND R31.INOUT_YMD <='" & Replace(PI_KikanTo, "'", "''") & "' AND ")
            End If
            WW_Sb.AppendLine(" R31.KAISYA_CD ='" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(WW_Sb.ToString, 0) < 0 Then
                PO_ErrMsg = "累計ワークの追加に失敗しました"
                Exit Try
            End If

            WW_FNC_RtnCode = 0

        Catch ex As Exception
            Dim _typMethodBaseChild As System.Diagnostics.StackFrame =
               New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _typMethodBaseChild.GetMethod().ReflectedType.ToString &
                        vbCrLf & _typMethodBaseChild.GetMethod().Name
        End Try

        Return WW_FNC_RtnCode

    End Function

    ''' <summary>
    ''' 累計ワークの金額更新
    ''' </summary>
    Private Function Update_WF10_RUIKEI(ByVal PI_LisWK_RUI As List(Of typInfoRuiZeioff),
                                        ByRef PO_ErrMsg As String) As Integer
        Dim WW_Sb As New System.Text.StringBuilder
        Dim WW_FNC_RtnCode As Integer = -255
        Dim WW_DataRow As typInfoRuiZeioff = Nothing

        Try
            PO_ErrMsg = ""

            WW_Sb.Length = 0
            ' The list holds only changed lines, and RecalcGenka skips this call when it is empty,
            ' so the batch always has at least one statement.
            For WWcntTokusyu = 0 To PI_LisWK_RUI.Count - 1
                WW_DataRow = PI_LisWK_RUI(WWcntTokusyu)

                ' The amount passed in is unsigned, and FUGOU puts back the sign of each work row.
                ' For example, 370.368 on a row with FUGOU -1 becomes -370.368. The match is on
                ' DEN_BNR_CD, DATA_NO and MEI_SEQ only. Every work row of that line is rewritten,
                ' each with its own FUGOU; that covers lines with one row per warehouse. All
                ' statements are sent to the server as one batch.
                WW_Sb.AppendLine("UPDATE WF10_RUIKEI SET ZEIOFF = " & WW_DataRow.ZEIOFF & " * FUGOU WHERE DEN_BNR_CD ='" & WW_DataRow.DEN_BNR_CD & "' AND DATA_NO =" & WW_DataRow.DATA_NO & " AND MEI_SEQ =" & WW_DataRow.MEI_SEQ & " ; ")
            Next

            If gcnnMain.RunSql(WW_Sb.ToString, 0) < 0 Then
                PO_ErrMsg = "原価再計算用のワークの更新に失敗しました"
                Exit Try
            End If

            WW_FNC_RtnCode = 0

        Catch ex As Exception
            Dim _typMethodBaseChild As System.Diagnostics.StackFrame =
               New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _typMethodBaseChild.GetMethod().ReflectedType.ToString &
                        vbCrLf & _typMethodBaseChild.GetMethod().Name
        End Try

        Return WW_FNC_RtnCode

    End Function

    ''' <summary>
    ''' 原価計算用ワーク作成
    ''' </summary>
    Private Function InsertWk(PI_LstInsertWk As List(Of typInsertWk),
                              ByRef PO_ErrMsg As String) As Integer
        Dim WW_Sb As New System.Text.StringBuilder
        Dim WW_FNC_RtnCode As Integer = -255
        Dim WW_DataRow As typInsertWk = Nothing

        Try
            PO_ErrMsg = ""

            WW_Sb.Length = 0
            ' Called once per section with that section's queue, after the table has been emptied.
            ' A section with many changed lines becomes one large batch.
            For WWcntTokusyu = 0 To PI_LstInsertWk.Count - 1

                ' Every queued row becomes its own INSERT in one batch. The values are
                ' concatenated into the text in the order of the column list above.
                WW_Sb.AppendLine(" INSERT INTO WF10_CALC_GENKA (DEN_BNR_CD,DATA_NO,MEI_SEQ,DENKU_CD,SUR,JUR,G_TANKA_FL,GENTANKA,GENTANKA_JUR,GEN_ZEIOFF,GEN_ZEIOFF_MOTO) ")
                WW_Sb.AppendLine(" VALUES ")

                WW_DataRow.Initialize()

                WW_DataRow = PI_LstInsertWk(WWcntTokusyu)

                WW_Sb.AppendLine(" ('" & WW_DataRow.DEM_BNR_CD & "'," & WW_DataRow.DATA_NO & "," & WW_DataRow.MEI_SEQ & ",'" & WW_DataRow.DENKU_CD & "'," & WW_DataRow.SUR & "," & WW_DataRow.JUR & ",'" & WW_DataRow.G_TANKA_FL & "'," & WW_DataRow.GENTANKA & "," & WW_DataRow.GENTANKA_JUR & "," & WW_DataRow.GEN_ZEIOFF & "," & WW_DataRow.GEN_ZEIOFF_MOTO & ") ")
            Next

            ' On failure, RecalcGenkaMain returns this -255 and its Finally rolls back the whole
            ' run.
            If gcnnMain.RunSql(WW_Sb.ToString, 0) < 0 Then
                PO_ErrMsg = "原価再計算用のワークの追加に失敗しました"
                Exit Try
            End If

            WW_FNC_RtnCode = 0

        Catch ex As Exception
            Dim _typMethodBaseChild As System.Diagnostics.StackFrame =
               New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _typMethodBaseChild.GetMethod().ReflectedType.ToString &
                        vbCrLf & _typMethodBaseChild.GetMethod().Name
        End Try

        Return WW_FNC_RtnCode
    End Function

    ''' <summary>
    ''' 売上データ及び倉庫商品累計表更新
    ''' </summary>
    ''' <param name="PI_MntYmd">更新日時</param>
    Private Function UpdateUriBd_and_R31(PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' Applies the queued sales rows in three statements: stamp the affected headers, copy the
        ' new cost fields into D12, then rewrite ZEIOFF and the calculated prices of the matching
        ' R31 rows. D12.HAIFU_KIN and the other columns are left as they are.
        Dim WW_Sb As New System.Text.StringBuilder
        Dim WW_FNC_RtnCode As Integer = -255

        Try
            PO_ErrMsg = ""

            WW_Sb.Length = 0
            ' Every document with at least one queued line gets MNT_YMD and CHG_YMD set to
            ' PI_MntYmd. That is the server time taken once before the first day.
            WW_Sb.AppendLine("　UPDATE D11_URI_HD SET ")
            WW_Sb.AppendLine("　MNT_YMD ='" & PI_MntYmd & "', ")
            WW_Sb.AppendLine("　CHG_YMD ='" & PI_MntYmd & "' ")
            WW_Sb.AppendLine("　FROM D11_URI_HD AS HD ")
            WW_Sb.AppendLine("　INNER JOIN WF10_CALC_GENKA AS WK ON ")
            WW_Sb.AppendLine("　WK.DEN_BNR_CD ='5' AND ")
            WW_Sb.AppendLine("　WK.DATA_NO =HD.DATA_NO AND ")
            WW_Sb.AppendLine("　HD.KAISYA_CD='" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(WW_Sb.ToString, 0) < 0 Then
                PO_ErrMsg = "売上ﾍｯﾀﾞの更新に失敗しました"
                Exit Try
            End If

            WW_Sb.Length = 0
            WW_Sb.AppendLine("　UPDATE D12_URI_BD SET ")
            WW_Sb.AppendLine("　GENTANKA=WK.GENTANKA, ")
            WW_Sb.AppendLine("　GEN_ZEIOFF_MOTO=WK.GEN_ZEIOFF_MOTO, ")
            WW_Sb.AppendLine("　GEN_ZEIOFF=WK.GEN_ZEIOFF, ")
            WW_Sb.AppendLine("　MNT_YMD ='" & PI_MntYmd & "', ")
            WW_Sb.AppendLine("　CHG_YMD ='" & PI_MntYmd & "' ")
            WW_Sb.AppendLine("　FROM D12_URI_BD AS BD ")
            WW_Sb.AppendLine("　INNER JOIN WF10_CALC_GENKA AS WK ON ")
            WW_Sb.AppendLine("　WK.DEN_BNR_CD ='5' AND ")
            WW_Sb.AppendLine("　WK.DATA_NO =BD.DATA_NO AND ")
            WW_Sb.AppendLine("　WK.MEI_SEQ=BD.MEI_SEQ AND ")
            WW_Sb.AppendLine("　BD.KAISYA_CD='" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(WW_Sb.ToString, 0) < 0 Then
                PO_ErrMsg = "売上ﾎﾞﾃﾞｨの更新に失敗しました"
                Exit Try
            End If

            WW_Sb.Length = 0
            ' R31 rows are matched by section '5', DATA_NO and MEI_SEQ, so each R31 row of a
            ' queued line is rewritten with the same values.
            WW_Sb.AppendLine("　UPDATE R31_SOUKO_HIN SET ")
            WW_Sb.AppendLine("　ZEIOFF = S1.ZEIOFF, ")
            WW_Sb.AppendLine("　CALC_SUR_GENTANKA = S1.SUR_GENTANKA, ")
            WW_Sb.AppendLine("　CALC_JUR_GENTANKA = S1.JUR_GENTANKA, ")
            WW_Sb.AppendLine("　MNT_YMD ='" & PI_MntYmd & "' ")
            WW_Sb.AppendLine("　 ")
            WW_Sb.AppendLine("　FROM R31_SOUKO_HIN AS R31 ")
            WW_Sb.AppendLine("　INNER JOIN  ")
            WW_Sb.AppendLine("　( ")
            WW_Sb.AppendLine("　SELECT ")
            WW_Sb.AppendLine("　WK.DATA_NO, ")
            WW_Sb.AppendLine("　WK.MEI_SEQ, ")
            ' For a 'P' sales line with SUR 3, GENTANKA 123.456 and a C06 sign product of -1,
            ' ZEIOFF becomes -370.368. The rounded GEN_ZEIOFF_MOTO is used only when SUR or
            ' GENTANKA is 0.
            WW_Sb.AppendLine("　CASE WK.G_TANKA_FL WHEN 'K' THEN ")
            ' ZEIOFF is quantity × GENTANKA, using JUR for 'K' lines and SUR otherwise. When
            ' either factor is 0 it is GEN_ZEIOFF_MOTO instead. The result is signed by SUR_FUGO ×
            ' ZAIK_FUGO of the line's C06 entry, and HAIFU_KIN is left out.
            WW_Sb.AppendLine("　   CASE WHEN ((WK.JUR=0) OR (WK.GENTANKA=0)) THEN WK.GEN_ZEIOFF_MOTO  * C06.SUR_FUGO * C06.ZAIK_FUGO ELSE (WK.JUR * WK.GENTANKA) * C06.SUR_FUGO * C06.ZAIK_FUGO END ")
            WW_Sb.AppendLine("　ELSE ")
            WW_Sb.AppendLine("　   CASE WHEN ((WK.SUR=0) OR (WK.GENTANKA=0)) THEN WK.GEN_ZEIOFF_MOTO  * C06.SUR_FUGO * C06.ZAIK_FUGO ELSE (WK.SUR * WK.GENTANKA) * C06.SUR_FUGO * C06.ZAIK_FUGO END ")
            WW_Sb.AppendLine("　END AS ZEIOFF,  ")
            ' CALC_SUR_GENTANKA is GENTANKA for 'P' lines, otherwise GEN_ZEIOFF_MOTO / SUR.
            ' CALC_JUR_GENTANKA is GENTANKA for 'K' lines, otherwise GEN_ZEIOFF_MOTO / JUR.
            ' Example for a 'P' line with SUR 3, JUR 1.5, GENTANKA 123.456 and MOTO 370: 123.456
            ' and 246.666…. A zero quantity gives 0.
            WW_Sb.AppendLine("  CASE WK.G_TANKA_FL WHEN 'P' THEN ")
            WW_Sb.AppendLine("     WK.GENTANKA ")
            WW_Sb.AppendLine("  ELSE  ")
            WW_Sb.AppendLine("     CASE  WHEN  WK.SUR <> 0 THEN WK.GEN_ZEIOFF_MOTO / WK.SUR ELSE 0 END  ")
            WW_Sb.AppendLine("  END AS SUR_GENTANKA, ")
            WW_Sb.AppendLine("  CASE WK.G_TANKA_FL WHEN 'K' THEN ")
            WW_Sb.AppendLine("     WK.GENTANKA ")
            WW_Sb.AppendLine("  ELSE  ")
            WW_Sb.AppendLine("     CASE  WHEN  WK.JUR <> 0 THEN WK.GEN_ZEIOFF_MOTO / WK.JUR ELSE 0 END  ")
            WW_Sb.AppendLine("  END AS JUR_GENTANKA ")
            WW_Sb.AppendLine("　FROM WF10_CALC_GENKA AS WK ")
            ' The sign is looked up by the work row's DENKU_CD, which for sales is the line's own
            ' code.
            WW_Sb.AppendLine("　LEFT JOIN C06_DENKU AS C06 ON ")
            WW_Sb.AppendLine("　C06.DENKU_CD = WK.DENKU_CD AND ")
            WW_Sb.AppendLine("　C06.KAISYA_CD ='" & gstrKaiCd & "' ")
            WW_Sb.AppendLine("  WHERE WK.DEN_BNR_CD ='5'　 ")
            WW_Sb.AppendLine("　) AS S1 ON ")
            WW_Sb.AppendLine("　R31.DEN_BNR_CD ='5' AND ")
            WW_Sb.AppendLine("　S1.DATA_NO = R31.DATA_NO AND ")
            WW_Sb.AppendLine("　S1.MEI_SEQ = R31.MEI_SEQ AND ")
            WW_Sb.AppendLine("　R31.KAISYA_CD ='" & gstrKaiCd & "' ")
            WW_Sb.AppendLine("　WHERE  ")
            WW_Sb.AppendLine("　R31.DEN_BNR_CD='5' AND R31.KAISYA_CD ='" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(WW_Sb.ToString, 0) < 0 Then
                PO_ErrMsg = "倉庫商品累計の更新に失敗しました（売上）"
                Exit Try
            End If

            WW_FNC_RtnCode = 0

        Catch ex As Exception
            Dim _typMethodBaseChild As System.Diagnostics.StackFrame =
                New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _typMethodBaseChild.GetMethod().ReflectedType.ToString &
                        vbCrLf & _typMethodBaseChild.GetMethod().Name
        End Try
        Return WW_FNC_RtnCode
    End Function

    ''' <summary>
    ''' 入出庫データ及び倉庫商品累計表更新
    ''' </summary>
    ''' <param name="PI_MntYmd">更新日時</param>
    Private Function UpdateNskBd_and_R31(PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        Dim WW_Sb As New System.Text.StringBuilder
        Dim WW_FNC_RtnCode As Integer = -255

        Try
            PO_ErrMsg = ""

            WW_Sb.Length = 0
            ' Same three steps as for sales, here for movement rows in section '7'. D42 receives
            ' both prices, and the rounded amount in both KIN and ZEIOFF.
            WW_Sb.AppendLine("　UPDATE D41_NYUSYU_HD SET ")
            WW_Sb.AppendLine("　MNT_YMD ='" & PI_MntYmd & "', ")
            WW_Sb.AppendLine("　CHG_YMD ='" & PI_MntYmd & "' ")
            WW_Sb.AppendLine("　FROM D41_NYUSYU_HD AS HD ")
            WW_Sb.AppendLine("　INNER JOIN WF10_CALC_GENKA AS WK ON ")
            WW_Sb.AppendLine("　WK.DEN_BNR_CD ='7' AND ")
            WW_Sb.AppendLine("　WK.DATA_NO =HD.DATA_NO AND ")
            WW_Sb.AppendLine("　HD.KAISYA_CD='" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(WW_Sb.ToString, 0) < 0 Then
                PO_ErrMsg = "入出庫ﾍｯﾀﾞの更新に失敗しました"
                Exit Try
            End If

            WW_Sb.Length = 0
            WW_Sb.AppendLine("　UPDATE D42_NYUSYU_BD SET ")
            WW_Sb.AppendLine("　TANKA=WK.GENTANKA, ")
            WW_Sb.AppendLine("　TANKA_JUR=WK.GENTANKA_JUR, ")
            WW_Sb.AppendLine("　KIN=WK.GEN_ZEIOFF, ")
            WW_Sb.AppendLine("　ZEIOFF=WK.GEN_ZEIOFF, ")
            WW_Sb.AppendLine("　MNT_YMD ='" & PI_MntYmd & "', ")
            WW_Sb.AppendLine("　CHG_YMD ='" & PI_MntYmd & "' ")
            WW_Sb.AppendLine("　FROM D42_NYUSYU_BD AS BD ")
            WW_Sb.AppendLine("　INNER JOIN WF10_CALC_GENKA AS WK ON ")
            WW_Sb.AppendLine("　WK.DEN_BNR_CD ='7' AND ")
            WW_Sb.AppendLine("　WK.DATA_NO =BD.DATA_NO AND ")
            WW_Sb.AppendLine("　WK.MEI_SEQ=BD.MEI_SEQ AND ")
            WW_Sb.AppendLine("　BD.KAISYA_CD='" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(WW_Sb.ToString, 0) < 0 Then
                PO_ErrMsg = "入出庫ﾎﾞﾃﾞｨの更新に失敗しました"
                Exit Try
            End If

            WW_Sb.Length = 0
            WW_Sb.AppendLine("　UPDATE R31_SOUKO_HIN SET ")
            ' The sign comes from the C06 entry of R31's own DENKU_CD, joined below, and is
            ' applied after the amount is chosen. When quantity or price is 0, the fallback is
            ' GEN_ZEIOFF, which for movement lines equals GEN_ZEIOFF_MOTO.
            WW_Sb.AppendLine("　ZEIOFF = S1.ZEIOFF * C06.SUR_FUGO * C06.ZAIK_FUGO, ")
            WW_Sb.AppendLine("　CALC_SUR_GENTANKA = S1.SUR_GENTANKA, ")
            WW_Sb.AppendLine("　CALC_JUR_GENTANKA = S1.JUR_GENTANKA, ")
            WW_Sb.AppendLine("　MNT_YMD ='" & PI_MntYmd & "' ")
            WW_Sb.AppendLine("　FROM R31_SOUKO_HIN AS R31 ")
            WW_Sb.AppendLine("　INNER JOIN  ")
            WW_Sb.AppendLine("　( ")
            WW_Sb.AppendLine("　SELECT ")
            WW_Sb.AppendLine("　WK.DATA_NO, ")
            WW_Sb.AppendLine("　WK.MEI_SEQ, ")
            WW_Sb.AppendLine("　CASE WK.G_TANKA_FL WHEN 'K' THEN ")
            WW_Sb.AppendLine("　   CASE WHEN ((WK.JUR=0) OR (WK.GENTANKA=0)) THEN WK.GEN_ZEIOFF ELSE (WK.JUR * WK.GENTANKA) END ")
            WW_Sb.AppendLine("　ELSE ")
            ' Lines with any flag other than 'K' take SUR × GENTANKA. For example, SUR 4 at 250
            ' gives 1,000, and a sign product of -1 turns it into -1,000 in R31.
            WW_Sb.AppendLine("　   CASE WHEN ((WK.SUR=0) OR (WK.GENTANKA=0)) THEN WK.GEN_ZEIOFF ELSE (WK.SUR * WK.GENTANKA) END ")
            WW_Sb.AppendLine("　END AS ZEIOFF,  ")
            ' The price derivation is the same as in UpdateUriBd_and_R31, so CALC_SUR_GENTANKA and
            ' CALC_JUR_GENTANKA mean the same in all three sections when
            ' UpdateM52_R32_CalcGentanka reads them.
            WW_Sb.AppendLine("  CASE WK.G_TANKA_FL WHEN 'P' THEN ")
            WW_Sb.AppendLine("     WK.GENTANKA ")
            WW_Sb.AppendLine("  ELSE  ")
            WW_Sb.AppendLine("     CASE  WHEN  WK.SUR <> 0 THEN WK.GEN_ZEIOFF_MOTO / WK.SUR ELSE 0 END  ")
            WW_Sb.AppendLine("  END AS SUR_GENTANKA, ")
            WW_Sb.AppendLine("  CASE WK.G_TANKA_FL WHEN 'K' THEN ")
            WW_Sb.AppendLine("     WK.GENTANKA ")
            WW_Sb.AppendLine("  ELSE  ")
            WW_Sb.AppendLine("     CASE  WHEN  WK.JUR <> 0 THEN WK.GEN_ZEIOFF_MOTO / WK.JUR ELSE 0 END  ")
            WW_Sb.AppendLine("  END AS JUR_GENTANKA ")
            WW_Sb.AppendLine("　FROM WF10_CALC_GENKA AS WK ")
            WW_Sb.AppendLine("　LEFT JOIN C06_DENKU AS C06 ON ")
            WW_Sb.AppendLine("　C06.DENKU_CD = WK.DENKU_CD AND ")
            WW_Sb.AppendLine("　C06.KAISYA_CD ='" & gstrKaiCd & "' ")
            WW_Sb.AppendLine("  WHERE WK.DEN_BNR_CD ='7'　 ")
            WW_Sb.AppendLine("　) AS S1 ON ")
            WW_Sb.AppendLine("　R31.DEN_BNR_CD ='7' AND ")
            WW_Sb.AppendLine("　S1.DATA_NO = R31.DATA_NO AND ")
            WW_Sb.AppendLine("　S1.MEI_SEQ = R31.MEI_SEQ AND ")
            WW_Sb.AppendLine("　R31.KAISYA_CD ='" & gstrKaiCd & "' ")

            '符号は伝区マスタから取得
            WW_Sb.AppendLine("　LEFT JOIN C06_DENKU AS C06 ON  ")
            WW_Sb.AppendLine("　C06.DENKU_CD=R31.DENKU_CD AND  ")
            WW_Sb.AppendLine("　C06.KAISYA_CD ='" & gstrKaiCd & "' ")

            WW_Sb.AppendLine("　WHERE  ")
            WW_Sb.AppendLine("　R31.DEN_BNR_CD='7' AND R31.KAISYA_CD ='" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(WW_Sb.ToString, 0) < 0 Then
                PO_ErrMsg = "倉庫商品累計の更新に失敗しました（入出庫）"
                Exit Try
            End If

            WW_FNC_RtnCode = 0

        Catch ex As Exception
            Dim _typMethodBaseChild As System.Diagnostics.StackFrame =
                New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _typMethodBaseChild.GetMethod().ReflectedType.ToString &
                        vbCrLf & _typMethodBaseChild.GetMethod().Name
        End Try
        Return WW_FNC_RtnCode
    End Function

    ''' <summary>
    ''' 生産データ及び倉庫商品累計表更新
    ''' </summary>
    ''' <param name="PI_MntYmd">更新日時</param>
    Private Function UpdatePrdBd_and_R31(PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        Dim WW_Sb As New System.Text.StringBuilder
        Dim WW_FNC_RtnCode As Integer = -255

        Try
            PO_ErrMsg = ""

            WW_Sb.Length = 0
            ' Same three steps for production rows in section 'A'. D62 receives only TANKA and
            ' KIN.
            WW_Sb.AppendLine("　UPDATE D61_PRD_HD SET ")
            WW_Sb.AppendLine("　MNT_YMD ='" & PI_MntYmd & "', ")
            WW_Sb.AppendLine("　CHG_YMD ='" & PI_MntYmd & "' ")
            WW_Sb.AppendLine("　FROM D61_PRD_HD AS HD ")
            WW_Sb.AppendLine("　INNER JOIN WF10_CALC_GENKA AS WK ON ")
            WW_Sb.AppendLine("　WK.DEN_BNR_CD ='A' AND ")
            WW_Sb.AppendLine("　WK.DATA_NO =HD.DATA_NO AND ")
            WW_Sb.AppendLine("　HD.KAISYA_CD='" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(WW_Sb.ToString, 0) < 0 Then
                PO_ErrMsg = "生産ﾍｯﾀﾞの更新に失敗しました"
                Exit Try
            End If

            WW_Sb.Length = 0
            WW_Sb.AppendLine("　UPDATE D62_PRD_BD SET ")
            ' GENTANKA holds the line's single price and GEN_ZEIOFF the rounded amount, both set
            ' in RecalcGenka.
            WW_Sb.AppendLine("　TANKA=WK.GENTANKA, ")
            WW_Sb.AppendLine("　KIN=WK.GEN_ZEIOFF, ")
            WW_Sb.AppendLine("　MNT_YMD ='" & PI_MntYmd & "', ")
            WW_Sb.AppendLine("　CHG_YMD ='" & PI_MntYmd & "' ")
            WW_Sb.AppendLine("　FROM D62_PRD_BD AS BD ")
            WW_Sb.AppendLine("　INNER JOIN WF10_CALC_GENKA AS WK ON ")
            WW_Sb.AppendLine("　WK.DEN_BNR_CD ='A' AND ")
            WW_Sb.AppendLine("　WK.DATA_NO =BD.DATA_NO AND ")
            WW_Sb.AppendLine("　WK.MEI_SEQ=BD.MEI_SEQ AND ")
            WW_Sb.AppendLine("　BD.KAISYA_CD='" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(WW_Sb.ToString, 0) < 0 Then
                PO_ErrMsg = "生産ﾎﾞﾃﾞｨの更新に失敗しました"
                Exit Try
            End If

            WW_Sb.Length = 0
            WW_Sb.AppendLine("　UPDATE R31_SOUKO_HIN SET ")
            WW_Sb.AppendLine("　ZEIOFF = S1.ZEIOFF, ")
            WW_Sb.AppendLine("　CALC_SUR_GENTANKA = S1.SUR_GENTANKA, ")
            WW_Sb.AppendLine("　CALC_JUR_GENTANKA = S1.JUR_GENTANKA, ")
            WW_Sb.AppendLine("　MNT_YMD ='" & PI_MntYmd & "' ")
            WW_Sb.AppendLine("　FROM R31_SOUKO_HIN AS R31 ")
            WW_Sb.AppendLine("　INNER JOIN  ")
            WW_Sb.AppendLine("　( ")
            WW_Sb.AppendLine("　SELECT ")
            WW_Sb.AppendLine("　WK.DATA_NO, ")
            WW_Sb.AppendLine("　WK.MEI_SEQ, ")
            WW_Sb.AppendLine("　CASE WK.G_TANKA_FL WHEN 'K' THEN ")
            ' C06 is looked up by the work row's DENKU_CD, which is always 'A11' for production.
            ' When quantity or price is 0, the fallback is GEN_ZEIOFF.
            WW_Sb.AppendLine("　   CASE WHEN ((WK.JUR=0) OR (WK.GENTANKA=0)) THEN WK.GEN_ZEIOFF  * C06.SUR_FUGO * C06.ZAIK_FUGO ELSE (WK.JUR * WK.GENTANKA) * C06.SUR_FUGO * C06.ZAIK_FUGO END ")
            WW_Sb.AppendLine("　ELSE ")
            ' For a 'P' line with SUR 5, GENTANKA 40 and a sign product of -1, ZEIOFF becomes
            ' -200. With SUR 0 it is GEN_ZEIOFF × -1 instead.
            WW_Sb.AppendLine("　   CASE WHEN ((WK.SUR=0) OR (WK.GENTANKA=0)) THEN WK.GEN_ZEIOFF  * C06.SUR_FUGO * C06.ZAIK_FUGO ELSE (WK.SUR * WK.GENTANKA) * C06.SUR_FUGO * C06.ZAIK_FUGO END ")
            WW_Sb.AppendLine("　END AS ZEIOFF,  ")
            WW_Sb.AppendLine("  CASE WK.G_TANKA_FL WHEN 'P' THEN ")
            WW_Sb.AppendLine("     WK.GENTANKA ")
            WW_Sb.AppendLine("  ELSE  ")
            WW_Sb.AppendLine("     CASE  WHEN  WK.SUR <> 0 THEN WK.GEN_ZEIOFF_MOTO / WK.SUR ELSE 0 END  ")
            WW_Sb.AppendLine("  END AS SUR_GENTANKA, ")
            WW_Sb.AppendLine("  CASE WK.G_TANKA_FL WHEN 'K' THEN ")
            WW_Sb.AppendLine("     WK.GENTANKA ")
            WW_Sb.AppendLine("  ELSE  ")
            WW_Sb.AppendLine("     CASE  WHEN  WK.JUR <> 0 THEN WK.GEN_ZEIOFF_MOTO / WK.JUR ELSE 0 END  ")
            WW_Sb.AppendLine("  END AS JUR_GENTANKA ")
            WW_Sb.AppendLine("　FROM WF10_CALC_GENKA AS WK ")
            WW_Sb.AppendLine("　LEFT JOIN C06_DENKU AS C06 ON ")
            WW_Sb.AppendLine("　C06.DENKU_CD = WK.DENKU_CD AND ")
            WW_Sb.AppendLine("　C06.KAISYA_CD ='" & gstrKaiCd & "' ")
            WW_Sb.AppendLine("  WHERE WK.DEN_BNR_CD ='A'　 ")
            WW_Sb.AppendLine("　) AS S1 ON ")
            WW_Sb.AppendLine("　R31.DEN_BNR_CD ='A' AND ")
            WW_Sb.AppendLine("　S1.DATA_NO = R31.DATA_NO AND ")
            WW_Sb.AppendLine("　S1.MEI_SEQ = R31.MEI_SEQ AND ")
            WW_Sb.AppendLine("　R31.KAISYA_CD ='" & gstrKaiCd & "' ")
            WW_Sb.AppendLine("　 ")
            WW_Sb.AppendLine("　WHERE  ")
            WW_Sb.AppendLine("　R31.DEN_BNR_CD='A' AND R31.KAISYA_CD ='" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(WW_Sb.ToString, 0) < 0 Then
                PO_ErrMsg = "倉庫商品累計の更新に失敗しました（生産）"
                Exit Try
            End If

            WW_FNC_RtnCode = 0

        Catch ex As Exception
            Dim _typMethodBaseChild As System.Diagnostics.StackFrame =
                New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _typMethodBaseChild.GetMethod().ReflectedType.ToString &
                        vbCrLf & _typMethodBaseChild.GetMethod().Name
        End Try
        Return WW_FNC_RtnCode
    End Function


End Module
