' Computes credit-control figures for a billing customer and a payment supplier from balance
' masters and ledger tables through SQL built as strings and run on the shared connection
' gcnnMain. Each GetXxxZanGak function takes an opening balance and its cut-off day from a balance
' master, adds the summed ledger movement after that day, and returns 0 or -255 with an error text
' in PO_ErrMsg. CalcTokskSaiken and CalcSirskSimu call these in a fixed order and fill the result
' fields of the typFK20Saiken or typFK20Saimu structure passed by reference. Callers set the input
' fields first, since only the result fields are reset.
Imports System.Text
Imports MiteRio.FK01
Imports Com01Def

''' <summary>
''' Every query here filters on the global company code gstrKaiCd and runs through gcnnMain, and
''' CalcTokskSaiken also reads the global gunyJYU_YOSHIN_CHECK, so these globals must be set before
''' any function in the module is called.
''' </summary>
Public Module FK20

    '---------------------------------------------------------------------------
    '       SQL文字列リテラル用のエスケープ
    ' <引き数>  PI_Value        : 対象文字列
    ' <戻り値>  エスケープ済み文字列
    '---------------------------------------------------------------------------
    Private Function SqlStr(PI_Value As String) As String

        ' Doubles each single quote so the value cannot close the surrounding SQL literal; for
        ' example A'B becomes A''B. Every string value inserted into the SQL in this module passes
        ' through here, while integer data numbers are inserted as they are.
        Return Replace(PI_Value, "'", "''")

    End Function

    '---------------------------------------------------------------------------
    '       請求先残高取得SQL作成（主にロジック内部で使用）
    ' <引き数>  PI_SeqskCd      : 請求先コード
    ' <戻り値>  SQL文字列
    '---------------------------------------------------------------------------
    Public Function MakeSql_TokskZan(PI_SeqskCd As String) As String

        ' Returns one SELECT on the customer balance master M63_SEQSK_ZAN for a single billing
        ' code within the current company. GetUrikakeZanGak reads the ST_URZN pair from it and
        ' GetMaeukeZanGak reads the ST_MAZN pair.
        Dim strSql As New StringBuilder With {.Length = 0}

        strSql.AppendLine("SELECT ")
        strSql.AppendLine(" ST_URZN_YMD, ")
        strSql.AppendLine(" ST_URZN_KIN, ")
        strSql.AppendLine(" ST_MAZN_YMD, ")
        strSql.AppendLine(" ST_MAZN_KIN ")
        strSql.AppendLine("FROM ")
        strSql.AppendLine(" M63_SEQSK_ZAN ")
        strSql.AppendLine("WHERE ")
        ' The code and the company code are both escaped, and the two conditions are joined with
        ' AND, so the query matches at most the rows of that code within this company.
        strSql.AppendLine(" SEQSK_CD = '" & SqlStr(PI_SeqskCd) & "' AND ")
        strSql.AppendLine(" KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

        Return strSql.ToString

    End Function

    '---------------------------------------------------------------------------
    '       支払先残高取得SQL作成（主にロジック内部で使用）
    ' <引き数>  PI_SihskCd       : 支払先コード
    ' <戻り値>  SQL文字列
    '---------------------------------------------------------------------------
    Public Function MakeSql_SirskZan(PI_SihskCd As String) As String

        ' Supplier counterpart of MakeSql_TokskZan on M64_SIHSK_ZAN. GetKaikakeZanGak uses
        ' ST_KAZN_YMD with ST_KAZN_KIN, GetMiharaiZanGak uses ST_KAZN_YMD with ST_MIZN_KIN, and
        ' GetMaeharaiZanGak uses the ST_MAZN pair, so a column dropped here breaks one of those
        ' three readers.
        Dim strSql As New StringBuilder With {.Length = 0}

        strSql.AppendLine("SELECT ")
        strSql.AppendLine(" ST_KAZN_YMD, ")
        strSql.AppendLine(" ST_KAZN_KIN, ")
        strSql.AppendLine(" ST_MIZN_KIN, ")
        strSql.AppendLine(" ST_MAZN_YMD, ")
        strSql.AppendLine(" ST_MAZN_KIN ")
        strSql.AppendLine("FROM ")
        strSql.AppendLine(" M64_SIHSK_ZAN ")
        strSql.AppendLine("WHERE ")
        strSql.AppendLine(" SIHSK_CD = '" & SqlStr(PI_SihskCd) & "' AND ")
        strSql.AppendLine(" KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

        Return strSql.ToString

    End Function 'MakeSql_SirskZan

    '---------------------------------------------------------------------------------------
    '　機能：残高集計処理 SQL 請求先残高情報から請求先の債権を集計します。
    '  引数：(I) PI_DenYmd            ：伝票日付
    '       (IO) PO_Saiken           ：集計条件と集計結果
    '       (O) PO_ErrMsg            ：処理結果メッセージ
    '---------------------------------------------------------------------------------------
    Public Function CalcTokskSaiken(PI_DenYmd As String, _
                                    ByRef PO_Saiken As typFK20Saiken, _
                                    ByRef PO_ErrMsg As String) As Integer

        ' Starts as -255 and becomes 0 only after every step has succeeded. Each failing step
        ' leaves through Exit Try with the value still -255 and a prefixed message in PO_ErrMsg.
        Dim intRet As Integer = -255

        Try

            PO_ErrMsg = ""

            ' The billing code is the one required input; without it nothing is computed and -255
            ' is returned. The check compares against an empty string without trimming, so a code
            ' made only of blanks gets past it.
            If PO_Saiken.SeqskCd = "" Then
                PO_ErrMsg = "システムエラー：得意先債権取得用の請求先コードが指定されていません"
                Exit Try
            End If

            ' Only the result fields are cleared here. The inputs (codes, exclusion numbers,
            ' credit days and amounts, tax flag) must already be filled by the caller, for example
            ' after Initialize_Joken.
            PO_Saiken.Initialize_Kekka()

            '=========================================================================
            '■   請求先から有効な与信期間日付と金額を取得
            '=========================================================================

            '請求先残高の前受金、売掛金の与信期間が両方とも入力されている場合
            If PO_Saiken.YSN_T_DAY.Trim <> "" AndAlso PO_Saiken.YSN_R_DAY.Trim <> "" Then

                ' 伝票日付が与信期間（売掛金）の入力日付以下の場合
                If PI_DenYmd <= PO_Saiken.YSN_R_DAY Then
                    '与信期間は"売掛金"期間とする
                    PO_Saiken.YsnLimDay = PO_Saiken.YSN_R_DAY
                    ' The slip date is compared to the period days as strings, so both must share
                    ' one fixed-width digit format for the order to hold. When the slip date falls
                    ' within the receivable period, the credit amount is the sum of both amounts;
                    ' for example YSN_R_GAK 500 and YSN_T_GAK 300 give YsnLimGak 800. A slip date
                    ' past the receivable day but within the advance-receipt day gives 300 alone.
                    ' A date past both days matches neither branch, and YsnLimDay stays empty.
                    PO_Saiken.YsnLimGak = PO_Saiken.YSN_R_GAK + PO_Saiken.YSN_T_GAK
                    ' 伝票日付が与信期間（前受金）期間の入力日付以下の場合
                ElseIf PI_DenYmd <= PO_Saiken.YSN_T_DAY Then
                    '与信期間は"前受金"期間とする
                    PO_Saiken.YsnLimDay = PO_Saiken.YSN_T_DAY
                    ' Reached only when the slip date is later than YSN_R_DAY. The limit then
                    ' falls back to the advance-receipt day and amount alone.
                    PO_Saiken.YsnLimGak = PO_Saiken.YSN_T_GAK
                End If

            Else
                '売掛金が空白の場合
                If PO_Saiken.YSN_T_DAY.Trim <> "" AndAlso PO_Saiken.YSN_R_DAY.Trim = "" Then
                    ' The receivable day is blank and only the advance-receipt day is set. If the
                    ' slip date is past that day, nothing is chosen. When YSN_T_DAY is blank, no
                    ' branch runs at all, so YsnLimDay stays empty.
                    If PI_DenYmd <= PO_Saiken.YSN_T_DAY Then
                        '与信期間は"前受金"期間とする
                        PO_Saiken.YsnLimDay = PO_Saiken.YSN_T_DAY
                        ' An empty YsnLimDay is passed on to the balance functions below as their
                        ' upper date limit, and they treat an empty limit as no upper bound. So
                        ' when no period applies, the balances cover every posted movement after
                        ' the master cut-off day.
                        PO_Saiken.YsnLimGak = PO_Saiken.YSN_T_GAK
                    End If
                End If
            End If

            '=========================================================================
            '■   受注残計算処理
            '=========================================================================

            If gunyJYU_YOSHIN_CHECK = FKDef.genmKyokaKbn.Ari Then

                ' Runs only when the global order-credit switch equals the Ari value of
                ' genmKyokaKbn. The Integer result in the If is nonzero only on failure, so -255
                ' enters the error branch. On success, JyuZan is built as NotMyJyuZan + MyJyuZan -
                ' MyJyuKin. For example, 1000 open on other orders, 200 still open on the order in
                ' JogaiJDataNo and a total of 500 for that order give 700. When the switch is off,
                ' JyuZan stays 0 from Initialize_Kekka.
                If GetJyuZanGak(PO_Saiken.SeqskCd.Trim, PO_Saiken.TAX_HSU_FL, PO_Saiken.NotMyJyuZan, PO_Saiken.MyJyuZan, PO_Saiken.MyJyuKin, PO_ErrMsg, PO_Saiken.JogaiJDataNo) Then
                    PO_ErrMsg = "受注残高の金額集計に失敗しました。" & vbCrLf & vbCrLf & PO_ErrMsg
                    Exit Try
                Else
                    '具体的な受注計額（適用有のみ）
                    PO_Saiken.JyuZan = -PO_Saiken.MyJyuKin + PO_Saiken.MyJyuZan + PO_Saiken.NotMyJyuZan
                End If
            End If
            '=========================================================================
            '■   売掛残高計算処理
            '=========================================================================

            '-----------------------------------------
            '①残高集計処理

            If GetUrikakeZanGak(PO_Saiken.SeqskCd.Trim, PO_Saiken.YsnLimDay, PO_Saiken.UrikkZan_Other, PO_ErrMsg, PO_Saiken.JogaiUriDataNo, PO_Saiken.JogaiNykDataNo, False) Then
                ' The receivable balance is taken up to YsnLimDay with the receipt-data and
                ' payment-data exclusions from the structure. The last argument False makes slip
                ' classes 5 and 9 add ZEI rather than IKKATUZEI.
                PO_ErrMsg = "売掛残高の金額集計に失敗しました。" & vbCrLf & vbCrLf & PO_ErrMsg
                Exit Try
            End If

            ' UrikkZan is a plain copy of UrikkZan_Other; no further adjustment is made here.
            PO_Saiken.UrikkZan = PO_Saiken.UrikkZan_Other

            ' Unlike the balances above, the outstanding received bills use the slip date itself
            ' as their lower due-date limit, not YsnLimDay, and they apply only the payment-data
            ' exclusion.
            If GetMiotiUketeGak2(PO_Saiken.SeqskCd.Trim, PI_DenYmd, PO_Saiken.MiotiUkete, PO_ErrMsg, PO_Saiken.JogaiNykDataNo) Then
                PO_ErrMsg = "未落受手の金額集計に失敗しました。" & vbCrLf & vbCrLf & PO_ErrMsg
                Exit Try
            End If

            '売掛金権額計算
            PO_Saiken.UrikkSaiken = PO_Saiken.UrikkZan + PO_Saiken.MiotiUkete

            '-----------------------------------------
            '換算取引先を考慮した残高集計処理

            'SQL条件に与信期間を追加
            If GetKaikakeZanGak(PO_Saiken.SousaiSirskCd.Trim, PO_Saiken.YsnLimDay, PO_Saiken.KaikkZan, PO_ErrMsg, 0, 0, False) Then
                ' The payable side is read for the offset supplier code SousaiSirskCd with
                ' explicit zeros, so no slip is excluded, and with False for the tax column
                ' choice. Its upper date limit is the same YsnLimDay used for the receivable.
                PO_ErrMsg = "買掛残高の金額集計に失敗しました。" & vbCrLf & vbCrLf & PO_ErrMsg
                Exit Try
            End If

            ' The unpaid balance is read for the same offset supplier with the same limit and no
            ' exclusions, so it matches the payable call above.
            If GetMiharaiZanGak(PO_Saiken.SousaiSirskCd.Trim, PO_Saiken.YsnLimDay, PO_Saiken.MiharaiZan, PO_ErrMsg, 0, 0, False) Then
                PO_ErrMsg = "未払残高の金額集計に失敗しました。" & vbCrLf & vbCrLf & PO_ErrMsg
                Exit Try
            End If

            ' After this call, KaikkSaimu = KaikkZan + MiharaiZan + MiotiSite, JunUrikkSaiken =
            ' UrikkSaiken - KaikkSaimu - MukeZan, and EigyoSaiken = JunUrikkSaiken + JyuZan. For
            ' example, UrikkSaiken 12000, KaikkSaimu 3000, MukeZan 0 and JyuZan 700 give 9000 and
            ' then 9700. These sums run only when every preceding call returned 0, so a partial
            ' failure leaves later fields at their cleared zero.
            If GetMiotiSiteGak2(PO_Saiken.SousaiSirskCd.Trim, PI_DenYmd, PO_Saiken.MiotiSite, PO_ErrMsg) Then
                PO_ErrMsg = "未落支手の金額集計に失敗しました。" & vbCrLf & vbCrLf & PO_ErrMsg
                Exit Try
            End If

            '買掛金債務額計算
            PO_Saiken.KaikkSaimu = PO_Saiken.KaikkZan + PO_Saiken.MiharaiZan + PO_Saiken.MiotiSite

            '-----------------------------------------
            '③前受金集計処理

            PO_Saiken.MukeZan = PO_Saiken.MukeZan_Other

            '-----------------------------------------
            '４.純売掛債権額計算

            PO_Saiken.JunUrikkSaiken = PO_Saiken.UrikkSaiken - PO_Saiken.KaikkSaimu - PO_Saiken.MukeZan

            '-----------------------------------------
            '５.営業債権額計算

            PO_Saiken.EigyoSaiken = PO_Saiken.JunUrikkSaiken + PO_Saiken.JyuZan
            '-----------------------------------------

            intRet = 0 '正常終了

        Catch ex As Exception

            '引数のエラーメッセージへスタックトレース情報を付けて返す
            Dim stTrace As New StackTrace
            ' Frame 0 of a StackTrace created here is this method itself. The message therefore
            ' ends with this module's type name and the method name, which is the same pattern
            ' every function in the module uses.
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name

        End Try

        ' 0 means all figures in PO_Saiken are filled. -255 means PO_ErrMsg holds either the
        ' failing step's message or the exception text.
        Return intRet

    End Function 'CalcTokskSaiken

    '---------------------------------------------------------------------------------------
    '　機能：残高集計処理 支払先の債務を集計します。
    '  引数：(I) PI_DenYmd            ：伝票日付
    '       (IO) PO_Saimu            ：集計条件と集計結果
    '       (O) PO_ErrMsg            ：処理結果メッセージ
    '---------------------------------------------------------------------------------------
    Public Function CalcSirskSimu(PI_DenYmd As String, ByRef PO_Saimu As typFK20Saimu, ByRef PO_ErrMsg As String) As Integer

        ' Follows the same -255/0 convention as CalcTokskSaiken, mirrored for a supplier:
        ' receivable figures come from the offset customer and payable figures from the supplier
        ' itself.
        Dim intRet As Integer = -255

        Try

            PO_ErrMsg = ""

            ' Only the supplier code is validated. An empty SousaiTokskCd is still passed to the
            ' receivable queries as it is.
            If PO_Saimu.SihskCd = "" Then
                PO_ErrMsg = "システムエラー：仕入先債務用の支払先コードが指定されていません"
                Exit Try
            End If

            ' Result fields are cleared, but the inputs set through Initialize_Joken or by the
            ' caller are kept.
            PO_Saimu.Initialize_Kekka()

            '-----------------------------------------
            '売上債権計算処理

            If GetUrikakeZanGak(PO_Saimu.SousaiTokskCd.Trim, PI_DenYmd, PO_Saimu.UrikkZan, PO_ErrMsg) Then
                ' The receivable balance is read for the offset customer up to the slip date
                ' itself, with the optional arguments left at their defaults. That means no
                ' exclusions, and IKKATUZEI is used for slip classes 5 and 9.
                PO_ErrMsg = "売掛残高の金額集計に失敗しました。" & vbCrLf & vbCrLf & PO_ErrMsg
                Exit Try
            End If


            ' The received bills of the offset customer due on or after the slip date, with no
            ' payment-data exclusion.
            If GetMiotiUketeGak2(PO_Saimu.SousaiTokskCd.Trim, PI_DenYmd, PO_Saimu.MiotiUkete, PO_ErrMsg) Then
                PO_ErrMsg = "未落受手の金額集計に失敗しました。" & vbCrLf & vbCrLf & PO_ErrMsg
                Exit Try
            End If

            '売掛金権額計算
            PO_Saimu.UrikkSaiken = PO_Saimu.UrikkZan + PO_Saimu.MiotiUkete

            '-----------------------------------------
            '仕入債務計算処理

            '買掛残高集計
            If GetKaikakeZanGak(PO_Saimu.SihskCd.Trim, PI_DenYmd, PO_Saimu.KaikkZan_Other, PO_ErrMsg, PO_Saimu.JogaiSirDataNo, PO_Saimu.JogaiShaDataNo) Then
                ' The supplier's payable balance is read up to the slip date with both exclusion
                ' numbers from the structure, so the purchase or payment slip being edited can be
                ' kept out of the total.
                PO_ErrMsg = "買掛残高の金額集計に失敗しました。" & vbCrLf & vbCrLf & PO_ErrMsg
                Exit Try
            End If
            ' KaikkZan is a plain copy of KaikkZan_Other, just as UrikkZan is in CalcTokskSaiken.
            PO_Saimu.KaikkZan = PO_Saimu.KaikkZan_Other

            '未払残高集計
            If GetMiharaiZanGak(PO_Saimu.SihskCd.Trim, PI_DenYmd, PO_Saimu.MiharaiZan_Other, PO_ErrMsg, PO_Saimu.JogaiSirDataNo, PO_Saimu.JogaiShaDataNo) Then
                ' The unpaid balance uses the same date and the same two exclusions as the payable
                ' balance, so both totals describe the same set of slips.
                PO_ErrMsg = "未払残高の金額集計に失敗しました。" & vbCrLf & vbCrLf & PO_ErrMsg
                Exit Try
            End If
            ' A plain copy of MiharaiZan_Other into MiharaiZan.
            PO_Saimu.MiharaiZan = PO_Saimu.MiharaiZan_Other

            '未落支手へ
            If GetMiotiSiteGak2(PO_Saimu.SihskCd.Trim, PI_DenYmd, PO_Saimu.MiotiSite, PO_ErrMsg, PO_Saimu.JogaiShaDataNo) Then
                ' Only the payment-data number applies to paid bills, because GetMiotiSiteGak2
                ' excludes by header DATA_NO alone.
                PO_ErrMsg = "未落支手の金額集計に失敗しました。" & vbCrLf & vbCrLf & PO_ErrMsg
                Exit Try
            End If

            '買掛金債務額計算
            PO_Saimu.KaikkSaimu = PO_Saimu.KaikkZan + PO_Saimu.MiharaiZan + PO_Saimu.MiotiSite

            '-----------------------------------------
            '４.純買掛債務額計算

            PO_Saimu.MharZan = PO_Saimu.MharZan_Other


            ' The net payable is the payable total minus the offset receivable minus the
            ' prepayment; for example KaikkSaimu 8000, UrikkSaiken 3000 and MharZan 0 give 5000.
            ' KaikkSaimu is summed just above as KaikkZan + MiharaiZan + MiotiSite.
            PO_Saimu.JunKaikkSaimu = PO_Saimu.KaikkSaimu - PO_Saimu.UrikkSaiken - PO_Saimu.MharZan

            ' Reached only when all five lookups returned 0.
            intRet = 0 '正常終了

        Catch ex As Exception

            '引数のエラーメッセージへスタックトレース情報を付けて返す
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            ' Same stack-frame message as the other functions: the exception text, then this
            ' module's type and the method name.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name

        End Try

        ' -255 is returned with PO_ErrMsg set on any failure; 0 means every field of PO_Saimu is
        ' computed.
        Return intRet

    End Function 'CalcSirskSimu

    '---------------------------------------------------------------------------
    '　機能：売掛残高取得
    ' 引数：(I) PI_SeqskCd      : 請求先コード
    '      (I) PI_DenYmd       : 集計する伝票日付の上限
    '                          : 空白は、日付指定なし
    '      (O) PO_Kin           : 売掛残高
    '      (O) PO_ErrMsg        : 処理結果メッセージ
    '      (I) PI_JogaiUriDataNo : 除外する売上データ番号
    '      (I) PI_JogaiNykDataNo : 除外する入金データ番号
    '      (I) PI_GetIkkatuZei : True 一括税を請求に含める｜false 一括税を請求に含めない
    '戻り値： 0     : 正常終了
    '        -255  : システム異常
    '---------------------------------------------------------------------------
    Public Function GetUrikakeZanGak(PI_SeqskCd As String,
                                     PI_DenYmd As String,
                                     ByRef PO_Kin As Decimal,
                                     ByRef PO_ErrMsg As String,
                                     Optional PI_JogaiUriDataNo As Integer = 0,
                                     Optional PI_JogaiNykDataNo As Integer = 0,
                                     Optional PI_GetIkkatuZei As Boolean = True) As Integer

        ' The result is built in two queries: the opening receivable and its cut-off day from M63,
        ' then the movement in R11_URINYUKN after that day. PO_Kin = opening + movement; for
        ' example an opening of 10000 plus 2500 of later posted movement gives 12500.
        Dim intRet As Integer = -255
        Dim enmSqlRet As Com01Err
        Dim SBsql As New StringBuilder
        Dim dsData As DataSet = Nothing

        Dim ST_URZN_YMD As String
        Dim ST_URZN_KIN As Decimal

        Try

            ' Outputs are cleared first, so every early exit, including the Inv case, returns
            ' PO_Kin as 0.
            PO_Kin = 0
            PO_ErrMsg = ""

            '請求先の残高情報から期首売掛金を取得
            dsData = New DataSet
            ' The first DataSet holds the master row. It is replaced by a new DataSet before the
            ' second query, and the Finally block disposes only the one held last.
            enmSqlRet = gcnnMain.ExecuteAdapter(MakeSql_TokskZan(PI_SeqskCd), dsData, "")

            If enmSqlRet <> Com01Err.Ok Then

                ' An Inv result from the master lookup counts as a normal no-data case: the
                ' function returns 0 with PO_Kin 0 and skips the movement query. Any other non-Ok
                ' result returns -255 with a message.
                If enmSqlRet = Com01Err.Inv Then
                    intRet = 0 '異常なしデータなし
                Else
                    PO_ErrMsg = "請求先残高ファイルの読み込みに失敗しました。(売掛残高の集計)"
                End If

                Exit Try
            End If

            '期首は一度しか取得しない
            ST_URZN_YMD = CStr(dsData.Tables(0).Rows(0)("ST_URZN_YMD")).Trim
            ' Only the first row is read, and a DBNull in either column would make CStr or CDec
            ' throw into the Catch below.
            ST_URZN_KIN = CDec(dsData.Tables(0).Rows(0)("ST_URZN_KIN"))

            '
            '請求先の残高情報の締日以降の入出金を集計
            '
            SBsql.Length = 0
            ' The outer ISNULL(SUM(...),0) always yields one row, even when no ledger row matches,
            ' so Rows(0) exists whenever the query reports Ok and the movement is then 0.
            SBsql.AppendLine("SELECT ")                                   '請求先の累計金額を取得
            SBsql.AppendLine(" IsNull(SUM(CASE R11.DEN_BNR_CD ")
            ' The flag picks the tax column only for slip classes 5 and 9: IKKATUZEI when True
            ' (the default) and ZEI when False. Class 6 always uses ZEI.
            If PI_GetIkkatuZei Then
                SBsql.AppendLine("  WHEN '5' THEN (R11.ZEIOFF + R11.IKKATUZEI)　")
                SBsql.AppendLine("  WHEN '9' THEN (R11.ZEIOFF + R11.IKKATUZEI)　")
            Else
                SBsql.AppendLine("  WHEN '5' THEN (R11.ZEIOFF + R11.ZEI)　")
                SBsql.AppendLine("  WHEN '9' THEN (R11.ZEIOFF + R11.ZEI)　")
            End If
            SBsql.AppendLine("  WHEN '6' THEN (R11.ZEIOFF + R11.ZEI)　")
            ' Any row that passes the WHERE but has a slip class other than 5, 6 or 9 adds 0. This
            ' covers the 991/961 slip-kind rows, which are included by kind rather than by class.
            SBsql.AppendLine("  ELSE 0 END) ,0) AS RUIKEI_KIN ")            '累計金額
            SBsql.AppendLine("FROM ")
            SBsql.AppendLine(" R11_URINYUKN AS R11 ")
            SBsql.AppendLine(" LEFT JOIN C06_DENKU AS C06 ON ")
            SBsql.AppendLine("  C06.DENKU_CD = R11.DENKU_CD AND ")
            SBsql.AppendLine("  C06.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            SBsql.AppendLine("WHERE ")
            SBsql.AppendLine("  R11.SEQSK_CD = '" & SqlStr(PI_SeqskCd) & "' AND ")   '請求先
            ' Only movements strictly after the master cut-off day are summed, since entries up to
            ' that day are already inside the opening amount. Dates are compared as strings, so
            ' they need the same fixed-width format.
            SBsql.AppendLine(" R11.DEN_YMD > '" & SqlStr(ST_URZN_YMD) & "' AND ")   '請求先の残高情報の締日より大きい
            ' A blank or all-space PI_DenYmd adds no upper bound, and every posted movement after
            ' the cut-off is then summed.
            If PI_DenYmd.Trim <> "" Then
                SBsql.AppendLine(" R11.DEN_YMD <= '" & SqlStr(PI_DenYmd) & "' AND ")   '伝票の日付が集計月の末日以下である
            End If
            ' Only rows with KEIJO_FL = 1 are summed.
            SBsql.AppendLine(" R11.KEIJO_FL = " & 1 & " AND ")     '計上済みのデータ
            '通過型消費税課税の時を考慮して請求額フラグ(C06.URIK_FUGO)も参照する(2013/10/11)
            SBsql.AppendLine(" ((R11.DEN_BNR_CD ='5' AND C06.URIK_FUGO <> " & 0 & ") OR ") '売上金額データ
            SBsql.AppendLine("  (R11.DEN_BNR_CD ='6' AND C06.URIK_FUGO <> " & 0 & ") OR ") '入金データ
            ' A row qualifies when it is class 5 or 6 and its slip kind's URIK_FUGO in C06 is
            ' nonzero, or when its slip kind is 991 or 961 whatever its flag. With the LEFT JOIN,
            ' a class 5 or 6 row whose slip kind has no C06 row has a NULL flag and is left out.
            SBsql.AppendLine("  (R11.DENKU_CD ='991' OR R11.DENKU_CD ='961')) AND  ")    '売掛金回収は入金データでなく売上データで発生する

            '除外データをSQL条件に追加
            If PI_JogaiUriDataNo <> 0 Then
                ' For a nonzero sales number, both the class 5 rows and the 991/961 rows carrying
                ' that DATA_NO are dropped. This takes that one sales slip out of the balance.
                SBsql.AppendLine(" (NOT( ")
                SBsql.AppendLine("   R11.DEN_BNR_CD = '5' AND ")
                SBsql.AppendLine("   R11.DATA_NO = " & PI_JogaiUriDataNo & " ")
                SBsql.AppendLine(" )) AND ")
                SBsql.AppendLine(" (NOT( ")
                SBsql.AppendLine("   (R11.DENKU_CD = '991' OR R11.DENKU_CD ='961') AND ")
                SBsql.AppendLine("   R11.DATA_NO = " & PI_JogaiUriDataNo & " ")
                SBsql.AppendLine(" )) AND ")
            End If

            '除外データをSQL条件に追加
            If PI_JogaiNykDataNo <> 0 Then
                ' A nonzero receipt number drops only the class 6 rows with that DATA_NO. A
                ' DATA_NO equal to the sales number on other classes is not touched.
                SBsql.AppendLine(" (NOT( ")
                SBsql.AppendLine("   R11.DEN_BNR_CD = '6' AND ")
                SBsql.AppendLine("   R11.DATA_NO = " & PI_JogaiNykDataNo & " ")
                SBsql.AppendLine(" )) AND ")
            End If

            ' Every condition appended above ends in AND, so this company condition must stay last
            ' to close the WHERE clause.
            SBsql.AppendLine(" R11.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

            dsData = New DataSet
            ' An Inv result on the movement query also returns 0, but PO_Kin then stays 0 rather
            ' than the opening amount, since the addition below is skipped.
            enmSqlRet = gcnnMain.ExecuteAdapter(SBsql.ToString, dsData, "")
            If enmSqlRet <> Com01Err.Ok Then
                If enmSqlRet = Com01Err.Inv Then
                    intRet = 0 '異常なしデータなし
                Else
                    PO_ErrMsg = "得意先売上入金累計の読み込みに失敗しました。（売掛金集計）"
                End If

                Exit Try
            End If

            With dsData.Tables(0).Rows(0)

                ' The opening balance and the summed movement are added as Decimal; a negative
                ' movement lowers the balance below the opening figure.
                PO_Kin = ST_URZN_KIN + CDec(.Item("RUIKEI_KIN"))

            End With

            intRet = 0

        Catch ex As Exception
            '引数のエラーメッセージへスタックトレース情報を付けて返す
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            ' The exception text is returned with this module's type and method name, and intRet
            ' stays -255.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally

            Try
                ' Disposal errors are swallowed so that cleanup cannot replace the return value or
                ' the message already set.
                If dsData IsNot Nothing Then
                    dsData.Dispose()
                    dsData = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

        ' 0 for success or no data, -255 for a read failure or an exception; PO_ErrMsg is empty
        ' only in the 0 case.
        Return intRet

    End Function 'GetUrikakeZanGak

    '---------------------------------------------------------------------------
    '　機能：買掛残高取得
    ' 引数：(I) PI_SihskCd       : 支払先コード
    '      (I) PI_DenYmd        : 集計する伝票日付の上限
    '                          :  空白は、日付指定なし
    '      (O) PO_Kin           : 買掛残高
    '      (O) PO_ErrMsg        : 処理結果メッセージ
    '      (I) PI_JogaiSirDataNo : 除外する仕入データ番号
    '      (I) PI_JogaiShaDataNo : 除外する支払データ番号
    '      (I) PI_GetIkkatuZei : True (一括税を請求に含める)｜False (一括税を請求に含めない)
    '戻り値： 0     : 正常終了
    '        -255  : システム異常
    '---------------------------------------------------------------------------
    Public Function GetKaikakeZanGak(PI_SihskCd As String,
                                     PI_DenYmd As String,
                                     ByRef PO_Kin As Decimal,
                                     ByRef PO_ErrMsg As String,
                                     Optional PI_JogaiSirDataNo As Integer = 0,
                                     Optional PI_JogaiShaDataNo As Integer = 0,
                                     Optional PI_GetIkkatuZei As Boolean = True) As Integer

        ' Same two-step scheme as GetUrikakeZanGak on the supplier side: the opening payable
        ' ST_KAZN_KIN and its cut-off day from M64, plus the KAIK_* movement in R21_SIRSHA after
        ' that day.
        Dim intRet As Integer = -255
        Dim enmSqlRet As Com01Err
        Dim SBsql As New StringBuilder
        Dim dsData As DataSet = Nothing

        Dim ST_KAZN_YMD As String
        Dim ST_KAZN_KIN As Decimal

        Try

            PO_Kin = 0
            PO_ErrMsg = ""

            '支払先の残高情報から期首買掛金を取得
            dsData = New DataSet
            ' An Inv result from the supplier master gives return 0 and PO_Kin 0. Other non-Ok
            ' results give -255 with the master-read message.
            enmSqlRet = gcnnMain.ExecuteAdapter(MakeSql_SirskZan(PI_SihskCd), dsData, "")

            If enmSqlRet <> Com01Err.Ok Then

                If enmSqlRet = Com01Err.Inv Then
                    intRet = 0 '異常なしデータなし
                Else
                    PO_ErrMsg = "支払先残高ファイルの読み込みに失敗しました。(買掛残高の集計)"
                End If

                Exit Try
            End If
            '期首は一度しか取得しない
            ST_KAZN_YMD = CStr(dsData.Tables(0).Rows(0)("ST_KAZN_YMD")).Trim
            ' The cut-off day and amount are read as a pair from the first master row. They bound
            ' the movement query below.
            ST_KAZN_KIN = CDec(dsData.Tables(0).Rows(0)("ST_KAZN_KIN"))

            '
            '支払先の残高情報の締日以降の入出金を集計
            '
            SBsql.Length = 0
            SBsql.AppendLine("SELECT ")
            SBsql.AppendLine(" IsNull(SUM(CASE R21.DEN_BNR_CD ")   '支払先の累計金額を取得
            ' For purchase class 1 and class 9 the flag chooses KAIK_IKKATUZEI or KAIK_ZEI;
            ' payment class 3 always adds KAIK_ZEI.
            If PI_GetIkkatuZei Then
                SBsql.AppendLine("  WHEN '1' THEN (R21.KAIK_ZEIOFF + R21.KAIK_IKKATUZEI)　")
                SBsql.AppendLine("  WHEN '9' THEN (R21.KAIK_ZEIOFF + R21.KAIK_IKKATUZEI)　")
            Else
                SBsql.AppendLine("  WHEN '1' THEN (R21.KAIK_ZEIOFF + R21.KAIK_ZEI)　")
                SBsql.AppendLine("  WHEN '9' THEN (R21.KAIK_ZEIOFF + R21.KAIK_ZEI)　")
            End If
            SBsql.AppendLine("  WHEN '3' THEN (R21.KAIK_ZEIOFF + R21.KAIK_ZEI)　")
            SBsql.AppendLine("  ELSE 0 END) ,0) AS RUIKEI_KIN ")              '累計金額 2013/10/18 注）支払金額の貸借４科目はまだ対応していないため、現状のままとする
            SBsql.AppendLine("FROM ")
            SBsql.AppendLine(" R21_SIRSHA AS R21 ")
            SBsql.AppendLine(" LEFT JOIN C06_DENKU AS C06 ON ")
            SBsql.AppendLine("  C06.DENKU_CD = R21.DENKU_CD AND ")
            SBsql.AppendLine("  C06.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            SBsql.AppendLine("WHERE ")
            SBsql.AppendLine("  R21.SIHSK_CD = '" & SqlStr(PI_SihskCd) & "' AND ")    '支払先
            ' As on the receivable side, only slips after the master cut-off day are counted, and
            ' the optional upper limit below applies only when PI_DenYmd is not blank.
            SBsql.AppendLine(" R21.DEN_YMD > '" & SqlStr(ST_KAZN_YMD) & "' AND ")
            If PI_DenYmd.Trim <> "" Then
                SBsql.AppendLine(" R21.DEN_YMD <= '" & SqlStr(PI_DenYmd) & "' AND ")   '伝票の日付の末日以下である
            End If
            SBsql.AppendLine(" R21.KEIJO_FL = " & 1 & " AND ")    '計上済みのデータ
            '通過型消費税課税の時を考慮して請求額フラグ(C06.KAIK_FUGO)も参照する(2013/10/11)
            SBsql.AppendLine(" ((R21.DEN_BNR_CD ='1' AND C06.KAIK_FUGO <> " & 0 & ") OR ") '仕入支払金額データ
            SBsql.AppendLine("  (R21.DEN_BNR_CD ='3' AND C06.KAIK_FUGO <> " & 0 & ") OR ") '支払データ
            ' Class 1 and class 3 rows count only when C06.KAIK_FUGO is nonzero, while slip kinds
            ' 995 and 965 count regardless of that flag. A qualifying row whose class is not 1, 3
            ' or 9 adds 0 through ELSE.
            SBsql.AppendLine("  (R21.DENKU_CD ='995' OR R21.DENKU_CD ='965')) AND  ")   '買掛金決済は出金データでなく仕入支払データで発生する

            '除外データをSQL条件に追加
            If PI_JogaiSirDataNo <> 0 Then
                ' A nonzero purchase number removes both the class 1 rows and the 995/965 rows
                ' with that DATA_NO. A nonzero payment number removes only the class 3 rows with
                ' its DATA_NO.
                SBsql.AppendLine(" (NOT( ")
                SBsql.AppendLine("   R21.DEN_BNR_CD = '1' AND ")
                SBsql.AppendLine("   R21.DATA_NO = " & PI_JogaiSirDataNo & " ")
                SBsql.AppendLine(" )) AND ")
                SBsql.AppendLine(" (NOT( ")
                SBsql.AppendLine("   (R21.DENKU_CD = '995' OR R21.DENKU_CD ='965') AND ")
                SBsql.AppendLine("   R21.DATA_NO = " & PI_JogaiSirDataNo & " ")
                SBsql.AppendLine(" )) AND ")
            End If

            '除外データをSQL条件に追加
            If PI_JogaiShaDataNo <> 0 Then
                SBsql.AppendLine(" (NOT( ")
                SBsql.AppendLine("   R21.DEN_BNR_CD = '3' AND ")
                SBsql.AppendLine("   R21.DATA_NO = " & PI_JogaiShaDataNo & " ")
                SBsql.AppendLine(" )) AND ")
            End If

            ' The company condition closes the WHERE after the trailing ANDs of the optional
            ' blocks, so it must stay last.
            SBsql.AppendLine(" R21.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

            dsData = New DataSet
            enmSqlRet = gcnnMain.ExecuteAdapter(SBsql.ToString, dsData, "")
            If enmSqlRet <> Com01Err.Ok Then
                If enmSqlRet = Com01Err.Inv Then
                    intRet = 0 '異常なしデータなし
                Else
                    PO_ErrMsg = "仕入先仕入支払累計の読み込みに失敗しました。（買掛残高集計）"
                End If

                Exit Try
            End If

            With dsData.Tables(0).Rows(0)

                ' Payable = opening KAZN amount + movement; for example 4000 + 1500 gives 5500.
                PO_Kin = ST_KAZN_KIN + CDec(.Item("RUIKEI_KIN"))

            End With

            intRet = 0

        Catch ex As Exception
            '引数のエラーメッセージへスタックトレース情報を付けて返す
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            ' Same error text pattern as the other functions; intRet remains -255.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally

            Try
                If dsData IsNot Nothing Then
                    dsData.Dispose()
                    dsData = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

        Return intRet

    End Function 'GetKaikakeZanGak

    '---------------------------------------------------------------------------
    '　機能：未払残高取得
    ' 引数：(I) PI_SihskCd       : 支払先コード
    '      (I) PI_DenYmd        : 集計する伝票日付の上限
    '                          : 空白は、日付指定なし
    '      (O) PO_Kin           : 未払残高
    '      (O) PO_ErrMsg        : 処理結果メッセージ
    '      (I) PI_JogaiSirDataNo : 除外する仕入データ番号
    '      (I) PI_JogaiShaDataNo : 除外する支払データ番号
    '      (I) PI_GetIkkatuZei : True (一括税を請求に含める)｜False (一括税を請求に含めない)
    '戻り値： 0     : 正常終了
    '        -255  : システム異常
    '---------------------------------------------------------------------------
    Public Function GetMiharaiZanGak(PI_SihskCd As String,
                                     PI_DenYmd As String,
                                     ByRef PO_Kin As Decimal,
                                     ByRef PO_ErrMsg As String,
                                     Optional PI_JogaiSirDataNo As Integer = 0,
                                     Optional PI_JogaiShaDataNo As Integer = 0,
                                     Optional PI_GetIkkatuZei As Boolean = True) As Integer

        Dim intRet As Integer = -255
        Dim enmSqlRet As Com01Err
        Dim SBsql As New StringBuilder
        Dim dsData As DataSet = Nothing

        Dim ST_KAZN_YMD As String
        Dim ST_KAZN_KIN As Decimal

        Try

            PO_Kin = 0
            PO_ErrMsg = ""

            '支払先の残高情報から期首未払金を取得
            dsData = New DataSet
            ' The unpaid balance is read from the same supplier master as the payable balance,
            ' with the same -255/0 handling.
            enmSqlRet = gcnnMain.ExecuteAdapter(MakeSql_SirskZan(PI_SihskCd), dsData, "")

            If enmSqlRet <> Com01Err.Ok Then

                If enmSqlRet = Com01Err.Inv Then
                    intRet = 0 '異常なしデータなし
                Else
                    PO_ErrMsg = "支払先残高ファイルの読み込みに失敗しました。(買掛残高の集計)"
                End If

                Exit Try
            End If
            '期首は一度しか取得しない
            ST_KAZN_YMD = CStr(dsData.Tables(0).Rows(0)("ST_KAZN_YMD")).Trim
            ' The cut-off day is taken from ST_KAZN_YMD, the same day the payable balance uses,
            ' while the amount comes from ST_MIZN_KIN, so both balances sum movement from one
            ' common cut-off.
            ST_KAZN_KIN = CDec(dsData.Tables(0).Rows(0)("ST_MIZN_KIN"))

            '
            '支払先の残高情報の締日以降の入出金を集計
            '
            SBsql.Length = 0
            SBsql.AppendLine("SELECT ")
            SBsql.AppendLine(" IsNull(SUM(CASE R21.DEN_BNR_CD ")   '支払先の累計金額を取得
            ' Works like the payable query, but sums the MIHA_* columns of R21_SIRSHA. The flag
            ' again switches class 1 and 9 between MIHA_IKKATUZEI and MIHA_ZEI, and class 3 uses
            ' MIHA_ZEI.
            If PI_GetIkkatuZei Then
                SBsql.AppendLine("  WHEN '1' THEN (R21.MIHA_ZEIOFF + R21.MIHA_IKKATUZEI)　")
                SBsql.AppendLine("  WHEN '9' THEN (R21.MIHA_ZEIOFF + R21.MIHA_IKKATUZEI)　")
            Else
                SBsql.AppendLine("  WHEN '1' THEN (R21.MIHA_ZEIOFF + R21.MIHA_ZEI)　")
                SBsql.AppendLine("  WHEN '9' THEN (R21.MIHA_ZEIOFF + R21.MIHA_ZEI)　")
            End If
            ' Class 3 rows always use MIHA_ZEI whatever the flag; any other class that passes the
            ' WHERE adds 0.
            SBsql.AppendLine("  WHEN '3' THEN (R21.MIHA_ZEIOFF + R21.MIHA_ZEI)　")
            SBsql.AppendLine("  ELSE 0 END) ,0) AS RUIKEI_KIN ")              '累計金額
            SBsql.AppendLine("FROM ")
            SBsql.AppendLine(" R21_SIRSHA AS R21 ")
            SBsql.AppendLine(" LEFT JOIN C06_DENKU AS C06 ON ")
            SBsql.AppendLine("  C06.DENKU_CD = R21.DENKU_CD AND ")
            SBsql.AppendLine("  C06.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            SBsql.AppendLine("WHERE ")
            SBsql.AppendLine("  R21.SIHSK_CD = '" & SqlStr(PI_SihskCd) & "' AND ")    '支払先
            SBsql.AppendLine(" R21.DEN_YMD > '" & SqlStr(ST_KAZN_YMD) & "' AND ")
            If PI_DenYmd.Trim <> "" Then
                SBsql.AppendLine(" R21.DEN_YMD <= '" & SqlStr(PI_DenYmd) & "' AND ")   '伝票の日付の末日以下である
            End If
            SBsql.AppendLine(" R21.KEIJO_FL = " & 1 & " AND ")    '計上済みのデータ
            '通過型消費税課税の時を考慮して請求額フラグ(C06.KAIK_FUGO)も参照する(2013/10/11)
            SBsql.AppendLine(" ((R21.DEN_BNR_CD ='1' AND C06.KAIK_FUGO <> " & 0 & ") OR ")
            SBsql.AppendLine("  (R21.DEN_BNR_CD ='3' AND C06.KAIK_FUGO <> " & 0 & ") OR ")
            ' The row filter still tests C06.KAIK_FUGO for classes 1 and 3, while the slip kinds
            ' taken regardless of that flag here are 997 and 965.
            SBsql.AppendLine("  (R21.DENKU_CD ='997' OR R21.DENKU_CD ='965')) AND  ")

            '除外データをSQL条件に追加
            If PI_JogaiSirDataNo <> 0 Then
                ' The exclusion blocks mirror the filter above: the purchase number removes class
                ' 1 and 997/965 rows with that DATA_NO, and the payment number removes class 3
                ' rows.
                SBsql.AppendLine(" (NOT( ")
                SBsql.AppendLine("   R21.DEN_BNR_CD = '1' AND ")
                SBsql.AppendLine("   R21.DATA_NO = " & PI_JogaiSirDataNo & " ")
                SBsql.AppendLine(" )) AND ")
                SBsql.AppendLine(" (NOT( ")
                SBsql.AppendLine("   (R21.DENKU_CD = '997' OR R21.DENKU_CD ='965') AND ")
                SBsql.AppendLine("   R21.DATA_NO = " & PI_JogaiSirDataNo & " ")
                SBsql.AppendLine(" )) AND ")
            End If

            '除外データをSQL条件に追加
            If PI_JogaiShaDataNo <> 0 Then
                SBsql.AppendLine(" (NOT( ")
                SBsql.AppendLine("   R21.DEN_BNR_CD = '3' AND ")
                SBsql.AppendLine("   R21.DATA_NO = " & PI_JogaiShaDataNo & " ")
                SBsql.AppendLine(" )) AND ")
            End If

            SBsql.AppendLine(" R21.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

            dsData = New DataSet
            enmSqlRet = gcnnMain.ExecuteAdapter(SBsql.ToString, dsData, "")
            If enmSqlRet <> Com01Err.Ok Then
                If enmSqlRet = Com01Err.Inv Then
                    intRet = 0 '異常なしデータなし
                Else
                    PO_ErrMsg = "仕入先仕入支払累計の読み込みに失敗しました。（未払残高集計）"
                End If

                Exit Try
            End If

            With dsData.Tables(0).Rows(0)

                ' Unpaid balance = ST_MIZN_KIN + the MIHA movement after the shared cut-off day.
                PO_Kin = ST_KAZN_KIN + CDec(.Item("RUIKEI_KIN"))

            End With

            intRet = 0

        Catch ex As Exception
            '引数のエラーメッセージへスタックトレース情報を付けて返す
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally

            Try
                If dsData IsNot Nothing Then
                    dsData.Dispose()
                    dsData = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

        Return intRet

    End Function 'GetMiharaiZanGak

    '---------------------------------------------------------------------------
    '　機能：未落受手
    '引数：(I) PI_SeqskCd        : 請求先コード
    '      (I) PI_DenYmd         : 手形期日の下限
    '                           :  空白は、日付指定なし
    '      (O) PO_Kin            : 未落受手額
    '      (O) PO_ErrMsg         : 処理結果メッセージ
    '      (I) PI_JogaiNykDataNo : 激単等案件により除外する入金データ番号
    '戻り値：0     : 正常終了
    '       -255  : システム異常
    '---------------------------------------------------------------------------
    Public Function GetMiotiUketeGak2(PI_SeqskCd As String, _
                                      PI_DenYmd As String, _
                                      ByRef PO_Kin As Decimal, _
                                      ByRef PO_ErrMsg As String, _
                                      Optional PI_JogaiNykDataNo As Integer = 0) As Integer

        ' Makes one query: it sums body amounts D72.KIN of receipt slips for the billing code
        ' whose body slip kind is 614, 61D or 61F and whose due date TEG_YMD is on or after
        ' PI_DenYmd. No opening balance is involved.
        Dim intRet As Integer = -255
        Dim enmSqlRet As Com01Err
        Dim SBsql As New StringBuilder
        Dim dsData As DataSet = Nothing

        Try

            PO_Kin = 0
            PO_ErrMsg = ""

            SBsql.Length = 0
            SBsql.AppendLine("SELECT ")
            ' ISNULL around the SUM gives 0 when nothing matches, so a missing match still reads
            ' as a row with KIN 0.
            SBsql.AppendLine(" ISNULL(SUM(D72.KIN), 0) AS KIN ")
            SBsql.AppendLine("FROM ")
            SBsql.AppendLine(" D71_NYUKN_HD AS D71 ")
            ' Although the join is LEFT, the WHERE tests D72 columns, so a header with no body
            ' rows drops out; in effect only matched header-body pairs are summed.
            SBsql.AppendLine(" LEFT JOIN D72_NYUKN_BD AS D72 ON ")
            SBsql.AppendLine("  D71.DATA_NO = D72.DATA_NO AND ")
            SBsql.AppendLine("  D71.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            SBsql.AppendLine("WHERE ")
            SBsql.AppendLine(" D71.SEQSK_CD = '" & SqlStr(PI_SeqskCd) & "' AND ")
            ' Only these three body slip kinds are counted. Other receipt lines on the same header
            ' do not count.
            SBsql.AppendLine(" (D72.DENKU_CD = '614' OR ")   '受取手形
            SBsql.AppendLine("  D72.DENKU_CD = '61D' OR ")   '受取小切手
            SBsql.AppendLine("  D72.DENKU_CD = '61F') AND ") '決済社債
            ' The date acts as a lower bound here: bills due on or after it are still outstanding.
            ' A blank date includes every due date.
            If PI_DenYmd.Trim <> "" Then
                SBsql.AppendLine(" D72.TEG_YMD >= '" & SqlStr(PI_DenYmd) & "' AND ")
            End If
            '除外データをSQL条件に追加
            If PI_JogaiNykDataNo <> 0 Then
                ' The exclusion works by header DATA_NO, so every body line of that receipt slip
                ' is dropped. Zero means no exclusion.
                SBsql.AppendLine(" D71.DATA_NO <> " & PI_JogaiNykDataNo & " AND ")
            End If
            SBsql.AppendLine(" D71.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

            '未落受手を集計取得
            dsData = New DataSet
            enmSqlRet = gcnnMain.ExecuteAdapter(SBsql.ToString, dsData, "")
            If enmSqlRet <> Com01Err.Ok Then
                If enmSqlRet = Com01Err.Inv Then
                    intRet = 0 '異常なしデータなし
                Else
                    PO_ErrMsg = "入金データの読み込みに失敗しました。"
                End If

                Exit Try
            End If

            ' With Ok, the single aggregate row is read. An Inv result instead returns 0 with
            ' PO_Kin left at 0.
            PO_Kin = CDec(dsData.Tables(0).Rows(0)("KIN"))

            intRet = 0

        Catch ex As Exception
            '引数のエラーメッセージへスタックトレース情報を付けて返す
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally

            Try
                If dsData IsNot Nothing Then
                    dsData.Dispose()
                    dsData = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

        Return intRet

    End Function 'GetMiotiUketeGak2

    '---------------------------------------------------------------------------
    '　機能：未落支手
    '引数：(I) PI_SihskCd        : 支払先コード
    '      (I) PI_DenYmd         : 手形期日の下限
    '                           :  空白は、日付指定なし
    '     (O) PO_Kin             : 未落支手額
    '     (O) PO_ErrMsg          : 処理結果メッセージ
    '      (I) PI_JogaiShaDataNo : 激単等案件により除外する支払データ番号
    '戻り値：0     : 正常終了
    '       -255  : システム異常
    '---------------------------------------------------------------------------
    Public Function GetMiotiSiteGak2(PI_SihskCd As String, _
                                     PI_DenYmd As String, _
                                     ByRef PO_Kin As Decimal, _
                                     ByRef PO_ErrMsg As String, _
                                     Optional PI_JogaiShaDataNo As Integer = 0) As Integer


        ' Supplier counterpart of GetMiotiUketeGak2: it sums the D82 amounts of payment slips for
        ' the supplier whose body slip kind is 314 and whose due date is on or after PI_DenYmd.
        Dim intRet As Integer = -255
        Dim enmSqlRet As Com01Err
        Dim SBsql As New StringBuilder
        Dim dsData As DataSet = Nothing

        Try

            PO_Kin = 0
            PO_ErrMsg = ""

            SBsql.Length = 0
            SBsql.AppendLine("SELECT ")
            ' The ISNULL around the SUM turns an empty match into 0, so Rows(0) is present
            ' whenever the query reports Ok.
            SBsql.AppendLine(" ISNULL(SUM(D82.KIN), 0) AS KIN ")
            SBsql.AppendLine("FROM ")
            SBsql.AppendLine(" D81_SHA_HD AS D81 ")
            SBsql.AppendLine(" LEFT JOIN D82_SHA_BD AS D82 ON ")
            SBsql.AppendLine("  D81.DATA_NO = D82.DATA_NO AND ")
            SBsql.AppendLine("  D81.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            SBsql.AppendLine("WHERE ")
            SBsql.AppendLine(" D81.SIHSK_CD = '" & SqlStr(PI_SihskCd) & "' AND ")
            ' Only body slip kind 314 is counted. As with the received bills, the WHERE on D82
            ' columns makes the LEFT JOIN act as a matched join.
            SBsql.AppendLine(" D82.DENKU_CD = '314' AND ") '支払手形
            If PI_DenYmd.Trim <> "" Then
                ' A blank date gives no due-date bound, so every paid bill of kind 314 for the
                ' supplier is counted.
                SBsql.AppendLine(" D82.TEG_YMD >= '" & SqlStr(PI_DenYmd) & "' AND ")
            End If
            '除外データをSQL条件に追加
            If PI_JogaiShaDataNo <> 0 Then
                ' A nonzero payment number removes that whole payment slip by header DATA_NO.
                SBsql.AppendLine(" D81.DATA_NO <> " & PI_JogaiShaDataNo & " AND ")
            End If
            SBsql.AppendLine(" D81.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

            '未落支手を集計取得
            dsData = New DataSet
            enmSqlRet = gcnnMain.ExecuteAdapter(SBsql.ToString, dsData, "")
            If enmSqlRet <> Com01Err.Ok Then
                If enmSqlRet = Com01Err.Inv Then
                    intRet = 0 '異常なしデータなし
                Else
                    PO_ErrMsg = "支払データの読み込みに失敗しました。"
                End If

                Exit Try
            End If

            ' Read only on Ok; other outcomes leave PO_Kin at its cleared 0.
            PO_Kin = CDec(dsData.Tables(0).Rows(0)("KIN"))

            intRet = 0

        Catch ex As Exception
            '引数のエラーメッセージへスタックトレース情報を付けて返す
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally

            Try
                If dsData IsNot Nothing Then
                    dsData.Dispose()
                    dsData = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

        Return intRet

    End Function 'GetMiotiSiteGak2

    '---------------------------------------------------------------------------
    '　機能：前受残高取得
    '引数：(I) PI_SeqskCd      : 請求先コード
    '      (I) PI_DenYmd       : 集計する伝票日付の上限
    '                          :  空白は、日付指定なし
    '      (O) PO_Kin          : 前受残高
    '      (O) PO_ErrMsg       : 処理結果メッセージ
    '      (I) PI_JogaiUriDataNo  : 激単等案件により除外する売上データ番号
    '      (I) PI_JogaiNykDataNo  : 激単等案件により除外する入金データ番号
    '      (I) PI_GetIkkatuZei : true (一括税を請求に含める)｜false (一括税を請求に含めない)
    '戻り値：0     : 正常終了
    '       -255  : システム異常
    '---------------------------------------------------------------------------
    Public Function GetMaeukeZanGak(PI_SeqskCd As String, _
                                    PI_DenYmd As String, _
                                    ByRef PO_Kin As Decimal, _
                                    ByRef PO_ErrMsg As String, _
                                    Optional PI_JogaiUriDataNo As Integer = 0, _
                                    Optional PI_JogaiNykDataNo As Integer = 0, _
                                    Optional PI_GetIkkatuZei As Boolean = True) As Integer

        Dim intRet As Integer = -255
        Dim enmSqlRet As Com01Err
        Dim SBsql As New StringBuilder
        Dim dsData As DataSet = Nothing

        Dim ST_MAZN_YMD As String
        Dim ST_MAZN_KIN As Decimal

        Try

            PO_Kin = 0
            PO_ErrMsg = ""

            '請求先の残高情報から期首前受金を取得
            dsData = New DataSet
            ' The opening advance-receipt figures come from the same customer master as the
            ' receivable, but from the ST_MAZN pair, and the movement comes from R14_URINYUKNMAE
            ' instead of R11.
            enmSqlRet = gcnnMain.ExecuteAdapter(MakeSql_TokskZan(PI_SeqskCd), dsData, "")

            If enmSqlRet <> Com01Err.Ok Then

                If enmSqlRet = Com01Err.Inv Then
                    intRet = 0 '異常なしデータなし
                Else
                    PO_ErrMsg = "請求先残高ファイルの読み込みに失敗しました。(前受残高の集計)"
                End If

                Exit Try
            End If
            '期首は一度しか取得しない
            ST_MAZN_YMD = CStr(dsData.Tables(0).Rows(0)("ST_MAZN_YMD")).Trim
            ' The advance-receipt cut-off day can differ from the receivable one, so the movement
            ' window below starts at ST_MAZN_YMD.
            ST_MAZN_KIN = CDec(dsData.Tables(0).Rows(0)("ST_MAZN_KIN"))

            '
            '請求先の残高情報の締日以降の入出金を集計
            '
            SBsql.Length = 0
            SBsql.AppendLine("SELECT ")                                   '請求先の累計金額を取得
            SBsql.AppendLine(" IsNull(SUM(CASE R14.DEN_BNR_CD ")
            ' The same tax choice as the receivable: classes 5 and 9 follow the flag, and class 6
            ' always uses ZEI.
            If PI_GetIkkatuZei Then
                SBsql.AppendLine("  WHEN '5' THEN (R14.ZEIOFF + R14.IKKATUZEI)　")
                SBsql.AppendLine("  WHEN '9' THEN (R14.ZEIOFF + R14.IKKATUZEI)　")
            Else
                SBsql.AppendLine("  WHEN '5' THEN (R14.ZEIOFF + R14.ZEI)　")
                SBsql.AppendLine("  WHEN '9' THEN (R14.ZEIOFF + R14.ZEI)　")
            End If
            SBsql.AppendLine("  WHEN '6' THEN (R14.ZEIOFF + R14.ZEI)　")
            SBsql.AppendLine("  ELSE 0 END) ,0) AS RUIKEI_KIN ")            '累計金額
            SBsql.AppendLine("FROM ")
            ' Every column used in this query (ZEIOFF, ZEI, IKKATUZEI, DEN_BNR_CD, DENKU_CD,
            ' DATA_NO, KEIJO_FL) is read from the R14 alias, so the filters work on this table
            ' alone.
            SBsql.AppendLine(" R14_URINYUKNMAE AS R14 ")    '得意先売上入金累計

            SBsql.AppendLine(" LEFT JOIN C06_DENKU AS C06 ON ")
            SBsql.AppendLine("  C06.DENKU_CD = R14.DENKU_CD AND ")
            SBsql.AppendLine("  C06.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

            SBsql.AppendLine("WHERE ")
            SBsql.AppendLine("  R14.SEQSK_CD = '" & SqlStr(PI_SeqskCd) & "' AND ")    '請求先
            SBsql.AppendLine(" R14.DEN_YMD > '" & SqlStr(ST_MAZN_YMD) & "' AND ")   '請求先の残高情報の締日より大きい
            If PI_DenYmd.Trim <> "" Then
                SBsql.AppendLine(" R14.DEN_YMD <= '" & SqlStr(PI_DenYmd) & "' AND ")   '伝票の日付が集計月の末日以下である
            End If
            SBsql.AppendLine(" R14.KEIJO_FL = " & 1 & " AND ")     '計上済みのデータ
            '通過型消費税課税の時を考慮して請求額フラグ(C06.MUKE_FUGO)も参照する(2013/10/11)
            SBsql.AppendLine(" ((R14.DEN_BNR_CD ='5' AND C06.MUKE_FUGO <> " & 0 & ") OR ") '売上金額データ
            SBsql.AppendLine("  (R14.DEN_BNR_CD ='6' AND C06.MUKE_FUGO <> " & 0 & ") OR ") '入金データ
            ' Classes 5 and 6 count when C06.MUKE_FUGO is nonzero; slip kinds 992 and 981 count
            ' regardless. The sales-number exclusion removes class 5 and 992/981 rows with that
            ' DATA_NO, and the receipt number removes class 6 rows.
            SBsql.AppendLine("  (R14.DENKU_CD ='992' OR R14.DENKU_CD = '981')) AND  ")   '前受金回収は売上金額データにて行われる

            '除外データをSQL条件に追加
            If PI_JogaiUriDataNo <> 0 Then
                SBsql.AppendLine(" (NOT( ")
                SBsql.AppendLine("   R14.DEN_BNR_CD = '5' AND ")
                SBsql.AppendLine("   R14.DATA_NO = " & PI_JogaiUriDataNo & " ")
                SBsql.AppendLine(" )) AND ")
                SBsql.AppendLine(" (NOT( ")
                SBsql.AppendLine("   (R14.DENKU_CD = '992' OR R14.DENKU_CD = '981') AND ")
                SBsql.AppendLine("   R14.DATA_NO = " & PI_JogaiUriDataNo & " ")
                SBsql.AppendLine(" )) AND ")
            End If

            '除外データをSQL条件に追加
            If PI_JogaiNykDataNo <> 0 Then
                SBsql.AppendLine(" (NOT( ")
                SBsql.AppendLine("   R14.DEN_BNR_CD = '6' AND ")
                SBsql.AppendLine("   R14.DATA_NO = " & PI_JogaiNykDataNo & " ")
                SBsql.AppendLine(" )) AND ")
            End If

            SBsql.AppendLine(" R14.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")


            dsData = New DataSet
            enmSqlRet = gcnnMain.ExecuteAdapter(SBsql.ToString, dsData, "")
            If enmSqlRet <> Com01Err.Ok Then
                If enmSqlRet = Com01Err.Inv Then
                    intRet = 0 '異常なしデータなし
                Else
                    PO_ErrMsg = "得意先売上入金累計の読み込みに失敗しました。（前受金集計）"
                End If

                Exit Try
            End If

            With dsData.Tables(0).Rows(0)

                ' Advance receipts = ST_MAZN_KIN + summed R14 movement after ST_MAZN_YMD, up to
                ' PI_DenYmd when one is given.
                PO_Kin = ST_MAZN_KIN + CDec(.Item("RUIKEI_KIN"))

            End With

            intRet = 0

        Catch ex As Exception
            '引数のエラーメッセージへスタックトレース情報を付けて返す
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally

            Try
                If dsData IsNot Nothing Then
                    dsData.Dispose()
                    dsData = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

        Return intRet

    End Function 'GetMaeukeZanGak

    '---------------------------------------------------------------------------
    '　機能：前払残高取得
    '引数：(I) PI_SihskCd      : 支払先コード
    '      (I) PI_DenYmd       : 集計する伝票日付の上限
    '                          :  空白は、日付指定なし
    '      (O) PO_Kin          : 前払残高
    '      (O) PO_ErrMsg       : 処理結果メッセージ
    '      (I) PI_JogaiSirDataNo     : 激単等案件により除外する仕入データ番号
    '      (I) PI_JogaiShaDataNo     : 激単等案件により除外する支払データ番号
    '      (I) PI_GetIkkatuZei : True 一括税を請求に含める｜false 一括税を請求に含めない
    '戻り値：0     : 正常終了
    '       -255  : システム異常
    '---------------------------------------------------------------------------
    Public Function GetMaeharaiZanGak(PI_SihskCd As String, _
                                     PI_DenYmd As String, _
                                     ByRef PO_Kin As Decimal, _
                                     ByRef PO_ErrMsg As String, _
                                     Optional PI_JogaiSirDataNo As Integer = 0, _
                                     Optional PI_JogaiShaDataNo As Integer = 0, _
                                     Optional PI_GetIkkatuZei As Boolean = True) As Integer

        Dim intRet As Integer = -255
        Dim enmSqlRet As Com01Err
        Dim SBsql As New StringBuilder
        Dim dsData As DataSet = Nothing

        Dim ST_MAZN_YMD As String
        Dim ST_MAZN_KIN As Decimal

        Try

            PO_Kin = 0
            PO_ErrMsg = ""

            ' Supplier-side mirror of GetMaeukeZanGak: the opening prepayment from M64 plus the
            ' movement in R24_SIRSHAMAE.
            SBsql.Length = 0

            '支払先の残高情報から期首前払金を取得
            dsData = New DataSet
            ' An Inv result from the supplier master returns 0 with PO_Kin 0; any other failure
            ' returns -255 with the prepayment message.
            enmSqlRet = gcnnMain.ExecuteAdapter(MakeSql_SirskZan(PI_SihskCd), dsData, "")

            If enmSqlRet <> Com01Err.Ok Then

                If enmSqlRet = Com01Err.Inv Then
                    intRet = 0 '異常なしデータなし
                Else
                    PO_ErrMsg = "支払先残高ファイルの読み込みに失敗しました。(前払残高の集計)"
                End If

                Exit Try
            End If
            '期首は一度しか取得しない
            ST_MAZN_YMD = CStr(dsData.Tables(0).Rows(0)("ST_MAZN_YMD")).Trim
            ' Uses the ST_MAZN pair of the supplier master, whose cut-off day may differ from
            ' ST_KAZN_YMD used by the payable and unpaid balances.
            ST_MAZN_KIN = CDec(dsData.Tables(0).Rows(0)("ST_MAZN_KIN"))

            '
            '支払先の残高情報の締日以降の入出金を集計
            '
            SBsql.Length = 0
            SBsql.AppendLine("SELECT ")
            SBsql.AppendLine(" IsNull(SUM(CASE R24.DEN_BNR_CD ")   '支払先の累計金額を取得
            If PI_GetIkkatuZei Then
                SBsql.AppendLine("  WHEN '1' THEN (R24.ZEIOFF + R24.IKKATUZEI)　")
                SBsql.AppendLine("  WHEN '9' THEN (R24.ZEIOFF + R24.IKKATUZEI)　")
            Else
                SBsql.AppendLine("  WHEN '1' THEN (R24.ZEIOFF + R24.ZEI)　")
                SBsql.AppendLine("  WHEN '9' THEN (R24.ZEIOFF + R24.ZEI)　")
            End If
            SBsql.AppendLine("  WHEN '3' THEN (R24.ZEIOFF + R24.ZEI)　")
            SBsql.AppendLine("  ELSE 0 END) ,0) AS RUIKEI_KIN ")              '累計金額
            SBsql.AppendLine("FROM ")
            ' Classes 1 and 9 take ZEIOFF plus IKKATUZEI or ZEI as the flag chooses, and class 3
            ' always takes ZEI, all from R24.
            SBsql.AppendLine(" R24_SIRSHAMAE AS R24 ")
            SBsql.AppendLine(" LEFT JOIN C06_DENKU AS C06 ON ")
            SBsql.AppendLine("  C06.DENKU_CD = R24.DENKU_CD AND ")
            SBsql.AppendLine("  C06.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            SBsql.AppendLine("WHERE ")
            SBsql.AppendLine("  R24.SIHSK_CD = '" & SqlStr(PI_SihskCd) & "' AND ")    '支払先
            SBsql.AppendLine(" R24.DEN_YMD > '" & SqlStr(ST_MAZN_YMD) & "' AND ")
            If PI_DenYmd.Trim <> "" Then
                SBsql.AppendLine(" R24.DEN_YMD <= '" & SqlStr(PI_DenYmd) & "' AND ")   '伝票の日付の末日以下である
            End If
            SBsql.AppendLine(" R24.KEIJO_FL = " & 1 & " AND ")    '計上済みのデータ
            '通過型消費税課税の時を考慮して請求額フラグ(C06.MHAR_FUGO)も参照する(2013/10/11)
            SBsql.AppendLine(" ((R24.DEN_BNR_CD ='1' AND C06.MHAR_FUGO <> " & 0 & ") OR ")  '仕入支払金額データ
            SBsql.AppendLine("  (R24.DEN_BNR_CD ='3' AND C06.MHAR_FUGO <> " & 0 & ") OR ")  '支払データ
            ' Classes 1 and 3 count only when C06.MHAR_FUGO is nonzero; slip kinds 996 and 992
            ' count regardless. The exclusion blocks below drop class 1 and 996/992 rows for the
            ' purchase number, and class 3 rows for the payment number.
            SBsql.AppendLine("  (R24.DENKU_CD ='996' OR R24.DENKU_CD ='992')) AND  ")  '前払金決済は仕入支払データにて計上(2013/10/17)

            '除外データをSQL条件に追加
            If PI_JogaiSirDataNo <> 0 Then
                SBsql.AppendLine(" (NOT( ")
                SBsql.AppendLine("   R24.DEN_BNR_CD = '1' AND ")
                SBsql.AppendLine("   R24.DATA_NO = " & PI_JogaiSirDataNo & " ")
                SBsql.AppendLine(" )) AND ")
                SBsql.AppendLine(" (NOT( ")
                SBsql.AppendLine("  (R24.DENKU_CD = '996' OR R24.DENKU_CD ='992') AND ")
                SBsql.AppendLine("   R24.DATA_NO = " & PI_JogaiSirDataNo & " ")
                SBsql.AppendLine(" )) AND ")
            End If

            '除外データをSQL条件に追加
            If PI_JogaiShaDataNo <> 0 Then
                SBsql.AppendLine(" (NOT( ")
                SBsql.AppendLine("   R24.DEN_BNR_CD = '3' AND ")
                SBsql.AppendLine("   R24.DATA_NO = " & PI_JogaiShaDataNo & " ")
                SBsql.AppendLine(" )) AND ")
            End If

            SBsql.AppendLine(" R24.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")



            dsData = New DataSet
            enmSqlRet = gcnnMain.ExecuteAdapter(SBsql.ToString, dsData, "")
            If enmSqlRet <> Com01Err.Ok Then
                If enmSqlRet = Com01Err.Inv Then
                    intRet = 0 '異常なしデータなし
                Else
                    PO_ErrMsg = "仕入先仕入支払累計の読み込みに失敗しました。（前払残高集計）"
                End If

                Exit Try
            End If

            With dsData.Tables(0).Rows(0)

                ' Prepayment = ST_MAZN_KIN + the R24 movement after its cut-off day; for example
                ' 2000 + (-500) gives 1500.
                PO_Kin = ST_MAZN_KIN + CDec(.Item("RUIKEI_KIN"))

            End With

            intRet = 0

        Catch ex As Exception
            '引数のエラーメッセージへスタックトレース情報を付けて返す
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally

            Try
                If dsData IsNot Nothing Then
                    dsData.Dispose()
                    dsData = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

        Return intRet

    End Function 'GetMaeharaiZanGak

    '------------------------------------------------------------------------------------------
    '　機能：受注残高集計 
    '引数：(I) PI_SeqskCd              ：請求先コード
    '      (I) PI_TaxHsuFl             :　消費税表示区分フラグ
    '      (O) PO_NotMyJyuZan          ：自データ以外のすべての未出荷の受注金額
    '      (O) PO_MyJyuZan             ：自データの未出荷の受注金額
    '      (O) PO_JyuKin               ：自データの受注金額
    '      (O) PO_ErrMsg               ：処理結果メッセージ
    '      (I) PI_JDataNo              : 自データの受注番号
    '再帰処理 しない
    '戻り値：0     : 正常終了
    '      -255   : システム異常
    '------------------------------------------------------------------------------------------
    Public Function GetJyuZanGak(PI_SeqskCd As String, _
                                 PI_TaxHsuFl As FKDef.genmTaxHsuFl, _
                                 ByRef PO_NotMyJyuZan As Decimal, _
                                 ByRef PO_MyJyuZan As Decimal, _
                                 ByRef PO_JyuKin As Decimal, _
                                 ByRef PO_ErrMsg As String, _
                                 Optional PI_JDataNo As Integer = 0) As Integer
        ' Returns three figures for a billing code: the open order amount of all other orders, the
        ' open amount of the order PI_JDataNo, and that order's full amount. Orders belong to a
        ' billing code through M32_TOKSK, which maps each order's customer to its SEQSK_CD.
        Dim intRet As Integer = -255
        Dim enmSqlRet As Com01Err
        Dim SBsql As New StringBuilder
        Dim dsData As DataSet = Nothing

        Try

            ' PO_JyuKin is not cleared here; it is written only when the last query succeeds.
            PO_NotMyJyuZan = 0  '自データ以外のすべての未出荷の受注金額
            PO_MyJyuZan = 0     '自データの未出荷の受注金額 (適用tax無し の場合に使用)
            PO_ErrMsg = ""

            ' Pass 0 sums every order except PI_JDataNo and stores the result in PO_NotMyJyuZan.
            ' Pass 1 sums only PI_JDataNo and stores it in PO_MyJyuZan. Both passes build the same
            ' SQL except for the order-number condition.
            For lngIX As Integer = 0 To 1 '一回目は自データ以外
                SBsql.Length = 0

                ' With no own order (0), pass 1 is skipped and PO_MyJyuZan stays 0. Pass 0 then
                ' covers every order with a number other than 0.
                If PI_JDataNo = 0 AndAlso lngIX = 1 Then
                    Exit For
                End If

                SBsql.AppendLine("SELECT ")
                ' The outer query adds the two UNION ALL branches: fully unshipped lines give
                ' ALL_ZAN_KIN and partly shipped lines give ITIBU_ZAN_KIN. Each row fills only one
                ' of the two columns, so each line counts once.
                SBsql.AppendLine("ISNULL(SUM(A.ALL_ZAN_KIN + A.ITIBU_ZAN_KIN),0) AS JYU_ZAN ") '受注残高マイナスなし 
                SBsql.AppendLine("FROM ")
                SBsql.AppendLine("(  ")

                '=========================================================================
                '■   一度も出荷していない受注データ
                '=========================================================================
                SBsql.AppendLine(" -- 未出荷集計 =====================================")
                SBsql.AppendLine("SELECT ")
                ' A line never shipped (SYUKKA_FL 0) counts at its stored full amount, ZEIOFF +
                ' ZEI, with no recalculation.
                SBsql.AppendLine(" (D07.ZEIOFF + D07.ZEI) AS ALL_ZAN_KIN, ")
                SBsql.AppendLine(" 0 AS ITIBU_ZAN_KIN ")
                SBsql.AppendLine("FROM ")
                SBsql.AppendLine(" D07_JYU_BD AS D07 ")
                SBsql.AppendLine("WHERE ")
                ' SYUKKA_FL 0 marks the unshipped branch and 2 marks the partly shipped branch.
                ' Lines with any other flag value are in neither branch and add nothing.
                SBsql.AppendLine(" D07.SYUKKA_FL = " & 0 & "  AND ")
                SBsql.AppendLine(" JDATA_NO IN ( ")
                SBsql.AppendLine(" ----------------------------------------　サブクエリ ")
                SBsql.AppendLine(" SELECT D06.JDATA_NO ")
                SBsql.AppendLine(" FROM ")
                SBsql.AppendLine("  D06_JYU_HD AS D06 ")
                SBsql.AppendLine("  LEFT JOIN M32_TOKSK AS M32 ON ")
                SBsql.AppendLine("    M32.TOKSK_CD = D06.TOKSK_CD AND M32.KAISYA_CD ='" & SqlStr(gstrKaiCd) & "' ")
                SBsql.AppendLine(" WHERE  ")
                ' The order-number condition differs between the passes. In pass 0, the <> test
                ' with PI_JDataNo 0 matches every order except number 0.
                If lngIX = 0 Then
                    '自データNo以外の全ての未出荷   
                    SBsql.AppendLine("  D06.JDATA_NO <> " & PI_JDataNo & " AND ")
                Else
                    '自データNoに該当
                    SBsql.AppendLine("  D06.JDATA_NO = " & PI_JDataNo & " AND ")
                End If
                SBsql.AppendLine("  M32.SEQSK_CD = '" & SqlStr(PI_SeqskCd) & "' AND ")
                SBsql.AppendLine("  D06.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
                SBsql.AppendLine(" -------------------　")
                SBsql.AppendLine(" ) AND ")
                SBsql.AppendLine(" D07.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
                SBsql.AppendLine("")
                SBsql.AppendLine(" -- 一部出荷集計 =====================================")
                SBsql.AppendLine("")
                ' UNION ALL keeps duplicate rows, so two lines with equal amounts are both
                ' counted; a plain UNION would merge them.
                SBsql.AppendLine("UNION ALL ")
                SBsql.AppendLine("")

                '=========================================================================
                '■   一部出荷している受注データ
                '=========================================================================
                SBsql.AppendLine("SELECT ")
                SBsql.AppendLine(" 0 AS ALL_ZAN_KIN, ")
                SBsql.AppendLine(" IsNull(")
                SBsql.AppendLine(" (CASE ")
                ' Orders whose TAX_PROC_FL is 2 or 9 use the remaining amount without tax. All
                ' others add tax at ZEIRIT percent.
                SBsql.AppendLine("  WHEN (D06.TAX_PROC_FL IN (" & 2 & "," & 9 & ")) THEN ")
                SBsql.AppendLine("    (D07.SUR - D08_SUM.URI_SUR) * D07.TANKA ")
                SBsql.AppendLine("  ELSE ")
                ' Remaining amount = (ordered SUR - shipped URI_SUR) × TANKA, plus tax for the
                ' other tax modes. For example SUR 10, shipped 4, TANKA 100 and ZEIRIT 10 give 600
                ' + 60 = 660, or 600 when TAX_PROC_FL is 2.
                SBsql.AppendLine("    ( ((D07.SUR - D08_SUM.URI_SUR) * D07.TANKA) + ")
                SBsql.AppendLine("      ((D07.SUR - D08_SUM.URI_SUR) * D07.TANKA) * D07.ZEIRIT / 100) ")
                ' When the header has no partly shipped line, or a line has no shipment total, the
                ' LEFT JOINs give NULL and IsNull turns the row into 0.
                SBsql.AppendLine("  END) , 0) AS ITIBU_ZAN_KIN ")
                SBsql.AppendLine("FROM ")
                SBsql.AppendLine(" ( ")
                SBsql.AppendLine(" ----------------------------------------　サブクエリ 受注ヘッダ ")
                SBsql.AppendLine(" SELECT D06.JDATA_NO, D06.TAX_PROC_FL  ")
                SBsql.AppendLine(" FROM ")
                SBsql.AppendLine("  D06_JYU_HD AS D06 ")
                SBsql.AppendLine("  LEFT JOIN M32_TOKSK AS M32 ON ")
                SBsql.AppendLine("    M32.TOKSK_CD = D06.TOKSK_CD AND M32.KAISYA_CD ='" & SqlStr(gstrKaiCd) & "' ")
                SBsql.AppendLine(" WHERE ")
                If lngIX = 0 Then
                    '自データNo以外の全ての未出荷   
                    SBsql.AppendLine("  D06.JDATA_NO <> " & PI_JDataNo & " AND ")
                Else
                    '自データNoに該当
                    SBsql.AppendLine("  D06.JDATA_NO = " & PI_JDataNo & " AND ")
                End If
                SBsql.AppendLine("  M32.SEQSK_CD = '" & SqlStr(PI_SeqskCd) & "' AND ")
                SBsql.AppendLine("  D06.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
                SBsql.AppendLine(" -------------------　")
                SBsql.AppendLine(" ) AS D06 ")
                SBsql.AppendLine("")
                SBsql.AppendLine(" LEFT JOIN ( ")
                SBsql.AppendLine(" ----------------------------------------　サブクエリ 受注ボディ ")
                SBsql.AppendLine(" SELECT JDATA_NO, JMEI_SEQ, SUR, TANKA, ZEIRIT FROM ")
                SBsql.AppendLine("  D07_JYU_BD ")
                SBsql.AppendLine(" WHERE ")
                ' The body subquery keeps only partly shipped lines (SYUKKA_FL 2) of the company.
                ' They join to the selected headers by JDATA_NO alone.
                SBsql.AppendLine("  SYUKKA_FL = " & 2 & "  AND ")
                SBsql.AppendLine("  KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
                SBsql.AppendLine(" -------------------　")
                SBsql.AppendLine(" ) AS D07 ")
                SBsql.AppendLine(" ON ")
                SBsql.AppendLine(" D07.JDATA_NO = D06.JDATA_NO ")
                SBsql.AppendLine("")
                SBsql.AppendLine(" LEFT JOIN ( ")
                SBsql.AppendLine(" ----------------------------------------　サブクエリ 受注出荷履歴集計 ")
                SBsql.AppendLine("  SELECT ")
                SBsql.AppendLine("   D08_A.JDATA_NO, D08_A.JMEI_SEQ, ")
                ' Shipped quantities are summed per order and line from D08_JYU_SHUKKA, starting
                ' only from lines still marked partly shipped. They join back on both JDATA_NO and
                ' JMEI_SEQ.
                SBsql.AppendLine("   SUM(URI_SUR) AS URI_SUR ")
                SBsql.AppendLine("   ")
                SBsql.AppendLine("  FROM ")
                SBsql.AppendLine("   (SELECT JDATA_NO, JMEI_SEQ ")
                SBsql.AppendLine("    FROM D07_JYU_BD ")
                SBsql.AppendLine("    WHERE ")
                SBsql.AppendLine("     SYUKKA_FL = " & 2 & "  AND ")
                SBsql.AppendLine("     KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
                SBsql.AppendLine("    ) AS D07_A ")
                SBsql.AppendLine("  LEFT JOIN  ")
                SBsql.AppendLine("   D08_JYU_SYUKKA AS D08_A ON ")
                SBsql.AppendLine("   D08_A.JDATA_NO = D07_A.JDATA_NO AND ")
                SBsql.AppendLine("   D08_A.JMEI_SEQ = D07_A.JMEI_SEQ AND ")
                SBsql.AppendLine("   D08_A.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
                SBsql.AppendLine("")
                SBsql.AppendLine("  GROUP BY D08_A.JDATA_NO, D08_A.JMEI_SEQ ")
                SBsql.AppendLine(" -------------------　")
                SBsql.AppendLine(" ) AS D08_SUM ")
                SBsql.AppendLine(" ON ")
                ' Joining on the order number and the line sequence pairs each line with only its
                ' own shipment total, so one line's shipments are not applied to another.
                SBsql.AppendLine(" D08_SUM.JDATA_NO = D07.JDATA_NO AND ")
                SBsql.AppendLine(" D08_SUM.JMEI_SEQ = D07.JMEI_SEQ ")
                SBsql.AppendLine(") A ")

                '一部出荷残高集計処理
                dsData = New DataSet
                ' Each pass runs its own query. An Inv result in either pass ends the whole
                ' function with 0, leaving the remaining outputs as they are at that point.
                enmSqlRet = gcnnMain.ExecuteAdapter(SBsql.ToString, dsData, "")
                If enmSqlRet <> Com01Err.Ok Then
                    If enmSqlRet = Com01Err.Inv Then
                        intRet = 0 '異常なしデータなし
                    Else
                        PO_ErrMsg = "受注残高の取得に失敗しました"
                    End If
                    Exit Try
                End If

                ' The single aggregate row goes to the output chosen by the pass index.
                With dsData.Tables(0).Rows(0)
                    If lngIX = 0 Then
                        '自データ以外計
                        PO_NotMyJyuZan = CDec(.Item("JYU_ZAN"))
                    Else '自データ計
                        PO_MyJyuZan = CDec(.Item("JYU_ZAN"))
                    End If
                End With

            Next 'lngIX = 0 To 1 

            ' The third query sums the full amount ZEIOFF + ZEI of every body line of PI_JDataNo,
            ' shipped or not. CalcTokskSaiken subtracts this and adds back the open amount of the
            ' same order.
            SBsql.Length = 0
            SBsql.AppendLine("SELECT ")

            '内税・外税・消費税課税無し（無税）に関わらず金額で良い
            SBsql.AppendLine(" ISNULL(SUM(D07.ZEIOFF + D07.ZEI),0) AS JYU_KIN ")
            ' Because the WHERE tests D06.JDATA_NO, the LEFT JOIN keeps only lines whose header
            ' exists in the company.
            SBsql.AppendLine("FROM D07_JYU_BD AS D07 ")
            SBsql.AppendLine("LEFT JOIN D06_JYU_HD AS D06 ON ")
            SBsql.AppendLine(" D06.JDATA_NO = D07.JDATA_NO AND ")
            SBsql.AppendLine(" D06.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            SBsql.AppendLine("WHERE ")
            ' This runs even when PI_JDataNo is 0, and then it sums lines under order number 0.
            SBsql.AppendLine("D06.JDATA_NO = " & PI_JDataNo & " AND ")
            SBsql.AppendLine("D07.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

            dsData = New DataSet
            enmSqlRet = gcnnMain.ExecuteAdapter(SBsql.ToString, dsData, "")
            If enmSqlRet <> Com01Err.Ok Then
                If enmSqlRet = Com01Err.Inv Then
                    intRet = 0 '異常なしデータなし
                Else
                    PO_ErrMsg = "受注金額の取得に失敗しました"
                End If
                Exit Try
            End If

            ' Reached only after both passes and this query reported Ok.
            With dsData.Tables(0).Rows(0)
                '自データのトータル受注金額（適用を含む)
                PO_JyuKin = CDec(.Item("JYU_KIN"))
            End With

            intRet = 0

        Catch ex As Exception
            '引数のエラーメッセージへスタックトレース情報を付けて返す
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally

            Try
                If dsData IsNot Nothing Then
                    dsData.Dispose()
                    dsData = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

        Return intRet

    End Function 'GetJyuZanGak

    ''' <summary>
    ''' Carries both the inputs and the results of CalcTokskSaiken. Initialize_Joken clears the
    ''' inputs and Initialize_Kekka clears the results, and the calculation resets only the results
    ''' before writing them.
    ''' </summary>
    Public Structure typFK20Saiken
        ''' <summary>
        ''' Required: CalcTokskSaiken returns -255 at once when this is empty. It is trimmed before
        ''' each lookup.
        ''' </summary>
        Dim SeqskCd As String                 'シーケンス請求先（残高チェックの対象の得意先）
        Dim SeqskRm As String                 '請求先略名
        Dim SousaiSirskCd As String           '相殺戻し仕入先コード  仕入先コードマスタ_相殺戻し仕入先CD
        ''' <summary>
        ''' Each exclusion number is passed on to the lookups; 0 means nothing is excluded.
        ''' </summary>
        Dim JogaiJDataNo As Integer           '受注残集計時の除外対象の受注データ(通常値 0）
        Dim JogaiUriDataNo As Integer         '売掛金集計時の除外対象の売上データ(通常値 0）
        Dim JogaiNykDataNo As Integer         '売掛金集計時の除外対象の入金データ (通常値 0)
        ''' <summary>
        ''' The two day and amount pairs pick the credit limit in CalcTokskSaiken. They are compared
        ''' with the slip date as strings, so they need the slip date's format.
        ''' </summary>
        Dim YSN_T_DAY As String               '請求先残高_与信期間初日(前受金）end
        Dim YSN_T_GAK As Decimal              '請求先残高_与信金額（前受金） end
        Dim YSN_R_DAY As String               '請求先残高_与信期間(売掛金)初日  end
        Dim YSN_R_GAK As Decimal              '請求先残高_与信金額（売掛金） end
        Dim TAX_HSU_FL As FKDef.genmTaxHsuFl  ' 消費税表示区分
        ''' <summary>
        ''' UrikkZan is copied from this value without change.
        ''' </summary>
        Dim UrikkZan_Other As Decimal         '売掛残高（自社以外考慮) end
        Dim UrikkZan As Decimal               '売掛残高（自社考慮)
        Dim MiotiUkete As Decimal             '未落受手
        Dim UrikkSaiken As Decimal            '売掛金権額合計
        Dim KaikkZan As Decimal               '買掛残高
        Dim MiharaiZan As Decimal             '未払残高  
        Dim MiotiSite As Decimal              '未落支手
        Dim KaikkSaimu As Decimal             '買掛金債務額合計
        Dim MukeZan_Other As Decimal          '前受残高（自社以外考慮）end(現在未使用)
        Dim MukeZan As Decimal                '前受残高（自社考慮)
        Dim JunUrikkSaiken As Decimal         '純売掛債権額
        Dim NotMyJyuZan As Decimal            '自データ以外の受注残高
        Dim MyJyuZan As Decimal               '自データの受注残高
        Dim MyJyuKin As Decimal               '自データ金額
        Dim JyuZan As Decimal                 '受注残高（自社考慮)
        Dim EigyoSaiken As Decimal            '営業債権額
        ''' <summary>
        ''' Set by CalcTokskSaiken from one of the period days, or left empty when no period
        ''' applies. It is used as the upper date limit of the receivable, payable and unpaid
        ''' lookups.
        ''' </summary>
        Dim YsnLimDay As String               '適用された該当与信期間日付
        Dim YsnLimGak As Decimal              '適用された該当与信期間金額

        Public Function Clone() As typFK20Saiken

            ' Makes a field-by-field copy of the structure; the two String fields keep referring
            ' to the same string instances.
            Dim objClone As Object = Me.MemberwiseClone
            If objClone Is Nothing Then
                Return Nothing
            Else
                Return CType(objClone, typFK20Saiken)
            End If

        End Function

        'パラメータ　部品　クリア
        Public Sub Initialize_Joken()

            ' Resets every input field, leaving the results untouched, so call it before filling a
            ' new customer's inputs.
            SeqskCd = ""
            SeqskRm = ""
            SousaiSirskCd = ""
            JogaiJDataNo = 0
            JogaiUriDataNo = 0
            JogaiNykDataNo = 0
            YSN_T_DAY = ""
            YSN_T_GAK = 0
            YSN_R_DAY = ""
            YSN_R_GAK = 0
            ' The tax display flag defaults to UpDown and is passed to GetJyuZanGak by
            ' CalcTokskSaiken.
            TAX_HSU_FL = FKDef.genmTaxHsuFl.UpDown '消費税表示区分

        End Sub

        '集計結果 クリア
        Public Sub Initialize_Kekka()

            ' Resets every result field and clears the chosen credit day and amount, so a previous
            ' run's limit cannot carry over.
            UrikkZan_Other = 0
            UrikkZan = 0
            MiotiUkete = 0
            UrikkSaiken = 0
            KaikkZan = 0
            MiharaiZan = 0
            MiotiSite = 0
            KaikkSaimu = 0
            MukeZan_Other = 0
            MukeZan = 0
            JunUrikkSaiken = 0
            NotMyJyuZan = 0
            MyJyuZan = 0
            MyJyuKin = 0
            JyuZan = 0
            EigyoSaiken = 0
            YsnLimDay = ""
            YsnLimGak = 0
        End Sub

    End Structure 'typFK20Saiken

    ''' <summary>
    ''' Inputs and results for CalcSirskSimu: the supplier and its offset customer codes, two
    ''' exclusion numbers, and the receivable and payable sub-totals leading to JunKaikkSaimu.
    ''' </summary>
    Public Structure typFK20Saimu
        Dim SihskCd As String               '支払先コード（連動元）
        Dim SihskRm As String               '支払先略名
        Dim SousaiTokskCd As String         '相殺戻し得意先コード  仕入先コードマスタ_相殺戻し得意先CD
        Dim JogaiSirDataNo As Integer       '買掛金集計時の除外対象の仕入データ(通常値 0）
        Dim JogaiShaDataNo As Integer       '買掛金集計時の除外対象の支払データ (通常値 0)
        Dim UrikkZan As Decimal             '売掛残高    (売掛)
        Dim MiotiUkete As Decimal           '未落受手　　　  (売掛）
        Dim UrikkSaiken As Decimal          '売掛金権額合計 (売掛) UrikkZan + MiotiUkete 

        ''' <summary>
        ''' CalcSirskSimu fills the _Other fields from the lookups and copies the payable and unpaid
        ''' ones into the plain fields unchanged.
        ''' </summary>
        Dim KaikkZan_Other As Decimal       '買掛残高 (他システム データを含む)
        Dim KaikkZan As Decimal             '買掛残高
        Dim MiharaiZan_Other As Decimal     '未払残高 (他システム データを含む)
        Dim MiharaiZan As Decimal           '未払残高
        Dim MiotiSite As Decimal            '未落支手　　　  (買掛）
        Dim KaikkSaimu As Decimal           '買掛金債務額合計 (買掛) KaikkZan + MiharaiZan + MiotiSite
        Dim MharZan_Other As Decimal        '前払残高 (他システム データを含む)
        Dim MharZan As Decimal              '前払残高
        ''' <summary>
        ''' The net payable, KaikkSaimu - UrikkSaiken - MharZan, written last by CalcSirskSimu.
        ''' </summary>
        Dim JunKaikkSaimu As Decimal

        ''' <summary>
        ''' パラメータ　部品　クリア
        ''' </summary>
        Public Sub Initialize_Joken()

            ' Clears the five input fields only; the result fields stay as they are until
            ' Initialize_Kekka runs.
            SihskCd = ""
            SihskRm = ""
            SousaiTokskCd = ""
            JogaiSirDataNo = 0
            JogaiShaDataNo = 0

        End Sub 'Initialize_Joken

        '集計結果 クリア
        Public Sub Initialize_Kekka()

            ' Zeroes every result field; CalcSirskSimu calls this right after checking the
            ' supplier code.
            UrikkZan = 0
            MiotiUkete = 0
            UrikkSaiken = 0
            KaikkZan_Other = 0
            KaikkZan = 0
            MiharaiZan_Other = 0
            MiharaiZan = 0
            MiotiSite = 0
            KaikkSaimu = 0
            MharZan_Other = 0
            MharZan = 0
            JunKaikkSaimu = 0

        End Sub


    End Structure 'typFK20Saimu


End Module
