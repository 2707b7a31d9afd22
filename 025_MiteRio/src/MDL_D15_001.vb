' Recomputes warehouse-level moving-average costs for production, stock-movement and sales slip
' lines, one slip date at a time, inside a single database transaction. RecalcSoukoMovingAvg walks
' the days, and for each day RecalcSoukoMovingAvg_OneDate builds that day's slip queries, loads
' them into header/line structures, reads cumulative warehouse/item totals, derives unit prices
' with CalcSoukoAvgTnk and writes back only the slips that changed, through the shared slip-class
' instances. Production runs first and may take several passes, then movement and sales share one
' read of the totals. A text log records every change, and the transaction commits only when
' something changed and nothing failed.
Option Strict On

Imports System.Text
Imports MiteRio.FK01
Imports Microsoft.VisualBasic.DateAndTime

''' <summary>
''' 倉庫別移動平均原価の再計算処理
''' </summary>
''' <remarks></remarks>
Module MDL_D15_001

    ''' <summary> ループ処理のステップ番号定義 </summary>
    Private Enum enmStepNo As Integer
        ''' <summary>
        ''' Step 0 is the only step. The day loop reports progress against index 0, which matches
        ''' the single caption handed to the progress form.
        ''' </summary>
        RecalcGenka = 0  '生産データ再計算ステップ
    End Enum

    Private Const C_INCLUDE_TOUJITU_NYUUKO As Boolean = True
    ''' <summary>
    ''' Passed as the only element of the progress form's step-name array, so it labels step 0 while
    ''' the days are processed.
    ''' </summary>
    Private Const C_NOTICE_RECALC_GENKA As String = "移動平均原価の再計算"

    ''' <summary>
    ''' 指示条件
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure gtypSijiJoken

        ''' <summary>伝票日付From</summary>
        Public DEN_YMD_Fr As String
        ''' <summary>伝票日付To</summary>
        Public DEN_YMD_To As String

        ''' <summary>
        ''' 初期化
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()
            ' RecalcSoukoMovingAvg parses both bounds with Com06_ToDate in YMD form and visits
            ' every day from From to To inclusive, so both must be set after Initialize and before
            ' the call.
            DEN_YMD_Fr = ""
            DEN_YMD_To = ""
        End Sub
    End Structure

    ''' <summary>
    ''' 更新件数情報
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure gtypUpdCnt

        ''' <summary>生産伝票数</summary>
        Public PrdHdCnt As Integer
        ''' <summary>生産明細数</summary>
        Public PrdBdCnt As Integer


        ''' <summary>入出庫伝票数</summary>
        Public NskHdCnt As Integer
        ''' <summary>入出庫明細数</summary>
        Public NskBdCnt As Integer


        ''' <summary>売上伝票数</summary>
        Public UriHdCnt As Integer
        ''' <summary>売上明細数</summary>
        Public UriBdCnt As Integer

        ''' <summary>
        ''' 初期化
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()
            ' The three line counts decide the outcome. If all of them are still 0 after the last
            ' day, the run returns 15 and is rolled back. Header counts only appear in the log
            ' summary.
            PrdHdCnt = 0
            PrdBdCnt = 0
            NskHdCnt = 0
            NskBdCnt = 0
            UriHdCnt = 0
            UriBdCnt = 0
        End Sub
    End Structure

    ''' <summary>
    ''' 生産伝票明細１行分データを保持する構造体
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure typPrdBd

        ''' <summary>明細SEQ</summary>
        Public MEI_SEQ As Integer
        ''' <summary>行No</summary>
        Public LINE_NO As Integer
        ''' <summary>倉庫CD</summary>
        Public SOUKO_CD As String
        ''' <summary>商品CD</summary>
        Public HIN_CD As String
        ''' <summary>G単価区分</summary>
        Public G_TANKA_FL As String
        ''' <summary>重量</summary>
        Public JUR As Decimal
        ''' <summary>数量</summary>
        Public SUR As Decimal

        ''' <summary>単価</summary>
        Public TANKA As Decimal
        ''' <summary>金額</summary>
        Public KIN As Decimal


        ''' <summary>単価_更新前</summary>
        Public TANKA_Old As Decimal
        ''' <summary>金額_更新前</summary>
        Public KIN_Old As Decimal


        ''' <summary>データに変更があり、更新処理を行う必要があるか否か</summary>
        Public NeedKousinFl As Boolean
        ''' <summary>データ更新回数（1回でも更新された場合、明細数をカウント）</summary>
        Public KousinKaisuu As Integer


        ''' <summary>
        ''' 構造体を初期化する
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()

            ' One production line as loaded by SetPrdBdStruct. TANKA and KIN hold the recalculated
            ' values, the _Old pair holds the last values written, and KousinKaisuu lets PrdBdCnt
            ' count a line once even when several passes change it.
            MEI_SEQ = 0
            LINE_NO = 0
            SOUKO_CD = ""
            HIN_CD = ""
            ' Any flag other than "K" is priced per quantity by the calculations below, so "P"
            ' here means quantity pricing until a row overwrites it.
            G_TANKA_FL = "P"
            JUR = 0
            SUR = 0

            TANKA = 0
            KIN = 0

            ' SetPrdBdStruct loads the _Old pair from the same columns as TANKA and KIN. After
            ' every written pass they are moved to the new values, so each change test compares
            ' against what was last written.
            TANKA_Old = 0
            KIN_Old = 0

            NeedKousinFl = False
            KousinKaisuu = 0

        End Sub

    End Structure

    ''' <summary>
    ''' 生産伝票１件のデータを保持する構造体
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure typPrdHd

        ''' <summary>データNO</summary>
        Public DATA_NO As Integer
        ''' <summary>伝票No</summary>
        Public DEN_NO As Integer
        ''' <summary>完成品コード</summary>
        Public KANSEIHIN_CD As String
        ''' <summary>倉庫コード</summary>
        Public SOUKO_CD As String
        ''' <summary>重量</summary>
        Public JUR As Decimal
        ''' <summary>数量</summary>
        Public SUR As Decimal

        ''' <summary>単価</summary>
        Public TANKA As Decimal
        ''' <summary>金額</summary>
        Public KIN As Decimal

        ''' <summary>開始日</summary>
        Public START_YMD As String
        ''' <summary>生産伝票明細</summary>
        Public Bd As List(Of typPrdBd)


        ''' <summary>端数処理方法（金額）</summary>
        Public KANSEIHIN_KNG_HSU_FL As FKDef.genmKngHsuFl
        ''' <summary>G単価区分</summary>
        Public KANSEIHIN_G_TANKA_FL As String

        ''' <summary>単価_更新前</summary>
        Public TANKA_Old As Decimal
        ''' <summary>金額_更新前</summary>
        Public KIN_Old As Decimal

        ''' <summary>データに変更があり、更新処理を行う必要があるか否か</summary>
        Public NeedKousinFl As Boolean
        ''' <summary>データ更新回数（1回でも更新された場合、１をカウント）</summary>
        Public KousinKaisuu As Integer


        ''' <summary>
        ''' 構造体を初期化する
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()

            ' Header of one production slip plus its lines. KIN is adjusted by each changed line's
            ' amount delta, and TANKA is then derived again as KIN divided by JUR or SUR,
            ' depending on KANSEIHIN_G_TANKA_FL.
            DATA_NO = 0
            DEN_NO = 0
            KANSEIHIN_CD = ""
            SOUKO_CD = ""
            JUR = 0
            SUR = 0

            TANKA = 0
            KIN = 0

            START_YMD = ""
            ' A new list is needed on every Initialize. SetPrdList reuses one header variable, and
            ' a structure copy shares the List reference, so allocating here keeps headers already
            ' added to the result from receiving the next slip's lines.
            Bd = New List(Of typPrdBd)
            Bd.Clear()

            ' These defaults match the ISNULL fallbacks in MakeSql_GetPrdUpdList, so a header
            ' built by Initialize and one loaded from a null master column behave alike.
            KANSEIHIN_KNG_HSU_FL = FKDef.genmKngHsuFl.Down
            KANSEIHIN_G_TANKA_FL = "P"

            TANKA_Old = 0
            KIN_Old = 0

            ' NeedKousinFl is raised by any changed line and cleared after the header is written.
            ' That lets the next production pass detect, and log, only the changes it makes
            ' itself.
            NeedKousinFl = False
            KousinKaisuu = 0

        End Sub
    End Structure

    ''' <summary>
    ''' 入出庫伝票明細１行分データを保持する構造体
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure typNskBd

        ''' <summary>明細SEQ</summary>
        Public MEI_SEQ As Integer
        ''' <summary>行No</summary>
        Public LINE_NO As Integer
        ''' <summary>伝票区分コード</summary>
        Public DENKU_CD As String
        ''' <summary>商品コード</summary>
        Public HIN_CD As String
        ''' <summary>単価フラグ</summary>
        Public G_TANKA_FL As String
        ''' <summary>数量</summary>
        Public SUR As Decimal
        ''' <summary>重量</summary>
        Public JUR As Decimal
        ''' <summary>単価（数量あたり）</summary>
        Public TANKA As Decimal
        ''' <summary>単価（重量あたり）</summary>
        Public TANKA_JUR As Decimal
        ''' <summary>金額</summary>
        Public KIN As Decimal
        ''' <summary>税抜額</summary>
        Public ZEIOFF As Decimal
        ''' <summary>消費税</summary>
        Public ZEI As Decimal


        ''' <summary>単価_更新前</summary>
        Public TANKA_Old As Decimal
        ''' <summary>単価（重量あたり）_更新前</summary>
        Public TANKA_JUR_Old As Decimal
        ''' <summary>金額_更新前</summary>
        Public KIN_Old As Decimal


        ''' <summary>データに変更があり、更新処理を行う必要があるか否か</summary>
        Public NeedKousinFl As Boolean

        ''' <summary>
        ''' 構造体を初期化する
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()

            ' Stock-movement line. Unlike a production line it carries both a per-quantity TANKA
            ' and a per-weight TANKA_JUR, and both are written when the line changes. ZEIOFF and
            ' ZEI are overwritten with the amount and 0 rather than being recalculated separately.
            MEI_SEQ = 0
            LINE_NO = 0
            DENKU_CD = ""
            HIN_CD = ""
            G_TANKA_FL = "P"
            SUR = 0
            JUR = 0

            TANKA = 0
            TANKA_JUR = 0
            KIN = 0
            ZEIOFF = 0
            ZEI = 0


            ' In the change test, TANKA_Old is compared with the new per-quantity price and
            ' TANKA_JUR_Old with the new per-weight price, and the amount is compared with KIN_Old
            ' in both cases.
            TANKA_Old = 0
            TANKA_JUR_Old = 0
            KIN_Old = 0


            NeedKousinFl = False

        End Sub

    End Structure

    ''' <summary>
    ''' 入出庫伝票１件のデータを保持する構造体
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure typNskHd

        ''' <summary>データNO</summary>
        Public DATA_NO As Integer
        ''' <summary>伝票日</summary>
        Public DEN_YMD As String
        ''' <summary>伝票No</summary>
        Public DEN_NO As Integer
        ''' <summary>出庫倉庫コード</summary>
        Public SYUSOUKO_CD As String
        ''' <summary>入出庫伝票明細</summary>
        Public Bd As List(Of typNskBd)


        ''' <summary>データに変更があり、更新処理を行う必要があるか否か</summary>
        Public NeedKousinFl As Boolean

        ''' <summary>
        ''' 構造体を初期化する
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()

            ' Movement slip header. SYUSOUKO_CD lives on the header, not on the line, and it is
            ' the warehouse used to look up totals for every line of the slip.
            DATA_NO = 0
            DEN_YMD = ""
            DEN_NO = 0
            SYUSOUKO_CD = ""
            ' Same fresh-list rule as the production header: SetNskList reuses one header
            ' variable, so each slip must get its own Bd list.
            Bd = New List(Of typNskBd)
            Bd.Clear()

            NeedKousinFl = False

        End Sub

    End Structure

    ''' <summary>
    ''' 売上伝票明細１行分データを保持する構造体（ヘッダへの項目追加にもれ等無いよう注意の事）
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure typUriBd

        ''' <summary>明細SEQ</summary>
        Public MEI_SEQ As Integer
        ''' <summary>行No</summary>
        Public LINE_NO As Integer
        ''' <summary>伝票区分コード</summary>
        Public DENKU_CD As String
        ''' <summary>倉庫コード</summary>
        Public SOUKO_CD As String
        ''' <summary>商品コード</summary>
        Public HIN_CD As String
        ''' <summary>G単価区分</summary>
        Public G_TANKA_FL As String
        ''' <summary>税率</summary>
        Public ZEIRIT As Integer
        ''' <summary>重量</summary>
        Public JUR As Decimal
        ''' <summary>数量</summary>
        Public SUR As Decimal

        ''' <summary>原単価</summary>
        Public GENTANKA As Decimal
        ''' <summary>原価（税留保）</summary>
        Public GEN_ZEIOFF_MOTO As Decimal
        ''' <summary>原価（税抜）</summary>
        Public GEN_ZEIOFF As Decimal
        ''' <summary>配賦金額</summary>
        Public HAIFU_KIN As Decimal


        ''' <summary>原単価_更新前</summary>
        Public GENTANKA_Old As Decimal
        ''' <summary>原価（税留保）_更新前</summary>
        Public GEN_ZEIOFF_MOTO_Old As Decimal

        ''' <summary>データに変更があり、更新処理を行う必要があるか否か</summary>
        Public NeedKousinFl As Boolean

        ''' <summary>
        ''' 構造体を初期化する
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()

            ' Sales line. The recalculated cost goes to GENTANKA and GEN_ZEIOFF_MOTO, and
            ' GEN_ZEIOFF is rebuilt as GEN_ZEIOFF_MOTO plus HAIFU_KIN. For example, 800 + 50 gives
            ' 850.
            MEI_SEQ = 0
            LINE_NO = 0
            DENKU_CD = ""
            SOUKO_CD = ""
            HIN_CD = ""
            G_TANKA_FL = "P"
            ZEIRIT = 0
            JUR = 0
            SUR = 0

            GENTANKA = 0
            GEN_ZEIOFF_MOTO = 0
            GEN_ZEIOFF = 0
            HAIFU_KIN = 0


            ' Only the unit cost and GEN_ZEIOFF_MOTO are kept as snapshots, because those are the
            ' two values the sales change test compares. GEN_ZEIOFF is derived again whenever a
            ' line changes.
            GENTANKA_Old = 0
            GEN_ZEIOFF_MOTO_Old = 0

            NeedKousinFl = False

        End Sub
    End Structure

    ''' <summary>
    ''' 売上伝票１件のデータを保持する構造体
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure typUriHd

        ''' <summary>データNO</summary>
        Public DATA_NO As Integer
        ''' <summary>伝票日</summary>
        Public DEN_YMD As String
        ''' <summary>伝票No</summary>
        Public DEN_NO As Integer
        ''' <summary>得意先コード</summary>
        Public TOKSK_CD As String
        ''' <summary>税込額計算</summary>
        Public TAX_HSU_FL As FKDef.genmTaxHsuFl
        ''' <summary>売上伝票明細</summary>
        Public Bd As List(Of typUriBd)


        ''' <summary>データに変更があり、更新処理を行う必要があるか否か</summary>
        Public NeedKousinFl As Boolean

        ''' <summary>
        ''' 構造体を初期化する
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()

            ' Sales slip header. TAX_HSU_FL is read from the inner-joined customer master
            ' M32_TOKSK when the slip is loaded.
            DATA_NO = 0
            DEN_YMD = ""
            DEN_NO = 0
            TOKSK_CD = ""
            ' Same fresh-list rule as the other headers, since SetUriList reuses one header
            ' variable across slips.
            TAX_HSU_FL = FKDef.genmTaxHsuFl.Down
            Bd = New List(Of typUriBd)
            Bd.Clear()

            NeedKousinFl = False

        End Sub
    End Structure

    ''' <summary>
    ''' Shared slip-access objects that UpdatePrdData, UpdateNskData and UpdateUriData use to reload
    ''' and rewrite one slip. This module never assigns them, so the caller must set all three
    ''' before RecalcSoukoMovingAvg runs.
    ''' </summary>
    Public g_clsPrd As ProductionSlipStore     ' 生産クラス

    Public g_clsNsk As StockMovementSlips     ' 入出庫クラス

    Public g_clsUri As CLS_D11_Uri     ' 売上クラス

    ''' <summary>
    ''' 倉庫別移動平均原価の再計算処理実行
    ''' </summary>
    ''' <param name="PI_OwnerForm">所有者フォーム</param>
    ''' <param name="PI_SijiJoken">指示条件</param>
    ''' <param name="PI_JikkouLogFullPath">処理実施内容のログファイル（フルパス）</param>
    ''' <param name="PO_UpdCnt">更新件数等</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了、0以外:異常終了</returns>
    ''' <remarks></remarks>
    Public Function RecalcSoukoMovingAvg(ByVal PI_OwnerForm As Form, _
                                        ByVal PI_SijiJoken As gtypSijiJoken, _
                                        ByVal PI_JikkouLogFullPath As String, _
                                        ByRef PO_UpdCnt As gtypUpdCnt, _
                                        ByRef PO_ErrMsg As String) As Integer

        ' -255 is the default failure code. It is replaced by 0, 15, 100 or a code passed up from
        ' the day routine, and the final value also chooses the summary written to the log in
        ' Finally.
        Dim ret As Integer = -255
        Dim wRet As Integer
        Dim InTrans As Boolean = False

        ' Both objects are created inside Try and released in Finally. Starting them as Nothing
        ' lets Finally tell whether each was actually created before an early exit.
        Dim clsProgress As FRM_COM09_001 = Nothing
        Dim JikkouLogWriter As System.IO.StreamWriter = Nothing

        '伝票日付Fromをデータ上の形式（datetime型）に変換
        Dim wTargetDateFr As DateTime = Com06_ToDate(PI_SijiJoken.DEN_YMD_Fr, Com06.DATESTR_TYPE.YMD)
        '伝票日付Toをデータ上の形式（datetime型）に変換
        Dim wTargetDateTo As DateTime = Com06_ToDate(PI_SijiJoken.DEN_YMD_To, Com06.DATESTR_TYPE.YMD)
        '伝票日付FromからTo迄の日数を算出
        Dim wTargetDateCnt As Integer = CInt(DateDiff(DateInterval.DayOfYear, wTargetDateFr, wTargetDateTo, , ) + 1)


        ' wTargetDateCnt counts both ends of the range. From and To two days apart give DateDiff
        ' 2, plus 1, which is 3 iterations. A To earlier than From gives 0 or less, the day loop
        ' does not run, and the run ends with 15.
        Dim wTargetDate As DateTime = wTargetDateFr
        Dim wTargetYmd As String = wTargetDate.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

        Try

            ' Counters are reset once here. They then accumulate across all days through the ByRef
            ' parameter passed to the day routine.
            PO_UpdCnt.Initialize()
            PO_ErrMsg = ""

            '処理実施内容ログファイルを開く
            JikkouLogWriter = My.Computer.FileSystem.OpenTextFileWriter(PI_JikkouLogFullPath, False, System.Text.Encoding.Default)

            '*************************************************
            ' 処理実行中表示用に進捗表示フォームを開く
            '*************************************************
            clsProgress = New FRM_COM09_001(PI_OwnerForm, True, New String() {C_NOTICE_RECALC_GENKA})


            '*************************************************
            ' トランザクション開始
            '*************************************************
            If (gcnnMain.BeginTrans() <> 0) Then
                ' No update has been made yet. Leaving with the message only needs the log file
                ' and progress form, which are already open, to be closed in Finally.
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo Exit_Function
            End If

            ' From here until Commit, every exit path leaves InTrans set, which makes Finally roll
            ' back every update from every day processed so far.
            InTrans = True

            '*************************************************
            '   伝票日付FromからToまで１日ずつループを行う
            '*************************************************
            For Days As Integer = 0 To wTargetDateCnt - 1

                ' Days are processed in ascending order inside the one transaction, so whatever
                ' the updates for an earlier day change is already in place when a later day's
                ' totals are read.
                wTargetDate = DateAdd(DateInterval.DayOfYear, Days, wTargetDateFr)
                ' The yyyyMMdd text with invariant culture is the form the slip queries compare
                ' against DEN_YMD and START_YMD, whatever the machine's regional settings.
                wTargetYmd = wTargetDate.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

                '処理実施内容ログ書き込み
                Call WriteJikkouLog_DayBlockHeader(JikkouLogWriter, wTargetDate)

                '指定１日分の各伝票の計算・更新処理を行う
                wRet = RecalcSoukoMovingAvg_OneDate(JikkouLogWriter, _
                                                   wTargetYmd, _
                                                   PO_UpdCnt, _
                                                   PO_ErrMsg)
                ' Any nonzero day result stops the whole run. ret takes that code, and Finally
                ' also rolls back the updates already made on earlier days.
                If (wRet <> 0) Then
                    ret = wRet
                    GoTo Exit_Function
                End If

                '進捗表示更新、中止ボタンチェック
                Call clsProgress.ShowProgress(0, Days + 1, wTargetDateCnt)
                ' DoEvents lets the form repaint and process a click on its cancel button. The
                ' flag is only checked after a day has finished, so a cancel takes effect between
                ' days, never in the middle of one.
                Application.DoEvents()
                If (clsProgress.CancelClicked = True) Then
                    ' 100 marks a user cancel. The log summary for this code states that all
                    ' updates were cancelled, which the rollback in Finally carries out.
                    ret = 100
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo Exit_Function
                End If

            Next


            ' Only line counts are tested. A header count rises only when at least one of its
            ' lines changed, so testing it would add nothing.
            If ((PO_UpdCnt.PrdBdCnt = 0) AndAlso _
                (PO_UpdCnt.NskBdCnt = 0) AndAlso _
                (PO_UpdCnt.UriBdCnt = 0)) Then

                ' 15 means the recalculation ran but found nothing to write. Finally rolls back
                ' the still-open transaction, and the caller can tell this case apart from success
                ' and from errors.
                ret = 15
                PO_ErrMsg = "指定期間内の生産・入出庫・売上データの原単価を再計算しましたが、" & vbCrLf & _
                            "原単価もしくは原価が変わるデータはありませんでした。"
                GoTo Exit_Function

            End If

            '*************************************************
            ' コミット
            '*************************************************
            gcnnMain.Commit()
            ' Clearing InTrans right after Commit is what stops Finally from rolling back the
            ' committed work.
            InTrans = False

            ret = 0
            GoTo Exit_Function


        Catch ex As Exception
            ' GetFrame(0) of a trace created here is this method's own frame, so the message names
            ' this module and method, not the place where the exception was raised.
            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                            stkTrace.GetMethod().ReflectedType.ToString() & vbCrLf & _
                            stkTrace.GetMethod().Name
            GoTo Exit_Function

        Finally

            ' トランザクション中なら必ずロールバック
            If (InTrans = True) Then
                ' The rollback happens before the form and log are closed, so the summary written
                ' below describes a database that has already been restored.
                gcnnMain.RollBack()
                InTrans = False
            End If

            ' Each cleanup step has its own Try with an empty Catch, so a failure while closing
            ' the progress form cannot prevent the log from being finished and closed.
            Try
                '*************************************************
                '進捗状況表示フォームを閉じる
                '*************************************************
                If (clsProgress IsNot Nothing) Then
                    ' フォームを閉じる
                    clsProgress.Close()
                    clsProgress = Nothing
                End If
            Catch ex2 As Exception
            End Try

            Try
                '処理実施内容ログファイルを閉じる
                If (JikkouLogWriter IsNot Nothing) Then

                    ' The summary text is chosen by ret. Any code other than 0, 15 and 100,
                    ' including -255 and codes passed up from slip updates, falls into the error
                    ' branch, which appends PO_ErrMsg.
                    Dim wJyokyo As String = ""
                    Select Case ret
                        Case 0
                            wJyokyo = ""

                            ' On success, one paragraph is written per slip kind that has changed
                            ' lines, with a blank line between paragraphs. A kind with zero
                            ' changed lines is left out altogether.
                            If (PO_UpdCnt.PrdBdCnt > 0) Then
                                If (wJyokyo <> "") Then
                                    wJyokyo += ControlChars.CrLf & ControlChars.CrLf
                                End If
                                wJyokyo += CStr(PO_UpdCnt.PrdBdCnt) & "件の生産明細の原単価と原価を再計算値で更新しました。" & ControlChars.CrLf &
                                           "（生産伝票は" & PO_UpdCnt.PrdHdCnt & "件）"
                            End If

                            If (PO_UpdCnt.NskBdCnt > 0) Then
                                If (wJyokyo <> "") Then
                                    wJyokyo += ControlChars.CrLf & ControlChars.CrLf
                                End If
                                wJyokyo += CStr(PO_UpdCnt.NskBdCnt) & "件の入出庫明細の原単価と原価を再計算値で更新しました。" & ControlChars.CrLf &
                                           "（入出庫伝票は" & PO_UpdCnt.NskHdCnt & "件）"
                            End If

                            If (PO_UpdCnt.UriBdCnt > 0) Then
                                If (wJyokyo <> "") Then
                                    wJyokyo += ControlChars.CrLf & ControlChars.CrLf
                                End If
                                wJyokyo += CStr(PO_UpdCnt.UriBdCnt) & "件の売上明細の原単価と原価を再計算値で更新しました。" & ControlChars.CrLf &
                                           "（売上伝票は" & PO_UpdCnt.UriHdCnt & "件）"
                            End If

                        Case 15
                            wJyokyo = "指定期間内の生産・入出庫・売上データの原単価を再計算しましたが、" & ControlChars.CrLf &
                                      "原単価もしくは原価が変わるデータはありませんでした。"

                        Case 100
                            wJyokyo = "ユーザー要求により処理を中止しました。" & ControlChars.CrLf &
                                      "上記全ての更新はキャンセルされました。"

                        Case Else
                            wJyokyo = "エラーが発生した為、上記全ての更新はキャンセルされました。" & ControlChars.CrLf & ControlChars.CrLf &
                                      "【エラーメッセージ】" & ControlChars.CrLf & PO_ErrMsg

                    End Select
                    ' The summary is written after all the per-day blocks, so it is always the
                    ' last text in the log file.
                    JikkouLogWriter.Write(ControlChars.CrLf & ControlChars.CrLf & wJyokyo)

                    JikkouLogWriter.Close()
                    JikkouLogWriter = Nothing
                End If
            Catch ex2 As Exception
            End Try

        End Try

