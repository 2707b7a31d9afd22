' Supports a slip-entry form with two kinds of work: resetting or recalculating line amounts, and
' working out stock figures for a warehouse and product. The two amount helpers walk m_SirNew.Bd
' and either zero every line's price, amount and tax fields or rebuild the local price and amount
' from the foreign ones times m_SirNew.RATE. The stock calculators read the warehouse-product
' master, add ledger totals from its opening date up to a reference date, and then add quantities
' taken from the spd1_Main grid. Three scanners read that grid in blocks of m_SpdInfo.DanSuu rows,
' one block per slip line. Each function returns RTN_OK on success and -255 on failure, and the
' stock calculators also return -150 for a blank code.
Imports Microsoft.VisualBasic.CompilerServices
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Misc.SpreadJ
Imports GrapeCity.Spreadsheet.Data

Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001

#Region "//////// ファイルフィールド ////////"
    ''//共通定義FIELD

    'メインワークフィールド
#End Region
#Region "//////// 共通関数 ////////"
    ''=====================================================================
    '''<summary>
    ''' 単価、金額クリア(MODE=COPYADD、処理=変換単価CDチェック)
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''=====================================================================
    Private Function ClearBdKin_ForCopyAdd_ByChangTukaCd(ByRef PO_ErrMsg As String) As Integer
        'RET = 0:正常、=0以外：異常）
        Dim RtnCode As Integer = -255

        '関数名=ClearBdKin_ForCopyAdd_ByChangTukaCd()

        Dim bd As New CLS_D31_Sir.gtypSirBd

        Try
            'エラーメッセージワーク初期化
            PO_ErrMsg = ""

            '仕切Bdテーブルループ
            For i As Integer = 0 To m_SirNew.Bd.Count - 1

                ' Each line is copied out, edited and stored back to index i. If the element type
                ' is a structure, the edits reach the list only through that write-back.
                bd = m_SirNew.Bd(i)

                '金額クリア
                bd.TANKA = 0
                bd.KIN = 0
                bd.ZEIOFF = 0 '総額計
                bd.ZEI = 0

                '税抜金額クリア
                bd.IKKATUZEI = 0

                ' The foreign-currency price and amount are cleared too. A later run of
                ' RecalcBdKin_ForCopyAdd_ByChangRate on these lines would therefore give zero for
                ' both price and amount.
                bd.GAI_TANKA = 0
                bd.GAI_KIN = 0

                m_SirNew.Bd(i) = bd

            Next

            ' An empty Bd list skips the loop and still returns RTN_OK. Quantity and other fields
            ' not named above keep their values.
            RtnCode = RTN_OK

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is this method's own frame, so the message ends with
            ' this class and method name. RtnCode stays -255 on this path.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name
        End Try

        Return RtnCode
    End Function



    ''=====================================================================
    '''<summary>
    ''' 単価、金額再計算(MODE=COPYADD、処理=変換レート再計算
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''=====================================================================
    Private Function RecalcBdKin_ForCopyAdd_ByChangRate(ByRef PO_ErrMsg As String) As Integer
        'RET = 0:正常、=0以外：異常）
        Dim RtnCode As Integer = -255

        '関数名=RecalcBdKin_ForCopyAdd_ByChangRate()

        Dim bd As New CLS_D31_Sir.gtypSirBd

        Try
            'エラーメッセージワーク初期化
            PO_ErrMsg = ""

            '仕切Bdテーブルループ
            For i As Integer = 0 To m_SirNew.Bd.Count - 1

                ' Only TANKA, KIN and ZEIOFF are rebuilt here. ZEI and IKKATUZEI are not touched,
                ' so they keep whatever they held before.
                bd = m_SirNew.Bd(i)

                '金額再計算
                bd.TANKA = COM07_RoundDecimal(bd.GAI_TANKA * m_SirNew.RATE, gKetaTANKA_SYOSU_DISP, m_Sihsk.KNG_HSU_FL, False)
                ' The amount is rounded to whole units, while the price above keeps
                ' gKetaTANKA_SYOSU_DISP decimals. Both use the rounding setting in
                ' m_Sihsk.KNG_HSU_FL. For example, GAI_KIN 12.50 at RATE 110 gives exactly 1375,
                ' and 12.345 at 150 gives 1851.75 before rounding.
                bd.KIN = COM07_RoundDecimal(bd.GAI_KIN * m_SirNew.RATE, 0, m_Sihsk.KNG_HSU_FL, False)
                ' The tax-exclusive total simply mirrors the freshly rounded amount.
                bd.ZEIOFF = bd.KIN

                m_SirNew.Bd(i) = bd

            Next

            ' With no lines the loop does nothing and the result is RTN_OK.
            RtnCode = RTN_OK

        Catch ex As Exception
            ' Same error path as the clear routine: the message gets this method's name and the
            ' result stays -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name
        End Try

        Return RtnCode
    End Function
#End Region

#Region "//////// 原価関数 ////////"
    ''=====================================================================
    '''<summary>
    ''' 原価在庫算出(指定ロットRen）
    ''' </summary>
    ''' <param name="PI_SoukoCd"></param>
    ''' <param name="PI_HinCd"></param>
    ''' <param name="PI_LotRen"></param>
    ''' <param name="PI_KjnYmd"></param>
    ''' <param name="PO_GenZaiko"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''=====================================================================
    Private Function CalcGenZaikoLot(ByVal PI_SoukoCd As String, ByVal PI_HinCd As String, ByVal PI_LotRen As Integer, ByVal PI_KjnYmd As String,
                                     ByRef PO_GenZaiko As FKDef_input.typDef_input_GenZaiko, ByRef PO_ErrMsg As String) As Integer
        'RET = 0:正常、=0以外：異常）
        Dim RtnCode As Integer = -255

        '戻り値
        Dim sqlRead As Integer
        '商品倉庫マスタ
        Dim mZaiko As New FK11.gtypFK11ZaikoM
        '商品倉庫マスタ_予約
        Dim mZaikoYoyaku As FKDef.genmZaikoYouhi
        '原価累計
        Dim genr As New FK11.gtypFK11RuikeiSum
        '仕切データNO
        Dim SirDeta_No As Integer = 0
        '仕切数量、仕切重量
        Dim SirSur As Decimal = 0
        Dim SirJur As Decimal = 0

        ' Actual stock of one lot: ST_KAZN_SUR plus the ledger total from ST_KAZN_YMD to PI_KjnYmd
        ' plus the matching on-screen lines. Unlike CalcGenZaiko, no available stock is set.
        ' Returns -150 for a blank warehouse or product code and -255 when any read fails.
        ' PO_GenZaiko is initialized first, so a failed call leaves zeros apart from any
        ' min and max already copied.
        Try
            'エラーメッセージワーク初期化
            PO_ErrMsg = ""
            'PO_原価在庫()の初期化
            PO_GenZaiko.Initialize()

            ' The codes are trimmed before the blank check, so a code of spaces alone counts as
            ' blank. The trimmed values are also what the master, ledger and grid lookups receive.
            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_HinCd = Trim(PI_HinCd)

            '***【入力チェック】
            If PI_SoukoCd = "" OrElse PI_HinCd = "" Then
                RtnCode = -150
                GoTo ExitProc
            End If

            '***【倉庫商品マスタ読込み】
            sqlRead = FK11.Read_M53_SOUKO_HIN(PI_SoukoCd, PI_HinCd, mZaiko, mZaikoYoyaku, PO_ErrMsg, 0)
            ' Only read results 0 and 15 let the calculation continue. Any other result jumps to
            ' ExitProc with RtnCode still -255.
            Select Case sqlRead
                Case 0, 15
                    '***【PO_原価在庫()編集】
                    '最低在庫、最大在庫
                    PO_GenZaiko.SaiteiZai = mZaiko.SAITEI_ZAI
                    PO_GenZaiko.SaidaiZai = mZaiko.SAIDAI_ZAI

                Case Else
                    GoTo ExitProc
            End Select

            ' In either add mode the slip number stays 0. In any other mode the old slip's DATA_NO
            ' goes to the ledger query.
            Select Case m_Mode
                Case MyMode.Add_1, MyMode.Add_2
                    '処理なし

                Case Else
                    '修正モード：更新の場合
                    '***【仕切Hd取得】
                    SirDeta_No = m_SirOld.DATA_NO

            End Select

            '***【原価累計取得】
            sqlRead = FK11.GetRuikeiSumLot(PI_SoukoCd, PI_HinCd, PI_LotRen, mZaiko.ST_KAZN_YMD, PI_KjnYmd,
                                          genr, PO_ErrMsg, "1", SirDeta_No, True)
            ' The ledger total is limited to this lot through PI_LotRen, for the span from the
            ' master's ST_KAZN_YMD to PI_KjnYmd.
            If sqlRead < 0 Then
                GoTo ExitProc
            End If
            '***【仕切明細取得】（画面情報)
            sqlRead = Me.GetMeisaiSirSur_Lot(PI_SoukoCd, PI_HinCd, PI_LotRen, SirSur, SirJur, PO_ErrMsg)
            ' The grid lines for the same lot come from spd1_Main, so the figures reflect what is
            ' currently shown on the screen.
            If sqlRead < 0 Then
                GoTo ExitProc
            End If

            '仕切数量、仕切重量
            genr.SUR += SirSur
            genr.JUR += SirJur

            '***【PO_原価在庫()編集】
            PO_GenZaiko.JituSur = mZaiko.ST_KAZN_SUR + genr.SUR
            ' The opening balance plus the ledger total with the screen lines folded in. For
            ' example, opening 100, ledger 80 and 15 on screen give 195.
            PO_GenZaiko.JituJur = mZaiko.ST_KAZN_JUR + genr.JUR

            ' The outputs hold the computed figures only when this point is reached. Earlier exits
            ' leave them as set by Initialize and the master copy.
            RtnCode = RTN_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name
        End Try

ExitProc:
        Return RtnCode

    End Function

    ''=====================================================================
    '''<summary>
    ''' 原価在庫算出
    ''' </summary>
    ''' <param name="PI_SoukoCd"></param>
    ''' <param name="PI_HinCd"></param>
    ''' <param name="PI_KjnYmd"></param>
    ''' <param name="PO_GenZaiko"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''=====================================================================
    Private Function CalcGenZaiko(ByVal PI_SoukoCd As String, ByVal PI_HinCd As String, ByVal PI_KjnYmd As String, _
                                  ByRef PO_GenZaiko As FKDef_input.typDef_input_GenZaiko, ByRef PO_ErrMsg As String) As Integer
        'RET = 0:正常、=0以外：異常）
        Dim RtnCode As Integer = -255

        '戻り値
        Dim sqlRead As Integer
        '商品倉庫マスタ
        Dim mZaiko As New FK11.gtypFK11ZaikoM
        '商品倉庫マスタ_予約
        Dim mZaikoYoyaku As FKDef.genmZaikoYouhi
        '原価累計
        Dim genr As New FK11.gtypFK11RuikeiSum
        ' genrMoto is filled by GetRuikeiSum_Moto and feeds only the available stock. genr feeds
        ' only the actual stock.
        Dim genrMoto As New FK11.gtypFK11RuikeiSum
        '訂正時補正数量
        Dim HtuZanSur As New Decimal
        Dim HtuZanJur As New Decimal
        Dim OnHandZanSur As New Decimal
        ' On-hand remainder from GetJyuZanSur, which is subtracted from the available stock
        ' further down.
        Dim OnHandZanJur As New Decimal
        '仕切データNO
        Dim SirDeta_No As Integer = 0
        '仕切数量、仕切重量
        Dim SirSur As Decimal = 0
        Dim SirJur As Decimal = 0
        '発注残（移動による加減算なし）
        Dim HtuZanSurNoIdou As Decimal = 0
        ' Order remainder computed from grid rows by GetMeisaiHtuZanSur. It is added on top of the
        ' database figure from GetHtuZanSur.
        Dim HtuZanJurNoIdou As Decimal = 0
        '適用外仕切明細
        Dim JogaiMeisai As New List(Of FK11.gtypFK11JogaiMeisai)

        Try
            'エラーメッセージワーク初期化
            PO_ErrMsg = ""
            'PO_原価在庫()の初期化
            PO_GenZaiko.Initialize()

            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_HinCd = Trim(PI_HinCd)

            '***【入力チェック】
            If PI_SoukoCd = "" OrElse PI_HinCd = "" Then
                ' Blank codes end here with -150, before any database read. PO_GenZaiko is already
                ' initialized at this point.
                RtnCode = -150
                GoTo ExitProc
            End If

            '***【倉庫商品マスタ読込み】
            sqlRead = FK11.Read_M53_SOUKO_HIN(PI_SoukoCd, PI_HinCd, mZaiko, mZaikoYoyaku, PO_ErrMsg, 0)
            ' Results 0 and 15 continue and copy the min and max stock. Any other result exits
            ' with -255.
            Select Case sqlRead
                Case 0, 15
                    '***【PO_原価在庫()編集】
                    '最低在庫、最大在庫
                    PO_GenZaiko.SaiteiZai = mZaiko.SAITEI_ZAI
                    PO_GenZaiko.SaidaiZai = mZaiko.SAIDAI_ZAI

                Case Else
                    GoTo ExitProc
            End Select

            ' The add modes leave SirDeta_No at 0. Other modes pass the old slip's DATA_NO to both
            ' ledger queries and the order-remainder query chain.
            Select Case m_Mode
                Case MyMode.Add_1, MyMode.Add_2
                    '処理なし

                Case Else
                    '修正モード：更新の場合
                    '***【仕切Hd取得】
                    SirDeta_No = m_SirOld.DATA_NO

            End Select

            '***【原価累計取得】
            sqlRead = FK11.GetRuikeiSum(PI_SoukoCd, PI_HinCd, mZaiko.ST_KAZN_YMD, PI_KjnYmd,
                                         genr, PO_ErrMsg, "1", SirDeta_No, True, "", 0)
            ' The main ledger total covers the span from the master's ST_KAZN_YMD to PI_KjnYmd.
            If sqlRead < 0 Then
                GoTo ExitProc
            End If
            '***【原価累計取得】移動元
            sqlRead = FK11.GetRuikeiSum_Moto(PI_SoukoCd, PI_HinCd, mZaiko.ST_KAZN_YMD, PI_KjnYmd,
                                             genrMoto, PO_ErrMsg, "1", SirDeta_No)
            If sqlRead < 0 Then
                GoTo ExitProc
            End If
            '***【仕切明細取得】（画面情報)
            '発注残補正対象外仕切を求める
            sqlRead = Me.GetMeisaiHtuZanSur(PI_SoukoCd, PI_HinCd, PI_KjnYmd, HtuZanSurNoIdou, HtuZanJurNoIdou, JogaiMeisai, PO_ErrMsg)
            ' This must run before GetHtuZanSur, because it fills JogaiMeisai, which that query
            ' receives. Any result other than OK stops the calculation.
            If sqlRead <> 0 Then
                GoTo ExitProc
            End If
            '発注残の補正(移動の影響剔除）
            sqlRead = FK11.GetHtuZanSur(PI_SoukoCd, PI_HinCd, PI_KjnYmd, PI_KjnYmd, HtuZanSur, HtuZanJur, PO_ErrMsg,
                                        JogaiMeisai, 0, 0)
            If sqlRead < 0 Then
                GoTo ExitProc
            End If
            ' The grid-based remainder is added to the database figure. For example, 20 from the
            ' database plus 5 from the grid gives HtuZanSur 25.
            HtuZanSur += HtuZanSurNoIdou
            HtuZanJur += HtuZanJurNoIdou

            'OnHand数量取得
            sqlRead = FK11.GetJyuZanSur(PI_SoukoCd, PI_HinCd, OnHandZanSur, OnHandZanJur, PO_ErrMsg, 0, 0, 0, 0)
            ' On-hand remainders are fetched with all trailing filter arguments set to 0.
            If sqlRead < 0 Then
                GoTo ExitProc
            End If


            ' Grid quantities for matching rows are read last, after every database figure is in
            ' hand.
            sqlRead = Me.GetMeisaiSirSur(PI_SoukoCd, PI_HinCd, SirSur, SirJur, PO_ErrMsg)
            If sqlRead < 0 Then
                GoTo ExitProc
            End If

            '仕切数量、仕切重量
            genr.SUR += SirSur
            genr.JUR += SirJur

            ' The same grid quantities are added to both totals, so they count in the actual stock
            ' and in the available stock alike.
            genrMoto.SUR += SirSur
            genrMoto.JUR += SirJur

            '***【PO_原価在庫()編集】
            PO_GenZaiko.JituSur = mZaiko.ST_KAZN_SUR + genr.SUR
            PO_GenZaiko.JituJur = mZaiko.ST_KAZN_JUR + genr.JUR
            ' When the flag is Yes, available stock = opening + genrMoto + order remainder - on
            ' hand. For example, 100 + 30 + 25 - 5 = 150.
            If gunyYUKOUZAIKO_KBN = FKDef.genmYukoZaikoKbn.Yes Then
                PO_GenZaiko.YukoSur = mZaiko.ST_KAZN_SUR + genrMoto.SUR + HtuZanSur - OnHandZanSur
                PO_GenZaiko.YukoJur = mZaiko.ST_KAZN_JUR + genrMoto.JUR + HtuZanJur - OnHandZanJur
            Else
                ' When the flag is not Yes, the order remainder is left out. The same example then
                ' gives 100 + 30 - 5 = 125.
                PO_GenZaiko.YukoSur = mZaiko.ST_KAZN_SUR + genrMoto.SUR - OnHandZanSur
                PO_GenZaiko.YukoJur = mZaiko.ST_KAZN_JUR + genrMoto.JUR - OnHandZanJur
            End If


            ' Actual and available stock are both set only when every read above succeeded.
            RtnCode = RTN_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name
        End Try

ExitProc:
        Return RtnCode

    End Function
    ''=====================================================================
    '''<summary>
    ''' 仕切明細データ取得
    ''' </summary>
    ''' <param name="PI_SoukoCd"></param>
    ''' <param name="PI_HinCd"></param>
    ''' <param name="PO_SirSur"></param>
    ''' <param name="PO_SirJur"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''=====================================================================
    Private Function GetMeisaiSirSur(ByVal PI_SoukoCd As String, ByVal PI_HinCd As String,
                           ByRef PO_SirSur As Decimal, ByRef PO_SirJur As Decimal, ByRef PO_ErrMsg As String) As Integer
        'RET = 0:正常、=0以外：異常）
        Dim RtnCode As Integer = -255


        Dim i As Integer
        Dim j As Integer
        Dim DenKbn As String
        Dim SoukoCd As String = ""
        Dim HinCd As String
        Dim SirSur As Decimal = 0
        Dim SirJur As Decimal = 0

        Try
            'エラーメッセージワーク初期化
            PO_ErrMsg = ""
            '出力値初期化
            PO_SirSur = 0
            PO_SirJur = 0

            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_HinCd = Trim(PI_HinCd)

            ' The last grid row index. A trailing block is dropped next when rows can be added.
            j = spd1_Main.RowCount - 1
            ''2019/08/26 2017前バージョンに合わせる
            ''まっさらのときはないが，そうでないときは，
            ''明細行が先頭の行＋追加行になっていて，追加行が空っぽの状況である。
            ''入力での処理の際は，１行目を複製して追加行とするため。
            If m_GamenKyoka.RowAdd = True Then
                ' With RowAdd on, the last DanSuu rows (the empty row block for adding) are
                ' skipped. For example, RowCount 9 and DanSuu 3 give j = 8 - 3 = 5.
                j = j - m_SpdInfo.DanSuu
            End If
            With m_SpdInfo

                ' i is the first row of each slip line, and Fld(n) adds a row offset and gives the
                ' column. Continuing the example, the loop runs to 5 - 3 + 1 = 3, so i takes 0 and
                ' 3, and rows 6 to 8 are not read.
                For i = 0 To (j - .DanSuu + 1) Step .DanSuu

                    'スプレッドから取得
                    Dim ZanSurZero As Boolean = SpdComm.GetCellValue_Boolean(spd1_Main, i + .Fld(0).Dan, .Fld(0).Retu)
                    ' Rows whose code in Fld(38) is 112, 122, 132 or 190 are skipped in the test
                    ' below.
                    DenKbn = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(38).Dan, .Fld(38).Retu)
                    SoukoCd = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(7).Dan, .Fld(7).Retu)
                    HinCd = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(4).Dan, .Fld(4).Retu)

                    ' A row counts only when its Fld(0) box is unchecked and the warehouse and
                    ' product match the trimmed inputs exactly. Grid values are compared as read,
                    ' without trimming.
                    If ZanSurZero = False AndAlso SoukoCd = PI_SoukoCd AndAlso HinCd = PI_HinCd AndAlso
                       DenKbn <> "112" AndAlso DenKbn <> "122" AndAlso DenKbn <> "132" AndAlso DenKbn <> "190" Then
                        ' Fld(15) supplies the quantity and Fld(16) the weight, summed over the
                        ' matching rows.
                        SirSur += SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(15).Dan, .Fld(15).Retu)
                        SirJur += SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(16).Dan, .Fld(16).Retu)
                    End If

                Next

            End With
            ' With no matching rows both outputs stay 0 and the result is still RTN_OK.
            PO_SirSur = SirSur
            PO_SirJur = SirJur

            RtnCode = RTN_OK


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name
        End Try

        Return RtnCode

    End Function

    ''=====================================================================
    '''<summary>
    ''' 仕切明細データ取得(指定ロットRen）
    ''' </summary>
    ''' <param name="PI_SoukoCd"></param>
    ''' <param name="PI_HinCd"></param>
    ''' <param name="PI_LotRen"></param>
    ''' <param name="PO_SirSur"></param>
    ''' <param name="PO_SirJur"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''=====================================================================
    Private Function GetMeisaiSirSur_Lot(ByVal PI_SoukoCd As String, ByVal PI_HinCd As String, ByVal PI_LotRen As Integer,
                           ByRef PO_SirSur As Decimal, ByRef PO_SirJur As Decimal, ByRef PO_ErrMsg As String) As Integer
        'RET = 0:正常、=0以外：異常）
        Dim RtnCode As Integer = -255


        Dim i As Integer
        Dim j As Integer
        Dim DenKbn As String
        Dim SoukoCd As String = ""
        Dim HinCd As String
        Dim Lot_Ren As Integer
        Dim SirSur As Decimal = 0
        Dim SirJur As Decimal = 0

        Try
            'エラーメッセージワーク初期化
            PO_ErrMsg = ""
            '出力値初期化
            PO_SirSur = 0
            PO_SirJur = 0

            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_HinCd = Trim(PI_HinCd)

            j = spd1_Main.RowCount - 1
            ''2019/08/26 2017前バージョンに合わせる
            ''まっさらのときはないが，そうでないときは，
            ''明細行が先頭の行＋追加行になっていて，追加行が空っぽの状況である。
            ''入力での処理の際は，１行目を複製して追加行とするため。
            If m_GamenKyoka.RowAdd = True Then
                j = j - m_SpdInfo.DanSuu
            End If
            With m_SpdInfo

                For i = 0 To (j - .DanSuu + 1) Step .DanSuu

                    'スプレッドから取得
                    Dim ZanSurZero As Boolean = SpdComm.GetCellValue_Boolean(spd1_Main, i + .Fld(0).Dan, .Fld(0).Retu)
                    DenKbn = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(38).Dan, .Fld(38).Retu)
                    SoukoCd = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(7).Dan, .Fld(7).Retu)
                    HinCd = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(4).Dan, .Fld(4).Retu)
                    ' The lot number from Fld(10) is the only added match key. Otherwise the scan,
                    ' row skipping and exclusions match GetMeisaiSirSur.
                    Lot_Ren = SpdComm.GetCellValue_Integer(spd1_Main, i + .Fld(10).Dan, .Fld(10).Retu)

                    ' Lot_Ren must equal PI_LotRen exactly, on top of every condition used by the
                    ' non-lot scan.
                    If ZanSurZero = False AndAlso SoukoCd = PI_SoukoCd AndAlso HinCd = PI_HinCd AndAlso Lot_Ren = PI_LotRen AndAlso
                       DenKbn <> "112" AndAlso DenKbn <> "122" AndAlso DenKbn <> "132" AndAlso DenKbn <> "190" Then
                        SirSur += SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(15).Dan, .Fld(15).Retu)
                        SirJur += SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(16).Dan, .Fld(16).Retu)

                    End If

                Next

            End With
            ' The outputs are set only after the full scan. If an exception occurs, they keep the
            ' zeros set at the start.
            PO_SirSur = SirSur
            PO_SirJur = SirJur

            RtnCode = RTN_OK


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name
        End Try

        Return RtnCode

    End Function
    ''=====================================================================
    '''<summary>
    ''' 仕切明細データ取得(発注残の補正対象外明細）
    ''' </summary>
    ''' <param name="PI_SoukoCd"></param>
    ''' <param name="PI_HinCd"></param>
    ''' <param name="PI_KjnYmd"></param>
    ''' <param name="PO_HtuZanSur"></param>
    ''' <param name="PO_HtuZanJur"></param>
    ''' <param name="PO_JogaiHtuMeisai"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''=====================================================================
    Private Function GetMeisaiHtuZanSur(ByVal PI_SoukoCd As String, ByVal PI_HinCd As String, ByVal PI_KjnYmd As String,
                           ByRef PO_HtuZanSur As Decimal, ByRef PO_HtuZanJur As Decimal, ByRef PO_JogaiHtuMeisai As List(Of FK11.gtypFK11JogaiMeisai),
                                        ByRef PO_ErrMsg As String) As Integer
        'RET = 0:正常、=0以外：異常）
        Dim RtnCode As Integer = -255

        Dim i As Integer
        Dim j As Integer
        Dim HtuZanSur As New Decimal
        Dim HtuZanJur As New Decimal
        Dim JogaiHtu As New FK11.gtypFK11JogaiMeisai
        Dim chk_ZanSurZero As Boolean
        Dim chk_HtuSur As Integer
        Dim chk_DataNo As Integer
        Dim chk_MeiSeq As Integer
        Dim chk_NyuukaFlag As FKDef.genmNyuukaFl
        Dim SoukoCd As String = ""
        Dim HinCd As String

        Dim dspKnSyDt As String
        Dim sirSur As Decimal
        Dim sirJur As Decimal
        Dim htuSur As Decimal
        Dim htuJur As Decimal
        Dim nyukaCnt As Integer
        Dim nyukaSur As Decimal
        Dim nyukaJur As Decimal

        Try
            PO_HtuZanSur = 0
            PO_HtuZanJur = 0
            ' The caller's list is emptied first, so it holds only rows found by this scan.
            PO_JogaiHtuMeisai.Clear()
            PO_ErrMsg = ""

            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_HinCd = Trim(PI_HinCd)

            j = spd1_Main.RowCount - 1
            ''2019/08/26 2017前バージョンに合わせる
            ''まっさらのときはないが，そうでないときは，
            ''明細行が先頭の行＋追加行になっていて，追加行が空っぽの状況である。
            ''入力での処理の際は，１行目を複製して追加行とするため。
            If m_GamenKyoka.RowAdd = True Then
                ' The trailing add-row block is skipped here exactly as in the other grid scans.
                j = j - m_SpdInfo.DanSuu
            End If

            For i = 0 To (j - m_SpdInfo.DanSuu + 1) Step m_SpdInfo.DanSuu

                With m_SpdInfo
                    'スプレッドから取得
                    chk_ZanSurZero = SpdComm.GetCellValue_Boolean(spd1_Main, i + .Fld(0).Dan, .Fld(0).Retu)
                    chk_HtuSur = SpdComm.GetCellValue_Integer(spd1_Main, i + .Fld(32).Dan, .Fld(32).Retu)
                    chk_DataNo = SpdComm.GetCellValue_Integer(spd1_Main, i + .Fld(33).Dan, .Fld(33).Retu)
                    chk_MeiSeq = SpdComm.GetCellValue_Integer(spd1_Main, i + .Fld(35).Dan, .Fld(35).Retu)
                    ' The arrival flag read from the grid is used as-is only for rows with Fld(0)
                    ' unchecked. For checked rows it is replaced by a value derived from the
                    ' arrival count and quantity.
                    chk_NyuukaFlag = CType(SpdComm.GetCellValue_Integer(spd1_Main, i + .Fld(56).Dan, .Fld(56).Retu), FKDef.genmNyuukaFl)

                    SoukoCd = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(7).Dan, .Fld(7).Retu)
                    HinCd = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(4).Dan, .Fld(4).Retu)

                    sirSur = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(15).Dan, .Fld(15).Retu)
                    sirJur = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(16).Dan, .Fld(16).Retu)
                    dspKnSyDt = SpdComm.GetCellValue_Date(spd1_Main, i + .Fld(61).Dan, .Fld(61).Retu)
                    htuSur = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(62).Dan, .Fld(62).Retu)
                    htuJur = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(63).Dan, .Fld(63).Retu)
                    nyukaCnt = SpdComm.GetCellValue_Integer(spd1_Main, i + .Fld(57).Dan, .Fld(57).Retu)
                    nyukaSur = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(58).Dan, .Fld(58).Retu)
                    nyukaJur = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(59).Dan, .Fld(59).Retu)
                End With

                ' Only rows for this warehouse and product are examined. The further tests need a
                ' nonzero MEI_SEQ, an arrival date not before the server time, and a date not
                ' after PI_KjnYmd unless PI_KjnYmd is blank.
                If SoukoCd = PI_SoukoCd AndAlso HinCd = PI_HinCd Then
                    '処理日より入荷日付が前なのか？

                    If chk_MeiSeq <> 0 AndAlso dspKnSyDt >= gcnnMain.GetSvrTime(True) Then
                        '処理年月日入力なし(前月以前)　or　入荷日付　＜＝　処理年月日
                        If Trim(PI_KjnYmd) = "" OrElse dspKnSyDt <= PI_KjnYmd Then
                            '発注残：ゼロ扱い　かつ　発注数量：ゼロ以外なのか？（訂正時判断）
                            If chk_ZanSurZero = True Then
                                '発注数量あり
                                If chk_HtuSur <> 0 Then
                                    ' A checked row with a nonzero order quantity is listed by
                                    ' DATA_NO and MEI_SEQ, whether or not it adds to the
                                    ' remainder.
                                    JogaiHtu.Initialize()
                                    JogaiHtu.DATA_NO = chk_DataNo
                                    JogaiHtu.MEI_SEQ = chk_MeiSeq
                                    PO_JogaiHtuMeisai.Add(JogaiHtu)
                                    '【発注残　＞　入荷数】　か　【入荷数量　＞　０】なのか？
                                    If nyukaCnt > 0 Then
                                        ' Arrival of at least the ordered quantity marks the row
                                        ' All, so it adds nothing. For example, ordered 10 and
                                        ' arrived 4 gives Itibu and adds 10 - 4 = 6, while arrived
                                        ' 10 adds 0.
                                        If nyukaSur >= htuSur Then
                                            '発注残ゼロ扱い済？
                                            chk_NyuukaFlag = FKDef.genmNyuukaFl.All
                                        Else
                                            '発注残ゼロ扱いしない
                                            chk_NyuukaFlag = FKDef.genmNyuukaFl.Itibu
                                        End If
                                    Else
                                        '発注残ゼロ扱いしない（未入荷）
                                        chk_NyuukaFlag = FKDef.genmNyuukaFl.Mi
                                    End If
                                    ' Rows with no arrivals are set to Mi and add the full order.
                                    ' Ordered 10 with nothing arrived adds 10.
                                    If chk_NyuukaFlag <> FKDef.genmNyuukaFl.All Then
                                        '発注残数量にセット
                                        HtuZanSur += htuSur - nyukaSur
                                        HtuZanJur += htuJur - nyukaJur
                                    End If
                                End If
                            Else
                                ' An unchecked row is always listed. Its remainder also subtracts
                                ' the quantity on the grid line itself.
                                JogaiHtu.Initialize()
                                JogaiHtu.DATA_NO = chk_DataNo
                                JogaiHtu.MEI_SEQ = chk_MeiSeq
                                PO_JogaiHtuMeisai.Add(JogaiHtu)
                                If chk_NyuukaFlag <> FKDef.genmNyuukaFl.All Then
                                    ' For example, ordered 10, grid quantity 3 and arrived 4 add
                                    ' 10 - (3 + 4) = 3, unless the grid's own flag says All.
                                    HtuZanSur += htuSur - (sirSur + nyukaSur)
                                    HtuZanJur += htuJur - (sirJur + nyukaJur)
                                End If
                            End If
                        End If
                    End If
                End If
            Next

            ' The totals are handed back only after the full scan. The list already holds every
            ' row recorded along the way.
            PO_HtuZanSur = HtuZanSur
            PO_HtuZanJur = HtuZanJur
            RtnCode = RTN_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name
        End Try

        Return RtnCode

    End Function
#End Region


End Class