Exit_Function:

        ' This is reached both from the GoTo statements and by leaving the Try block normally. In
        ' both cases Finally has already run, so rollback and log closing are done before the
        ' value is returned.
        Return ret

    End Function


    ''' <summary>
    ''' 倉庫別移動平均原価の再計算処理（指定１日分の各伝票の計算・更新処理を行う）
    ''' </summary>
    ''' <param name="P_logfile">処理ログ</param>
    ''' <param name="PI_TargetYmd">処理対象日</param>
    ''' <param name="P_UpdCnt">更新件数等（参照渡しであり、Ｐ内でカウントアップする）</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了</returns>
    ''' <remarks></remarks>
    Public Function RecalcSoukoMovingAvg_OneDate(ByRef P_logfile As System.IO.StreamWriter, _
                                                 ByVal PI_TargetYmd As String, _
                                                 ByRef P_UpdCnt As gtypUpdCnt, _
                                                 ByRef PO_ErrMsg As String) As Integer

        ' -255 stays the result for read and calculation failures. Only -150 and -100 from the
        ' update routines are passed up unchanged, and 0 means the whole day finished.
        Dim ret As Integer = -255
        Dim wRet As Integer
        Dim sbSql As New StringBuilder

        ' Each slip query is kept in two forms. The one without ORDER BY is embedded as a derived
        ' table in the totals queries, and the one with ORDER BY is used for loading, because the
        ' loaders need rows grouped by DATA_NO.
        Dim wSql_GetTargetPrd_WithOut_OrderBy As String = ""
        Dim wSql_GetTargetPrd_With_OrderBy As String = ""
        Dim wSql_GetTargetNsk_WithOut_OrderBy As String = ""
        Dim wSql_GetTargetNsk_With_OrderBy As String = ""
        Dim wSql_GetTargetUri_WithOut_OrderBy As String = ""
        Dim wSql_GetTargetUri_With_OrderBy As String = ""

        ' The base text is the DISTINCT warehouse/item list for the day. MakeSql_GetRuikeiSum
        ' wraps it so the result holds one totals row per listed pair.
        Dim wSql_GetSoukoHinRuikeiSum As String
        Dim wSql_GetSoukoHinRuikeiSum_Base As String

        Dim dsRuikeiSum As DataSet = Nothing       '倉庫毎の商品累計（繰越在庫含む）
        Dim wErr As Com01Def.Com01Err

        ' Each list holds one structure per slip, with its lines nested in Bd. Because the
        ' elements are structures, every change is made on a copy and then written back by index.
        Dim Prd_HList As New List(Of typPrdHd)     ' 生産伝票（ヘッダ・ボディ）
        Dim Prd_HAllInit As New typPrdHd           ' 生産伝票（ヘッダ３兄弟）初期化用
        Dim Prd_BAllInit As New typPrdBd           ' 生産伝票（ボディ）初期化用

        Dim Nsk_HList As New List(Of typNskHd)     ' 入出庫伝票（ヘッダ・ボディ）
        Dim Nsk_HAllInit As New typNskHd           ' 入出庫伝票（ヘッダ）初期化用
        Dim Nsk_BAllInit As New typNskBd           ' 入出庫伝票（ボディ）初期化用

        Dim Uri_HList As New List(Of typUriHd)     ' 売上伝票（ヘッダ・ボディ）
        Dim Uri_HAllInit As New typUriHd           ' 売上伝票（ヘッダ３兄弟）初期化用
        Dim Uri_BAllInit As New typUriBd           ' 売上伝票（ボディ）初期化用


        Try

            'エラーメッセージクリア
            PO_ErrMsg = ""

            '処理対象生産、入出庫、売上情報SQL作成（計算処理準備）
            Call MakeSql_GetPrdUpdList(PI_TargetYmd, wSql_GetTargetPrd_WithOut_OrderBy, wSql_GetTargetPrd_With_OrderBy)
            ' All three queries are built before anything is read, because the loads and both
            ' totals queries below reuse their text.
            Call MakeSql_GetNskUpdList(PI_TargetYmd, wSql_GetTargetNsk_WithOut_OrderBy, wSql_GetTargetNsk_With_OrderBy)
            Call MakeSql_GetUriUpdList(PI_TargetYmd, wSql_GetTargetUri_WithOut_OrderBy, wSql_GetTargetUri_With_OrderBy)

            '処理対象生産、入出庫、売上情報取得
            wRet = SetPrdList(wSql_GetTargetPrd_With_OrderBy, Prd_HList, PO_ErrMsg)
            ' A load failure ends the day with -255 and the loader's message. A loader reports 0
            ' with an empty list when the adapter returns Inv, and that slip kind is then skipped.
            If (wRet <> 0) Then
                GoTo Exit_Function
            End If
            wRet = SetNskList(wSql_GetTargetNsk_With_OrderBy, Nsk_HList, PO_ErrMsg)
            If (wRet <> 0) Then
                GoTo Exit_Function
            End If
            wRet = SetUriList(wSql_GetTargetUri_With_OrderBy, Uri_HList, PO_ErrMsg)
            If (wRet <> 0) Then
                GoTo Exit_Function
            End If

            '▼▼▼▼▼ 生産 ▼▼▼▼▼
            If (Prd_HList.Count > 0) Then

                '処理対象日の生産に登場する倉庫商品情報SQL作成、累計取得
                sbSql.Length = 0
                ' Lists every distinct line warehouse/item pair in the day's production. The line
                ' warehouse is aliased to SOUKO_CD because MakeSql_GetRuikeiSum joins on
                ' Target.SOUKO_CD and Target.HIN_CD.
                sbSql.AppendLine("SELECT ")
                sbSql.AppendLine(" DISTINCT Z.Bd_SOUKO_CD AS SOUKO_CD, Z.HIN_CD ")
                sbSql.AppendLine("FROM ")
                sbSql.AppendLine(" ( ")
                sbSql.AppendLine("")
                sbSql.AppendLine(wSql_GetTargetPrd_WithOut_OrderBy)
                sbSql.AppendLine("")
                sbSql.AppendLine(" ) AS Z ")

                wSql_GetSoukoHinRuikeiSum_Base = sbSql.ToString()
                wSql_GetSoukoHinRuikeiSum = MakeSql_GetRuikeiSum(PI_TargetYmd, wSql_GetSoukoHinRuikeiSum_Base)


                '（上記の）倉庫商品累計１件ずつに対して  
                '   生産に登場する該当商品を１件ずつ金額・単価更新
                '   ⇒ 全ての倉庫商品累計に対して該当商品が無くなるまでループ

                Dim blnNeedDupLoop As Boolean

                ' Runs up to gunyPRD_KAISO_COUNT passes. Each pass reads the totals again and
                ' reprices every production line, and the loop stops after the first pass in which
                ' no slip is written. A setting below 1 skips the production step entirely.
                For Sounyuu_LoopCount As Integer = 1 To gunyPRD_KAISO_COUNT '倉庫商品累計の読み込み回数

                    blnNeedDupLoop = False

                    '倉庫商品累計の読み込み
                    dsRuikeiSum = New DataSet
                    ' The totals are read again on every pass, so anything the previous pass's
                    ' updates changed in the summed data inside the open transaction is seen by
                    ' this pass.
                    wErr = gcnnMain.ExecuteAdapter(wSql_GetSoukoHinRuikeiSum, dsRuikeiSum, "")
                    Select Case wErr
                        ' Ok and Inv both continue. Any other result ends the day with -255 and
                        ' this message.
                        Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                        Case Else
                            PO_ErrMsg = "倉庫商品累計の読み込みに失敗しました。"
                            GoTo Exit_Function
                    End Select

                    '処理実施内容ログ書き込み
                    Call WriteJikkouLog_PrdBlockHeader(P_logfile, Sounyuu_LoopCount)

                    '累計１件ｍ分のループ
                    For Prd_LoopCnt As Integer = 0 To Prd_HList.Count - 1  'ｎ件目の生産伝票

                        ' TargetPrd_H is a copy. It is written back to Prd_HList at the end of the
                        ' iteration, so the next pass starts from the updated values and
                        ' snapshots.
                        Dim TargetPrd_H As typPrdHd = Prd_HList.Item(Prd_LoopCnt)
                        Dim wKIN As Decimal
                        Dim wTANKA As Decimal
                        Dim wTANKA_JUR As Decimal

                        For bd_LoopCnt As Integer = 0 To TargetPrd_H.Bd.Count - 1  '生産伝票の空値を除くｍ個のデータ明細分のループ

                            Dim TargetPrd_B As typPrdBd = TargetPrd_H.Bd.Item(bd_LoopCnt)

                            ' Production passes the flag 0, so only the price that matches the
                            ' line's G_TANKA_FL is computed and the other output stays 0. A
                            ' warehouse/item pair missing from the totals returns 0 for both.
                            wRet = CalcSoukoAvgTnk(dsRuikeiSum.Tables(0), _
                                                TargetPrd_B.SOUKO_CD, _
                                                TargetPrd_B.HIN_CD, _
                                                0, _
                                                TargetPrd_B.G_TANKA_FL, _
                                                1, _
                                                0, _
                                                wTANKA, _
                                                wTANKA_JUR, _
                                                PO_ErrMsg)

                            If (wRet <> 0) Then
                                GoTo Exit_Function
                            End If


                            '金額計算
                            If (TargetPrd_B.G_TANKA_FL = "K") Then
                                ' The amount is rounded to whole units with the UpDown mode. For
                                ' example, JUR 2.5 at a per-weight price of 120.4 gives 301.
                                wKIN = CDec(COM07_RoundDecimal(CDec(TargetPrd_B.JUR) * CDec(wTANKA_JUR), 0, Com07.Com07_RoundKbn.UpDown, False))
                            Else
                                wKIN = CDec(COM07_RoundDecimal(CDec(TargetPrd_B.SUR) * CDec(wTANKA), 0, Com07.Com07_RoundKbn.UpDown, False))
                            End If

                            '素の単価金額と異なっていれば
                            If (((wTANKA <> 0) AndAlso ((TargetPrd_B.TANKA_Old <> wTANKA) Or (TargetPrd_B.KIN_Old <> wKIN))) OrElse
                                ((wTANKA_JUR <> 0) AndAlso ((TargetPrd_B.TANKA_Old <> wTANKA_JUR) Or (TargetPrd_B.KIN_Old <> wKIN)))) Then
                                '単価金額フィールドにセット
                                If (TargetPrd_B.G_TANKA_FL = "K") Then
                                    ' This block is reached only when a nonzero price came back
                                    ' and either the price or the amount differs from the last
                                    ' written value. A zero result, from a missing pair or a zero
                                    ' total, leaves the line as it was.
                                    TargetPrd_B.TANKA = wTANKA_JUR
                                Else
                                    TargetPrd_B.TANKA = wTANKA
                                End If
                                TargetPrd_B.KIN = wKIN
                                'フラグ、更新用
                                TargetPrd_B.NeedKousinFl = True
                                ' KousinKaisuu counts the passes that changed the line. PrdBdCnt
                                ' rises only on the first of them, so a line repriced in two
                                ' passes is counted once.
                                TargetPrd_B.KousinKaisuu += 1
                                ' The header amount moves by the line's delta against its last
                                ' written amount. A header of 5000 with one line going from 300 to
                                ' 350 becomes 5050.
                                TargetPrd_H.KIN += (TargetPrd_B.KIN - TargetPrd_B.KIN_Old)
                                TargetPrd_H.NeedKousinFl = True
                                'PO_UpdCnt（参照渡し）に件数をカウント
                                If (TargetPrd_B.KousinKaisuu = 1) Then
                                    P_UpdCnt.PrdBdCnt += 1
                                End If
                            End If  '素の単価金額と異なっていれば

                            'ループ配列に反映
                            TargetPrd_H.Bd.Item(bd_LoopCnt) = TargetPrd_B

                        Next


                        'いずれかの明細の値が更新された場合、ヘッダのUPDATE
                        If (TargetPrd_H.NeedKousinFl = True) Then

                            '単価更新(数量・重量)
                            If (TargetPrd_H.KANSEIHIN_G_TANKA_FL = "K") Then
                                ' The finished-goods price is KIN over JUR for "K" and KIN over
                                ' SUR otherwise. It is rounded to gKetaTANKA_SYOSU_CALC places
                                ' with the product's amount-rounding kind, and a zero divisor
                                ' gives 0. For example, KIN 1234 over SUR 10 gives 123.4.
                                If (TargetPrd_H.JUR = 0) Then
                                    TargetPrd_H.TANKA = 0
                                Else
                                    TargetPrd_H.TANKA = CDec(COM07_RoundDecimal(TargetPrd_H.KIN / TargetPrd_H.JUR, gKetaTANKA_SYOSU_CALC, CType(TargetPrd_H.KANSEIHIN_KNG_HSU_FL, Com07.Com07_RoundKbn), False))
                                End If
                            Else
                                If (TargetPrd_H.SUR = 0) Then
                                    TargetPrd_H.TANKA = 0
                                Else
                                    TargetPrd_H.TANKA = CDec(COM07_RoundDecimal(TargetPrd_H.KIN / TargetPrd_H.SUR, gKetaTANKA_SYOSU_CALC, CType(TargetPrd_H.KANSEIHIN_KNG_HSU_FL, Com07.Com07_RoundKbn), False))
                                End If
                            End If
                            TargetPrd_H.KousinKaisuu += 1

                            ' The header is counted in PrdHdCnt only on the first pass that writes
                            ' it, in the same way lines are counted.
                            If (TargetPrd_H.KousinKaisuu = 1) Then
                                'PO_UpdCnt（参照渡し）に件数をカウント
                                P_UpdCnt.PrdHdCnt += 1
                            End If

                            'データUPDATE
                            wRet = UpdatePrdData(TargetPrd_H, PO_ErrMsg)
                            Select Case wRet
                                ' -150 and -100 are passed up as they are. Any other nonzero
                                ' result leaves ret at -255, carrying the update routine's
                                ' message.
                                Case -150, -100
                                    ret = wRet
                                    GoTo Exit_Function
                                Case 0
                                    '処理実行なので処理無し
                                Case Else
                                    GoTo Exit_Function
                            End Select

                            '処理実施内容ログ書き込み
                            Call WriteJikkouLog_PrdData(P_logfile, TargetPrd_H)

                            ' A written slip asks for another pass, because its new values may
                            ' change the totals the next pass reads.
                            blnNeedDupLoop = True
                            ' After the write, the snapshots move to the new values and the flags
                            ' are cleared. The next pass then reacts only to further changes, and
                            ' its log block lists only those lines.
                            TargetPrd_H.TANKA_Old = TargetPrd_H.TANKA
                            TargetPrd_H.KIN_Old = TargetPrd_H.KIN
                            TargetPrd_H.NeedKousinFl = False
                            For bdCnt As Integer = 0 To TargetPrd_H.Bd.Count - 1
                                Dim TargetPrd_B As typPrdBd = TargetPrd_H.Bd.Item(bdCnt)
                                TargetPrd_B.TANKA_Old = TargetPrd_B.TANKA
                                TargetPrd_B.KIN_Old = TargetPrd_B.KIN
                                TargetPrd_B.NeedKousinFl = False
                                TargetPrd_H.Bd.Item(bdCnt) = TargetPrd_B
                            Next

                        End If  '明細分いずれかの値が更新された場合、ヘッダのUPDATE

                        'ループ配列に反映
                        Prd_HList.Item(Prd_LoopCnt) = TargetPrd_H

                    Next  '累計1件分のループ

                    ' If nothing was written in this pass, the database is unchanged, and another
                    ' pass would read the same totals and compute the same prices.
                    If (blnNeedDupLoop = False) Then
                        Exit For
                    End If

                Next

            End If
            '▲▲▲▲▲ 生産 ▲▲▲▲▲


            '▼▼▼▼▼ 入出庫・売上 ▼▼▼▼▼

            If ((Nsk_HList.Count = 0) AndAlso _
                (Uri_HList.Count = 0)) Then
                ' With no movement or sales slips for the day, the day ends successfully after the
                ' production step.
                ret = 0
                GoTo Exit_Function
            End If

            '【1】処理対象日の(生産以外の)入出庫・売上に登場する全倉庫商品累計取得SQL作成

            sbSql.Length = 0
            ' Combines each movement slip's outgoing warehouse with each sales line's warehouse,
            ' paired with item codes. The outer DISTINCT removes pairs that appear on both sides
            ' of the UNION ALL.
            sbSql.AppendLine("SELECT ")
            sbSql.AppendLine(" DISTINCT Z.SOUKO_CD, Z.HIN_CD ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine(" ( ")
            sbSql.AppendLine("  ( ")
            sbSql.AppendLine("   SELECT ")
            sbSql.AppendLine("    DISTINCT Nsk.SYUSOUKO_CD AS SOUKO_CD, Nsk.HIN_CD ")
            sbSql.AppendLine("   FROM ")
            sbSql.AppendLine("    ( ")
            sbSql.AppendLine("")
            sbSql.AppendLine(wSql_GetTargetNsk_WithOut_OrderBy)
            sbSql.AppendLine("")
            sbSql.AppendLine("    ) AS Nsk ")
            sbSql.AppendLine("  ) ")
            sbSql.AppendLine("  UNION ALL ")
            sbSql.AppendLine("  ( ")
            sbSql.AppendLine("   SELECT ")
            sbSql.AppendLine("    DISTINCT Uri.SOUKO_CD, Uri.HIN_CD ")
            sbSql.AppendLine("   FROM ")
            sbSql.AppendLine("    ( ")
            sbSql.AppendLine("")
            sbSql.AppendLine(wSql_GetTargetUri_WithOut_OrderBy)
            sbSql.AppendLine("")
            sbSql.AppendLine("    ) AS Uri ")
            sbSql.AppendLine("  ) ")
            sbSql.AppendLine(" ) AS Z ")

            wSql_GetSoukoHinRuikeiSum_Base = sbSql.ToString()
            wSql_GetSoukoHinRuikeiSum = MakeSql_GetRuikeiSum(PI_TargetYmd, wSql_GetSoukoHinRuikeiSum_Base)

            '累計に上記から何件取得されようと、以降SELECTしない。
            dsRuikeiSum = New DataSet
            ' Read only after production has finished, so movement and sales lines for the day use
            ' totals that reflect whatever the production updates changed.
            wErr = gcnnMain.ExecuteAdapter(wSql_GetSoukoHinRuikeiSum, dsRuikeiSum, "")
            Select Case wErr
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                Case Else
                    PO_ErrMsg = "倉庫商品累計の読み込みに失敗しました。"
                    GoTo Exit_Function
            End Select


            '【2】取得した全Dataに前日までの累計数量を参照して
            '    (生産以外の) 入出庫
            '    (生産以外の) 売上

            '   伝票の単価・金額の再計算を行い、異なっていればアップデート

            '▼▼▼▼▼ 入出庫 ▼▼▼▼▼

            If (Nsk_HList.Count > 0) Then

                '処理実施内容ログ書き込み
                Call WriteJikkouLog_NskBlockHeader(P_logfile)

                For iNsk_H As Integer = 0 To Nsk_HList.Count - 1  'ｎ件目の入出庫伝票

                    Dim TargetNsk_H As typNskHd = Nsk_HList.Item(iNsk_H)
                    Dim wKIN As Decimal
                    Dim wTANKA As Decimal
                    Dim wTANKA_JUR As Decimal

                    For iNsk_B As Integer = 0 To TargetNsk_H.Bd.Count - 1    '入出庫伝票の空値を除くｍ個のデータ明細分のループ

                        Dim TargetNsk_B As typNskBd = TargetNsk_H.Bd.Item(iNsk_B)

                        ' Movement lines use the header's outgoing warehouse and the flag 1, so
                        ' both the per-quantity and the per-weight price are computed whatever
                        ' G_TANKA_FL is.
                        wRet = CalcSoukoAvgTnk(dsRuikeiSum.Tables(0), _
                                            TargetNsk_H.SYUSOUKO_CD, _
                                            TargetNsk_B.HIN_CD, _
                                            0, _
                                            TargetNsk_B.G_TANKA_FL, _
                                            1, _
                                            1, _
                                            wTANKA, _
                                            wTANKA_JUR, _
                                            PO_ErrMsg)

                        If (wRet <> 0) Then
                            GoTo Exit_Function
                        End If


                        '金額計算
                        If (TargetNsk_B.G_TANKA_FL = "K") Then
                            ' Same whole-unit rounding as production, using the price that matches
                            ' the line's flag.
                            wKIN = CDec(COM07_RoundDecimal(CDec(TargetNsk_B.JUR) * CDec(wTANKA_JUR), 0, Com07.Com07_RoundKbn.UpDown, False))
                        Else
                            wKIN = CDec(COM07_RoundDecimal(CDec(TargetNsk_B.SUR) * CDec(wTANKA), 0, Com07.Com07_RoundKbn.UpDown, False))
                        End If

                        '素の単価金額と異なっていればアップデート
                        If (((wTANKA <> 0) AndAlso ((TargetNsk_B.TANKA_Old <> wTANKA) Or (TargetNsk_B.KIN_Old <> wKIN))) OrElse
                            ((wTANKA_JUR <> 0) AndAlso ((TargetNsk_B.TANKA_JUR_Old <> wTANKA_JUR) Or (TargetNsk_B.KIN_Old <> wKIN)))) Then
                            '単価金額フィールドにセット
                            TargetNsk_B.TANKA = wTANKA
                            ' Both prices are stored even though only one of them determines the
                            ' amount. ZEIOFF then takes the amount and ZEI is set to 0.
                            TargetNsk_B.TANKA_JUR = wTANKA_JUR
                            TargetNsk_B.KIN = wKIN
                            TargetNsk_B.ZEIOFF = wKIN
                            TargetNsk_B.ZEI = 0
                            'フラグ、更新用
                            TargetNsk_B.NeedKousinFl = True
                            ' Movement lines are counted at every change. This block runs only
                            ' once per day, so each line counts at most once for that day.
                            TargetNsk_H.NeedKousinFl = True
                            'PO_UpdCnt（参照渡し）に件数をカウント
                            P_UpdCnt.NskBdCnt += 1
                        End If

                        'ループ配列に反映
                        TargetNsk_H.Bd.Item(iNsk_B) = TargetNsk_B

                    Next

                    'いずれかの明細の値が更新された場合、ヘッダのUPDATE
                    If (TargetNsk_H.NeedKousinFl = True) Then

                        'PO_UpdCnt（参照渡し）に件数をカウント
                        P_UpdCnt.NskHdCnt += 1

                        'データUPDATE
                        wRet = UpdateNskData(TargetNsk_H, PO_ErrMsg)
                        Select Case wRet
                            Case -150, -100
                                ret = wRet
                                GoTo Exit_Function
                            Case 0
                                '処理実行なので処理無し
                            Case Else
                                GoTo Exit_Function
                        End Select

                        '処理実施内容ログ書き込み
                        Call WriteJikkouLog_NskData(P_logfile, TargetNsk_H)

                    End If  '明細分いずれかの値が更新された場合、ヘッダのUPDATE

                    'ループ配列に反映
                    Nsk_HList.Item(iNsk_H) = TargetNsk_H

                Next

            End If
            '▲▲▲▲▲ 入出庫 ▲▲▲▲▲

            '▼▼▼▼▼ 売上 ▼▼▼▼▼

            If (Uri_HList.Count > 0) Then

                '処理実施内容ログ書き込み
                Call WriteJikkouLog_UriBlockHeader(P_logfile)

                For iUri_H As Integer = 0 To Uri_HList.Count - 1  'ｎ件目の売上伝票

                    Dim TargetUri_H As typUriHd = Uri_HList.Item(iUri_H)
                    Dim wKIN As Decimal
                    Dim wTANKA As Decimal
                    Dim wTANKA_JUR As Decimal

                    For iUri_B As Integer = 0 To TargetUri_H.Bd.Count - 1    '売上伝票の空値を除くｍ個のデータ明細分のループ

                        Dim TargetUri_B As typUriBd = TargetUri_H.Bd.Item(iUri_B)

                        ' Sales lines use the line's own warehouse, pass the line's tax rate and
                        ' the flag 0, so only the price for G_TANKA_FL is computed.
                        wRet = CalcSoukoAvgTnk(dsRuikeiSum.Tables(0), _
                                            TargetUri_B.SOUKO_CD, _
                                            TargetUri_B.HIN_CD, _
                                            TargetUri_B.ZEIRIT, _
                                            TargetUri_B.G_TANKA_FL, _
                                            1, _
                                            0, _
                                            wTANKA, _
                                            wTANKA_JUR, _
                                            PO_ErrMsg)

                        If (wRet <> 0) Then
                            GoTo Exit_Function
                        End If

                        '原価計算
                        If (TargetUri_B.G_TANKA_FL = "K") Then
                            ' The cost amount uses the same whole-unit rounding as the other slip
                            ' kinds, which keeps the change test consistent with them.
                            wKIN = CDec(COM07_RoundDecimal(CDec(TargetUri_B.JUR) * CDec(wTANKA_JUR), 0, Com07.Com07_RoundKbn.UpDown, False))
                        Else
                            wKIN = CDec(COM07_RoundDecimal(CDec(TargetUri_B.SUR) * CDec(wTANKA), 0, Com07.Com07_RoundKbn.UpDown, False))
                        End If

                        '素の原単価金額と異なっていればアップデート
                        If (((wTANKA <> 0) AndAlso ((TargetUri_B.GENTANKA_Old <> wTANKA) Or (TargetUri_B.GEN_ZEIOFF_MOTO_Old <> wKIN))) OrElse
                            ((wTANKA_JUR <> 0) AndAlso ((TargetUri_B.GENTANKA_Old <> wTANKA_JUR) Or (TargetUri_B.GEN_ZEIOFF_MOTO_Old <> wKIN)))) Then

                            '単価・金額フィールドにセット
                            TargetUri_B.GENTANKA = wTANKA
                            ' GENTANKA takes the per-weight price for "K" lines and the
                            ' per-quantity price otherwise, matching the price used for the amount
                            ' above.
                            If (TargetUri_B.G_TANKA_FL = "K") Then
                                TargetUri_B.GENTANKA = wTANKA_JUR
                            Else
                                TargetUri_B.GENTANKA = wTANKA
                            End If
                            TargetUri_B.GEN_ZEIOFF_MOTO = CDec(wKIN)
                            TargetUri_B.NeedKousinFl = True
                            ' GEN_ZEIOFF is rebuilt from the new base cost plus the line's
                            ' existing HAIFU_KIN, so an allocated amount is carried over. For
                            ' example, 800 + 50 gives 850.
                            TargetUri_B.GEN_ZEIOFF = TargetUri_B.GEN_ZEIOFF_MOTO + TargetUri_B.HAIFU_KIN

                            TargetUri_H.NeedKousinFl = True


                            'PO_UpdCnt（参照渡し）に件数をカウント
                            P_UpdCnt.UriBdCnt += 1

                        End If

                        'ループ配列に反映
                        TargetUri_H.Bd.Item(iUri_B) = TargetUri_B

                    Next

                    'いずれかの明細の値が更新された場合、ヘッダのUPDATE
                    If (TargetUri_H.NeedKousinFl = True) Then

                        'PO_UpdCnt（参照渡し）に件数をカウント
                        P_UpdCnt.UriHdCnt += 1

                        'データUPDATE
                        wRet = UpdateUriData(TargetUri_H, PO_ErrMsg)
                        Select Case wRet
                            Case -150, -100
                                ret = wRet
                                GoTo Exit_Function
                            Case 0
                                '処理実行なので処理無し
                            Case Else
                                GoTo Exit_Function
                        End Select

                        '処理実施内容ログ書き込み
                        Call WriteJikkouLog_UriData(P_logfile, TargetUri_H)

                    End If  '明細分いずれかの値が更新された場合、ヘッダのUPDATE

                    'ループ配列に反映
                    Uri_HList.Item(iUri_H) = TargetUri_H

                Next

            End If
            '▲▲▲▲▲ 売上 ▲▲▲▲▲

            ret = 0
            GoTo Exit_Function

        Catch ex As Exception
            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stkTrace.GetMethod().ReflectedType.ToString() & vbCrLf &
                        stkTrace.GetMethod().Name
            GoTo Exit_Function

        Finally

            Try
                ' The totals DataSet is disposed of on every way out, including after failures in
                ' the middle of the production passes.
                If (dsRuikeiSum IsNot Nothing) Then
                    dsRuikeiSum.Dispose()
                    dsRuikeiSum = Nothing
                End If
            Catch ex2 As Exception
            End Try

        End Try

        '処理結果==============================================================================
Exit_Function:
        Return ret
    End Function


    ''' <summary>
    ''' SQLの文字列リテラルに埋め込む値の単一引用符をエスケープする
    ''' </summary>
    ''' <param name="PI_Value">埋め込む値</param>
    ''' <returns>エスケープ後の値</returns>
    ''' <remarks></remarks>
    Private Function EscSql(ByVal PI_Value As String) As String
        ' Nothing becomes an empty literal. Otherwise every single quote is doubled, for example
        ' a'b becomes a''b, so the value stays inside its SQL string literal.
        If (PI_Value Is Nothing) Then
            Return ""
        End If
        Return PI_Value.Replace("'", "''")
    End Function


    ''' <summary>
    ''' 計算処理準備(生産データの条件取得）
    ''' </summary>
    ''' <param name="PI_TargetYmd"></param>
    ''' <param name="PO_Sql_WithOut_OrderBy"></param>
    ''' <param name="PO_Sql_With_OrderBy"></param>
    ''' <remarks></remarks>
    Private Sub MakeSql_GetPrdUpdList(ByVal PI_TargetYmd As String, _
                                      ByRef PO_Sql_WithOut_OrderBy As String, _
                                      ByRef PO_Sql_With_OrderBy As String)

        ' Returns one row per production line for slips whose START_YMD is the target day. The
        ' item master is joined twice: once for the finished product's rounding kind and pricing
        ' flag, and once for the line item, which must use warehouse moving-average costing.
        Dim sbSql As New StringBuilder

        PO_Sql_WithOut_OrderBy = ""
        PO_Sql_With_OrderBy = ""


        '生産情報取得--------------------------------
        sbSql.Length = 0
        sbSql.AppendLine("SELECT ")
        sbSql.AppendLine(" D61.DATA_NO, ")
        sbSql.AppendLine(" D61.DEN_NO, ")
        sbSql.AppendLine(" D61.KANSEIHIN_CD, ")
        sbSql.AppendLine(" D61.SOUKO_CD, ")
        sbSql.AppendLine(" D61.JUR, ")
        sbSql.AppendLine(" D61.SUR, ")
        sbSql.AppendLine(" D61.TANKA, ")
        sbSql.AppendLine(" D61.KIN, ")
        sbSql.AppendLine(" D61.START_YMD, ")
        ' ISNULL supplies Down and 'P' when the master column is null, the same defaults as
        ' typPrdHd.Initialize.
        sbSql.AppendLine(" ISNULL(M52_H.KNG_HSU_FL, " & CInt(FKDef.genmKngHsuFl.Down) & ") AS KANSEIHIN_KNG_HSU_FL, ")
        sbSql.AppendLine(" ISNULL(M52_H.G_TANKA_FL, 'P') AS KANSEIHIN_G_TANKA_FL, ")
        sbSql.AppendLine(" D62.MEI_SEQ, ")
        sbSql.AppendLine(" D62.LINE_NO, ")
        sbSql.AppendLine(" D62.SOUKO_CD AS Bd_SOUKO_CD, ")
        sbSql.AppendLine(" D62.HIN_CD, ")
        sbSql.AppendLine(" D62.G_TANKA_FL, ")
        sbSql.AppendLine(" D62.JUR AS Bd_JUR, ")
        sbSql.AppendLine(" D62.SUR AS Bd_SUR, ")
        sbSql.AppendLine(" D62.TANKA AS Bd_TANKA, ")
        sbSql.AppendLine(" D62.KIN AS Bd_KIN, ")
        sbSql.AppendLine(" ISNULL(M52_B.KNG_HSU_FL, " & CInt(FKDef.genmKngHsuFl.Down) & ") AS Hin_KNG_HSU_FL ")
        sbSql.AppendLine("FROM ")
        sbSql.AppendLine(" D61_PRD_HD AS D61 ")
        sbSql.AppendLine(" INNER JOIN M52_HIN AS M52_H ON ")
        sbSql.AppendLine("   M52_H.HIN_CD = D61.KANSEIHIN_CD AND ")
        sbSql.AppendLine("   M52_H.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")

        sbSql.AppendLine(" INNER JOIN D62_PRD_BD AS D62 ON ")
        sbSql.AppendLine("   D62.DATA_NO = D61.DATA_NO AND ")
        sbSql.AppendLine("   D62.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")

        sbSql.AppendLine(" INNER JOIN M52_HIN AS M52_B ON ")
        sbSql.AppendLine("   M52_B.HIN_CD = D62.HIN_CD AND ")
        sbSql.AppendLine("   M52_B.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")
        sbSql.AppendLine("WHERE ")
        ' Blank warehouse or item lines are filtered out, so every loaded line has a complete key
        ' for the totals lookup.
        sbSql.AppendLine(" RTRIM(D62.SOUKO_CD) <> '' AND ")  '生産データ明細に空行を含んでいるため
        sbSql.AppendLine(" RTRIM(D62.HIN_CD) <> '' AND ")
        ' Only line items costed by warehouse moving average are selected. The finished product's
        ' own costing method is not tested.
        sbSql.AppendLine(" M52_B.GENKA_HOU = " & CInt(FKDef.genmGenkaHou.SoukoMovingAvg) & " AND ")
        sbSql.AppendLine(" D61.START_YMD = '" & EscSql(PI_TargetYmd) & "' AND ")
        sbSql.AppendLine(" D61.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")

        ' Captured before ORDER BY is appended, so the unordered text can be embedded as a derived
        ' table by the totals queries.
        PO_Sql_WithOut_OrderBy = sbSql.ToString()

        sbSql.AppendLine("ORDER BY ")
        sbSql.AppendLine(" D61.DATA_NO, D62.LINE_NO, D62.MEI_SEQ ")

        PO_Sql_With_OrderBy = sbSql.ToString()

    End Sub

    ''' <summary>
    ''' 計算処理準備(入出庫データの条件取得）
    ''' </summary>
    ''' <param name="PI_TargetYmd"></param>
    ''' <param name="PO_Sql_WithOut_OrderBy"></param>
    ''' <param name="PO_Sql_With_OrderBy"></param>
    ''' <remarks></remarks>
    Private Sub MakeSql_GetNskUpdList(ByVal PI_TargetYmd As String, _
                                      ByRef PO_Sql_WithOut_OrderBy As String, _
                                      ByRef PO_Sql_With_OrderBy As String)

        ' Returns one row per movement line on slips dated the target day whose item uses
        ' warehouse moving average. Slips with header code '711' are left out here, while
        ' MakeSql_GetRuikeiSum counts them as receipts.
        Dim sbSql As New StringBuilder

        PO_Sql_WithOut_OrderBy = ""
        PO_Sql_With_OrderBy = ""

        '入出庫情報取得--------------------------------
        sbSql.Length = 0
        sbSql.AppendLine("SELECT ")
        sbSql.AppendLine(" NSH.DATA_NO, ")
        sbSql.AppendLine(" NSH.DEN_YMD, ")
        sbSql.AppendLine(" NSH.DEN_NO, ")
        sbSql.AppendLine(" NSH.SYUSOUKO_CD, ")

        sbSql.AppendLine(" NSB.MEI_SEQ, ")
        sbSql.AppendLine(" NSB.LINE_NO, ")
        ' Aliased because SetNskBdStruct reads the column by this name.
        sbSql.AppendLine(" NSB.DENKU_CD AS Bd_DENKU_CD, ")
        sbSql.AppendLine(" NSB.HIN_CD, ")
        sbSql.AppendLine(" NSB.G_TANKA_FL, ")
        sbSql.AppendLine(" NSB.JUR, ")
        sbSql.AppendLine(" NSB.SUR, ")
        sbSql.AppendLine(" NSB.TANKA, ")
        sbSql.AppendLine(" NSB.TANKA_JUR, ")
        sbSql.AppendLine(" NSB.KIN, ")
        sbSql.AppendLine(" NSB.ZEIOFF, ")
        sbSql.AppendLine(" NSB.ZEI ")
        sbSql.AppendLine("FROM ")
        sbSql.AppendLine(" D41_NYUSYU_HD AS NSH ")
        sbSql.AppendLine(" INNER JOIN D42_NYUSYU_BD AS NSB ON ")
        sbSql.AppendLine("   NSB.DATA_NO = NSH.DATA_NO AND ")
        sbSql.AppendLine("   NSB.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")
        sbSql.AppendLine(" INNER JOIN M52_HIN AS HN ON ")
        sbSql.AppendLine("   HN.HIN_CD = NSB.HIN_CD AND ")
        sbSql.AppendLine("   HN.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")
        sbSql.AppendLine("WHERE ")

        sbSql.AppendLine(" NSH.DENKU_CD <> '711' AND ")  '生産関連の入庫は対象外
        sbSql.AppendLine(" RTRIM(NSB.HIN_CD) <> '' AND ")    '入出庫データに空行があった場合も有りえる
        sbSql.AppendLine(" HN.GENKA_HOU = " & CInt(FKDef.genmGenkaHou.SoukoMovingAvg) & " AND ")
        sbSql.AppendLine(" NSH.DEN_YMD = '" & EscSql(PI_TargetYmd) & "' AND ")
        sbSql.AppendLine(" NSH.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")

        PO_Sql_WithOut_OrderBy = sbSql.ToString()

        sbSql.AppendLine("ORDER BY ")
        sbSql.AppendLine(" NSH.DATA_NO, NSB.LINE_NO, NSB.MEI_SEQ ")

        PO_Sql_With_OrderBy = sbSql.ToString()

    End Sub

    ''' <summary>
    ''' 計算処理準備(売上データの条件取得）
    ''' </summary>
    ''' <param name="PI_TargetYmd"></param>
    ''' <param name="PO_Sql_WithOut_OrderBy"></param>
    ''' <param name="PO_Sql_With_OrderBy"></param>
    ''' <remarks></remarks>
    Private Sub MakeSql_GetUriUpdList(ByVal PI_TargetYmd As String, _
                                      ByRef PO_Sql_WithOut_OrderBy As String, _
                                      ByRef PO_Sql_With_OrderBy As String)

        ' Returns one row per sales line dated the target day that has a non-blank warehouse and
        ' item, one of the six listed line codes and an item costed by warehouse moving average.
        ' The customer master is inner-joined for TAX_HSU_FL, so a slip whose customer is missing
        ' from M32_TOKSK is not loaded.
        Dim sbSql As New StringBuilder
        PO_Sql_WithOut_OrderBy = ""
        PO_Sql_With_OrderBy = ""

        '売上情報取得--------------------------------
        sbSql.Length = 0
        sbSql.AppendLine("SELECT ")
        sbSql.AppendLine(" UH.DATA_NO, ")
        sbSql.AppendLine(" UH.DEN_YMD, ")
        sbSql.AppendLine(" UH.DEN_NO, ")
        sbSql.AppendLine(" UH.TOKSK_CD, ")
        sbSql.AppendLine(" TK.TAX_HSU_FL, ")

        sbSql.AppendLine(" UB.MEI_SEQ, ")
        sbSql.AppendLine(" UB.LINE_NO, ")
        sbSql.AppendLine(" UB.DENKU_CD, ")
        sbSql.AppendLine(" UB.SOUKO_CD, ")
        sbSql.AppendLine(" UB.HIN_CD, ")
        sbSql.AppendLine(" UB.G_TANKA_FL, ")
        sbSql.AppendLine(" UB.ZEIRIT, ")
        sbSql.AppendLine(" UB.JUR, ")
        sbSql.AppendLine(" UB.SUR, ")
        sbSql.AppendLine(" UB.GENTANKA, ")
        sbSql.AppendLine(" UB.GEN_ZEIOFF_MOTO, ")
        sbSql.AppendLine(" UB.GEN_ZEIOFF, ")
        sbSql.AppendLine(" UB.HAIFU_KIN ")

        sbSql.AppendLine("FROM ")
        sbSql.AppendLine(" D11_URI_HD AS UH ")
        sbSql.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
        sbSql.AppendLine("   TK.TOKSK_CD = UH.TOKSK_CD AND ")
        sbSql.AppendLine("   TK.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")
        sbSql.AppendLine(" INNER JOIN D12_URI_BD AS UB ON ")
        sbSql.AppendLine("   UB.DATA_NO = UH.DATA_NO AND ")
        sbSql.AppendLine("   UB.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")
        sbSql.AppendLine(" INNER JOIN M52_HIN AS HN ON ")
        sbSql.AppendLine("   HN.HIN_CD = UB.HIN_CD AND ")
        sbSql.AppendLine("   HN.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")
        sbSql.AppendLine("WHERE ")
        sbSql.AppendLine(" RTRIM(UB.SOUKO_CD) <> '' AND ")
        sbSql.AppendLine(" RTRIM(UB.HIN_CD) <> '' AND ")
        sbSql.AppendLine(" UB.DENKU_CD IN ('510', '520', '530', '511', '521', '531') AND ")
        sbSql.AppendLine(" HN.GENKA_HOU = " & CInt(FKDef.genmGenkaHou.SoukoMovingAvg) & " AND ")
        sbSql.AppendLine(" UH.DEN_YMD = '" & EscSql(PI_TargetYmd) & "' AND ")
        sbSql.AppendLine(" UH.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")

        PO_Sql_WithOut_OrderBy = sbSql.ToString()

        sbSql.AppendLine("ORDER BY ")
        sbSql.AppendLine(" UH.DATA_NO, UB.LINE_NO, UB.MEI_SEQ ")

        PO_Sql_With_OrderBy = sbSql.ToString()

    End Sub

    ''' <summary>
    ''' 倉庫商品毎累計抽出
    ''' </summary>
    ''' <param name="PI_TargetYmd">処理対象日</param>
    ''' <param name="PI_Sql_SoukoHinLst">倉庫・商品の選択条件SQL</param>
    ''' <returns>SQL結果</returns>
    ''' <remarks></remarks>
    Private Function MakeSql_GetRuikeiSum(ByVal PI_TargetYmd As String, _
                                          ByVal PI_Sql_SoukoHinLst As String) As String

        ' Builds one row per target warehouse/item pair, with the opening quantity, weight and
        ' amount (ST_KAZN_*) and the sums of later R31 rows (RUIKEI_*). CalcSoukoAvgTnk divides
        ' the combined amount by the combined quantity or weight. The result is ordered by
        ' SOUKO_CD and HIN_CD, which the lookup's early exit relies on.
        Dim sbSql As New StringBuilder
        Dim wSql_GetTemp As String

        '累計データ用SQL
        sbSql.Length = 0
        ' First part: sums of R31 rows dated after the stock start date, for the target pairs
        ' only. Receipts count through the target day, and every other row counts only up to the
        ' day before.
        sbSql.AppendLine("SELECT ")
        sbSql.AppendLine(" R31.KAISYA_CD, R31.SOUKO_CD, R31.HIN_CD, ")
        sbSql.AppendLine(" SUM(R31.SUR) AS RUIKEI_SUR, ")
        sbSql.AppendLine(" SUM(R31.JUR) AS RUIKEI_JUR, ")    '免許関係帳票で利用の為、常に取得する。（未使用倉庫・商品分は計算で行う為、省略できず、若干データがもっさりするがOK）
        ' The summed ZEIOFF is the numerator of the moving average, together with the opening
        ' amount.
        sbSql.AppendLine(" SUM(R31.ZEIOFF) AS RUIKEI_ZEIOFF ")
        sbSql.AppendLine("FROM ")
        sbSql.AppendLine(" R31_SOUKO_HIN AS R31 ")
        sbSql.AppendLine(" INNER JOIN ")
        sbSql.AppendLine("  (")
        sbSql.AppendLine("")
        sbSql.AppendLine(PI_Sql_SoukoHinLst)
        sbSql.AppendLine("")
        sbSql.AppendLine("  ) AS Target ON ")
        sbSql.AppendLine("   Target.SOUKO_CD = R31.SOUKO_CD AND ")
        sbSql.AppendLine("   Target.HIN_CD = R31.HIN_CD ")
        ' The header join is only attempted for rows whose DEN_BNR_CD is '7'. Every other row gets
        ' a NULL D41.DENKU_CD, which the outgoing branch accepts through IS NULL, because NULL <>
        ' '711' is not true in SQL.
        sbSql.AppendLine(" LEFT JOIN D41_NYUSYU_HD AS D41 ON ")
        sbSql.AppendLine("   R31.DEN_BNR_CD = '7' AND ")
        sbSql.AppendLine("   D41.DATA_NO = R31.DATA_NO AND ")
        sbSql.AppendLine("   D41.KAISYA_CD = '" & EscSql(gstrKaiCd) & "'  ")
        sbSql.AppendLine("WHERE ")

        ' gunyZAIKO_KJN picks the date column: INOUT_YMD for HaitYmd and DEN_YMD otherwise. The
        ' same column is used in every date test that follows.
        If (gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd) Then
            '前日までの場合
            sbSql.AppendLine(" R31.INOUT_YMD > '" & gunyZAIKO_KAISI_YMD & "' AND ")
        Else
            '伝票日までの場合
            sbSql.AppendLine(" R31.DEN_YMD > '" & gunyZAIKO_KAISI_YMD & "' AND ")
        End If

        ' For target day D, a receipt dated D is summed, an outgoing row dated D is not, and an
        ' outgoing row dated the day before D is. The price for day D therefore includes that
        ' day's receipts but not its issues.
        If (gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd) Then
            sbSql.AppendLine(" (")
            sbSql.AppendLine("   (")
            sbSql.AppendLine("     /* ↓↓↓ 入庫分は当日含む ↓↓↓ */")
            sbSql.AppendLine("     (")
            sbSql.AppendLine("       (R31.DEN_BNR_CD = '1') OR ")       '分析番号が「1」…入出庫モジュールで入力された入庫の場合
            sbSql.AppendLine("       (R31.DENKU_CD = 'A10') OR ")         '伝票区分が「A10」…免許転売入庫の場合
            sbSql.AppendLine("       ( ")
            sbSql.AppendLine("        (D41.DENKU_CD = '711') ")      '伝票区分が「711」…その他入庫の場合
            sbSql.AppendLine("       ) ")
            sbSql.AppendLine("     ) AND ")
            sbSql.AppendLine("     (")
            sbSql.AppendLine("       R31.INOUT_YMD <= '" & EscSql(PI_TargetYmd) & "' ")
            sbSql.AppendLine("     )")
            sbSql.AppendLine("     /* ↑↑↑ 入庫分は当日含む ↑↑↑ */")
            sbSql.AppendLine("   ) OR ")
            sbSql.AppendLine("   (")
            sbSql.AppendLine("     /* ↓↓↓ 出庫分は前日まで ↓↓↓ */")
            sbSql.AppendLine("     (")
            sbSql.AppendLine("       (R31.DEN_BNR_CD <> '1') AND ")       '分析番号が「1」…入出庫モジュールで入力された入庫「でない」場合
            sbSql.AppendLine("       (R31.DENKU_CD <> 'A10') AND ")         '伝票区分が「A10」…免許転売入庫「でない」場合
            sbSql.AppendLine("       ( ")
            sbSql.AppendLine("        (D41.DENKU_CD <> '711') OR ")   '伝票区分が「711」…その他入庫「でない」場合
            sbSql.AppendLine("        (D41.DENKU_CD IS NULL) ")   '入出庫以外の場合は、ヘッダが結合されない場合有
            sbSql.AppendLine("       ) ")
            sbSql.AppendLine("     ) AND ")
            sbSql.AppendLine("     (")
            sbSql.AppendLine("       R31.INOUT_YMD < '" & EscSql(PI_TargetYmd) & "' ")
            sbSql.AppendLine("     )")
            sbSql.AppendLine("     /* ↑↑↑ 出庫分は前日まで ↑↑↑ */")
            sbSql.AppendLine("   )")
            sbSql.AppendLine(" ) AND ")
        Else

            ' Same receipt/outgoing split as the branch above, tested on DEN_YMD.
            sbSql.AppendLine(" (")
            sbSql.AppendLine("   (")
            sbSql.AppendLine("     /* ↓↓↓ 入庫分は当日含む ↓↓↓ */")
            sbSql.AppendLine("     (")
            sbSql.AppendLine("       (R31.DEN_BNR_CD = '1') OR ")       '分析番号が「1」…入出庫モジュールで入力された入庫・棚卸の場合
            sbSql.AppendLine("       (R31.DENKU_CD = 'A10') OR ")         '伝票区分が「A10」…免許転売入庫の場合
            sbSql.AppendLine("       ( ")
            sbSql.AppendLine("        (D41.DENKU_CD = '711') ")      '伝票区分が「711」…その他入庫・棚卸の場合
            sbSql.AppendLine("       ) ")
            sbSql.AppendLine("     ) AND ")
            sbSql.AppendLine("     (")
            sbSql.AppendLine("       R31.DEN_YMD <= '" & EscSql(PI_TargetYmd) & "' ")
            sbSql.AppendLine("     )")
            sbSql.AppendLine("     /* ↑↑↑ 入庫分は当日含む ↑↑↑ */")
            sbSql.AppendLine("   ) OR ")
            sbSql.AppendLine("   (")
            sbSql.AppendLine("     /* ↓↓↓ 出庫分は前日まで ↓↓↓ */")
            sbSql.AppendLine("     (")
            sbSql.AppendLine("       (R31.DEN_BNR_CD <> '1') AND ")       '分析番号が「1」…入出庫モジュールで入力された入庫・棚卸「でない」場合
            sbSql.AppendLine("       (R31.DENKU_CD <> 'A10') AND ")         '伝票区分が「A10」…免許転売入庫「でない」場合
            sbSql.AppendLine("       ( ")
            sbSql.AppendLine("        (D41.DENKU_CD <> '711') OR ")   '伝票区分が「711」…その他入庫・棚卸「でない」場合
            sbSql.AppendLine("        (D41.DENKU_CD IS NULL) ")   '入出庫以外の場合は、ヘッダが結合されない場合有
            sbSql.AppendLine("       ) ")
            sbSql.AppendLine("     ) AND ")
            sbSql.AppendLine("     (")
            sbSql.AppendLine("       R31.DEN_YMD < '" & EscSql(PI_TargetYmd) & "' ")
            sbSql.AppendLine("     )")
            sbSql.AppendLine("     /* ↑↑↑ 出庫分は前日まで ↑↑↑ */")
            sbSql.AppendLine("   )")
            sbSql.AppendLine(" ) AND ")
        End If

        ' Grouped by company, warehouse and item, giving at most one sum row per target pair for
        ' the left join further down.
        sbSql.AppendLine(" R31.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")
        sbSql.AppendLine("GROUP BY ")
        sbSql.AppendLine(" R31.KAISYA_CD, R31.SOUKO_CD, R31.HIN_CD ")
        wSql_GetTemp = sbSql.ToString()

        sbSql.Length = 0
        ' Second part: ST lists every pair that has any R31 row on or before the target day,
        ' left-joined to the opening-balance rows selected by the KAZN filter. A pair without such
        ' a row gets 0 through ISNULL.
        sbSql.AppendLine("SELECT ")
        sbSql.AppendLine(" ST.SOUKO_CD, ST.HIN_CD, ST.ST_KAZN_YMD, ")
        sbSql.AppendLine(" ST.ST_KAZN_SUR, ST.ST_KAZN_JUR, ST.ST_KAZN_KIN_NUKI, ")
        sbSql.AppendLine(" ISNULL(R31_S.RUIKEI_SUR, 0) AS RUIKEI_SUR, ")
        sbSql.AppendLine(" ISNULL(R31_S.RUIKEI_JUR, 0) AS RUIKEI_JUR, ")
        sbSql.AppendLine(" ISNULL(R31_S.RUIKEI_ZEIOFF, 0) AS RUIKEI_ZEIOFF ")
        sbSql.AppendLine("FROM ")
        sbSql.AppendLine(" (  ")
        sbSql.AppendLine(" SELECT  ")
        sbSql.AppendLine(" MAIN.KAISYA_CD, ")
        sbSql.AppendLine(" MAIN.SOUKO_CD, ")
        sbSql.AppendLine(" MAIN.HIN_CD, ")
        ' The configured stock start date is repeated on every row. The sums in the first part
        ' only include rows dated after it.
        sbSql.AppendLine(" '" & gunyZAIKO_KAISI_YMD & "' AS ST_KAZN_YMD, ")
        sbSql.AppendLine(" ISNULL(KAZN.SUR,0) AS ST_KAZN_SUR, ")
        sbSql.AppendLine(" ISNULL(KAZN.JUR,0) AS ST_KAZN_JUR, ")
        sbSql.AppendLine(" ISNULL(KAZN.ZEIOFF,0) AS ST_KAZN_KIN_NUKI ")
        sbSql.AppendLine(" FROM  ")
        sbSql.AppendLine(" ( ")
        sbSql.AppendLine(" SELECT DISTINCT  ")
        sbSql.AppendLine(" KAISYA_CD, ")
        sbSql.AppendLine(" SOUKO_CD, ")
        sbSql.AppendLine(" HIN_CD ")
        sbSql.AppendLine(" FROM R31_SOUKO_HIN  ")
        sbSql.AppendLine(" WHERE  ")
        ' Uses the same date-column choice as the first part, so both parts bound the period the
        ' same way.
        If (gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd) Then
            '前日までの場合
            sbSql.AppendLine(" INOUT_YMD <='" & EscSql(PI_TargetYmd) & "' AND ")
        Else
            '伝票日までの場合
            sbSql.AppendLine(" DEN_YMD <='" & EscSql(PI_TargetYmd) & "' AND ")
        End If
        sbSql.AppendLine(" KAISYA_CD ='" & EscSql(gstrKaiCd) & "' ")
        sbSql.AppendLine(" ) AS MAIN ")
        sbSql.AppendLine(" LEFT JOIN ")
        sbSql.AppendLine(" ( ")
        sbSql.AppendLine(" SELECT  ")
        sbSql.AppendLine(" KAISYA_CD, ")
        sbSql.AppendLine(" SOUKO_CD, ")
        sbSql.AppendLine(" HIN_CD, ")
        sbSql.AppendLine(" SUR, ")
        sbSql.AppendLine(" JUR, ")
        sbSql.AppendLine(" ZEIOFF ")
        sbSql.AppendLine(" FROM ")
        sbSql.AppendLine(" R31_SOUKO_HIN ")
        sbSql.AppendLine(" WHERE  ")
        sbSql.AppendLine(" DEN_BNR_CD ='' AND DATA_NO =0 AND KAISYA_CD='" & EscSql(gstrKaiCd) & "' ")
        sbSql.AppendLine(" ) AS KAZN ON ")
        sbSql.AppendLine(" MAIN.SOUKO_CD=KAZN.SOUKO_CD AND  ")
        sbSql.AppendLine(" MAIN.HIN_CD=KAZN.HIN_CD AND ")
        sbSql.AppendLine(" MAIN.KAISYA_CD=KAZN.KAISYA_CD ")
        sbSql.AppendLine(" ) AS ST  ")

        ' The inner join to the target list keeps only pairs that appear in the day's slips. A
        ' pair with no R31 row up to the target day drops out, and CalcSoukoAvgTnk then returns 0
        ' prices for it.
        sbSql.AppendLine(" INNER JOIN ")
        sbSql.AppendLine("  ( ")
        sbSql.AppendLine("")
        sbSql.AppendLine(PI_Sql_SoukoHinLst)
        sbSql.AppendLine("")
        sbSql.AppendLine("  ) AS Target ON ")
        sbSql.AppendLine("   Target.SOUKO_CD = ST.SOUKO_CD AND ")
        sbSql.AppendLine("   Target.HIN_CD = ST.HIN_CD ")

        ' A left join, so a pair with opening stock but no later movements still comes back, with
        ' RUIKEI_* set to 0.
        sbSql.AppendLine(" LEFT JOIN ")
        sbSql.AppendLine("  (")
        sbSql.AppendLine("")
        sbSql.AppendLine(wSql_GetTemp)
        sbSql.AppendLine("")
        sbSql.AppendLine("  ) AS R31_S ON ")
        sbSql.AppendLine("   R31_S.SOUKO_CD = ST.SOUKO_CD AND ")
        sbSql.AppendLine("   R31_S.HIN_CD = ST.HIN_CD ")

        ' This ordering must agree with the comparisons in CalcSoukoAvgTnk, which stops scanning
        ' at the first larger code.
        sbSql.AppendLine("ORDER BY ")
        sbSql.AppendLine(" ST.SOUKO_CD, ST.HIN_CD ")

        MakeSql_GetRuikeiSum = sbSql.ToString()

    End Function

    ''' <summary>
    ''' 生産伝票をセット
    ''' </summary>
    ''' <param name="PI_Sql"></param>
    ''' <param name="PO_List"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetPrdList(ByVal PI_Sql As String, _
                                ByRef PO_List As List(Of typPrdHd), _
                                ByRef PO_ErrMsg As String _
                                                     ) As Integer

        ' Turns the ordered result set into one typPrdHd per DATA_NO, with its lines in Bd. A
        ' control break on DATA_NO adds the finished header and starts the next one. Rows for
        ' DATA_NO 5, 5 and 7 give header 5 with two lines and header 7 with one.
        Dim ret As Integer = -255
        Dim wErr As Com01Def.Com01Err
        Dim CnvTempData As DataSet = Nothing
        Dim wHdStuct As New typPrdHd
        Dim wBdStuct As New typPrdBd

        Try

            '初期化
            PO_List.Clear()
            PO_ErrMsg = ""

            CnvTempData = New DataSet

            wErr = gcnnMain.ExecuteAdapter(PI_Sql, CnvTempData, "")
            ' Inv is treated as success with the cleared list left empty, which makes the caller
            ' skip production for the day.
            If (wErr <> Com01Def.Com01Err.Ok) Then
                If (wErr = Com01Def.Com01Err.Inv) Then
                    ret = 0
                    GoTo Exit_Function
                End If
                PO_ErrMsg = "生産データの読み込みに失敗しました。"
                GoTo Exit_Function
            End If

            With CnvTempData.Tables(0)

                ' The first row seeds the header, so row 0 does not trigger the break. Grouping
                ' depends on rows arriving ordered by DATA_NO, which the query's ORDER BY
                ' provides.
                SetPrdHdStruct(.Rows(0), wHdStuct)

                For Rcnt As Integer = 0 To .Rows.Count - 1

                    If (CInt(.Rows(Rcnt).Item("DATA_NO")) <> wHdStuct.DATA_NO) Then    'データNO変わった場合

                        '前データ書込
                        PO_List.Add(wHdStuct)

                        'データ№、伝票№、工程№　再取得
                        SetPrdHdStruct(.Rows(Rcnt), wHdStuct)

                    End If

                    ' wBdStuct is reused for every row. Each Add stores a copy of the structure,
                    ' so reinitialising it per row is enough.
                    SetPrdBdStruct(.Rows(Rcnt), wBdStuct)

                    wHdStuct.Bd.Add(wBdStuct)

                Next

                ' The last slip is added after the loop, because no later row triggers its break.
                PO_List.Add(wHdStuct)

            End With

            ret = 0

        Catch ex As Exception
            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stkTrace.GetMethod().ReflectedType.ToString() & vbCrLf &
                        stkTrace.GetMethod().Name
            GoTo Exit_Function

        Finally

            Try
                If (CnvTempData IsNot Nothing) Then
                    CnvTempData.Dispose()
                    CnvTempData = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

Exit_Function:

        SetPrdList = ret

    End Function

    ''' <summary>
    ''' 伝票ヘッダに情報Set（構造体へ）
    ''' </summary>
    ''' <param name="PI_dr"></param>
    ''' <param name="PO_HdStruct"></param>
    ''' <remarks></remarks>
    Private Sub SetPrdHdStruct(ByRef PI_dr As DataRow, ByRef PO_HdStruct As typPrdHd)

        ' Initialize runs first, so the header gets a new empty Bd list. The _Old pair is loaded
        ' from the same columns as TANKA and KIN, so a header starts with no pending change.
        PO_HdStruct.Initialize()

        PO_HdStruct.DATA_NO = CInt(PI_dr.Item("DATA_NO"))
        PO_HdStruct.DEN_NO = CInt(PI_dr.Item("DEN_NO"))
        PO_HdStruct.KANSEIHIN_CD = CStr(PI_dr.Item("KANSEIHIN_CD")).Trim
        PO_HdStruct.SOUKO_CD = CStr(PI_dr.Item("SOUKO_CD")).Trim
        PO_HdStruct.JUR = CDec(PI_dr.Item("JUR"))
        PO_HdStruct.SUR = CDec(PI_dr.Item("SUR"))

        PO_HdStruct.TANKA = CDec(PI_dr.Item("TANKA"))
        PO_HdStruct.KIN = CDec(PI_dr.Item("KIN"))


        PO_HdStruct.START_YMD = CStr(PI_dr.Item("START_YMD")).Trim
        ' The stored rounding kind is cast straight to the enum. The query has already replaced a
        ' null value with Down.
        PO_HdStruct.KANSEIHIN_KNG_HSU_FL = CType(PI_dr.Item("KANSEIHIN_KNG_HSU_FL"), FKDef.genmKngHsuFl)
        PO_HdStruct.KANSEIHIN_G_TANKA_FL = CStr(PI_dr.Item("KANSEIHIN_G_TANKA_FL"))

        PO_HdStruct.TANKA_Old = CDec(PI_dr.Item("TANKA"))
        PO_HdStruct.KIN_Old = CDec(PI_dr.Item("KIN"))

        PO_HdStruct.NeedKousinFl = False
        PO_HdStruct.KousinKaisuu = 0


    End Sub

    ''' <summary>
    ''' 伝票ボディに情報Set（構造体へ）
    ''' </summary>
    ''' <param name="PI_dr"></param>
    ''' <param name="PO_BdStruct"></param>
    ''' <remarks></remarks>
    Private Sub SetPrdBdStruct(ByRef PI_dr As DataRow, ByRef PO_BdStruct As typPrdBd)

        ' Reads the Bd_-aliased columns, because the header and line tables share names such as
        ' SOUKO_CD, JUR, SUR, TANKA and KIN in the query.
        PO_BdStruct.Initialize()

        PO_BdStruct.MEI_SEQ = CInt(PI_dr.Item("MEI_SEQ"))
        PO_BdStruct.LINE_NO = CInt(PI_dr.Item("LINE_NO"))
        PO_BdStruct.SOUKO_CD = CStr(PI_dr.Item("Bd_SOUKO_CD")).Trim
        PO_BdStruct.HIN_CD = CStr(PI_dr.Item("HIN_CD")).Trim
        PO_BdStruct.G_TANKA_FL = CStr(PI_dr.Item("G_TANKA_FL"))
        PO_BdStruct.JUR = CDec(PI_dr.Item("Bd_JUR"))
        PO_BdStruct.SUR = CDec(PI_dr.Item("Bd_SUR"))
        PO_BdStruct.TANKA = CDec(PI_dr.Item("Bd_TANKA"))
        PO_BdStruct.KIN = CDec(PI_dr.Item("Bd_KIN"))
        PO_BdStruct.TANKA_Old = CDec(PI_dr.Item("Bd_TANKA"))
        PO_BdStruct.KIN_Old = CDec(PI_dr.Item("Bd_KIN"))

        PO_BdStruct.NeedKousinFl = False
        PO_BdStruct.KousinKaisuu = 0

    End Sub


    ''' <summary>
    ''' 入出庫伝票をセット
    ''' </summary>
    ''' <param name="PI_Sql"></param>
    ''' <param name="PO_List"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetNskList(ByVal PI_Sql As String, _
                                ByRef PO_List As List(Of typNskHd), _
                                ByRef PO_ErrMsg As String _
                                                     ) As Integer

        ' Same control-break grouping on DATA_NO as SetPrdList, building movement headers with
        ' their lines.
        Dim ret As Integer = -255
        Dim wErr As Com01Def.Com01Err
        Dim CnvTempData As DataSet = Nothing
        Dim wHdStuct As New typNskHd
        Dim wBdStuct As New typNskBd

        Try

            '初期化
            PO_List.Clear()
            PO_ErrMsg = ""

            CnvTempData = New DataSet

            wErr = gcnnMain.ExecuteAdapter(PI_Sql, CnvTempData, "")
            If (wErr <> Com01Def.Com01Err.Ok) Then
                If (wErr = Com01Def.Com01Err.Inv) Then
                    ret = 0
                    GoTo Exit_Function
                End If

                PO_ErrMsg = "入出庫データの読み込みに失敗しました。"
                GoTo Exit_Function
            End If

            With CnvTempData.Tables(0)

                SetNskHdStruct(.Rows(0), wHdStuct)

                For Rcnt As Integer = 0 To .Rows.Count - 1

                    If (CInt(.Rows(Rcnt).Item("DATA_NO")) <> wHdStuct.DATA_NO) Then    'データNO変わった場合

                        '前データ書込
                        PO_List.Add(wHdStuct)

                        'データ№、伝票№、工程№　再取得
                        SetNskHdStruct(.Rows(Rcnt), wHdStuct)

                    End If

                    SetNskBdStruct(.Rows(Rcnt), wBdStuct)

                    wHdStuct.Bd.Add(wBdStuct)

                Next

                ' Adds the final slip, which no later row closes.
                PO_List.Add(wHdStuct)

            End With

            ret = 0

        Catch ex As Exception
            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stkTrace.GetMethod().ReflectedType.ToString() & vbCrLf &
                        stkTrace.GetMethod().Name
            GoTo Exit_Function

        Finally

            Try
                If (CnvTempData IsNot Nothing) Then
                    CnvTempData.Dispose()
                    CnvTempData = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

Exit_Function:

        SetNskList = ret

    End Function

    ''' <summary>
    ''' 伝票ヘッダに情報Set（構造体へ）
    ''' </summary>
    ''' <param name="PI_dr"></param>
    ''' <param name="PO_HdStruct"></param>
    ''' <remarks></remarks>
    Private Sub SetNskHdStruct(ByRef PI_dr As DataRow, ByRef PO_HdStruct As typNskHd)

        ' Only key fields and the outgoing warehouse are loaded. The lines carry every value used
        ' in the recalculation.
        PO_HdStruct.Initialize()

        PO_HdStruct.DATA_NO = CInt(PI_dr.Item("DATA_NO"))
        PO_HdStruct.DEN_YMD = CStr(PI_dr.Item("DEN_YMD")).Trim
        PO_HdStruct.DEN_NO = CInt(PI_dr.Item("DEN_NO"))
        PO_HdStruct.SYUSOUKO_CD = CStr(PI_dr.Item("SYUSOUKO_CD")).Trim

        PO_HdStruct.NeedKousinFl = False

    End Sub

    ''' <summary>
    ''' 伝票ボディに情報Set（構造体へ）
    ''' </summary>
    ''' <param name="PI_dr"></param>
    ''' <param name="PO_BdStruct"></param>
    ''' <remarks></remarks>
    Private Sub SetNskBdStruct(ByRef PI_dr As DataRow, ByRef PO_BdStruct As typNskBd)

        ' Loads both prices and both price snapshots. ZEIOFF and ZEI are loaded but never
        ' compared; a changed line simply overwrites them.
        PO_BdStruct.Initialize()

        PO_BdStruct.MEI_SEQ = CInt(PI_dr.Item("MEI_SEQ"))
        PO_BdStruct.LINE_NO = CInt(PI_dr.Item("LINE_NO"))
        PO_BdStruct.DENKU_CD = CStr(PI_dr.Item("Bd_DENKU_CD")).Trim
        PO_BdStruct.HIN_CD = CStr(PI_dr.Item("HIN_CD")).Trim
        PO_BdStruct.G_TANKA_FL = CStr(PI_dr.Item("G_TANKA_FL"))
        PO_BdStruct.JUR = CDec(PI_dr.Item("JUR"))
        PO_BdStruct.SUR = CDec(PI_dr.Item("SUR"))
        PO_BdStruct.TANKA = CDec(PI_dr.Item("TANKA"))
        PO_BdStruct.TANKA_JUR = CDec(PI_dr.Item("TANKA_JUR"))
        PO_BdStruct.KIN = CDec(PI_dr.Item("KIN"))
        PO_BdStruct.ZEIOFF = CDec(PI_dr.Item("ZEIOFF"))
        PO_BdStruct.ZEI = CDec(PI_dr.Item("ZEI"))
        PO_BdStruct.TANKA_Old = CDec(PI_dr.Item("TANKA"))
        PO_BdStruct.TANKA_JUR_Old = CDec(PI_dr.Item("TANKA_JUR"))
        PO_BdStruct.KIN_Old = CDec(PI_dr.Item("KIN"))

        PO_BdStruct.NeedKousinFl = False

    End Sub


    ''' <summary>
    ''' 売上伝票をセット
    ''' </summary>
    ''' <param name="PI_Sql"></param>
    ''' <param name="PO_List"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetUriList(ByVal PI_Sql As String, _
                                ByRef PO_List As List(Of typUriHd), _
                                ByRef PO_ErrMsg As String _
                                                     ) As Integer

        ' Same control-break grouping on DATA_NO as SetPrdList, building sales headers with their
        ' lines.
        Dim ret As Integer = -255
        Dim wErr As Com01Def.Com01Err
        Dim CnvTempData As DataSet = Nothing
        Dim wHdStuct As New typUriHd
        Dim wBdStuct As New typUriBd

        Try
            '初期化
            PO_List.Clear()
            PO_ErrMsg = ""

            CnvTempData = New DataSet

            wErr = gcnnMain.ExecuteAdapter(PI_Sql, CnvTempData, "")
            If (wErr <> Com01Def.Com01Err.Ok) Then
                If (wErr = Com01Def.Com01Err.Inv) Then
                    ret = 0
                    GoTo Exit_Function
                End If

                PO_ErrMsg = "売上データの読み込みに失敗しました。"
                GoTo Exit_Function

            End If

            With CnvTempData.Tables(0)

                SetUriHdStruct(.Rows(0), wHdStuct)

                For Rcnt As Integer = 0 To .Rows.Count - 1

                    If (CInt(.Rows(Rcnt).Item("DATA_NO")) <> wHdStuct.DATA_NO) Then    'データNO変わった場合

                        '前データ書込
                        PO_List.Add(wHdStuct)

                        'データ№、伝票№、工程№　再取得
                        SetUriHdStruct(.Rows(Rcnt), wHdStuct)
                    End If

                    SetUriBdStruct(.Rows(Rcnt), wBdStuct)
                    wHdStuct.Bd.Add(wBdStuct)

                Next

                ' Adds the final slip, which no later row closes.
                PO_List.Add(wHdStuct)

            End With

            ret = 0

        Catch ex As Exception
            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stkTrace.GetMethod().ReflectedType.ToString() & vbCrLf &
                        stkTrace.GetMethod().Name
            GoTo Exit_Function

        Finally

            Try
                If (CnvTempData IsNot Nothing) Then
                    CnvTempData.Dispose()
                    CnvTempData = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

Exit_Function:

        SetUriList = ret

    End Function

    ''' <summary>
    ''' 伝票ヘッダに情報Set（構造体へ）
    ''' </summary>
    ''' <param name="PI_dr"></param>
    ''' <param name="PO_HdStruct"></param>
    ''' <remarks></remarks>
    Private Sub SetUriHdStruct(ByRef PI_dr As DataRow, ByRef PO_HdStruct As typUriHd)

        PO_HdStruct.Initialize()

        PO_HdStruct.DATA_NO = CInt(PI_dr.Item("DATA_NO"))
        PO_HdStruct.DEN_YMD = CStr(PI_dr.Item("DEN_YMD")).Trim
        PO_HdStruct.DEN_NO = CInt(PI_dr.Item("DEN_NO"))
        PO_HdStruct.TOKSK_CD = CStr(PI_dr.Item("TOKSK_CD")).Trim
        PO_HdStruct.TAX_HSU_FL = CType(PI_dr.Item("TAX_HSU_FL"), FKDef.genmTaxHsuFl)

        PO_HdStruct.NeedKousinFl = False

    End Sub

    ''' <summary>
    ''' 伝票ボディに情報Set（構造体へ）
    ''' </summary>
    ''' <param name="PI_dr"></param>
    ''' <param name="PO_BdStruct"></param>
    ''' <remarks></remarks>
    Private Sub SetUriBdStruct(ByVal PI_dr As DataRow, ByRef PO_BdStruct As typUriBd)

        ' Snapshots GENTANKA and GEN_ZEIOFF_MOTO, the two values the sales change test compares
        ' against.
        PO_BdStruct.Initialize()

        PO_BdStruct.MEI_SEQ = CInt(PI_dr.Item("MEI_SEQ"))
        PO_BdStruct.LINE_NO = CInt(PI_dr.Item("LINE_NO"))
        PO_BdStruct.DENKU_CD = CStr(PI_dr.Item("DENKU_CD")).Trim
        PO_BdStruct.SOUKO_CD = CStr(PI_dr.Item("SOUKO_CD")).Trim
        PO_BdStruct.HIN_CD = CStr(PI_dr.Item("HIN_CD")).Trim
        PO_BdStruct.G_TANKA_FL = CStr(PI_dr.Item("G_TANKA_FL"))
        PO_BdStruct.ZEIRIT = CInt(PI_dr.Item("ZEIRIT"))
        PO_BdStruct.JUR = CDec(PI_dr.Item("JUR"))
        PO_BdStruct.SUR = CDec(PI_dr.Item("SUR"))

        PO_BdStruct.GENTANKA = CDec(PI_dr.Item("GENTANKA"))
        PO_BdStruct.GEN_ZEIOFF_MOTO = CDec(PI_dr.Item("GEN_ZEIOFF_MOTO"))
        PO_BdStruct.GEN_ZEIOFF = CDec(PI_dr.Item("GEN_ZEIOFF"))
        PO_BdStruct.HAIFU_KIN = CDec(PI_dr.Item("HAIFU_KIN"))


        PO_BdStruct.GENTANKA_Old = CDec(PI_dr.Item("GENTANKA"))
        PO_BdStruct.GEN_ZEIOFF_MOTO_Old = CDec(PI_dr.Item("GEN_ZEIOFF_MOTO"))


        PO_BdStruct.NeedKousinFl = False

    End Sub

    ''' <summary>
    ''' DataTableから該当（倉庫・商品）のSELECT
    ''' </summary>
    ''' <param name="PI_dtRuikeiSum"></param>
    ''' <param name="PI_SoukoCd"></param>
    ''' <param name="PI_HinCd"></param>
    ''' <param name="PI_Zeirit"></param>
    ''' <param name="PI_TankaFl"></param>
    ''' <param name="PI_IriSur"></param>
    ''' <param name="PO_Tanka"></param>
    ''' <param name="PO_Tanka_Jur"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CalcSoukoAvgTnk(ByRef PI_dtRuikeiSum As DataTable, _
                             ByVal PI_SoukoCd As String, _
                             ByVal PI_HinCd As String, _
                             ByVal PI_Zeirit As Integer, _
                             ByVal PI_TankaFl As String, _
                             ByVal PI_IriSur As Decimal, _
                             ByVal PI_GenTanJurFl As Decimal, _
                             ByRef PO_Tanka As Decimal, _
                             ByRef PO_Tanka_Jur As Decimal, _
                             ByRef PO_ErrMsg As String _
                                                    ) As Integer

        ' Scans the totals table for the warehouse/item pair. The price is (opening amount +
        ' summed amount) / (opening quantity or weight + summed quantity or weight), rounded to
        ' gKetaTANKA_SYOSU_CALC places. For example, 10 opening units worth 1000 and 30 later
        ' units worth 3000 give 4000 / 40 = 100.
        CalcSoukoAvgTnk = -255

        Try

            ' Both outputs start at 0, so a pair that is not found, or a zero divisor, yields a
            ' price of 0, which every caller treats as no change.
            PO_Tanka = 0
            PO_Tanka_Jur = 0
            PO_ErrMsg = ""

            Dim wTankaFl As String

            For Rcnt As Integer = 0 To PI_dtRuikeiSum.Rows.Count - 1

                With PI_dtRuikeiSum.Rows(Rcnt)

                    ' Codes are trimmed on both sides before comparing, so padded and unpadded
                    ' values of the same code match.
                    If (CStr(.Item("SOUKO_CD")).Trim = PI_SoukoCd.Trim) Then

                        If (CStr(.Item("HIN_CD")).Trim = PI_HinCd.Trim) Then

                            '1:  数量あたり・重量あたりの両方の単価を求めるパターン
                            '1以外:単価フラグに応じて数量あたりか重量あたりの単価を求めるパターン
                            If (PI_GenTanJurFl = 1) Then
                                ' With flag 1, both prices come from the same amount. A zero
                                ' quantity total or a zero weight total gives 0 for that price
                                ' alone.
                                If (CDec(.Item("ST_KAZN_SUR")) + CDec(.Item("RUIKEI_SUR")) = 0) Then
                                    PO_Tanka = 0
                                Else
                                    PO_Tanka = (CDec(.Item("ST_KAZN_KIN_NUKI")) + CDec(.Item("RUIKEI_ZEIOFF"))) / (CDec(.Item("ST_KAZN_SUR")) + CDec(.Item("RUIKEI_SUR")))
                                End If

                                If (CDec(.Item("ST_KAZN_JUR")) + CDec(.Item("RUIKEI_JUR")) = 0) Then
                                    PO_Tanka_Jur = 0
                                Else
                                    PO_Tanka_Jur = (CDec(.Item("ST_KAZN_KIN_NUKI")) + CDec(.Item("RUIKEI_ZEIOFF"))) / (CDec(.Item("ST_KAZN_JUR")) + CDec(.Item("RUIKEI_JUR")))
                                End If
                            Else
                                '「単価フラグ」が 重量の場合
                                wTankaFl = PI_TankaFl
                                ' Otherwise only one price is computed: per weight for "K" and per
                                ' quantity for any other flag. The other output stays 0.
                                Select Case wTankaFl
                                    Case "K"

                                        If (CDec(.Item("ST_KAZN_JUR")) + CDec(.Item("RUIKEI_JUR")) = 0) Then
                                            PO_Tanka_Jur = 0
                                        Else
                                            PO_Tanka_Jur = (CDec(.Item("ST_KAZN_KIN_NUKI")) + CDec(.Item("RUIKEI_ZEIOFF"))) / (CDec(.Item("ST_KAZN_JUR")) + CDec(.Item("RUIKEI_JUR")))
                                        End If

                                    Case Else
                                        If (CDec(.Item("ST_KAZN_SUR")) + CDec(.Item("RUIKEI_SUR")) = 0) Then
                                            PO_Tanka = 0
                                        Else
                                            PO_Tanka = (CDec(.Item("ST_KAZN_KIN_NUKI")) + CDec(.Item("RUIKEI_ZEIOFF"))) / (CDec(.Item("ST_KAZN_SUR")) + CDec(.Item("RUIKEI_SUR")))
                                        End If
                                End Select
                            End If

                            ' Both outputs are rounded, including one that was left at 0.
                            PO_Tanka = CDec(COM07_RoundDecimal(PO_Tanka, gKetaTANKA_SYOSU_CALC, Com07.Com07_RoundKbn.UpDown, False))
                            PO_Tanka_Jur = CDec(COM07_RoundDecimal(PO_Tanka_Jur, gKetaTANKA_SYOSU_CALC, Com07.Com07_RoundKbn.UpDown, False))

                            Exit For
                        Else
                            ' Early exit: the rows are sorted by SOUKO_CD and then HIN_CD, so
                            ' meeting a larger item code in the same warehouse, or a larger
                            ' warehouse code, means the pair is absent. This relies on String
                            ' comparison here ordering codes the same way as the SQL ORDER BY.
                            If (CStr(.Item("HIN_CD")).Trim > PI_HinCd.Trim) Then
                                Exit For
                            End If
                        End If
                    Else
                        If (CStr(.Item("SOUKO_CD")).Trim > PI_SoukoCd.Trim) Then
                            Exit For
                        End If
                    End If

                End With

            Next Rcnt

            ' 0 is set once the scan ends, whether or not the pair was found. Only an exception
            ' leaves -255, with the message built in Catch.
            CalcSoukoAvgTnk = 0

        Catch ex As Exception
            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stkTrace.GetMethod().ReflectedType.ToString() & vbCrLf &
                        stkTrace.GetMethod().Name
            GoTo Exit_Function


        Finally

        End Try

        '処理結果============================
Exit_Function:

        Return CalcSoukoAvgTnk

    End Function


    ''' <summary>
    ''' 生産データを更新
    ''' </summary>
    ''' <param name="PI_PrdHd"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function UpdatePrdData(ByVal PI_PrdHd As typPrdHd, _
                                   ByRef PO_ErrMsg As String _
                                                     ) As Integer

        ' Reloads the slip through g_clsPrd, copies the new TANKA and KIN onto lines matched by
        ' MEI_SEQ and onto the header, marks them for update and writes the whole slip back. The
        ' function name holds the result, which stays -255 until success sets 0.
        UpdatePrdData = -255

        Dim wRet As Integer
        Dim wSvrTime As String
        Dim queWork As ProductionSlipStore.ProductionHeader = Nothing


        Try

            PO_ErrMsg = ""
            ' Server time is fetched once and handed to the update call for this slip.
            wSvrTime = gcnnMain.GetSvrTime(False)

            'データ№、伝票№、工程№　再取得
            wRet = g_clsPrd.GetOneDenpyo(PI_PrdHd.DATA_NO, queWork, PO_ErrMsg, False, True)

            If (wRet <> 0) Then
                ' A reload result of 15 gets a message naming the DATA_NO. Other codes keep the
                ' loader's own message.
                If (wRet = 15) Then
                    PO_ErrMsg = "更新対象の生産データを取得できませんでした。" & _
                                "(データNo＝" & CStr(PI_PrdHd.DATA_NO) & ")"
                End If
                GoTo Exit_Function
            End If

            ' Matching is by MEI_SEQ only. Every loaded line, changed or not, is copied and marked
            ' Update. A reloaded line that is absent from PI_PrdHd, such as a blank line the query
            ' filtered out, keeps its state.
            For i_B = 0 To PI_PrdHd.Bd.Count - 1
                For Bcnt = 0 To queWork.Bd.Count - 1
                    Dim wBd As ProductionSlipStore.ProductionDetail = New ProductionSlipStore.ProductionDetail
                    wBd = queWork.Bd.Item(Bcnt)

                    If (PI_PrdHd.Bd(i_B).MEI_SEQ = wBd.MEI_SEQ) Then
                        wBd.TANKA = PI_PrdHd.Bd.Item(i_B).TANKA
                        wBd.KIN = PI_PrdHd.Bd.Item(i_B).KIN
                        wBd.KousinSiji = ProductionSlipStore.EditAction.Update
                        queWork.Bd.Item(Bcnt) = wBd
                        Exit For
                    End If
                Next
            Next
            ' The header takes the recalculated price and amount. Every other header field comes
            ' from the reloaded slip.
            queWork.TANKA = PI_PrdHd.TANKA
            queWork.KIN = PI_PrdHd.KIN
            queWork.KousinSiji = ProductionSlipStore.EditAction.Update

            '更新
            wRet = g_clsPrd.UpdateOneDenpyo(queWork, wSvrTime, False, PO_ErrMsg, True)

            Select Case wRet
                ' These two codes are passed up to the caller. Any other nonzero result leaves
                ' -255 with the update routine's message.
                Case -150, -100
                    UpdatePrdData = wRet
                    GoTo Exit_Function
                Case 0
                    '処理実行なので処理無し
                Case Else
                    GoTo Exit_Function
            End Select

            UpdatePrdData = 0

        Catch ex As Exception
            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stkTrace.GetMethod().ReflectedType.ToString() & vbCrLf &
                        stkTrace.GetMethod().Name
            GoTo Exit_Function

        End Try

        'ここから処理結果チェック========================================================
Exit_Function:

    End Function


    ''' <summary>
    ''' 入出庫データを更新
    ''' </summary>
    ''' <param name="PI_NskHd"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function UpdateNskData(ByVal PI_NskHd As typNskHd, _
                                   ByRef PO_ErrMsg As String _
                                                     ) As Integer

        ' Same reload, match and write pattern for movement slips. It copies both prices, the
        ' amount, ZEIOFF and ZEI per matched line, and the header itself only gets the Update
        ' mark.
        UpdateNskData = -255

        Dim wRet As Integer
        Dim wSvrTime As String
        Dim queWork As StockMovementSlips.MovementHeader = Nothing


        Try

            PO_ErrMsg = ""
            wSvrTime = gcnnMain.GetSvrTime(False)

            'データ№、伝票№、工程№　再取得
            wRet = g_clsNsk.GetOneDenpyo(PI_NskHd.DATA_NO, queWork, PO_ErrMsg, False)

            If (wRet <> 0) Then
                If (wRet = 15) Then
                    PO_ErrMsg = "更新対象の入出庫データを取得できませんでした。" & _
                                "(データNo＝" & CStr(PI_NskHd.DATA_NO) & ")"
                End If
                GoTo Exit_Function
            End If

            ' Lines are matched by MEI_SEQ. Lines the query excluded are left as they were
            ' reloaded.
            For i_B As Integer = 0 To PI_NskHd.Bd.Count - 1
                For Bcnt As Integer = 0 To queWork.Bd.Count - 1
                    Dim wBd As StockMovementSlips.MovementLine = New StockMovementSlips.MovementLine
                    wBd = queWork.Bd.Item(Bcnt)
                    If (PI_NskHd.Bd(i_B).MEI_SEQ = wBd.MEI_SEQ) Then
                        wBd.TANKA = PI_NskHd.Bd.Item(i_B).TANKA
                        wBd.TANKA_JUR = PI_NskHd.Bd.Item(i_B).TANKA_JUR
                        wBd.KIN = PI_NskHd.Bd.Item(i_B).KIN
                        wBd.ZEIOFF = PI_NskHd.Bd.Item(i_B).ZEIOFF
                        wBd.ZEI = PI_NskHd.Bd.Item(i_B).ZEI
                        wBd.KousinSiji = StockMovementSlips.UpdateAction.Update
                        queWork.Bd.Item(Bcnt) = wBd
                        Exit For
                    End If
                Next
            Next
            queWork.KousinSiji = StockMovementSlips.UpdateAction.Update

            '更新
            wRet = g_clsNsk.UpdateOneDenpyo(queWork, wSvrTime, False, PO_ErrMsg, True)

            Select Case wRet
                Case -150, -100
                    UpdateNskData = wRet
                    GoTo Exit_Function
                Case 0
                    '処理実行なので処理無し
                Case Else
                    GoTo Exit_Function
            End Select

            UpdateNskData = 0

        Catch ex As Exception
            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stkTrace.GetMethod().ReflectedType.ToString() & vbCrLf &
                        stkTrace.GetMethod().Name
            GoTo Exit_Function

        End Try

        'ここから処理結果チェック========================================================
Exit_Function:

    End Function


    ''' <summary>
    ''' 売上データを更新
    ''' </summary>
    ''' <param name="PI_UriHd"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function UpdateUriData(ByVal PI_UriHd As typUriHd, _
                                   ByRef PO_ErrMsg As String _
                                                     ) As Integer

        ' Same reload, match and write pattern for sales slips, copying GEN_ZEIOFF_MOTO, GENTANKA
        ' and GEN_ZEIOFF per matched line. The update call takes one more flag argument than the
        ' calls for the other two slip kinds.
        UpdateUriData = -255

        Dim wRet As Integer
        Dim wSvrTime As String
        Dim queWork As CLS_D11_Uri.gtypUriHd = Nothing


        Try

            PO_ErrMsg = ""
            wSvrTime = gcnnMain.GetSvrTime(False)

            'データ№、伝票№、工程№　再取得
            wRet = g_clsUri.GetOneDenpyo(PI_UriHd.DATA_NO, queWork, PO_ErrMsg, False)

            If (wRet <> 0) Then
                If (wRet = 15) Then
                    PO_ErrMsg = "更新対象の売上データを取得できませんでした。" & _
                                "(データNo＝" & CStr(PI_UriHd.DATA_NO) & ")"
                End If
                GoTo Exit_Function
            End If

            ' Lines are matched by MEI_SEQ. Lines the query excluded, for example other line
            ' codes, keep their reloaded values.
            For i_B = 0 To PI_UriHd.Bd.Count - 1
                For Bcnt = 0 To queWork.Bd.Count - 1
                    Dim wBd As CLS_D11_Uri.gtypUriBd = New CLS_D11_Uri.gtypUriBd
                    wBd = queWork.Bd.Item(Bcnt)

                    If (PI_UriHd.Bd(i_B).MEI_SEQ = wBd.MEI_SEQ) Then
                        wBd.GEN_ZEIOFF_MOTO = PI_UriHd.Bd.Item(i_B).GEN_ZEIOFF_MOTO
                        wBd.GENTANKA = PI_UriHd.Bd.Item(i_B).GENTANKA
                        wBd.GEN_ZEIOFF = PI_UriHd.Bd.Item(i_B).GEN_ZEIOFF
                        wBd.KousinSiji = CLS_D11_Uri.enmKouSiji.Upd
                        queWork.Bd.Item(Bcnt) = wBd
                        Exit For
                    End If
                Next
            Next
            queWork.KousinSiji = CLS_D11_Uri.enmKouSiji.Upd

            '更新
            wRet = g_clsUri.UpdateOneDenpyo(queWork, wSvrTime, False, PO_ErrMsg, False, True)

            Select Case wRet
                Case -150, -100
                    UpdateUriData = wRet
                    GoTo Exit_Function
                Case 0
                    '処理実行なので処理無し
                Case Else
                    GoTo Exit_Function
            End Select

            UpdateUriData = 0

        Catch ex As Exception
            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stkTrace.GetMethod().ReflectedType.ToString() & vbCrLf &
                        stkTrace.GetMethod().Name
            GoTo Exit_Function

        End Try

        'ここから処理結果チェック========================================================
Exit_Function:

    End Function


#Region "処理実施内容ログの書き込み処理"

    ''' <summary>
    ''' 処理実施内容ログに、更新対象日のブロックヘッダ部分を書き込む
    ''' </summary>
    ''' <param name="PI_logfile"></param>
    ''' <param name="PI_TargetDate"></param>
    ''' <remarks></remarks>
    Private Sub WriteJikkouLog_DayBlockHeader(ByRef PI_logfile As System.IO.StreamWriter, _
                                              ByVal PI_TargetDate As DateTime)

        ' Writes a banner with the day formatted as yyyy/MM/dd in invariant culture, so the date
        ' text does not follow the machine's regional settings.
        PI_logfile.WriteLine("")
        PI_logfile.WriteLine("")
        PI_logfile.WriteLine("■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■")
        PI_logfile.WriteLine(" " & PI_TargetDate.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & " 分の各伝票の更新処理")
        PI_logfile.WriteLine("■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■")
        PI_logfile.WriteLine("")

    End Sub

    ''' <summary>
    ''' 処理実施内容ログに、生産ブロックヘッダ部分を書き込む
    ''' </summary>
    ''' <param name="PI_logfile"></param>
    ''' <param name="PI_SeisanLoopCnt"></param>
    ''' <remarks></remarks>
    Private Sub WriteJikkouLog_PrdBlockHeader(ByRef PI_logfile As System.IO.StreamWriter, _
                                              ByVal PI_SeisanLoopCnt As Integer)

        ' Called once per production pass, so the log has one block per pass, numbered by pass,
        ' followed by the column captions that WriteJikkouLog_PrdData lines up with.
        PI_logfile.WriteLine("")
        PI_logfile.WriteLine("======================================================================================================================================================")
        PI_logfile.WriteLine(" 生産データ更新内容（" & CStr(PI_SeisanLoopCnt) & "ループ目）")
        PI_logfile.WriteLine("======================================================================================================================================================")
        PI_logfile.WriteLine("")
        PI_logfile.WriteLine(" <--------------- ヘッダ ------------------------------------------------------------------------------------------------->  <------------------------- ボディ --------------------------------------------------------------------------> ")
        PI_logfile.WriteLine("  <ﾃﾞｰﾀNo>   <伝票No>  <開始日>  <完成品CD>      <倉庫CD>         <受単価_Old>   <受金額_Old>   <受単価_New>   <受金額_New>  <行No>  <明細SEQ>  <倉庫CD>        <商品CD>         <払単価_Old>   <払金額_Old>   <払単価_New>   <払金額_New> ")

    End Sub

    ''' <summary>
    ''' 処理実施内容ログに、１生産データ分の内容を書き込む
    ''' </summary>
    ''' <param name="PI_logfile"></param>
    ''' <param name="PI_PrdHd"></param>
    ''' <remarks></remarks>
    Private Sub WriteJikkouLog_PrdData(ByRef PI_logfile As System.IO.StreamWriter, _
                                       ByVal PI_PrdHd As typPrdHd)

        ' Writes only lines whose NeedKousinFl is set. The first such line also carries the header
        ' columns, and later lines pad the header part with spaces of the same widths so the
        ' columns stay aligned.
        Dim iCount As Integer = 0

        For bCnt As Integer = 0 To PI_PrdHd.Bd.Count - 1

            If (PI_PrdHd.Bd(bCnt).NeedKousinFl = True) Then

                iCount += 1

                If (iCount = 1) Then
                    PI_logfile.WriteLine(" " & CStr(PI_PrdHd.DATA_NO).PadLeft(9) & "  " & CStr(PI_PrdHd.DEN_NO).PadLeft(9) & "  " & PI_PrdHd.START_YMD & "  " & PI_PrdHd.KANSEIHIN_CD.PadRight(14) & "  " & PI_PrdHd.SOUKO_CD.PadRight(14) & "  " & Format(PI_PrdHd.TANKA_Old, "#,##0.0000").PadLeft(13) & "  " & Format(PI_PrdHd.KIN_Old, "#,##0").PadLeft(13) & "  " & Format(PI_PrdHd.TANKA, "#,##0.0000").PadLeft(13) & "  " & Format(PI_PrdHd.KIN, "#,##0").PadLeft(13) & "  " & CStr(PI_PrdHd.Bd(bCnt).LINE_NO).PadLeft(6) & "  " & CStr(PI_PrdHd.Bd(bCnt).MEI_SEQ).PadLeft(9) & "  " & PI_PrdHd.Bd(bCnt).SOUKO_CD.Trim().PadRight(14) & "  " & PI_PrdHd.Bd(bCnt).HIN_CD.Trim().PadRight(14) & "  " & Format(PI_PrdHd.Bd(bCnt).TANKA_Old, "#,##0.0000").PadLeft(13) & "  " & Format(PI_PrdHd.Bd(bCnt).KIN_Old, "#,##0").PadLeft(13) & "  " & Format(PI_PrdHd.Bd(bCnt).TANKA, "#,##0.0000").PadLeft(13) & "  " & Format(PI_PrdHd.Bd(bCnt).KIN, "#,##0").PadLeft(13) & " ")
                Else
                    PI_logfile.WriteLine(" " & Space(9) & "  " & Space(9) & "  " & Space(8) & "  " & Space(14) & "  " & Space(14) & "  " & Space(13) & "  " & Space(13) & "  " & Space(13) & "  " & Space(13) & "  " & CStr(PI_PrdHd.Bd(bCnt).LINE_NO).PadLeft(6) & "  " & CStr(PI_PrdHd.Bd(bCnt).MEI_SEQ).PadLeft(9) & "  " & PI_PrdHd.Bd(bCnt).SOUKO_CD.Trim().PadRight(14) & "  " & PI_PrdHd.Bd(bCnt).HIN_CD.Trim().PadRight(14) & "  " & Format(PI_PrdHd.Bd(bCnt).TANKA_Old, "#,##0.0000").PadLeft(13) & "  " & Format(PI_PrdHd.Bd(bCnt).KIN_Old, "#,##0").PadLeft(13) & "  " & Format(PI_PrdHd.Bd(bCnt).TANKA, "#,##0.0000").PadLeft(13) & "  " & Format(PI_PrdHd.Bd(bCnt).KIN, "#,##0").PadLeft(13) & " ")
                End If

            End If

        Next bCnt

    End Sub

    ''' <summary>
    ''' 処理実施内容ログに、入出庫ブロックヘッダ部分を書き込む
    ''' </summary>
    ''' <param name="PI_logfile"></param>
    ''' <remarks></remarks>
    Private Sub WriteJikkouLog_NskBlockHeader(ByRef PI_logfile As System.IO.StreamWriter)

        ' Written once per day, before the movement slips are priced, even when none of them turns
        ' out to change.
        PI_logfile.WriteLine("")
        PI_logfile.WriteLine("======================================================================================================================================================")
        PI_logfile.WriteLine(" 入出庫データ更新内容")
        PI_logfile.WriteLine("======================================================================================================================================================")
        PI_logfile.WriteLine("")
        PI_logfile.WriteLine(" <--------------- ヘッダ --------------------->  <------------------------- ボディ ------------------------------------------------------------------> ")
        PI_logfile.WriteLine("  <ﾃﾞｰﾀNo>   <伝票No>  <出庫倉庫CD>  <伝票日>  <行No>  <明細SEQ>  <伝区>  <商品CD>         <在単価_Old>     <金額_Old>   <在単価_New>     <金額_New> ")

    End Sub

    ''' <summary>
    ''' 処理実施内容ログに、１入出庫データ分の内容を書き込む
    ''' </summary>
    ''' <param name="PI_logfile"></param>
    ''' <param name="PI_NskHd"></param>
    ''' <remarks></remarks>
    Private Sub WriteJikkouLog_NskData(ByRef PI_logfile As System.IO.StreamWriter, _
                                       ByVal PI_NskHd As typNskHd)

        ' Same first-line and padded-line layout as the production log. The Old and New columns
        ' show the per-quantity price and the amount.
        Dim iCount As Integer = 0

        For bCnt As Integer = 0 To PI_NskHd.Bd.Count - 1

            If (PI_NskHd.Bd(bCnt).NeedKousinFl = True) Then

                iCount += 1

                If (iCount = 1) Then
                    PI_logfile.WriteLine(" " & CStr(PI_NskHd.DATA_NO).PadLeft(9) & "  " & CStr(PI_NskHd.DEN_NO).PadLeft(9) & "  " & PI_NskHd.SYUSOUKO_CD.PadRight(14) & "  " & PI_NskHd.DEN_YMD & "  " & CStr(PI_NskHd.Bd(bCnt).LINE_NO).PadLeft(6) & "  " & CStr(PI_NskHd.Bd(bCnt).MEI_SEQ).PadLeft(9) & "  " & PI_NskHd.Bd(bCnt).DENKU_CD.Trim.PadRight(6) & "  " & PI_NskHd.Bd(bCnt).HIN_CD.Trim().PadRight(14) & "  " & Format(PI_NskHd.Bd(bCnt).TANKA_Old, "#,##0.0000").PadLeft(13) & "  " & Format(PI_NskHd.Bd(bCnt).KIN_Old, "#,##0").PadLeft(13) & "  " & Format(PI_NskHd.Bd(bCnt).TANKA, "#,##0.0000").PadLeft(13) & "  " & Format(PI_NskHd.Bd(bCnt).KIN, "#,##0").PadLeft(13) & " ")
                Else
                    PI_logfile.WriteLine(" " & Space(9) & "  " & Space(9) & "  " & Space(14) & "  " & Space(8) & "  " & CStr(PI_NskHd.Bd(bCnt).LINE_NO).PadLeft(6) & "  " & CStr(PI_NskHd.Bd(bCnt).MEI_SEQ).PadLeft(9) & "  " & PI_NskHd.Bd(bCnt).DENKU_CD.Trim.PadRight(6) & "  " & PI_NskHd.Bd(bCnt).HIN_CD.Trim().PadRight(14) & "  " & Format(PI_NskHd.Bd(bCnt).TANKA_Old, "#,##0.0000").PadLeft(13) & "  " & Format(PI_NskHd.Bd(bCnt).KIN_Old, "#,##0").PadLeft(13) & "  " & Format(PI_NskHd.Bd(bCnt).TANKA, "#,##0.0000").PadLeft(13) & "  " & Format(PI_NskHd.Bd(bCnt).KIN, "#,##0").PadLeft(13) & " ")
                End If

            End If

        Next bCnt

    End Sub

    ''' <summary>
    ''' 処理実施内容ログに、売上ブロックヘッダ部分を書き込む
    ''' </summary>
    ''' <param name="PI_logfile"></param>
    ''' <remarks></remarks>
    Private Sub WriteJikkouLog_UriBlockHeader(ByRef PI_logfile As System.IO.StreamWriter)

        ' Written once per day, before the sales slips are priced, even when none of them turns
        ' out to change.
        PI_logfile.WriteLine("")
        PI_logfile.WriteLine("======================================================================================================================================================")
        PI_logfile.WriteLine(" 売上データ更新内容")
        PI_logfile.WriteLine("======================================================================================================================================================")
        PI_logfile.WriteLine("")
        PI_logfile.WriteLine(" <--------------- ヘッダ --------------------->  <------------------------- ボディ ----------------------------------------------------------------------------------> ")
        PI_logfile.WriteLine("  <ﾃﾞｰﾀNo>   <伝票No>  <得意先CD>      <売上日>  <行No>  <明細SEQ>  <伝区>  <倉庫CD>        <商品CD>         <原単価_Old>     <原価_Old>   <原単価_New>     <原価_New> ")

    End Sub

    ''' <summary>
    ''' 処理実施内容ログに、１売上データ分の内容を書き込む
    ''' </summary>
    ''' <param name="PI_logfile"></param>
    ''' <param name="PI_UriHd"></param>
    ''' <remarks></remarks>
    Private Sub WriteJikkouLog_UriData(ByRef PI_logfile As System.IO.StreamWriter, _
                                       ByVal PI_UriHd As typUriHd)

        ' Same first-line and padded-line layout. The Old amount column shows GEN_ZEIOFF_MOTO_Old,
        ' while the New column shows GEN_ZEIOFF, which includes HAIFU_KIN.
        Dim iCount As Integer = 0

        For bCnt As Integer = 0 To PI_UriHd.Bd.Count - 1

            If (PI_UriHd.Bd(bCnt).NeedKousinFl = True) Then

                iCount += 1

                If (iCount = 1) Then
                    PI_logfile.WriteLine(" " & CStr(PI_UriHd.DATA_NO).PadLeft(9) & "  " & CStr(PI_UriHd.DEN_NO).PadLeft(9) & "  " & PI_UriHd.TOKSK_CD.PadRight(14) & "  " & PI_UriHd.DEN_YMD & "  " & CStr(PI_UriHd.Bd(bCnt).LINE_NO).PadLeft(6) & "  " & CStr(PI_UriHd.Bd(bCnt).MEI_SEQ).PadLeft(9) & "  " & PI_UriHd.Bd(bCnt).DENKU_CD.Trim.PadRight(6) & "  " & PI_UriHd.Bd(bCnt).SOUKO_CD.Trim().PadRight(14) & "  " & PI_UriHd.Bd(bCnt).HIN_CD.Trim().PadRight(14) & "  " & Format(PI_UriHd.Bd(bCnt).GENTANKA_Old, "#,##0.0000").PadLeft(13) & "  " & Format(PI_UriHd.Bd(bCnt).GEN_ZEIOFF_MOTO_Old, "#,##0").PadLeft(13) & "  " & Format(PI_UriHd.Bd(bCnt).GENTANKA, "#,##0.0000").PadLeft(13) & "  " & Format(PI_UriHd.Bd(bCnt).GEN_ZEIOFF, "#,##0").PadLeft(13) & " ")
                Else
                    PI_logfile.WriteLine(" " & Space(9) & "  " & Space(9) & "  " & Space(14) & "  " & Space(8) & "  " & CStr(PI_UriHd.Bd(bCnt).LINE_NO).PadLeft(6) & "  " & CStr(PI_UriHd.Bd(bCnt).MEI_SEQ).PadLeft(9) & "  " & PI_UriHd.Bd(bCnt).DENKU_CD.Trim.PadRight(6) & "  " & PI_UriHd.Bd(bCnt).SOUKO_CD.Trim().PadRight(14) & "  " & PI_UriHd.Bd(bCnt).HIN_CD.Trim().PadRight(14) & "  " & Format(PI_UriHd.Bd(bCnt).GENTANKA_Old, "#,##0.0000").PadLeft(13) & "  " & Format(PI_UriHd.Bd(bCnt).GEN_ZEIOFF_MOTO_Old, "#,##0").PadLeft(13) & "  " & Format(PI_UriHd.Bd(bCnt).GENTANKA, "#,##0.0000").PadLeft(13) & "  " & Format(PI_UriHd.Bd(bCnt).GEN_ZEIOFF, "#,##0").PadLeft(13) & " ")
                End If

            End If

        Next bCnt

    End Sub

#End Region


End Module
