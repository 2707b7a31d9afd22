' Builds the SQL fragments and the subtotal and total rows for a summary report over order, sales,
' purchase-order and purchase slips, and stores its search condition as key-value rows. The
' condition is held in a Joken value, m_joken. The MakeSql_SyukeiCol_*, MakeSql_OutputCol_* and
' MakeSql_JoinTbl_* functions read m_joken to emit SELECT columns and LEFT JOINs for each grouping
' slot, and MakeJokenSQL turns a Joken into WHERE conditions. GoukeiStruct adds queried rows into
' total rows and derives margin rate and average price from the summed amounts. SaveJoken_ToDB,
' ReadJoken_FromDB and ReadJokenNm_FromDB keep conditions in C15_UNYO under keys built by
' GetPrefix, so m_joken must be loaded or initialized before any SQL is built.
Imports System.Text

Imports MiteRio.Com01Def
Imports MiteRio.FKDef

''' <summary>
''' Most routines here read the module-level condition m_joken instead of taking it as a parameter,
''' so it must hold the current screen condition before the SQL builders or GoukeiStruct run.
''' </summary>
Module SummaryQueries
    '=========================================================================================
    '　関数名 : SummaryQueries
    '　構造体 : 
    '　機能　 : LU42 共通関数群
    '　
    '　備　考 :
    '=========================================================================================

    '=========================================================================================
    '   定数定義
    '=========================================================================================
    Public Const C_SYUKEI_MAX As Integer = 4                  '該当処理での集計項目数

    ''' <summary>
    ''' Joken.Initialize sizes Syukei, CodeOn and SyukeiCdFmt from C_SYUKEI_MAX and makes GokeiOn
    ''' one entry shorter; its sort arrays are written as four literal entries, the same count as
    ''' this constant.
    ''' </summary>
    Public Const C_SORT_MAX As Integer = 4                    '該当処理でのソート項目数

    '=========================================================================================
    '　列挙体：
    '　機能　：
    '　備考　：
    '=========================================================================================
    ''' <summary>
    ''' 帳票種類
    ''' </summary>
    Enum enmDenpyo
        ''' <summary>受注</summary>
        Order = -1
        ''' <summary>売上</summary>
        Uri = 0
        ''' <summary>発注</summary>
        PurchaseOrder = -1
        ''' <summary>仕入</summary>
        Purchase = 1
    End Enum

    ''' <summary>
    ''' 出力書式
    ''' </summary>
    Enum enmSyosiki
        ''' <summary>合計表形式</summary>
        Total = 0
        ''' <summary>クロス表形式</summary>
        Cross = 1
    End Enum

    ''' <summary>
    ''' コード出力時の書式
    ''' </summary>
    Enum enmCdFormat
        ''' <summary>
        ''' The values run 0 to 2 and are stored per grouping slot in Joken.SyukeiCdFmt, which
        ''' Initialize fills with Normal.
        ''' </summary>
        Normal = 0                              '指定なし(表示なし)
        YearMonth = 1                           '年月
        YearMonthDay = 2                        '年月日
    End Enum

    ''' <summary>
    ''' 集計項目（売上の場合）
    ''' </summary>
    Enum enmSyukei_Uri
        ''' <summary>
        ''' The members take consecutive values from 0, so TokskBnr1 to TokskBnr5 are 3 to 7 and
        ''' ItemBanner1 to ItemBanner6 are 8 to 13. The SQL builders subtract the first member of
        ''' each run to get the numeric suffix: TokskBnr3 - TokskBnr1 + 1 = 3. Joken.Syukei stores
        ''' these numbers as plain integers.
        ''' </summary>
        Nasi                                    '指定無し
        Toksk                                   '得意先
        Item                                    '品目
        TokskBnr1                               '得意先分類１
        TokskBnr2                               '得意先分類２
        TokskBnr3                               '得意先分類３
        TokskBnr4                               '得意先分類４
        TokskBnr5                               '得意先分類５
        ItemBanner1                             '品目分類１
        ItemBanner2                             '品目分類２
        ItemBanner3                             '品目分類３
        ItemBanner4                             '品目分類４
        ItemBanner5                             '品目分類５
        ItemBanner6                             '品目分類６
        DenTanto                                '伝票－担当者
        VoucherBusiness                         '伝票－事業所
        DenBuka                                 '伝票－部課
        VoucherArea                             '伝票－直営
        EigTanto                                '営業担当者
        Nengetu                                 '年月
        VoucherDate                             '売上日付
        ''' <summary>
        ''' EndList matches no Case in MakeSql_SyukeiCol_Uri or MakeSql_JoinTbl_Uri, so a slot
        ''' holding it yields an empty column string and no join.
        ''' </summary>
        EndList                                 'リストの終端
    End Enum

    ''' <summary>
    ''' 集計項目（仕入の場合）
    ''' </summary>
    Enum PurchaseGroupKey
        ''' <summary>
        ''' The layout matches enmSyukei_Uri position by position, with supplier keys in place of
        ''' customer keys, so the same integer in Joken.Syukei means the matching item under either
        ''' list.
        ''' </summary>
        Nasi                                    '指定無し
        Sirsk                                   '仕入先
        Item                                    '品目
        SirskBnr1                               '仕入先分類１
        SirskBnr2                               '仕入先分類２
        SirskBnr3                               '仕入先分類３
        SirskBnr4                               '仕入先分類４
        SirskBnr5                               '仕入先分類５
        ItemBanner1                             '品目分類１
        ItemBanner2                             '品目分類２
        ItemBanner3                             '品目分類３
        ItemBanner4                             '品目分類４
        ItemBanner5                             '品目分類５
        ItemBanner6                             '品目分類６
        DenTanto                                '伝票－担当者
        VoucherBusiness                         '伝票－事業所
        DenBuka                                 '伝票－部課
        VoucherArea                             '伝票－直営
        EigTanto                                '営業担当者
        Nengetu                                 '年月
        VoucherDate                             '仕入日付
        EndList                                 'リストの終端
    End Enum

    ''' <summary>
    ''' 集計項目（受注の場合）
    ''' </summary>
    Enum OrderGroupKey
        ''' <summary>
        ''' Same order as the sales list up to VoucherDate. DeliveryDate takes value 21, which moves
        ''' EndList to 22 here against 21 in enmSyukei_Uri.
        ''' </summary>
        Nasi                                    '指定無し
        Toksk                                   '得意先
        Item                                    '品目
        TokskBnr1                               '得意先分類１
        TokskBnr2                               '得意先分類２
        TokskBnr3                               '得意先分類３
        TokskBnr4                               '得意先分類４
        TokskBnr5                               '得意先分類５
        ItemBanner1                             '品目分類１
        ItemBanner2                             '品目分類２
        ItemBanner3                             '品目分類３
        ItemBanner4                             '品目分類４
        ItemBanner5                             '品目分類５
        ItemBanner6                             '品目分類６
        DenTanto                                '伝票－担当者
        VoucherBusiness                         '伝票－事業所
        DenBuka                                 '伝票－部課
        VoucherArea                             '伝票－直営
        EigTanto                                '営業担当者
        Nengetu                                 '年月
        VoucherDate                             '受注日付
        DeliveryDate                            '納期
        EndList                                 'リストの終端
    End Enum

    ''' <summary>
    ''' 集計項目（発注の場合）
    ''' </summary>
    Enum PurchaseOrderGroupKey
        ''' <summary>
        ''' Shares the numbering of OrderGroupKey, including DeliveryDate at 21, but uses supplier
        ''' keys and so reads SK columns and joins in the SQL builders.
        ''' </summary>
        Nasi                                    '指定無し
        Sirsk                                   '仕入先
        Item                                    '品目
        SirskBnr1                               '仕入先分類１
        SirskBnr2                               '仕入先分類２
        SirskBnr3                               '仕入先分類３
        SirskBnr4                               '仕入先分類４
        SirskBnr5                               '仕入先分類５
        ItemBanner1                             '品目分類１
        ItemBanner2                             '品目分類２
        ItemBanner3                             '品目分類３
        ItemBanner4                             '品目分類４
        ItemBanner5                             '品目分類５
        ItemBanner6                             '品目分類６
        DenTanto                                '伝票－担当者
        VoucherBusiness                         '伝票－事業所
        DenBuka                                 '伝票－部課
        VoucherArea                             '伝票－直営
        EigTanto                                '営業担当者
        Nengetu                                 '年月
        VoucherDate                             '発注日付
        DeliveryDate                            '納期
        EndList                                 'リストの終端
    End Enum
    '=========================================================================================
    '　構造体：
    '　機能　：
    '　備考　：
    '=========================================================================================
    ''' <summary>
    ''' LU42 画面の条件に設定する値を格納する構造体
    ''' </summary>
    Structure Joken
        ' 画面項目
        Public FilePath As String               '条件追加/読込/保存時のファイルパス（＊未使用）
        ''' <summary>
        ''' Compared as text against H.DEN_YMD in MakeJokenSQL; an empty value adds no lower bound.
        ''' </summary>
        Public DenYmdFr As String
        Public DenYmdTo As String
        ''' <summary>
        ''' An empty code adds no office condition; Initialize may preset it to the login office.
        ''' </summary>
        Public JigyouCd As String
        Public TokskCdFr As String
        Public TokskCdTo As String
        Public SirskCdFr As String
        Public SirskCdTo As String
        Public HinCdFr As String
        Public HinCdTo As String
        ''' <summary>
        ''' MakeJokenSQL trims the value and left-pads it with spaces to nine characters before the
        ''' text comparison, so "123" is compared as six spaces followed by 123.
        ''' </summary>
        Public JyuNoFr As String
        Public JyuNoTo As String
        ''' <summary>
        ''' Applied by MakeJokenSQL only when TaisyoDen is -1 or 1, and padded the same way as the
        ''' order number range.
        ''' </summary>
        Public HtuNoFr As String
        Public HtuNoTo As String
        ''' <summary>
        ''' Used without trimming or padding, unlike the order and purchase-order number ranges.
        ''' </summary>
        Public DenNoFr As String
        Public DenNoTo As String
        Public DenTanCdFr As String
        Public DenTanCdTo As String
        ''' <summary>
        ''' The customer class and category filters below apply when TaisyoDen is -1 or 0; for other
        ''' slip types MakeJokenSQL reads the Sirsk fields instead.
        ''' </summary>
        Public TokskKbn1 As String
        Public TokskKbn2 As String
        Public TokskKbn3 As String
        Public TokskKbn4 As String
        Public TokskKbn5 As String
        Public TokBnrCd1 As String
        Public TokBnrCd2 As String
        Public TokBnrCd3 As String
        Public TokBnrCd4 As String
        Public TokBnrCd5 As String
        ''' <summary>
        ''' Supplier filters against SK columns, used by MakeJokenSQL when TaisyoDen is neither -1
        ''' nor 0.
        ''' </summary>
        Public SirskKbn1 As String
        Public SirskKbn2 As String
        Public SirskKbn3 As String
        Public SirskKbn4 As String
        Public SirskKbn5 As String
        Public SirBnrCd1 As String
        Public SirBnrCd2 As String
        Public SirBnrCd3 As String
        Public SirBnrCd4 As String
        Public SirBnrCd5 As String
        ''' <summary>
        ''' Item filters apply to every slip type and compare against HN columns.
        ''' </summary>
        Public HinKbn1 As String
        Public HinKbn2 As String
        Public HinKbn3 As String
        Public HinKbn4 As String
        Public HinKbn5 As String
        Public HinBnrCd1 As String
        Public HinBnrCd2 As String
        Public HinBnrCd3 As String
        Public HinBnrCd4 As String
        Public HinBnrCd5 As String
        Public HinBnrCd6 As String
        ''' <summary>
        ''' Saved under the key suffix JokenNm, which ReadJokenNm_FromDB lists and sorts by.
        ''' </summary>
        Public JokenNm As String
        Public Syosiki As enmSyosiki
        ''' <summary>
        ''' Decides which enum the integers in Syukei are read through and which customer or
        ''' supplier filters MakeJokenSQL emits.
        ''' </summary>
        Public TaisyoDen As enmDenpyo
        ''' <summary>
        ''' Each entry is cast to the group-key enum of the slip type by MakeSql_SyukeiCol_* and
        ''' MakeSql_JoinTbl_*, and index n produces the SYUKEI_CD(n+1) and SYUKEI_NM(n+1) aliases.
        ''' </summary>
        Public Syukei As Integer()              ' ListBox1～4 のインデックス
        Public CodeOn As Boolean()              ' コード出力 1～4
        ''' <summary>
        ''' Three entries after Initialize, one per upper grouping slot; SaveJoken_ToDB and
        ''' ReadJoken_FromDB handle indexes 0 to 2 only.
        ''' </summary>
        Public GokeiOn As Boolean()             ' 合計出力 1～3 (1:式１, 2:式2, 3:式3)
        Public KaiSheetOn As Boolean            ' 改シート有り
        ' クロス表出力用
        Public SyukeiCdStr As String()          ' 集計コード
        ''' <summary>
        ''' SetDataRow checks entries 0 to 2 for empty to decide whether a total label goes in the
        ''' code column or the name column.
        ''' </summary>
        Public SyukeiNmStr As String()          ' 集計名称
        Public SyukeiCdFmt As enmCdFormat()     ' コード出力書式
        Public Zeikomi As Boolean
        Public ZeiSyutuHou As genmZeiSansyutu
        Public OyakoSyuyaku As Boolean
        ''' <summary>
        ''' Each name serves three roles: the Select Case key in MakeSql_OutputCol_*, the DataRow
        ''' column name read and written by GoukeiStruct, and an element of the comma-joined value
        ''' saved to C15_UNYO.
        ''' </summary>
        Public OutputItem As List(Of String)    ' 出力項目
        ''' <summary>
        ''' Initialize creates it empty, and the save and read routines do not store it.
        ''' </summary>
        Public OutputItemKeta As List(Of String)  ' 出力項目の小数桁数
        ''' <summary>
        ''' When not empty, SetDataRow writes CalcArariRitu(Kin, Genka) into this column, and
        ''' SetValueFromDataRow skips summing it because a rate cannot be added across rows.
        ''' </summary>
        Public ArariRituNm As String            ' 出力項目リスト中の粗利率の項目名
        ''' <summary>
        ''' Handled like ArariRituNm: excluded from summing and recomputed as CalcAvgTnk(Sur, Kin)
        ''' for each total row.
        ''' </summary>
        Public AvgTnkNm As String               ' 出力項目リスト中の平均単価の項目名
        Public ZanAri As Boolean                ' 残有りのみ
        Public SortItem As String()             ' 並び順
        ''' <summary>
        ''' Holds "ASC" after Initialize; ReadJoken_FromDB overwrites an entry only when its key is
        ''' found.
        ''' </summary>
        Public SortType As String()             ' 昇順、降順
        ''' <summary>
        ''' Must run before the structure is used, because a fresh Joken has Nothing for every array
        ''' and list; ReadJoken_FromDB calls it before filling in stored values so missing keys fall
        ''' back to these defaults.
        ''' </summary>
        Public Sub Initialize()                 ' データフィールドの初期化
            ' 画面項目
            FilePath = ""
            DenYmdFr = ""
            DenYmdTo = ""
            ' 事業所初期値処理
            If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                ' When the office default setting equals LoginJigyou, the office filter starts at
                ' the login office; otherwise it is empty and MakeJokenSQL adds no office
                ' condition.
                JigyouCd = gstrInpJigyou
            Else
                JigyouCd = ""
            End If
            TokskCdFr = ""
            TokskCdTo = ""
            SirskCdFr = ""
            SirskCdTo = ""
            HinCdFr = ""
            HinCdTo = ""
            JyuNoFr = ""
            JyuNoTo = ""
            HtuNoFr = ""
            HtuNoTo = ""
            DenNoFr = ""
            DenNoTo = ""
            DenTanCdFr = ""
            DenTanCdTo = ""

            TokskKbn1 = ""
            TokskKbn2 = ""
            TokskKbn3 = ""
            TokskKbn4 = ""
            TokskKbn5 = ""
            TokBnrCd1 = ""
            TokBnrCd2 = ""
            TokBnrCd3 = ""
            TokBnrCd4 = ""
            TokBnrCd5 = ""

            SirskKbn1 = ""
            SirskKbn2 = ""
            SirskKbn3 = ""
            SirskKbn4 = ""
            SirskKbn5 = ""
            SirBnrCd1 = ""
            SirBnrCd2 = ""
            SirBnrCd3 = ""
            SirBnrCd4 = ""
            SirBnrCd5 = ""

            HinKbn1 = ""
            HinKbn2 = ""
            HinKbn3 = ""
            HinKbn4 = ""
            HinKbn5 = ""
            HinBnrCd1 = ""
            HinBnrCd2 = ""
            HinBnrCd3 = ""
            HinBnrCd4 = ""
            HinBnrCd5 = ""
            HinBnrCd6 = ""

            ' その他
            JokenNm = ""
            ' Total layout and TaisyoDen 0 are the starting choice of a new condition.
            Syosiki = enmSyosiki.Total
            TaisyoDen = enmDenpyo.Uri
            ' ReDim with upper bound 3 gives four zeros, so each grouping slot starts as Nasi,
            ' which emits empty columns and no join.
            ReDim Syukei(C_SYUKEI_MAX - 1)
            ReDim CodeOn(C_SYUKEI_MAX - 1)
            ' Upper bound C_SYUKEI_MAX - 2 gives three flags, one fewer than the grouping slots.
            ReDim GokeiOn(C_SYUKEI_MAX - 2)
            KaiSheetOn = False
            ' クロス表出力用
            SyukeiCdStr = New String() {"", "", "", ""}
            SyukeiNmStr = New String() {"", "", "", ""}
            ReDim SyukeiCdFmt(C_SYUKEI_MAX - 1)
            Zeikomi = False
            ZeiSyutuHou = genmZeiSansyutu.Denpyo
            OyakoSyuyaku = False
            ' A new list drops any earlier selection; GoukeiStruct.Initialize sizes its totals
            ' from this list's Count, so items must be settled before totals are created.
            OutputItem = New List(Of String)
            OutputItemKeta = New List(Of String)    ' 小数桁数
            ArariRituNm = ""
            AvgTnkNm = ""
            ZanAri = False
            ' Four empty sort keys, the same count as the four SortItem keys SaveJoken_ToDB
            ' writes.
            SortItem = New String() {"", "", "", ""}
            SortType = New String() {"ASC", "ASC", "ASC", "ASC"}
        End Sub
    End Structure

    ''' <summary>
    ''' 帳票種類
    ''' </summary>
    Structure TyohyoSyurui
        ''' <summary>
        ''' Filled by ReadJokenNm_FromDB from the first five characters of a C15_UNYO key, the
        ''' condition number that GetPrefix produced.
        ''' </summary>
        Public No As Integer
        ''' <summary>
        ''' The trimmed UNYO_VAL of the matching JokenNm row.
        ''' </summary>
        Public Nm As String
        ''' <summary>
        ''' A TyohyoSyurui created with New has No 0 and Nm Nothing; Initialize sets Nm to an empty
        ''' string.
        ''' </summary>
        Public Sub Initialize()
            No = 0
            Nm = ""
        End Sub
    End Structure

    ''' <summary>
    ''' 小計・合計用格納構造体
    ''' </summary>
    Structure GoukeiStruct
        ''' <summary>
        ''' Code and name of the first grouping level this total row belongs to; SetDataRow may
        ''' append " 計" to one of them.
        ''' </summary>
        Public SyukeiCd1 As String
        Public SyukeiNm1 As String
        Public SyukeiCd2 As String
        Public SyukeiNm2 As String
        Public SyukeiCd3 As String
        Public SyukeiNm3 As String
        ''' <summary>
        ''' One running total per entry of m_joken.OutputItem, at the same index; entries for the
        ''' rate and average-price items stay 0 until SetDataRow replaces them.
        ''' </summary>
        Public OutputItem As List(Of Decimal)  ' 出力項目の合計値を保持するリスト
        ''' <summary>
        ''' Genka, Kin and Sur sum the GENKA, TARGET_KIN and SUR query columns so the rate and
        ''' average price can be derived from totals rather than averaged.
        ''' </summary>
        Public Genka As Decimal
        Public Kin As Decimal
        Public Sur As Decimal
        ''' <summary>
        ''' 構造体の値初期化処理
        ''' </summary>
        Public Sub Initialize(Optional PI_KeyCd1 As String = "", Optional PI_KeyNm1 As String = "",
                              Optional PI_KeyCd2 As String = "", Optional PI_KeyNm2 As String = "",
                              Optional PI_KeyCd3 As String = "", Optional PI_KeyNm3 As String = "")

            ' Callers pass the key codes and names of the level being totalled; omitted arguments
            ' leave the levels below blank.
            SyukeiCd1 = PI_KeyCd1
            SyukeiNm1 = PI_KeyNm1
            SyukeiCd2 = PI_KeyCd2
            SyukeiNm2 = PI_KeyNm2
            SyukeiCd3 = PI_KeyCd3
            SyukeiNm3 = PI_KeyNm3
            ' A new list of zeros with one slot per output item, so SetValueFromDataRow and
            ' SetDataRow can index both lists in step. If m_joken.OutputItem grows after this
            ' call, those loops run past the end of this list.
            OutputItem = New List(Of Decimal)
            For intIdx As Integer = 0 To m_joken.OutputItem.Count - 1
                OutputItem.Add(0)
            Next
            Genka = 0
            Kin = 0
            Sur = 0

        End Sub

        ''' <summary>
        ''' 下位レベルのデータを読み込み、順次加算する
        ''' </summary>
        ''' <param name="PI_DataRow">下位からの値を格納したデータセット</param>
        Public Sub SetValueFromDataRow(ByRef PI_DataRow As DataRow)

            ' Adds each summable output column of the row into the matching total. The rate and
            ' average-price columns are skipped because they are ratios; SetDataRow recalculates
            ' them from Kin, Genka and Sur.
            For intIdx As Integer = 0 To m_joken.OutputItem.Count - 1
                If m_joken.OutputItem(intIdx) <> m_joken.ArariRituNm And
                   m_joken.OutputItem(intIdx) <> m_joken.AvgTnkNm Then
                    OutputItem(intIdx) += CDec(PI_DataRow.Item(m_joken.OutputItem(intIdx)))
                End If
            Next
            ' GENKA is selected only when the margin-rate item is chosen. When the row has no such
            ' column the lookup throws, the Catch swallows it and Genka keeps its value.
            Try
                Genka += CDec(PI_DataRow.Item("GENKA"))
            Catch ex As Exception
            End Try
            Try
                ' TARGET_KIN appears when the margin-rate item or the average-price item is
                ' selected; otherwise the failure is ignored and Kin stays as it was.
                Kin += CDec(PI_DataRow.Item("TARGET_KIN"))
            Catch ex As Exception
            End Try
            Try
                ' SUR appears only with an average-price item, so without one Sur stays 0 and
                ' CalcAvgTnk returns 0.
                Sur += CDec(PI_DataRow.Item("SUR"))
            Catch ex As Exception
            End Try

        End Sub
        ''' <summary>
        ''' データテーブルへデータ設定
        ''' </summary>
        ''' <param name="PI_KeyNo">キーNO(0:小計、1～3:集計項目１～３の計)</param>
        ''' <param name="PO_DataRow">データテーブル</param>
        ''' <remarks></remarks>
        Public Sub SetDataRow(ByVal PI_KeyNo As Integer, ByRef PO_DataRow As DataRow)
            ' Writes this total into an output row, KEI_FL 1 marking it as a total rather than a
            ' detail row, and labels it by level.
            Dim intIdx As Integer

            PO_DataRow.Item("KEI_FL") = 1
            PO_DataRow.Item("SYUKEI_CD1") = SyukeiCd1
            PO_DataRow.Item("SYUKEI_NM1") = SyukeiNm1
            PO_DataRow.Item("SYUKEI_CD2") = SyukeiCd2
            PO_DataRow.Item("SYUKEI_NM2") = SyukeiNm2
            PO_DataRow.Item("SYUKEI_CD3") = SyukeiCd3
            PO_DataRow.Item("SYUKEI_NM3") = SyukeiNm3
            ' Totals reach three levels at most, so the fourth grouping columns stay blank.
            PO_DataRow.Item("SYUKEI_CD4") = ""
            PO_DataRow.Item("SYUKEI_NM4") = ""
            ' Example for PI_KeyNo 2 with SyukeiNmStr(1) empty and SyukeiCd2 "A01": SYUKEI_CD2
            ' becomes "A01 計". With a name column shown, the name gets the suffix instead and the
            ' code stays as given.
            Select Case PI_KeyNo
                '小計・計行・・・帳票の集計項目の下位にあるもの
                Case 0
                    '1つ目の集計項目のコードと名称が両方指定されている場合は名称のみ表示
                    If m_joken.SyukeiNmStr(0) = "" Then
                        ' With no name column shown for slot 1, the name is moved into the code
                        ' column so the subtotal row still shows it.
                        PO_DataRow.Item("SYUKEI_CD1") = SyukeiNm1
                    End If
                Case 1
                    '1つ目の集計項目のコードと名称が両方指定されている場合は名称のみ表示
                    '計を付加して出力
                    If m_joken.SyukeiNmStr(0) = "" Then
                        PO_DataRow.Item("SYUKEI_CD1") = SyukeiCd1 & " 計"
                    Else
                        PO_DataRow.Item("SYUKEI_NM1") = SyukeiNm1 & " 計"
                    End If
                Case 2
                    '2つ目の集計項目のコードと名称が両方指定されている場合は名称のみ表示
                    '計を付加して出力
                    If m_joken.SyukeiNmStr(1) = "" Then
                        PO_DataRow.Item("SYUKEI_CD2") = SyukeiCd2 & " 計"
                    Else
                        PO_DataRow.Item("SYUKEI_NM2") = SyukeiNm2 & " 計"
                    End If
                Case 3
                    '3つ目の集計項目のコードと名称が両方指定されている場合は名称のみ表示
                    '計を付加して出力
                    If m_joken.SyukeiNmStr(2) = "" Then
                        PO_DataRow.Item("SYUKEI_CD3") = SyukeiCd3 & " 計"
                    Else
                        PO_DataRow.Item("SYUKEI_NM3") = SyukeiNm3 & " 計"
                    End If
            End Select

            ' Writes the summed totals, including the zero placeholders for the rate and
            ' average-price columns; those two are overwritten below, so they must come after this
            ' loop.
            For intIdx = 0 To m_joken.OutputItem.Count - 1
                PO_DataRow.Item(m_joken.OutputItem(intIdx)) = OutputItem(intIdx)
            Next
            '粗利率の計算が必要な場合
            If m_joken.ArariRituNm <> "" Then
                ' Example: Kin 1000 and Genka 700 give a raw ratio of (1000 - 700) / 1000 = 0.3
                ' before rounding.
                PO_DataRow.Item(m_joken.ArariRituNm) = CalcArariRitu(Kin, Genka)
            End If
            '平均単価の計算が必要な場合
            If m_joken.AvgTnkNm <> "" Then
                ' Example: Sur 4 and Kin 1000 give 250; Sur 0 gives 0.
                PO_DataRow.Item(m_joken.AvgTnkNm) = CalcAvgTnk(Sur, Kin)
            End If

        End Sub

    End Structure


    '=========================================================================================
    '　関数名 : Function GetPrefix()
    '　機能　 : 条件番号から運用キーのプレフィックスを作成
    '　
    '　備　考 :　
    '=========================================================================================
    Public Function GetPrefix(PI_No As Integer) As String

        ' Pads the number to five digits and adds an underscore, so 42 gives "00042_". The
        ' five-digit width matches the "99999" limit in SaveJoken_ToDB and the Substring(0, 5) in
        ' ReadJokenNm_FromDB.
        Return String.Format("{0:00000}", PI_No) & "_"

    End Function

    '=========================================================================================
    '　関数名 : Sub MakeSql_SyukeiCol()
    '　機能　 : 指定されたインデックスに格納されているコードを元に、該当する集計項目のSQLを作成
    '　
    '　備　考 :　
    '=========================================================================================
    Public Function MakeSql_SyukeiCol_Jyu(ByVal PI_SyukeiIdx As Integer, Optional PI_NeedNm As Boolean = True) As String
        ' Returns the code column and, when PI_NeedNm is True, the name column for one grouping
        ' slot of an order query. PI_SyukeiIdx must be a valid Syukei index, 0 to 3 after
        ' Initialize. The text assumes the caller's FROM defines H, B, TK and HN, plus the lookup
        ' aliases that MakeSql_JoinTbl_Jyu adds for the same slot.
        Dim strSql As String = ""
        Dim emcSyukei = CType(m_joken.Syukei(PI_SyukeiIdx), OrderGroupKey)
        ' Index 0 gives " AS SYUKEI_CD1", so slot n always feeds columns numbered n + 1.
        Dim strCdLabel As String = " AS SYUKEI_CD" & (PI_SyukeiIdx + 1)
        Dim strNmLabel As String = " AS SYUKEI_NM" & (PI_SyukeiIdx + 1)

        Select Case emcSyukei
            Case OrderGroupKey.Nasi
                ' Empty constants keep the SYUKEI columns present even when the slot is unused, so
                ' the result set has the same shape for every choice.
                strSql = "'' " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", '' " & strNmLabel & " "
            Case OrderGroupKey.Toksk
                ' With parent consolidation the code is the customer's TK.SEQSK_CD and the name
                ' comes from TK_SYUK, which MakeSql_JoinTbl_Jyu joins only under the same flag.
                If m_joken.OyakoSyuyaku = True Then
                    strSql = " TK.SEQSK_CD " & strCdLabel & " "
                    If PI_NeedNm = True Then strSql &= ", IsNull(TK_SYUK.TOKSK_NM1, '') " & strNmLabel & " "
                Else
                    strSql = " H.TOKSK_CD " & strCdLabel & " "
                    If PI_NeedNm = True Then strSql &= ", IsNull(TK.TOKSK_NM1, '') " & strNmLabel & " "
                End If
            Case OrderGroupKey.Item
                strSql = " B.HIN_CD " & strCdLabel & " "
                ' When the item master has no row and B.HIN_CD equals gunyZEI_CD, the name becomes
                ' '消費税'; any other missing item gets an empty name.
                If PI_NeedNm = True Then strSql &= ", IsNull(HN.HIN_NM, (CASE B.HIN_CD WHEN '" & gunyZEI_CD & "' THEN '消費税' ELSE '' END)) " & strNmLabel & " "
            Case OrderGroupKey.TokskBnr1, OrderGroupKey.TokskBnr2, OrderGroupKey.TokskBnr3, OrderGroupKey.TokskBnr4, OrderGroupKey.TokskBnr5
                ' Example: TokskBnr2 - TokskBnr1 + 1 = 2, so the code is TK.TOKSK_BNR_CD2 and the
                ' name comes from alias TKB2.
                Dim strIdx = CStr(emcSyukei - OrderGroupKey.TokskBnr1 + 1)
                strSql = " IsNull(TK.TOKSK_BNR_CD" & strIdx & ",'') " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", IsNull(TKB" & strIdx & ".TOKSK_BNR_NM, '') " & strNmLabel & " "
            Case OrderGroupKey.ItemBanner1, OrderGroupKey.ItemBanner2, OrderGroupKey.ItemBanner3, OrderGroupKey.ItemBanner4, OrderGroupKey.ItemBanner5, OrderGroupKey.ItemBanner6
                Dim strIdx = CStr(emcSyukei - OrderGroupKey.ItemBanner1 + 1)
                strSql = " IsNull(HN.HIN_BNR_CD" & strIdx & ",'') " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", IsNull(HNB" & strIdx & ".HIN_BNR_NM, '') " & strNmLabel & " "
            Case OrderGroupKey.DenTanto
                strSql = " H.TAN_CD " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", IsNull(TN.TAN_NM, '') " & strNmLabel & " "
            Case OrderGroupKey.VoucherBusiness
                strSql = " H.JIGYOU_CD " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", IsNull(JI.JIGYOU_NM, '') " & strNmLabel & " "
            Case OrderGroupKey.DenBuka
                strSql = " H.BUKA_CD " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", IsNull(BK.BUKA_NM, '') " & strNmLabel & " "
            Case OrderGroupKey.VoucherArea
                strSql = " H.TIKU_CD " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", IsNull(TI.TIKU_NM, '') " & strNmLabel & " "
            Case OrderGroupKey.EigTanto
                ' The sales staff code comes from the customer master rather than the slip header,
                ' and its name from alias TK_TN.
                strSql = " IsNull(TK.EIG_TNT_CD, '') " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", IsNull(TK_TN.TAN_NM, '') " & strNmLabel & " "
            Case OrderGroupKey.Nengetu
                ' The first six characters of the slip date form the year-month group key; there
                ' is no name, so an empty string is emitted.
                strSql = " LEFT(H.DEN_YMD,6) " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", '' " & strNmLabel & " "
            Case OrderGroupKey.VoucherDate
                strSql = " H.DEN_YMD " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", '' " & strNmLabel & " "
            Case OrderGroupKey.DeliveryDate
                ' Groups on the line's NOUKI_YMD, a member the sales and purchase lists do not
                ' have.
                strSql = " B.NOUKI_YMD " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", '' " & strNmLabel & " "
        End Select

        ' A value matching no Case, such as EndList, returns an empty string.
        Return strSql

    End Function


    ''' <summary>
    ''' Sales version of MakeSql_SyukeiCol_Jyu, read through enmSyukei_Uri; it has no delivery-date
    ''' grouping.
    ''' </summary>
    Public Function MakeSql_SyukeiCol_Uri(ByVal PI_SyukeiIdx As Integer, Optional PI_NeedNm As Boolean = True) As String
        Dim strSql As String = ""
        Dim emcSyukei = CType(m_joken.Syukei(PI_SyukeiIdx), enmSyukei_Uri)
        Dim strCdLabel As String = " AS SYUKEI_CD" & (PI_SyukeiIdx + 1)
        Dim strNmLabel As String = " AS SYUKEI_NM" & (PI_SyukeiIdx + 1)

        Select Case emcSyukei
            Case enmSyukei_Uri.Nasi
                strSql = "'' " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", '' " & strNmLabel & " "
            Case enmSyukei_Uri.Toksk
                If m_joken.OyakoSyuyaku = True Then
                    ' Uses TK.SEQSK_CD and the TK_SYUK name, pairing with the parent join in
                    ' MakeSql_JoinTbl_Uri.
                    strSql = " TK.SEQSK_CD " & strCdLabel & " "
                    If PI_NeedNm = True Then strSql &= ", IsNull(TK_SYUK.TOKSK_NM1, '') " & strNmLabel & " "
                Else
                    strSql = " H.TOKSK_CD " & strCdLabel & " "
                    If PI_NeedNm = True Then strSql &= ", IsNull(TK.TOKSK_NM1, '') " & strNmLabel & " "
                End If
            Case enmSyukei_Uri.Item
                strSql = " B.HIN_CD " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", IsNull(HN.HIN_NM, (CASE B.HIN_CD WHEN '" & gunyZEI_CD & "' THEN '消費税' ELSE '' END)) " & strNmLabel & " "
            Case enmSyukei_Uri.TokskBnr1, enmSyukei_Uri.TokskBnr2, enmSyukei_Uri.TokskBnr3, enmSyukei_Uri.TokskBnr4, enmSyukei_Uri.TokskBnr5
                ' Example: TokskBnr5 gives suffix 5, reading TK.TOKSK_BNR_CD5 and the name from
                ' TKB5.
                Dim strIdx = CStr(emcSyukei - enmSyukei_Uri.TokskBnr1 + 1)
                strSql = " IsNull(TK.TOKSK_BNR_CD" & strIdx & ",'') " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", IsNull(TKB" & strIdx & ".TOKSK_BNR_NM, '') " & strNmLabel & " "
            Case enmSyukei_Uri.ItemBanner1, enmSyukei_Uri.ItemBanner2, enmSyukei_Uri.ItemBanner3, enmSyukei_Uri.ItemBanner4, enmSyukei_Uri.ItemBanner5, enmSyukei_Uri.ItemBanner6
                Dim strIdx = CStr(emcSyukei - enmSyukei_Uri.ItemBanner1 + 1)
                strSql = " IsNull(HN.HIN_BNR_CD" & strIdx & ",'') " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", IsNull(HNB" & strIdx & ".HIN_BNR_NM, '') " & strNmLabel & " "
            Case enmSyukei_Uri.DenTanto
                strSql = " H.TAN_CD " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", IsNull(TN.TAN_NM, '') " & strNmLabel & " "
            Case enmSyukei_Uri.VoucherBusiness
                strSql = " H.JIGYOU_CD " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", IsNull(JI.JIGYOU_NM, '') " & strNmLabel & " "
            Case enmSyukei_Uri.DenBuka
                strSql = " H.BUKA_CD " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", IsNull(BK.BUKA_NM, '') " & strNmLabel & " "
            Case enmSyukei_Uri.VoucherArea
                strSql = " H.TIKU_CD " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", IsNull(TI.TIKU_NM, '') " & strNmLabel & " "
            Case enmSyukei_Uri.EigTanto
                strSql = " IsNull(TK.EIG_TNT_CD, '') " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", IsNull(TK_TN.TAN_NM, '') " & strNmLabel & " "
            Case enmSyukei_Uri.Nengetu
                ' Year-month grouping on the first six characters of H.DEN_YMD, with an empty
                ' name.
                strSql = " LEFT(H.DEN_YMD,6) " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", '' " & strNmLabel & " "
            Case enmSyukei_Uri.VoucherDate
                strSql = " H.DEN_YMD " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", '' " & strNmLabel & " "
        End Select

        Return strSql

    End Function

    ''' <summary>
    ''' Purchase-order version, read through PurchaseOrderGroupKey; it uses the supplier master
    ''' alias SK in place of TK.
    ''' </summary>
    Public Function MakeSql_SyukeiCol_Htu(ByVal PI_SyukeiIdx As Integer, Optional PI_NeedNm As Boolean = True) As String
        Dim strSql As String = ""
        Dim emcSyukei = CType(m_joken.Syukei(PI_SyukeiIdx), PurchaseOrderGroupKey)
        Dim strCdLabel As String = " AS SYUKEI_CD" & (PI_SyukeiIdx + 1)
        Dim strNmLabel As String = " AS SYUKEI_NM" & (PI_SyukeiIdx + 1)

        Select Case emcSyukei
            Case PurchaseOrderGroupKey.Nasi
                strSql = "'' " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", '' " & strNmLabel & " "
            Case PurchaseOrderGroupKey.Sirsk
                If m_joken.OyakoSyuyaku = True Then
                    ' With consolidation the supplier's SK.SIHSK_CD is the key and SK_SYUK
                    ' supplies its name, joined by MakeSql_JoinTbl_Htu under the same flag.
                    strSql = " SK.SIHSK_CD " & strCdLabel & " "
                    If PI_NeedNm = True Then strSql &= ", IsNull(SK_SYUK.SIRSK_NM1, '') " & strNmLabel & " "
                Else
                    strSql = " H.SIRSK_CD " & strCdLabel & " "
                    If PI_NeedNm = True Then strSql &= ", IsNull(SK.SIRSK_NM1, '') " & strNmLabel & " "
                End If
            Case PurchaseOrderGroupKey.Item
                strSql = " B.HIN_CD " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", IsNull(HN.HIN_NM, (CASE B.HIN_CD WHEN '" & gunyZEI_CD & "' THEN '消費税' ELSE '' END)) " & strNmLabel & " "
            Case PurchaseOrderGroupKey.SirskBnr1, PurchaseOrderGroupKey.SirskBnr2, PurchaseOrderGroupKey.SirskBnr3, PurchaseOrderGroupKey.SirskBnr4, PurchaseOrderGroupKey.SirskBnr5
                ' Example: SirskBnr3 gives suffix 3, so SK.SIRSK_BNR_CD3 and the name from SKB3.
                Dim strIdx = CStr(emcSyukei - PurchaseOrderGroupKey.SirskBnr1 + 1)
                strSql = " IsNull(SK.SIRSK_BNR_CD" & strIdx & ",'') " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", IsNull(SKB" & strIdx & ".SIRSK_BNR_NM, '') " & strNmLabel & " "
            Case PurchaseOrderGroupKey.ItemBanner1, PurchaseOrderGroupKey.ItemBanner2, PurchaseOrderGroupKey.ItemBanner3, PurchaseOrderGroupKey.ItemBanner4, PurchaseOrderGroupKey.ItemBanner5, PurchaseOrderGroupKey.ItemBanner6
                Dim strIdx = CStr(emcSyukei - PurchaseOrderGroupKey.ItemBanner1 + 1)
                strSql = " IsNull(HN.HIN_BNR_CD" & strIdx & ",'') " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", IsNull(HNB" & strIdx & ".HIN_BNR_NM, '') " & strNmLabel & " "
            Case PurchaseOrderGroupKey.DenTanto
                strSql = " H.TAN_CD " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", IsNull(TN.TAN_NM, '') " & strNmLabel & " "
            Case PurchaseOrderGroupKey.VoucherBusiness
                strSql = " H.JIGYOU_CD " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", IsNull(JI.JIGYOU_NM, '') " & strNmLabel & " "
            Case PurchaseOrderGroupKey.DenBuka
                strSql = " H.BUKA_CD " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", IsNull(BK.BUKA_NM, '') " & strNmLabel & " "
            Case PurchaseOrderGroupKey.VoucherArea
                strSql = " H.TIKU_CD " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", IsNull(TI.TIKU_NM, '') " & strNmLabel & " "
            Case PurchaseOrderGroupKey.EigTanto
                ' The staff code comes from the supplier master and the name from SK_TN, joined by
                ' MakeSql_JoinTbl_Htu.
                strSql = " IsNull(SK.EIG_TNT_CD, '') " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", IsNull(SK_TN.TAN_NM, '') " & strNmLabel & " "
            Case PurchaseOrderGroupKey.Nengetu
                strSql = " LEFT(H.DEN_YMD,6) " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", '' " & strNmLabel & " "
            Case PurchaseOrderGroupKey.VoucherDate
                strSql = " H.DEN_YMD " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", '' " & strNmLabel & " "
            Case PurchaseOrderGroupKey.DeliveryDate
                ' Delivery-date grouping on B.NOUKI_YMD, shared with the order version.
                strSql = " B.NOUKI_YMD " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", '' " & strNmLabel & " "
        End Select

        Return strSql

    End Function

    ''' <summary>
    ''' Purchase version, read through PurchaseGroupKey; like the sales version it has no
    ''' delivery-date case.
    ''' </summary>
    Public Function MakeSql_SyukeiCol_Sir(ByVal PI_SyukeiIdx As Integer, Optional PI_NeedNm As Boolean = True) As String
        Dim strSql As String = ""
        Dim emcSyukei = CType(m_joken.Syukei(PI_SyukeiIdx), PurchaseGroupKey)
        Dim strCdLabel As String = " AS SYUKEI_CD" & (PI_SyukeiIdx + 1)
        Dim strNmLabel As String = " AS SYUKEI_NM" & (PI_SyukeiIdx + 1)

        Select Case emcSyukei
            Case PurchaseGroupKey.Nasi
                strSql = "'' " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", '' " & strNmLabel & " "
            Case PurchaseGroupKey.Sirsk
                If m_joken.OyakoSyuyaku = True Then
                    ' Parent consolidation as in the purchase-order version: SK.SIHSK_CD with the
                    ' SK_SYUK name.
                    strSql = " SK.SIHSK_CD " & strCdLabel & " "
                    If PI_NeedNm = True Then strSql &= ", IsNull(SK_SYUK.SIRSK_NM1, '') " & strNmLabel & " "
                Else
                    strSql = " H.SIRSK_CD " & strCdLabel & " "
                    If PI_NeedNm = True Then strSql &= ", IsNull(SK.SIRSK_NM1, '') " & strNmLabel & " "
                End If
            Case PurchaseGroupKey.Item
                strSql = " B.HIN_CD " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", IsNull(HN.HIN_NM, (CASE B.HIN_CD WHEN '" & gunyZEI_CD & "' THEN '消費税' ELSE '' END)) " & strNmLabel & " "
            Case PurchaseGroupKey.SirskBnr1, PurchaseGroupKey.SirskBnr2, PurchaseGroupKey.SirskBnr3, PurchaseGroupKey.SirskBnr4, PurchaseGroupKey.SirskBnr5
                ' Supplier category suffix from the enum offset: SirskBnr1 gives 1 and SirskBnr5
                ' gives 5.
                Dim strIdx = CStr(emcSyukei - PurchaseGroupKey.SirskBnr1 + 1)
                strSql = " IsNull(SK.SIRSK_BNR_CD" & strIdx & ",'') " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", IsNull(SKB" & strIdx & ".SIRSK_BNR_NM, '') " & strNmLabel & " "
            Case PurchaseGroupKey.ItemBanner1, PurchaseGroupKey.ItemBanner2, PurchaseGroupKey.ItemBanner3, PurchaseGroupKey.ItemBanner4, PurchaseGroupKey.ItemBanner5, PurchaseGroupKey.ItemBanner6
                Dim strIdx = CStr(emcSyukei - PurchaseGroupKey.ItemBanner1 + 1)
                strSql = " IsNull(HN.HIN_BNR_CD" & strIdx & ",'') " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", IsNull(HNB" & strIdx & ".HIN_BNR_NM, '') " & strNmLabel & " "
            Case PurchaseGroupKey.DenTanto
                strSql = " H.TAN_CD " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", IsNull(TN.TAN_NM, '') " & strNmLabel & " "
            Case PurchaseGroupKey.VoucherBusiness
                strSql = " H.JIGYOU_CD " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", IsNull(JI.JIGYOU_NM, '') " & strNmLabel & " "
            Case PurchaseGroupKey.DenBuka
                strSql = " H.BUKA_CD " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", IsNull(BK.BUKA_NM, '') " & strNmLabel & " "
            Case PurchaseGroupKey.VoucherArea
                strSql = " H.TIKU_CD " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", IsNull(TI.TIKU_NM, '') " & strNmLabel & " "
            Case PurchaseGroupKey.EigTanto
                strSql = " IsNull(SK.EIG_TNT_CD, '') " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", IsNull(SK_TN.TAN_NM, '') " & strNmLabel & " "
            Case PurchaseGroupKey.Nengetu
                strSql = " LEFT(H.DEN_YMD,6) " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", '' " & strNmLabel & " "
            Case PurchaseGroupKey.VoucherDate
                strSql = " H.DEN_YMD " & strCdLabel & " "
                If PI_NeedNm = True Then strSql &= ", '' " & strNmLabel & " "
        End Select

        Return strSql

    End Function


    '=========================================================================================
    '　関数名 : Sub MakeSql_OutputCol()
    '　機能　 : 指定された項目名に格納されているカラムを持つSQLを作成
    '　
    '　備　考 :
    '=========================================================================================
    Public Function MakeSql_OutputCol_Jyu(ByVal PI_OutputNm As String, ByVal PI_OutputIdx As String) As String
        ' Returns the SELECT expression for one order output item named PI_OutputNm. Single-value
        ' items are aliased OUTPUT_<PI_OutputIdx>; the margin-rate and average-price items emit
        ' their own TARGET_KIN, GENKA or SUR aliases, which GoukeiStruct sums.
        Dim strSql As String = ""
        Dim strKinCol As String
        ' Amounts are the tax-exclusive ZEIOFF unless Zeikomi is set. With tax included and the
        ' Denpyo method, a header whose TAX_PROC_FL equals genmTaxProcFl.SeiqSoto uses B.KIN as
        ' stored, and other headers add IKKATUZEI. Any other method adds the line tax ZEI.
        If m_joken.Zeikomi = True Then
            ' 請求時一括税出力法
            If m_joken.ZeiSyutuHou = genmZeiSansyutu.Denpyo Then
                strKinCol = "(CASE H.TAX_PROC_FL WHEN " & CStr(genmTaxProcFl.SeiqSoto) & " THEN B.KIN ELSE (B.ZEIOFF + B.IKKATUZEI) END)"
            Else
                strKinCol = "(B.ZEIOFF + B.ZEI)"
            End If
        Else
            strKinCol = "(B.ZEIOFF)"
        End If

        ' Items are matched by display name, so a name saved in OutputItem must match one of these
        ' literals exactly.
        Select Case PI_OutputNm
            Case "受注(売上)額"
                ' Each line contributes its amount when its DENKU_CD is in the listed set and 0
                ' otherwise, so summing a column keeps only that kind of line.
                strSql &= " (CASE WHEN B.DENKU_CD IN ('410','420','430','961','971','981') THEN " & strKinCol & " ELSE 0 END) "
            Case "受注(値引)額"
                strSql &= " (CASE WHEN B.DENKU_CD IN ('412','422','432') THEN " & strKinCol & " ELSE 0 END) "
            Case "受注(経費)額"
                strSql &= " (CASE WHEN B.DENKU_CD IN ('413','423','433') THEN " & strKinCol & " ELSE 0 END) "
            Case "受注額", "受注額累計"
                ' The plain and cumulative names produce the same per-line amount, covering every
                ' line type.
                strSql &= " " & strKinCol & " "
            Case "粗利額", "粗利額累計"
                ' Gross profit ignores Zeikomi and always uses tax-exclusive amounts minus
                ' tax-exclusive cost.
                strSql &= " (B.ZEIOFF - B.GEN_ZEIOFF) "
            Case "粗利率"
                ' Emits two aliased columns instead of one OUTPUT column; GoukeiStruct adds them
                ' into Kin and Genka for CalcArariRitu.
                strSql &= " B.ZEIOFF AS TARGET_KIN, GEN_ZEIOFF AS GENKA "
            Case "受注数量", "受注数量累計"
                strSql &= " (CASE WHEN B.DENKU_CD IN ('410','420','430') THEN B.SUR  ELSE 0 END) "
            Case "平均受注単価"
                ' When a margin-rate item is present it has already emitted TARGET_KIN from the
                ' same B.ZEIOFF, so only SUR is added, which keeps the alias from appearing twice.
                ' This relies on ArariRituNm being set whenever the rate item is selected.
                If m_joken.ArariRituNm = "" Then
                    strSql &= " B.ZEIOFF AS TARGET_KIN,  (CASE WHEN B.DENKU_CD IN ( '410','420','430') THEN B.SUR  ELSE 0 END) AS SUR "
                Else
                    strSql &= "(CASE WHEN B.DENKU_CD IN ( '410','420','430') THEN B.SUR  ELSE 0 END) AS SUR  "
                End If
            Case "受注残金額"
                ' Remaining amount prorates the tax-exclusive line amount by the unshipped share.
                ' Example: ZEIOFF 1000, SUR 10 and 4 shipped give 1000 × 6 / 10 = 600. Lines whose
                ' SYUKKA_FL equals genmSyukkaFl.Mi give 0, and SUR 0 gives 0 before any division.
                ' SUMI must come from MakeSql_JoinTbl_UriSumi in the FROM.
                strSql &= " (CASE WHEN B.SYUKKA_FL = " & CStr(genmSyukkaFl.Mi) & " THEN 0 ELSE (CASE WHEN B.SUR = 0 THEN 0 ELSE  (B.ZEIOFF * (B.SUR - IsNull(SUMI.SUR, 0)) / B.SUR) END) END) "
            Case "受注残数量"
                ' Example: SUR 10 with 4 shipped gives 6 remaining. Only the listed quantity line
                ' types count, and lines flagged genmSyukkaFl.Mi give 0.
                strSql &= " (CASE WHEN B.DENKU_CD IN ('410','420','430') THEN (CASE WHEN B.SYUKKA_FL = " & CStr(genmSyukkaFl.Mi) & " THEN 0 ELSE (B.SUR - IsNull(SUMI.SUR, 0)) END) ELSE 0 END) "
        End Select

        ' The two multi-column items already carry aliases, so adding " AS OUTPUT_n" to them would
        ' break the SELECT list.
        If PI_OutputNm <> "粗利率" And PI_OutputNm <> "平均受注単価" Then
            Return strSql & " AS OUTPUT_" & PI_OutputIdx & " "
        Else
            Return strSql
        End If

    End Function

    ''' <summary>
    ''' Sales version of MakeSql_OutputCol_Jyu, with separate returns, discounts and expenses, and
    ''' net quantity taken from the slip class sign in DN.
    ''' </summary>
    Public Function MakeSql_OutputCol_Uri(ByVal PI_OutputNm As String, ByVal PI_OutputIdx As String) As String
        Dim strSql As String = ""
        Dim strKinCol As String
        If m_joken.Zeikomi = True Then
            ' 請求時一括税出力法
            If m_joken.ZeiSyutuHou = genmZeiSansyutu.Denpyo Then
                strKinCol = "(CASE H.TAX_PROC_FL WHEN " & CStr(genmTaxProcFl.SeiqSoto) & " THEN B.KIN ELSE (B.ZEIOFF + B.IKKATUZEI) END)"
            Else
                strKinCol = "(B.ZEIOFF + B.ZEI)"
            End If
        Else
            strKinCol = "(B.ZEIOFF)"
        End If

        Select Case PI_OutputNm
            Case "売上額"
                ' Sales-type DENKU_CD values count toward sales amount; other lines add 0.
                strSql &= " (CASE WHEN B.DENKU_CD IN ('510','520','530','961','971','981','991','992') THEN " & strKinCol & " ELSE 0 END) "
            Case "返品額"
                strSql &= " (CASE WHEN B.DENKU_CD IN ('511','521','531') THEN " & strKinCol & " ELSE 0 END) "
            Case "値引額"
                strSql &= " (CASE WHEN B.DENKU_CD IN ('512','522','532') THEN " & strKinCol & " ELSE 0 END) "
            Case "経費額"
                strSql &= " (CASE WHEN B.DENKU_CD IN ('513','523','533') THEN " & strKinCol & " ELSE 0 END) "
            Case "純売上額", "純売上額累計"
                ' Net sales adds every line's amount with no line-type filter, so returns,
                ' discounts and expenses are included with whatever sign they are stored with.
                strSql &= " " & strKinCol & " "
            Case "粗利額", "粗利額累計"
                strSql &= " (B.ZEIOFF - B.GEN_ZEIOFF) "
            Case "粗利率"
                ' Same TARGET_KIN and GENKA pair as the order version, feeding the margin-rate
                ' total row.
                strSql &= " B.ZEIOFF AS TARGET_KIN, GEN_ZEIOFF AS GENKA "
            Case "売上数量"
                strSql &= " (CASE WHEN B.DENKU_CD IN ('510','520','530') THEN B.SUR ELSE 0 END) "
            Case "返品数量"
                strSql &= " (CASE WHEN B.DENKU_CD IN ('511','521','531') THEN B.SUR ELSE 0 END) "
            Case "純売上数量", "純売上数量累計"
                ' Net quantity counts each line whose DN.ZAIK_FUGO differs from genmKasanFugo.Nasi,
                ' so DN must be in the caller's FROM.
                strSql &= " (CASE WHEN DN.ZAIK_FUGO <> " & CStr(genmKasanFugo.Nasi) & " THEN B.SUR ELSE 0 END) "
            Case "平均売上単価"
                If m_joken.ArariRituNm = "" Then
                    ' As in the order version, TARGET_KIN is added only when no margin-rate item
                    ' has emitted it, and SUR uses the DN.ZAIK_FUGO test, so DN must be joined.
                    strSql &= " B.ZEIOFF AS TARGET_KIN, (CASE WHEN DN.ZAIK_FUGO <> " & CStr(genmKasanFugo.Nasi) & " THEN B.SUR ELSE 0 END) AS SUR "
                Else
                    strSql &= " (CASE WHEN DN.ZAIK_FUGO <> " & CStr(genmKasanFugo.Nasi) & " THEN B.SUR ELSE 0 END) AS SUR  "
                End If
        End Select

        ' Skips the alias for the two items that name their own columns.
        If PI_OutputNm <> "粗利率" And PI_OutputNm <> "平均売上単価" Then
            Return strSql & " AS OUTPUT_" & PI_OutputIdx & " "
        Else
            Return strSql
        End If

    End Function

    ''' <summary>
    ''' Purchase-order version. It has no margin-rate or gross-profit items, so its alias test
    ''' excludes only the average-price item.
    ''' </summary>
    Public Function MakeSql_OutputCol_Htu(ByVal PI_OutputNm As String, ByVal PI_OutputIdx As String) As String
        Dim strSql As String = ""
        Dim strKinCol As String
        If m_joken.Zeikomi = True Then
            ' 請求時一括税出力法
            If m_joken.ZeiSyutuHou = genmZeiSansyutu.Denpyo Then
                strKinCol = "(CASE H.TAX_PROC_FL WHEN " & CStr(genmTaxProcFl.SeiqSoto) & " THEN B.KIN ELSE (B.ZEIOFF + B.IKKATUZEI) END)"
            Else
                strKinCol = "(B.ZEIOFF + B.ZEI)"
            End If
        Else
            strKinCol = "(B.ZEIOFF)"
        End If

        Select Case PI_OutputNm
            Case "発注(仕入)額"
                ' Lines whose DENKU_CD is in the purchase-order set contribute their amount;
                ' others contribute 0.
                strSql &= " (CASE WHEN B.DENKU_CD IN ('010','020','030','965','975','985') THEN " & strKinCol & " ELSE 0 END) "
            Case "発注(値引)額"
                strSql &= " (CASE WHEN B.DENKU_CD IN ('012','022','032') THEN " & strKinCol & " ELSE 0 END) "
            Case "発注(経費)額"
                strSql &= " (CASE WHEN B.DENKU_CD IN ('013','023','033') THEN " & strKinCol & " ELSE 0 END) "
            Case "発注額", "発注額累計"
                strSql &= " " & strKinCol & " "
            Case "発注数量", "発注数量累計"
                ' Quantities count only the three listed line types, so discount and expense lines
                ' add no quantity.
                strSql &= " (CASE WHEN B.DENKU_CD IN ('010','020','030') THEN B.SUR  ELSE 0 END) "
            Case "平均発注単価"
                If m_joken.ArariRituNm = "" Then
                    ' 発注単価＝（全注文数量品目の）発注額÷（全注文数量品目の）発注数量
                    strSql &= " B.ZEIOFF AS TARGET_KIN, (CASE WHEN B.DENKU_CD IN ( '010','020','030') THEN B.SUR  ELSE 0 END) AS SUR "
                Else
                    ' The ArariRituNm test decides whether TARGET_KIN is emitted, as in the other
                    ' versions.
                    strSql &= " (CASE WHEN B.DENKU_CD IN ( '010','020','030') THEN B.SUR  ELSE 0 END) AS SUR "
                End If
            Case "発注残金額"
                ' Remaining amount prorated by received quantity from SUMI, which
                ' MakeSql_JoinTbl_SirSumi supplies. Example: ZEIOFF 2000, SUR 8 and 2 received
                ' give 2000 × 6 / 8 = 1500. Lines whose NYUUKA_FL equals genmSyukkaFl.Mi, or with
                ' SUR 0, give 0.
                strSql &= " (CASE WHEN B.NYUUKA_FL = " & CStr(genmSyukkaFl.Mi) & " THEN 0 ELSE (CASE WHEN B.SUR = 0 THEN 0 ELSE  (B.ZEIOFF * (B.SUR - IsNull(SUMI.SUR, 0)) / B.SUR) END) END) "
            Case "発注残数量"
                ' Example: SUR 8 with 2 received gives 6; other line types and lines with the Mi
                ' flag give 0.
                strSql &= " (CASE WHEN B.DENKU_CD IN ('010','020','030') THEN (CASE WHEN B.NYUUKA_FL = " & CStr(genmSyukkaFl.Mi) & " THEN 0 ELSE (B.SUR - IsNull(SUMI.SUR, 0)) END) ELSE 0 END) "
        End Select

        If PI_OutputNm <> "平均発注単価" Then
            Return strSql & " AS OUTPUT_" & PI_OutputIdx & " "
        Else
            Return strSql
        End If

    End Function

    ''' <summary>
    ''' Purchase version, the counterpart of MakeSql_OutputCol_Uri, using supplier-side DENKU_CD
    ''' sets and DN.ZAIK_FUGO for net quantity.
    ''' </summary>
    Public Function MakeSql_OutputCol_Sir(ByVal PI_OutputNm As String, ByVal PI_OutputIdx As String) As String
        Dim strSql As String = ""
        Dim strKinCol As String
        If m_joken.Zeikomi = True Then
            ' 請求時一括税出力法
            If m_joken.ZeiSyutuHou = genmZeiSansyutu.Denpyo Then
                strKinCol = "(CASE H.TAX_PROC_FL WHEN " & CStr(genmTaxProcFl.SeiqSoto) & " THEN B.KIN ELSE (B.ZEIOFF + B.IKKATUZEI) END)"
            Else
                strKinCol = "(B.ZEIOFF + B.ZEI)"
            End If
        Else
            strKinCol = "(B.ZEIOFF)"
        End If

        Select Case PI_OutputNm
            Case "仕入額"
                ' Purchase-type DENKU_CD values count toward purchase amount; other lines add 0.
                strSql &= " (CASE WHEN B.DENKU_CD IN ('110','120','130','965','975','985','995','996') THEN " & strKinCol & " ELSE 0 END) "
            Case "返品額"
                strSql &= " (CASE WHEN B.DENKU_CD IN ('111','121','131') THEN " & strKinCol & " ELSE 0 END) "
            Case "値引額"
                strSql &= " (CASE WHEN B.DENKU_CD IN ('112','122','132') THEN " & strKinCol & " ELSE 0 END) "
            Case "経費額"
                strSql &= " (CASE WHEN B.DENKU_CD IN ('113','123','133') THEN " & strKinCol & " ELSE 0 END) "
            Case "純仕入額", "純仕入額累計"
                ' The plain and cumulative names give the same expression over every line.
                strSql &= " " & strKinCol & " "
            Case "粗利額", "粗利額累計"
                strSql &= " (B.ZEIOFF - B.GEN_ZEIOFF) "
            Case "粗利率"
                ' Emits TARGET_KIN and GENKA, but the alias test below excludes only the
                ' average-price item, so this text is followed by " AS OUTPUT_n".
                strSql &= " B.ZEIOFF AS TARGET_KIN, GEN_ZEIOFF AS GENKA "
            Case "仕入数量"
                strSql &= " (CASE WHEN B.DENKU_CD IN ('110','120','130') THEN B.SUR ELSE 0 END) "
            Case "返品数量"
                strSql &= " (CASE WHEN B.DENKU_CD IN ('111','121','131') THEN B.SUR ELSE 0 END) "
            Case "純仕入数量", "純仕入数量累計"
                strSql &= " (CASE WHEN DN.ZAIK_FUGO <> " & CStr(genmKasanFugo.Nasi) & " THEN B.SUR ELSE 0 END) "
            Case "平均仕入単価"
                If m_joken.ArariRituNm = "" Then
                    ' TARGET_KIN is emitted only when ArariRituNm is empty, and SUR counts lines
                    ' whose DN.ZAIK_FUGO differs from genmKasanFugo.Nasi.
                    strSql &= " B.ZEIOFF AS TARGET_KIN, (CASE WHEN DN.ZAIK_FUGO <> " & CStr(genmKasanFugo.Nasi) & " THEN B.SUR ELSE 0 END) AS SUR "
                Else
                    strSql &= " (CASE WHEN DN.ZAIK_FUGO <> " & CStr(genmKasanFugo.Nasi) & " THEN B.SUR ELSE 0 END) AS SUR "
                End If
        End Select

        ' Only the average-price item returns without an OUTPUT alias.
        If PI_OutputNm <> "平均仕入単価" Then
            Return strSql & " AS OUTPUT_" & PI_OutputIdx & " "
        Else
            Return strSql
        End If

    End Function


    '=========================================================================================
    '　関数名 : Sub MakeSql_JoinTbl()
    '　機能　 : 指定されたインデックスに格納されているコードを元に、該当する集計項目のテーブル結合処理
    '　　　　　 を行うSQL文を作成し、そのSQL文を引数の末尾に追加する
    '　
    '　備　考 :　
    '=========================================================================================

    Public Function MakeSql_JoinTbl_Jyu(ByVal PI_SyukeiIdx As Integer, ByRef PO_Sql As String) As String

        ' Appends the LEFT JOIN that the same slot's MakeSql_SyukeiCol_Jyu column needs to PO_Sql
        ' and returns the combined text. Each join is limited to the current company through
        ' gstrKaiCd, and it assumes H, TK and HN are already in the FROM.
        Dim strSql As String = ""
        Dim emcSyukei = CType(m_joken.Syukei(PI_SyukeiIdx), OrderGroupKey)
        Select Case emcSyukei
            Case OrderGroupKey.Nasi
                strSql &= ""
            Case OrderGroupKey.Toksk
                strSql &= ""
                ' The parent customer master is joined only with consolidation, matching the
                ' TK_SYUK name column.
                If m_joken.OyakoSyuyaku = True Then
                    strSql &= "LEFT JOIN M32_TOKSK AS TK_SYUK ON TK_SYUK.TOKSK_CD = TK.SEQSK_CD AND TK_SYUK.KAISYA_CD = '" & gstrKaiCd & "' "
                End If
            Case OrderGroupKey.Item
                strSql &= ""
            Case OrderGroupKey.TokskBnr1, OrderGroupKey.TokskBnr2, OrderGroupKey.TokskBnr3, OrderGroupKey.TokskBnr4, OrderGroupKey.TokskBnr5
                Dim strIdx = CStr(emcSyukei - OrderGroupKey.TokskBnr1 + 1)
                ' Example: TokskBnr2 joins M31_TOKSK_BNR as TKB2 where TOKSK_BNR_KBN is '2' and
                ' the code equals TK.TOKSK_BNR_CD2.
                strSql &= "LEFT JOIN M31_TOKSK_BNR AS TKB" & strIdx & " ON TKB" & strIdx & ".TOKSK_BNR_KBN = '" & strIdx & "' AND TKB" & strIdx & ".TOKSK_BNR_CD = TK.TOKSK_BNR_CD" & strIdx & " AND TKB" & strIdx & ".KAISYA_CD = '" & gstrKaiCd & "' "
            Case OrderGroupKey.ItemBanner1, OrderGroupKey.ItemBanner2, OrderGroupKey.ItemBanner3, OrderGroupKey.ItemBanner4, OrderGroupKey.ItemBanner5, OrderGroupKey.ItemBanner6
                Dim strIdx = CStr(emcSyukei - OrderGroupKey.ItemBanner1 + 1)
                ' Item category joins use the same offset: ItemBanner1 to ItemBanner6 give aliases
                ' HNB1 to HNB6 and category classes '1' to '6'.
                strSql &= "LEFT JOIN M51_HIN_BNR AS HNB" & strIdx & " ON HNB" & strIdx & ".HIN_BNR_KBN = '" & strIdx & "' AND HNB" & strIdx & ".HIN_BNR_CD = HN.HIN_BNR_CD" & strIdx & " AND HNB" & strIdx & ".KAISYA_CD = '" & gstrKaiCd & "' "
            Case OrderGroupKey.DenTanto
                strSql &= "LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' "
            Case OrderGroupKey.VoucherBusiness
                strSql &= "LEFT JOIN M20_JIGYOUSYO AS JI ON JI.JIGYOU_CD = H.JIGYOU_CD AND JI.KAISYA_CD = '" & gstrKaiCd & "' "
            Case OrderGroupKey.DenBuka
                strSql &= "LEFT JOIN M28_BUKA AS BK ON BK.BUKA_CD = H.BUKA_CD AND BK.KAISYA_CD = '" & gstrKaiCd & "' "
            Case OrderGroupKey.VoucherArea
                strSql &= "LEFT JOIN M27_TIKU AS TI ON TI.TIKU_CD = H.TIKU_CD AND TI.KAISYA_CD = '" & gstrKaiCd & "' "
            Case OrderGroupKey.EigTanto
                ' The sales staff name is looked up through the customer's EIG_TNT_CD, under the
                ' alias TK_TN that the column builder reads.
                strSql &= "LEFT JOIN M29_TANTO AS TK_TN ON TK_TN.TAN_CD = TK.EIG_TNT_CD AND TK_TN.KAISYA_CD = '" & gstrKaiCd & "' "
            Case OrderGroupKey.Nengetu
                strSql &= ""
            Case OrderGroupKey.VoucherDate
                strSql &= ""
            Case OrderGroupKey.DeliveryDate
                strSql &= ""
        End Select
        ' A line break is added only when a join was produced, so slots needing no join leave
        ' PO_Sql unchanged.
        If strSql <> "" Then strSql &= vbCrLf
        ' PO_Sql is ByRef, so the caller's text grows as well as being returned; calling it once
        ' per slot builds up the join list.
        PO_Sql &= strSql

        Return PO_Sql

    End Function

    ''' <summary>
    ''' Sales counterpart of MakeSql_JoinTbl_Jyu, read through enmSyukei_Uri, with the same aliases
    ''' as MakeSql_SyukeiCol_Uri.
    ''' </summary>
    Public Function MakeSql_JoinTbl_Uri(ByVal PI_SyukeiIdx As Integer, ByRef PO_Sql As String) As String

        Dim strSql As String = ""
        Dim emcSyukei = CType(m_joken.Syukei(PI_SyukeiIdx), enmSyukei_Uri)
        Select Case emcSyukei
            Case enmSyukei_Uri.Nasi
                strSql &= ""
            Case enmSyukei_Uri.Toksk
                strSql &= ""
                If m_joken.OyakoSyuyaku = True Then
                    strSql &= "LEFT JOIN M32_TOKSK AS TK_SYUK ON TK_SYUK.TOKSK_CD = TK.SEQSK_CD AND TK_SYUK.KAISYA_CD = '" & gstrKaiCd & "' "
                End If
            Case enmSyukei_Uri.Item
                strSql &= ""
            Case enmSyukei_Uri.TokskBnr1, enmSyukei_Uri.TokskBnr2, enmSyukei_Uri.TokskBnr3, enmSyukei_Uri.TokskBnr4, enmSyukei_Uri.TokskBnr5
                Dim strIdx = CStr(emcSyukei - enmSyukei_Uri.TokskBnr1 + 1)
                ' Example: TokskBnr4 joins alias TKB4 on category class '4' and TK.TOKSK_BNR_CD4.
                strSql &= "LEFT JOIN M31_TOKSK_BNR AS TKB" & strIdx & " ON TKB" & strIdx & ".TOKSK_BNR_KBN = '" & strIdx & "' AND TKB" & strIdx & ".TOKSK_BNR_CD = TK.TOKSK_BNR_CD" & strIdx & " AND TKB" & strIdx & ".KAISYA_CD = '" & gstrKaiCd & "' "
            Case enmSyukei_Uri.ItemBanner1, enmSyukei_Uri.ItemBanner2, enmSyukei_Uri.ItemBanner3, enmSyukei_Uri.ItemBanner4, enmSyukei_Uri.ItemBanner5, enmSyukei_Uri.ItemBanner6
                Dim strIdx = CStr(emcSyukei - enmSyukei_Uri.ItemBanner1 + 1)
                strSql &= "LEFT JOIN M51_HIN_BNR AS HNB" & strIdx & " ON HNB" & strIdx & ".HIN_BNR_KBN = '" & strIdx & "' AND HNB" & strIdx & ".HIN_BNR_CD = HN.HIN_BNR_CD" & strIdx & " AND HNB" & strIdx & ".KAISYA_CD = '" & gstrKaiCd & "' "
            Case enmSyukei_Uri.DenTanto
                strSql &= "LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' "
            Case enmSyukei_Uri.VoucherBusiness
                strSql &= "LEFT JOIN M20_JIGYOUSYO AS JI ON JI.JIGYOU_CD = H.JIGYOU_CD AND JI.KAISYA_CD = '" & gstrKaiCd & "' "
            Case enmSyukei_Uri.DenBuka
                strSql &= "LEFT JOIN M28_BUKA AS BK ON BK.BUKA_CD = H.BUKA_CD AND BK.KAISYA_CD = '" & gstrKaiCd & "' "
            Case enmSyukei_Uri.VoucherArea
                strSql &= "LEFT JOIN M27_TIKU AS TI ON TI.TIKU_CD = H.TIKU_CD AND TI.KAISYA_CD = '" & gstrKaiCd & "' "
            Case enmSyukei_Uri.EigTanto
                strSql &= "LEFT JOIN M29_TANTO AS TK_TN ON TK_TN.TAN_CD = TK.EIG_TNT_CD AND TK_TN.KAISYA_CD = '" & gstrKaiCd & "' "
            Case enmSyukei_Uri.Nengetu
                strSql &= ""
            Case enmSyukei_Uri.VoucherDate
                strSql &= ""
        End Select
        ' Empty joins leave PO_Sql as it was; otherwise the join ends with a line break.
        If strSql <> "" Then strSql &= vbCrLf
        PO_Sql &= strSql

        Return PO_Sql

    End Function

    ''' <summary>
    ''' Purchase-order counterpart, joining supplier-side masters through SK for the aliases
    ''' MakeSql_SyukeiCol_Htu reads.
    ''' </summary>
    Public Function MakeSql_JoinTbl_Htu(ByVal PI_SyukeiIdx As Integer, ByRef PO_Sql As String) As String

        Dim strSql As String = ""
        Dim emcSyukei = CType(m_joken.Syukei(PI_SyukeiIdx), PurchaseOrderGroupKey)
        Select Case emcSyukei
            Case PurchaseOrderGroupKey.Nasi
                strSql &= ""
            Case PurchaseOrderGroupKey.Sirsk
                strSql &= ""
                If m_joken.OyakoSyuyaku = True Then
                    ' The parent supplier master is joined as SK_SYUK on SK.SIHSK_CD, only under
                    ' consolidation.
                    strSql &= "LEFT JOIN M42_SIRSK AS SK_SYUK ON SK_SYUK.SIRSK_CD = SK.SIHSK_CD AND SK_SYUK.KAISYA_CD = '" & gstrKaiCd & "' "
                End If
            Case PurchaseOrderGroupKey.Item
                strSql &= ""
            Case PurchaseOrderGroupKey.SirskBnr1, PurchaseOrderGroupKey.SirskBnr2, PurchaseOrderGroupKey.SirskBnr3, PurchaseOrderGroupKey.SirskBnr4, PurchaseOrderGroupKey.SirskBnr5
                Dim strIdx = CStr(emcSyukei - PurchaseOrderGroupKey.SirskBnr1 + 1)
                ' Example: SirskBnr2 joins M41_SIRSK_BNR as SKB2 on class '2' and
                ' SK.SIRSK_BNR_CD2.
                strSql &= "LEFT JOIN M41_SIRSK_BNR AS SKB" & strIdx & " ON SKB" & strIdx & ".SIRSK_BNR_KBN = '" & strIdx & "' AND SKB" & strIdx & ".SIRSK_BNR_CD = SK.SIRSK_BNR_CD" & strIdx & " AND SKB" & strIdx & ".KAISYA_CD = '" & gstrKaiCd & "' "
            Case PurchaseOrderGroupKey.ItemBanner1, PurchaseOrderGroupKey.ItemBanner2, PurchaseOrderGroupKey.ItemBanner3, PurchaseOrderGroupKey.ItemBanner4, PurchaseOrderGroupKey.ItemBanner5, PurchaseOrderGroupKey.ItemBanner6
                Dim strIdx = CStr(emcSyukei - PurchaseOrderGroupKey.ItemBanner1 + 1)
                strSql &= "LEFT JOIN M51_HIN_BNR AS HNB" & strIdx & " ON HNB" & strIdx & ".HIN_BNR_KBN = '" & strIdx & "' AND HNB" & strIdx & ".HIN_BNR_CD = HN.HIN_BNR_CD" & strIdx & " AND HNB" & strIdx & ".KAISYA_CD = '" & gstrKaiCd & "' "
            Case PurchaseOrderGroupKey.DenTanto
                strSql &= "LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' "
            Case PurchaseOrderGroupKey.VoucherBusiness
                strSql &= "LEFT JOIN M20_JIGYOUSYO AS JI ON JI.JIGYOU_CD = H.JIGYOU_CD AND JI.KAISYA_CD = '" & gstrKaiCd & "' "
            Case PurchaseOrderGroupKey.DenBuka
                strSql &= "LEFT JOIN M28_BUKA AS BK ON BK.BUKA_CD = H.BUKA_CD AND BK.KAISYA_CD = '" & gstrKaiCd & "' "
            Case PurchaseOrderGroupKey.VoucherArea
                strSql &= "LEFT JOIN M27_TIKU AS TI ON TI.TIKU_CD = H.TIKU_CD AND TI.KAISYA_CD = '" & gstrKaiCd & "' "
            Case PurchaseOrderGroupKey.EigTanto
                ' Staff name through the supplier's EIG_TNT_CD, under alias SK_TN.
                strSql &= "LEFT JOIN M29_TANTO AS SK_TN ON SK_TN.TAN_CD = SK.EIG_TNT_CD AND SK_TN.KAISYA_CD = '" & gstrKaiCd & "' "
            Case PurchaseOrderGroupKey.Nengetu
                strSql &= ""
            Case PurchaseOrderGroupKey.VoucherDate
                strSql &= ""
            Case PurchaseOrderGroupKey.DeliveryDate
                strSql &= ""
        End Select
        If strSql <> "" Then strSql &= vbCrLf
        PO_Sql &= strSql

        Return PO_Sql

    End Function

    ''' <summary>
    ''' Purchase counterpart, read through PurchaseGroupKey; it has no delivery-date case.
    ''' </summary>
    Public Function MakeSql_JoinTbl_Sir(ByVal PI_SyukeiIdx As Integer, ByRef PO_Sql As String) As String

        Dim strSql As String = ""
        Dim emcSyukei = CType(m_joken.Syukei(PI_SyukeiIdx), PurchaseGroupKey)
        Select Case emcSyukei
            Case PurchaseGroupKey.Nasi
                strSql &= ""
            Case PurchaseGroupKey.Sirsk
                strSql &= ""
                If m_joken.OyakoSyuyaku = True Then
                    strSql &= "LEFT JOIN M42_SIRSK AS SK_SYUK ON SK_SYUK.SIRSK_CD = SK.SIHSK_CD AND SK_SYUK.KAISYA_CD = '" & gstrKaiCd & "' "
                End If
            Case PurchaseGroupKey.Item
                strSql &= ""
            Case PurchaseGroupKey.SirskBnr1, PurchaseGroupKey.SirskBnr2, PurchaseGroupKey.SirskBnr3, PurchaseGroupKey.SirskBnr4, PurchaseGroupKey.SirskBnr5
                Dim strIdx = CStr(emcSyukei - PurchaseGroupKey.SirskBnr1 + 1)
                ' Example: SirskBnr5 joins SKB5 on class '5' and SK.SIRSK_BNR_CD5.
                strSql &= "LEFT JOIN M41_SIRSK_BNR AS SKB" & strIdx & " ON SKB" & strIdx & ".SIRSK_BNR_KBN = '" & strIdx & "' AND SKB" & strIdx & ".SIRSK_BNR_CD = SK.SIRSK_BNR_CD" & strIdx & " AND SKB" & strIdx & ".KAISYA_CD = '" & gstrKaiCd & "' "
            Case PurchaseGroupKey.ItemBanner1, PurchaseGroupKey.ItemBanner2, PurchaseGroupKey.ItemBanner3, PurchaseGroupKey.ItemBanner4, PurchaseGroupKey.ItemBanner5, PurchaseGroupKey.ItemBanner6
                Dim strIdx = CStr(emcSyukei - PurchaseGroupKey.ItemBanner1 + 1)
                strSql &= "LEFT JOIN M51_HIN_BNR AS HNB" & strIdx & " ON HNB" & strIdx & ".HIN_BNR_KBN = '" & strIdx & "' AND HNB" & strIdx & ".HIN_BNR_CD = HN.HIN_BNR_CD" & strIdx & " AND HNB" & strIdx & ".KAISYA_CD = '" & gstrKaiCd & "' "
            Case PurchaseGroupKey.DenTanto
                strSql &= "LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' "
            Case PurchaseGroupKey.VoucherBusiness
                strSql &= "LEFT JOIN M20_JIGYOUSYO AS JI ON JI.JIGYOU_CD = H.JIGYOU_CD AND JI.KAISYA_CD = '" & gstrKaiCd & "' "
            Case PurchaseGroupKey.DenBuka
                strSql &= "LEFT JOIN M28_BUKA AS BK ON BK.BUKA_CD = H.BUKA_CD AND BK.KAISYA_CD = '" & gstrKaiCd & "' "
            Case PurchaseGroupKey.VoucherArea
                strSql &= "LEFT JOIN M27_TIKU AS TI ON TI.TIKU_CD = H.TIKU_CD AND TI.KAISYA_CD = '" & gstrKaiCd & "' "
            Case PurchaseGroupKey.EigTanto
                strSql &= "LEFT JOIN M29_TANTO AS SK_TN ON SK_TN.TAN_CD = SK.EIG_TNT_CD AND SK_TN.KAISYA_CD = '" & gstrKaiCd & "' "
            Case PurchaseGroupKey.Nengetu
                strSql &= ""
            Case PurchaseGroupKey.VoucherDate
                strSql &= ""
        End Select
        ' Adds a line break only when a join was built, then appends to the caller's text.
        If strSql <> "" Then strSql &= vbCrLf
        PO_Sql &= strSql

        Return PO_Sql

    End Function

    ''' <summary>
    ''' Returns a LEFT JOIN to a derived table SUMI that sums shipped quantity per order line. It is
    ''' joined to the outer B on JDATA_NO and JMEI_SEQ, so lines with no shipments get NULL, which
    ''' the remaining columns turn into 0 through IsNull.
    ''' </summary>
    Public Function MakeSql_JoinTbl_UriSumi() As String
        ' The Length = 0 initializer leaves the new builder empty.
        Dim strSql As New StringBuilder With {.Length = 0}
        strSql.AppendLine("LEFT JOIN (")
        strSql.AppendLine(" SELECT B.JDATA_NO, B.JMEI_SEQ, ")
        ' Several shipments of one line add together: 3 and 1 shipped give SUR 4.
        strSql.AppendLine(" SUM(RI.URI_SUR) AS SUR ")
        strSql.AppendLine(" FROM ")
        strSql.AppendLine("  D07_JYU_BD AS B ")
        strSql.AppendLine("  INNER JOIN D08_JYU_SYUKKA AS RI ON ")
        strSql.AppendLine("  B.JDATA_NO = RI.JDATA_NO AND B.JMEI_SEQ = RI.JMEI_SEQ AND ")
        strSql.AppendLine("  RI.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        strSql.AppendLine(" WHERE ")
        ' Lines whose SYUKKA_FL equals genmSyukkaFl.Mi are dropped; the remaining columns already
        ' return 0 for them.
        strSql.AppendLine("  B.SYUKKA_FL <> " & CStr(genmSyukkaFl.Mi) & " AND ")
        strSql.AppendLine("  B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        strSql.AppendLine(" GROUP BY B.JDATA_NO, B.JMEI_SEQ ")
        strSql.AppendLine(") AS SUMI ON ")
        ' The join uses the outer alias B, so the caller's FROM must name its detail table B.
        strSql.AppendLine(" SUMI.JDATA_NO = B.JDATA_NO AND SUMI.JMEI_SEQ = B.JMEI_SEQ ")

        Return strSql.ToString
    End Function

    ''' <summary>
    ''' Purchase-order counterpart of MakeSql_JoinTbl_UriSumi: SUMI sums received SIR_SUR per
    ''' HDATA_NO and HMEI_SEQ for the remaining columns in MakeSql_OutputCol_Htu.
    ''' </summary>
    Public Function MakeSql_JoinTbl_SirSumi() As String
        Dim strSql As New StringBuilder With {.Length = 0}
        strSql.AppendLine("LEFT JOIN (")
        strSql.AppendLine(" SELECT B.HDATA_NO, B.HMEI_SEQ, ")
        strSql.AppendLine(" SUM(RI.SIR_SUR) AS SUR ")
        strSql.AppendLine(" FROM ")
        strSql.AppendLine("  D22_HTU_BD AS B ")
        strSql.AppendLine("  INNER JOIN D23_HTU_NYUUKA AS RI ON ")
        strSql.AppendLine("  B.HDATA_NO = RI.HDATA_NO AND B.HMEI_SEQ = RI.HMEI_SEQ AND ")
        strSql.AppendLine("  RI.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        strSql.AppendLine(" WHERE ")
        ' Drops lines whose NYUUKA_FL equals genmSyukkaFl.Mi, which the remaining columns already
        ' return as 0.
        strSql.AppendLine("  B.NYUUKA_FL <> " & CStr(genmSyukkaFl.Mi) & " AND ")
        strSql.AppendLine("  B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        strSql.AppendLine(" GROUP BY B.HDATA_NO, B.HMEI_SEQ ")
        strSql.AppendLine(") AS SUMI ON ")
        ' Joins back to the caller's B on the purchase-order line keys.
        strSql.AppendLine(" SUMI.HDATA_NO = B.HDATA_NO AND SUMI.HMEI_SEQ = B.HMEI_SEQ ")

        Return strSql.ToString
    End Function

    '=========================================================================================
    '　関数名 : Function MakeJokenSQL()
    '　機能　 : 検索条件項目をSQLにする(システム共通項目以外)
    '　
    '　備　考 :
    '=========================================================================================
    Public Function MakeJokenSQL(ByRef PI_Joken As Joken) As String
        ' Turns each non-empty field of PI_Joken into one condition line ending in "AND ", passing
        ' each value through Com06_ForSql before quoting. The result ends with a dangling AND, so
        ' the caller must append a further condition; when every field is empty the result is an
        ' empty string.
        Dim strSql As New StringBuilder

        ' 伝票日付
        If PI_Joken.DenYmdFr <> "" Then strSql.AppendLine("H.DEN_YMD >= '" & Com06_ForSql(PI_Joken.DenYmdFr, False) & "' AND ")
        If PI_Joken.DenYmdTo <> "" Then strSql.AppendLine("H.DEN_YMD <= '" & Com06_ForSql(PI_Joken.DenYmdTo, False) & "' AND ")

        ' 事業所
        If PI_Joken.JigyouCd <> "" Then strSql.AppendLine("H.JIGYOU_CD = '" & Com06_ForSql(PI_Joken.JigyouCd, False) & "' AND ")

        ' 得意先
        If PI_Joken.TaisyoDen = enmDenpyo.Order Or PI_Joken.TaisyoDen = enmDenpyo.Uri Then
            ' TaisyoDen -1 or 0 selects the customer code range; any other value takes the
            ' supplier branch below.
            If PI_Joken.TokskCdFr <> "" Then strSql.AppendLine("H.TOKSK_CD >= '" & Com06_ForSql(PI_Joken.TokskCdFr, False) & "' AND ")
            If PI_Joken.TokskCdTo <> "" Then strSql.AppendLine("H.TOKSK_CD <= '" & Com06_ForSql(PI_Joken.TokskCdTo, False) & "' AND ")
            ' 仕入先
        Else
            ' The supplier range compares against H.SIRSK_CD for the remaining slip types.
            If PI_Joken.SirskCdFr <> "" Then strSql.AppendLine("H.SIRSK_CD >= '" & Com06_ForSql(PI_Joken.SirskCdFr, False) & "' AND ")
            If PI_Joken.SirskCdTo <> "" Then strSql.AppendLine("H.SIRSK_CD <= '" & Com06_ForSql(PI_Joken.SirskCdTo, False) & "' AND ")
        End If
        ' 品目コード範囲
        If PI_Joken.HinCdFr <> "" Then strSql.AppendLine("B.HIN_CD >= '" & Com06_ForSql(PI_Joken.HinCdFr, False) & "' AND ")
        If PI_Joken.HinCdTo <> "" Then strSql.AppendLine("B.HIN_CD <= '" & Com06_ForSql(PI_Joken.HinCdTo, False) & "' AND ")

        ' 注文番号範囲
        If Trim(PI_Joken.JyuNoFr) <> "" Then strSql.AppendLine(" B.JYU_NO >= '" & Com06_ForSql(Trim(PI_Joken.JyuNoFr).PadLeft(9), False) & "' AND ")
        If Trim(PI_Joken.JyuNoTo) <> "" Then strSql.AppendLine(" B.JYU_NO <= '" & Com06_ForSql(Trim(PI_Joken.JyuNoTo).PadLeft(9), False) & "' AND ")

        ' 発注番号範囲
        If PI_Joken.TaisyoDen = enmDenpyo.Order Or PI_Joken.TaisyoDen = enmDenpyo.Purchase Then
            ' Applied only when TaisyoDen is -1 or 1, using the same trim and nine-character
            ' padding.
            If Trim(PI_Joken.HtuNoFr) <> "" Then strSql.AppendLine(" B.HTU_NO >= '" & Com06_ForSql(Trim(PI_Joken.HtuNoFr).PadLeft(9), False) & "' AND ")
            If Trim(PI_Joken.HtuNoTo) <> "" Then strSql.AppendLine(" B.HTU_NO <= '" & Com06_ForSql(Trim(PI_Joken.HtuNoTo).PadLeft(9), False) & "' AND ")
        End If

        ' 売上番号範囲
        If PI_Joken.DenNoFr <> "" Then strSql.AppendLine("H.DEN_NO >= '" & Com06_ForSql(PI_Joken.DenNoFr, False) & "' AND ")
        If PI_Joken.DenNoTo <> "" Then strSql.AppendLine("H.DEN_NO <= '" & Com06_ForSql(PI_Joken.DenNoTo, False) & "' AND ")

        ' 伝票担当者範囲
        If PI_Joken.DenTanCdFr <> "" Then strSql.AppendLine("H.TAN_CD >= '" & Com06_ForSql(PI_Joken.DenTanCdFr, False) & "' AND ")
        If PI_Joken.DenTanCdTo <> "" Then strSql.AppendLine("H.TAN_CD <= '" & Com06_ForSql(PI_Joken.DenTanCdTo, False) & "' AND ")

        ' 伝票種類
        If PI_Joken.TaisyoDen = enmDenpyo.Order Or PI_Joken.TaisyoDen = enmDenpyo.Uri Then
            ' 売上
            ' 得意先区分
            If PI_Joken.TokskKbn1 <> "" Then strSql.AppendLine("TK.TOKSK_KBN1 = '" & Com06_ForSql(PI_Joken.TokskKbn1, False) & "' AND ")
            ' Customer classes are exact matches on TK, so the caller's FROM must join the
            ' customer master as TK.
            If PI_Joken.TokskKbn2 <> "" Then strSql.AppendLine("TK.TOKSK_KBN2 = '" & Com06_ForSql(PI_Joken.TokskKbn2, False) & "' AND ")
            If PI_Joken.TokskKbn3 <> "" Then strSql.AppendLine("TK.TOKSK_KBN3 = '" & Com06_ForSql(PI_Joken.TokskKbn3, False) & "' AND ")
            If PI_Joken.TokskKbn4 <> "" Then strSql.AppendLine("TK.TOKSK_KBN4 = '" & Com06_ForSql(PI_Joken.TokskKbn4, False) & "' AND ")
            If PI_Joken.TokskKbn5 <> "" Then strSql.AppendLine("TK.TOKSK_KBN5 = '" & Com06_ForSql(PI_Joken.TokskKbn5, False) & "' AND ")
            ' 得意先分類コード
            If PI_Joken.TokBnrCd1 <> "" Then strSql.AppendLine("TK.TOKSK_BNR_CD1 = '" & Com06_ForSql(PI_Joken.TokBnrCd1, False) & "' AND ")
            If PI_Joken.TokBnrCd2 <> "" Then strSql.AppendLine("TK.TOKSK_BNR_CD2 = '" & Com06_ForSql(PI_Joken.TokBnrCd2, False) & "' AND ")
            If PI_Joken.TokBnrCd3 <> "" Then strSql.AppendLine("TK.TOKSK_BNR_CD3 = '" & Com06_ForSql(PI_Joken.TokBnrCd3, False) & "' AND ")
            If PI_Joken.TokBnrCd4 <> "" Then strSql.AppendLine("TK.TOKSK_BNR_CD4 = '" & Com06_ForSql(PI_Joken.TokBnrCd4, False) & "' AND ")
            If PI_Joken.TokBnrCd5 <> "" Then strSql.AppendLine("TK.TOKSK_BNR_CD5 = '" & Com06_ForSql(PI_Joken.TokBnrCd5, False) & "' AND ")
        Else
            ' 仕入
            ' 仕入先区分
            If PI_Joken.SirskKbn1 <> "" Then strSql.AppendLine("SK.SIRSK_KBN1 = '" & Com06_ForSql(PI_Joken.SirskKbn1, False) & "' AND ")
            If PI_Joken.SirskKbn2 <> "" Then strSql.AppendLine("SK.SIRSK_KBN2 = '" & Com06_ForSql(PI_Joken.SirskKbn2, False) & "' AND ")
            If PI_Joken.SirskKbn3 <> "" Then strSql.AppendLine("SK.SIRSK_KBN3 = '" & Com06_ForSql(PI_Joken.SirskKbn3, False) & "' AND ")
            If PI_Joken.SirskKbn4 <> "" Then strSql.AppendLine("SK.SIRSK_KBN4 = '" & Com06_ForSql(PI_Joken.SirskKbn4, False) & "' AND ")
            If PI_Joken.SirskKbn5 <> "" Then strSql.AppendLine("SK.SIRSK_KBN5 = '" & Com06_ForSql(PI_Joken.SirskKbn5, False) & "' AND ")
            ' 仕入先分類コード
            If PI_Joken.SirBnrCd1 <> "" Then strSql.AppendLine("SK.SIRSK_BNR_CD1 = '" & Com06_ForSql(PI_Joken.SirBnrCd1, False) & "' AND ")
            If PI_Joken.SirBnrCd2 <> "" Then strSql.AppendLine("SK.SIRSK_BNR_CD2 = '" & Com06_ForSql(PI_Joken.SirBnrCd2, False) & "' AND ")
            If PI_Joken.SirBnrCd3 <> "" Then strSql.AppendLine("SK.SIRSK_BNR_CD3 = '" & Com06_ForSql(PI_Joken.SirBnrCd3, False) & "' AND ")
            If PI_Joken.SirBnrCd4 <> "" Then strSql.AppendLine("SK.SIRSK_BNR_CD4 = '" & Com06_ForSql(PI_Joken.SirBnrCd4, False) & "' AND ")
            If PI_Joken.SirBnrCd5 <> "" Then strSql.AppendLine("SK.SIRSK_BNR_CD5 = '" & Com06_ForSql(PI_Joken.SirBnrCd5, False) & "' AND ")
        End If

        ' 品目区分
        If PI_Joken.HinKbn1 <> "" Then strSql.AppendLine("HN.HIN_KBN1 = '" & Com06_ForSql(PI_Joken.HinKbn1, False) & "' AND ")
        If PI_Joken.HinKbn2 <> "" Then strSql.AppendLine("HN.HIN_KBN2 = '" & Com06_ForSql(PI_Joken.HinKbn2, False) & "' AND ")
        If PI_Joken.HinKbn3 <> "" Then strSql.AppendLine("HN.HIN_KBN3 = '" & Com06_ForSql(PI_Joken.HinKbn3, False) & "' AND ")
        If PI_Joken.HinKbn4 <> "" Then strSql.AppendLine("HN.HIN_KBN4 = '" & Com06_ForSql(PI_Joken.HinKbn4, False) & "' AND ")
        If PI_Joken.HinKbn5 <> "" Then strSql.AppendLine("HN.HIN_KBN5 = '" & Com06_ForSql(PI_Joken.HinKbn5, False) & "' AND ")
        ' 品目分類コード
        If PI_Joken.HinBnrCd1 <> "" Then strSql.AppendLine("HN.HIN_BNR_CD1 = '" & Com06_ForSql(PI_Joken.HinBnrCd1, False) & "' AND ")
        If PI_Joken.HinBnrCd2 <> "" Then strSql.AppendLine("HN.HIN_BNR_CD2 = '" & Com06_ForSql(PI_Joken.HinBnrCd2, False) & "' AND ")
        If PI_Joken.HinBnrCd3 <> "" Then strSql.AppendLine("HN.HIN_BNR_CD3 = '" & Com06_ForSql(PI_Joken.HinBnrCd3, False) & "' AND ")
        If PI_Joken.HinBnrCd4 <> "" Then strSql.AppendLine("HN.HIN_BNR_CD4 = '" & Com06_ForSql(PI_Joken.HinBnrCd4, False) & "' AND ")
        If PI_Joken.HinBnrCd5 <> "" Then strSql.AppendLine("HN.HIN_BNR_CD5 = '" & Com06_ForSql(PI_Joken.HinBnrCd5, False) & "' AND ")
        If PI_Joken.HinBnrCd6 <> "" Then strSql.AppendLine("HN.HIN_BNR_CD6 = '" & Com06_ForSql(PI_Joken.HinBnrCd6, False) & "' AND ")

        ' Conditions appear in the fixed order above, each on its own line.
        Return strSql.ToString

    End Function

    '========================================================================================
    '　関数名 :  CalcArariRitu()
    '　機能　 :  粗利率の計算
    '　
    '　備　考 :　
    '=========================================================================================
    Public Function CalcArariRitu(ByVal PI_Kin As Decimal, ByVal PI_Genka As Decimal) As Decimal

        ' A zero amount returns 0 instead of dividing. Otherwise the ratio of margin to amount
        ' goes to COM07_RoundDecimal with 2 and the Down rounding kind: Kin 1000 and Genka 700
        ' give 0.3 before rounding.
        If PI_Kin = 0 Then
            CalcArariRitu = 0
        Else
            CalcArariRitu = CDec(COM07_RoundDecimal(((PI_Kin - PI_Genka) / PI_Kin), 2, Com07.Com07_RoundKbn.Down, False))
        End If

    End Function

    '========================================================================================
    '　関数名 :  CalcAvgTnk()
    '　機能　 :  平均単価の計算
    '　
    '　備　考 :　
    '=========================================================================================
    Public Function CalcAvgTnk(ByVal PI_Sur As Decimal, ByVal PI_Kin As Decimal) As Decimal

        ' A zero quantity returns 0. Otherwise the division is left unrounded: Kin 1000 over Sur 3
        ' gives 333.33… as a Decimal.
        If PI_Sur = 0 Then
            CalcAvgTnk = 0
        Else
            CalcAvgTnk = PI_Kin / PI_Sur
        End If

    End Function

    '=========================================================================================
    '　関数名 : SaveJoken_ToDB()
    '　機能　 : 現在の条件をDBに登録する
    '　
    '　備　考 : 
    '　　　　　 出力書式とコード出力、集計の左右が逆になっていた不具合を修正
    '　　　　　 1.キーCDの出力順を変更
    '　　　　　 2.それぞれの桁数をキー項目に設定 
    '=========================================================================================
    Public Function SaveJoken_ToDB(ByRef PI_JokenNo As Integer, ByRef PI_Delete As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' メインデータ取得用変数
        Dim intRet As Integer = -255
        ' True while a transaction is open, so the Finally block rolls back after any Exit Try or
        ' exception before a commit.
        Dim blnTrans As Boolean = False
        Dim strSql As New System.Text.StringBuilder
        Dim comResult As Com01Err
        Dim tmpDs As DataSet = Nothing
        Dim intRecCnt As Integer

        Try
            ' 戻り値が負数の場合は、PO_ErrMsg にエラーメッセージが設定されている
            PO_ErrMsg = ""

            ' トランザクション開始
            comResult = gcnnMain.BeginTrans()
            ' Any failure leaves the function with -255 and a message in PO_ErrMsg.
            If comResult <> Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            blnTrans = True

            ' A number of 0 means a new condition. PI_JokenNo is ByRef, so the caller receives the
            ' assigned number.
            If PI_JokenNo = 0 Then
                '管理番号が指定されていない場合は新規追加

                '最新のユニークキーを取り出し
                Dim strMaxNo As String = ""
                ' The last number issued is kept as the JokenMaxNo setting of LU42, read here and
                ' written back after incrementing.
                If FK01_GetUnyoInfoOne("LU42", "", "JokenMaxNo", strMaxNo, PO_ErrMsg, "", "", "") < 0 Then
                    Exit Try
                End If
                ' No stored number starts at 1, "99999" is refused because GetPrefix allows five
                ' digits, and any other value is incremented: "41" gives 42.
                If strMaxNo = "" Then
                    PI_JokenNo = 1
                ElseIf strMaxNo = "99999" Then
                    PO_ErrMsg = "管理番号が上限に達しているので追加できません"
                    Exit Try
                Else
                    PI_JokenNo = CInt(strMaxNo) + 1
                End If

                '最新のユニークキーを更新
                If FK01_WriteUnyoInfo("LU42", "", "JokenMaxNo", PI_JokenNo.ToString, PO_ErrMsg, True, True, "", "", "", "") < 0 Then
                    Exit Try
                End If

            Else
                '管理番号が指定されている場合は既存データを削除

                ' 処理NO取得
                strSql.Length = 0
                ' Reads the condition's rows with UPDLOCK inside the transaction so they stay
                ' locked until commit or rollback.
                strSql.AppendLine("SELECT * FROM C15_UNYO WITH (UPDLOCK) WHERE ")
                ' Keys are the five-digit prefix followed by the item name, so this pattern
                ' selects every key of one condition.
                strSql.AppendLine(" UNYO_KEY LIKE '" & GetPrefix(PI_JokenNo) & "%' AND ")
                strSql.AppendLine(" PG_ID = 'LU42' AND ")
                strSql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

                tmpDs = New DataSet
                comResult = gcnnMain.ExecuteAdapter(strSql.ToString, tmpDs, "")
                If comResult < 0 Then
                    PO_ErrMsg = "運用設定マスタのロックに失敗しました。"
                    Exit Try
                End If
                tmpDs.Dispose()
                tmpDs = Nothing

                'DBから条件の削除処理
                strSql.AppendLine("DELETE FROM C15_UNYO WHERE ")
                strSql.AppendLine(" UNYO_KEY LIKE '" & GetPrefix(PI_JokenNo) & "%' AND ")
                strSql.AppendLine(" PG_ID = 'LU42' AND ")
                strSql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
                ' Removes every stored key of this condition before rewriting, so items dropped
                ' from the condition do not survive.
                comResult = gcnnMain.RunSql(strSql.ToString, intRecCnt)
                If comResult <> Com01Err.Ok Then
                    PO_ErrMsg = "条件の削除に失敗しました。"
                    Exit Try
                End If

                '削除オプション指定の場合はここで処理完了
                If PI_Delete = True Then
                    gcnnMain.Commit()
                    blnTrans = False
                    intRet = 0
                    Exit Try
                End If
            End If

            'ユニークキーからプレフィックスを作成
            Dim strPre As String = GetPrefix(PI_JokenNo)
            ' The Select Case handles cases 0 to 26 and exits at 27, so 27 keys are written
            ' whatever the upper bound is. Date ranges, filters and the crosstab arrays are not
            ' among the keys.
            For intI As Integer = 0 To 100
                Dim strKey As String
                Dim strKeyNm As String
                Dim strKeyVal As String
                Select Case intI
                    ' Each key is the prefix plus a fixed name, for example "00042_JokenNm", and
                    ' KEY_NM stores a readable label.
                    Case 0 : strKey = strPre & "JokenNm" : strKeyNm = "条件名" : strKeyVal = m_joken.JokenNm
                    Case 1 : strKey = strPre & "Syosiki" : strKeyNm = "出力書式" : strKeyVal = CInt(m_joken.Syosiki).ToString
                    Case 2 : strKey = strPre & "TaisyoDen" : strKeyNm = "対象伝票" : strKeyVal = CInt(m_joken.TaisyoDen).ToString
                    ' Grouping slots are saved as the integer held in Syukei, read back later
                    ' through the enum of the saved TaisyoDen.
                    Case 3 : strKey = strPre & "Syukei0" : strKeyNm = "集計項目１" : strKeyVal = m_joken.Syukei(0).ToString
                    ' Booleans are stored as "1" or "0"; ReadJoken_FromDB treats anything other
                    ' than "1" as False.
                    Case 4 : strKey = strPre & "CodeOn0" : strKeyNm = "コード出力１" : If m_joken.CodeOn(0) = True Then strKeyVal = "1" Else strKeyVal = "0"
                    Case 5 : strKey = strPre & "GokeiOn0" : strKeyNm = "合計出力１" : If m_joken.GokeiOn(0) = True Then strKeyVal = "1" Else strKeyVal = "0"
                    Case 6 : strKey = strPre & "KaiSheetOn" : strKeyNm = "改シート" : If m_joken.KaiSheetOn = True Then strKeyVal = "1" Else strKeyVal = "0"
                    Case 7 : strKey = strPre & "Syukei1" : strKeyNm = "集計項目２" : strKeyVal = m_joken.Syukei(1).ToString
                    Case 8 : strKey = strPre & "CodeOn1" : strKeyNm = "コード出力２" : If m_joken.CodeOn(1) = True Then strKeyVal = "1" Else strKeyVal = "0"
                    Case 9 : strKey = strPre & "GokeiOn1" : strKeyNm = "合計出力２" : If m_joken.GokeiOn(1) = True Then strKeyVal = "1" Else strKeyVal = "0"
                    Case 10 : strKey = strPre & "Syukei2" : strKeyNm = "集計項目３" : strKeyVal = m_joken.Syukei(2).ToString
                    Case 11 : strKey = strPre & "CodeOn2" : strKeyNm = "コード出力３" : If m_joken.CodeOn(2) = True Then strKeyVal = "1" Else strKeyVal = "0"
                    ' GokeiOn is saved for indexes 0 to 2 only, matching its three entries.
                    Case 12 : strKey = strPre & "GokeiOn2" : strKeyNm = "合計出力３" : If m_joken.GokeiOn(2) = True Then strKeyVal = "1" Else strKeyVal = "0"
                    Case 13 : strKey = strPre & "Syukei3" : strKeyNm = "集計項目４" : strKeyVal = m_joken.Syukei(3).ToString
                    Case 14 : strKey = strPre & "CodeOn3" : strKeyNm = "コード出力４" : If m_joken.CodeOn(3) = True Then strKeyVal = "1" Else strKeyVal = "0"
                    Case 15 : strKey = strPre & "Zeikomi" : strKeyNm = "税込み" : If m_joken.Zeikomi = True Then strKeyVal = "1" Else strKeyVal = "0"
                    Case 16 : strKey = strPre & "ZeiSyutuHou" : strKeyNm = "請求時一括税出力法" : strKeyVal = CInt(m_joken.ZeiSyutuHou).ToString
                    Case 17 : strKey = strPre & "OyakoSyuyaku" : strKeyNm = "親子集約出力" : If m_joken.OyakoSyuyaku = True Then strKeyVal = "1" Else strKeyVal = "0"
                    Case 18
                        ' Items are joined with a leading comma: A and B give ",A,B", and an empty
                        ' list gives "". ReadJoken_FromDB splits on the comma and skips empty
                        ' pieces.
                        strKey = strPre & "OutputItem" : strKeyNm = "出力項目" : strKeyVal = ""
                        For intIdx As Integer = 0 To m_joken.OutputItem.Count - 1
                            strKeyVal = strKeyVal & "," & m_joken.OutputItem(intIdx)
                        Next
                    Case 19 : strKey = strPre & "SortItem0" : strKeyNm = "並び順１" : strKeyVal = m_joken.SortItem(0).ToString
                    Case 20 : strKey = strPre & "SortItem1" : strKeyNm = "並び順２" : strKeyVal = m_joken.SortItem(1).ToString
                    Case 21 : strKey = strPre & "SortItem2" : strKeyNm = "並び順３" : strKeyVal = m_joken.SortItem(2).ToString
                    Case 22 : strKey = strPre & "SortItem3" : strKeyNm = "並び順４" : strKeyVal = m_joken.SortItem(3).ToString
                    Case 23 : strKey = strPre & "SortType0" : strKeyNm = "昇順/降順１" : strKeyVal = m_joken.SortType(0).ToString
                    Case 24 : strKey = strPre & "SortType1" : strKeyNm = "昇順/降順２" : strKeyVal = m_joken.SortType(1).ToString
                    Case 25 : strKey = strPre & "SortType2" : strKeyNm = "昇順/降順３" : strKeyVal = m_joken.SortType(2).ToString
                    Case 26 : strKey = strPre & "SortType3" : strKeyNm = "昇順/降順４" : strKeyVal = m_joken.SortType(3).ToString
                    Case Else
                        Exit For
                End Select

                'DBの更新処理
                strSql.Length = 0
                ' Tries an UPDATE first and inserts only when it does not touch exactly one row;
                ' after the delete above, edits normally take the INSERT path.
                strSql.AppendLine("UPDATE C15_UNYO SET ")
                strSql.AppendLine(" KEY_NM = '" & Com06_ForSql(strKeyNm, False) & "', ")
                strSql.AppendLine(" UNYO_VAL = '" & Com06_ForSql(strKeyVal, False) & "', ")
                strSql.AppendLine(" MNT_YMD ='" & gcnnMain.GetSvrTime(False) & "', ")
                strSql.AppendLine(" INPMAN = '" & gstrInpMan & "', ")
                ' CNTER is incremented on each update of a key.
                strSql.AppendLine(" CNTER = CNTER+1 ")
                strSql.AppendLine("WHERE ")
                strSql.AppendLine(" UNYO_KEY = '" & Com06_ForSql(strKey, False) & "' AND ")
                strSql.AppendLine(" PG_ID = 'LU42' AND ")
                strSql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
                comResult = gcnnMain.RunSql(strSql.ToString, intRecCnt)
                ' An INSERT follows only when the UPDATE succeeded but affected a row count other
                ' than 1; a failed UPDATE goes to the error branch instead.
                If comResult = Com01Err.Ok And Not intRecCnt = 1 Then
                    'DBに追加処理
                    strSql.Length = 0
                    strSql.AppendLine("INSERT INTO C15_UNYO ")
                    strSql.AppendLine("(")
                    strSql.AppendLine(" KAISYA_CD, PG_ID, TAN_CD,")
                    strSql.AppendLine(" UNYO_KEY, ")
                    strSql.AppendLine(" KEY_NM, ")
                    strSql.AppendLine(" UNYO_VAL, ")
                    strSql.AppendLine(" TRK_YMD, ")
                    strSql.AppendLine(" MNT_YMD, ")
                    strSql.AppendLine(" INPMAN ")
                    strSql.AppendLine(") VALUES ( ")
                    ' TAN_CD is written empty, so saved conditions are shared by company and
                    ' program rather than held per user.
                    strSql.AppendLine("'" & gstrKaiCd & "', 'LU42', '', ")
                    strSql.AppendLine("'" & Com06_ForSql(strKey, False) & "', ")
                    strSql.AppendLine("'" & Com06_ForSql(strKeyNm, False) & "', ")
                    strSql.AppendLine("'" & Com06_ForSql(strKeyVal, False) & "', ")
                    strSql.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ")
                    strSql.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ")
                    strSql.AppendLine("'" & gstrInpMan & "' ")
                    strSql.AppendLine(")")
                    comResult = gcnnMain.RunSql(strSql.ToString, intRecCnt)
                    If comResult <> Com01Err.Ok Then
                        PO_ErrMsg = "運用設定マスタの追加に失敗しました。"
                        Exit Try
                    End If
                ElseIf comResult <> Com01Err.Ok Then
                    PO_ErrMsg = "運用設定マスタの更新に失敗しました。"
                    Exit Try
                End If
            Next

            ' All 27 keys are committed together, so a failure part-way leaves the earlier stored
            ' state through the rollback in Finally.
            gcnnMain.Commit()
            blnTrans = False
            intRet = 0
            Exit Try

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message adds its declaring type
            ' and name to the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
            Exit Try
        Finally
            ' Disposes the lock query's DataSet if an exit skipped the normal dispose.
            If Not tmpDs Is Nothing Then
                Try
                    tmpDs.Dispose()
                    tmpDs = Nothing
                Catch exException As Exception
                End Try
            End If
            ' Rolls back whenever the success path did not clear blnTrans.
            If blnTrans = True Then
                gcnnMain.RollBack()
            End If

        End Try

        ' Returns 0 on success and -255 on any failure, with PO_ErrMsg set.
        Return intRet

    End Function

    '=========================================================================================
    '　関数名 : ReadJoken_FromDB()
    '　機能　 : DBから条件を読み込む
    '　
    '　備　考 :
    '　　　　　 出力書式とコード出力、集計の左右が逆になっていた不具合を修正
    '=========================================================================================
    Public Function ReadJoken_FromDB(ByVal PI_JokenNo As Integer, ByRef PO_ErrMsg As String) As Integer
        ' メインデータ取得用変数
        Dim intRet As Integer = -255

        ' Starts as Nothing so Finally can tell whether a DataSet was created.
        Dim tmpDs As DataSet = Nothing
        Dim tmpDt As DataTable
        Dim tmpDr As DataRow
        Dim strSql As New System.Text.StringBuilder
        Dim comResult As Com01Err

        Try
            ' 戻り値が負数の場合は、PO_ErrMsg にエラーメッセージが設定されている
            PO_ErrMsg = ""

            ' Fetches every key of the condition in one query, then picks out items by key below.
            strSql.AppendLine("SELECT * FROM C15_UNYO WHERE ")
            strSql.AppendLine(" UNYO_KEY LIKE '" & GetPrefix(PI_JokenNo) & "%' AND ")
            strSql.AppendLine(" PG_ID = 'LU42' AND ")
            strSql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            tmpDs = New DataSet
            comResult = gcnnMain.ExecuteAdapter(strSql.ToString, tmpDs, "")
            ' A negative result fails. Com01Err.Inv is treated as no stored condition: m_joken is
            ' reset, m_jokenNo becomes 0 and the call still returns 0.
            If comResult < 0 Then
                PO_ErrMsg = "運用設定マスタから条件取得に失敗しました。"
                Exit Try
            ElseIf comResult = Com01Err.Inv Then
                '該当データ無し
                m_joken.Initialize()
                m_jokenNo = 0
                intRet = 0
                Exit Try
            End If
            tmpDt = tmpDs.Tables(0)
            ' Making UNYO_KEY the primary key lets Rows.Find look up each item by its full key;
            ' duplicate keys make this assignment throw, which the Catch turns into -255.
            tmpDt.PrimaryKey = {tmpDt.Columns("UNYO_KEY")}

            'ユニークキーからプレフィックスを作成
            Dim strPre As String = GetPrefix(PI_JokenNo)

            '条件構造体の初期化
            m_joken.Initialize()

            ' Each item is applied only if its key is found, so missing keys keep the defaults
            ' from Initialize.
            With m_joken
                tmpDr = tmpDt.Rows.Find(strPre & "JokenNm") : If tmpDr IsNot Nothing Then .JokenNm = CStr(tmpDr.Item("UNYO_VAL"))
                ' Stored integers are cast back to the enums; a non-numeric value makes CInt throw
                ' and the whole read fails.
                tmpDr = tmpDt.Rows.Find(strPre & "Syosiki") : If tmpDr IsNot Nothing Then .Syosiki = CType(CInt(tmpDr.Item("UNYO_VAL")), enmSyosiki)
                tmpDr = tmpDt.Rows.Find(strPre & "TaisyoDen") : If tmpDr IsNot Nothing Then .TaisyoDen = CType(CInt(tmpDr.Item("UNYO_VAL")), enmDenpyo)
                For intI As Integer = 0 To 3
                    ' Group slots are restored for indexes 0 to 3, matching the four saved Syukei
                    ' keys.
                    tmpDr = tmpDt.Rows.Find(strPre & "Syukei" & CStr(intI)) : If tmpDr IsNot Nothing Then .Syukei(intI) = CInt(tmpDr.Item("UNYO_VAL"))
                    ' Only "1" restores True; any other stored text gives False.
                    tmpDr = tmpDt.Rows.Find(strPre & "CodeOn" & CStr(intI)) : If tmpDr IsNot Nothing Then If CStr(tmpDr.Item("UNYO_VAL")) = "1" Then .CodeOn(intI) = True Else .CodeOn(intI) = False
                    ' GokeiOn has three entries, so index 3 is skipped.
                    If intI <= 2 Then
                        tmpDr = tmpDt.Rows.Find(strPre & "GokeiOn" & CStr(intI)) : If tmpDr IsNot Nothing Then If CStr(tmpDr.Item("UNYO_VAL")) = "1" Then .GokeiOn(intI) = True Else .GokeiOn(intI) = False
                    End If
                    If intI = 0 Then
                        ' KaiSheetOn is stored once, so it is read only on the first pass.
                        tmpDr = tmpDt.Rows.Find(strPre & "KaiSheetOn") : If tmpDr IsNot Nothing Then If CStr(tmpDr.Item("UNYO_VAL")) = "1" Then .KaiSheetOn = True Else .KaiSheetOn = False
                    End If
                Next
                tmpDr = tmpDt.Rows.Find(strPre & "Zeikomi") : If tmpDr IsNot Nothing Then If CStr(tmpDr.Item("UNYO_VAL")) = "1" Then .Zeikomi = True Else .Zeikomi = False
                tmpDr = tmpDt.Rows.Find(strPre & "ZeiSyutuHou") : If tmpDr IsNot Nothing Then .ZeiSyutuHou = CType(CInt(tmpDr.Item("UNYO_VAL")), genmZeiSansyutu)
                tmpDr = tmpDt.Rows.Find(strPre & "OyakoSyuyaku") : If tmpDr IsNot Nothing Then If CStr(tmpDr.Item("UNYO_VAL")) = "1" Then .OyakoSyuyaku = True Else .OyakoSyuyaku = False
                tmpDr = tmpDt.Rows.Find(strPre & "OutputItem")
                If tmpDr IsNot Nothing Then
                    Dim ary() As String
                    ' Example: ",A,B" splits into "", "A" and "B"; the empty first piece is
                    ' skipped and A and B are added in order.
                    ary = Split(CStr(tmpDr.Item("UNYO_VAL")), ",")
                    For intI As Integer = 0 To ary.Length - 1
                        If ary(intI).Trim <> "" Then .OutputItem.Add(ary(intI).Trim)
                    Next
                End If
                For intI As Integer = 0 To 3
                    ' Sort items and types are trimmed; a missing key leaves the empty item or
                    ' "ASC" set by Initialize.
                    tmpDr = tmpDt.Rows.Find(strPre & "SortItem" & CStr(intI)) : If tmpDr IsNot Nothing Then .SortItem(intI) = CStr(tmpDr.Item("UNYO_VAL")).Trim
                    tmpDr = tmpDt.Rows.Find(strPre & "SortType" & CStr(intI)) : If tmpDr IsNot Nothing Then .SortType(intI) = CStr(tmpDr.Item("UNYO_VAL")).Trim
                Next
            End With

            ' Disposed here on success; the Finally block covers early exits.
            tmpDs.Dispose()
            tmpDs = Nothing

            '最終処理
            intRet = 0
            Exit Try

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
            Exit Try
        Finally
            Try
                If Not tmpDs Is Nothing Then
                    tmpDs.Dispose()
                    tmpDs = Nothing
                End If
            Catch exException As Exception
            End Try

        End Try

        ' 0 on success, including the no-data case, and -255 on failure with PO_ErrMsg set.
        Return intRet

    End Function

    '=========================================================================================
    '　関数名 : ReadJokenNm_FromDB()
    '　機能　 : DBから条件名の一覧を読み込む
    '　
    '　備　考 :
    '=========================================================================================
    Public Function ReadJokenNm_FromDB(ByRef PO_List As List(Of TyohyoSyurui), ByRef PO_ErrMsg As String) As Integer
        ' Fills PO_List with the number and name of every saved condition, sorted by name.
        Dim intRet As Integer = -255
        Dim strSql As New System.Text.StringBuilder
        Dim tmpDs As DataSet = Nothing
        Dim comResult As Com01Err

        Try
            ' 戻り値が負数の場合は、PO_ErrMsg にエラーメッセージが設定されている
            PO_ErrMsg = ""

            strSql.AppendLine("SELECT UNYO_KEY, UNYO_VAL FROM C15_UNYO WHERE ")
            ' Picks the JokenNm row of each condition, one row per condition number.
            strSql.AppendLine(" UNYO_KEY LIKE '%_JokenNm' AND ")
            strSql.AppendLine(" PG_ID = 'LU42' AND ")
            strSql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Sorting by UNYO_VAL gives an alphabetical list of names rather than one ordered by
            ' number.
            strSql.AppendLine(" ORDER BY UNYO_VAL ")

            tmpDs = New DataSet
            comResult = gcnnMain.ExecuteAdapter(strSql.ToString, tmpDs, "")
            ' On failure the list is left as the caller passed it.
            If comResult < 0 Then
                PO_ErrMsg = "運用設定マスタから条件取得に失敗しました。"
                Exit Try
            End If

            ' Cleared only after the query succeeds, then rebuilt from the result.
            PO_List.Clear()
            For intI As Integer = 0 To tmpDs.Tables(0).Rows.Count - 1
                Dim work As New TyohyoSyurui
                ' The first five characters of the key are the GetPrefix number: "00042_JokenNm"
                ' gives 42.
                work.No = CInt(CStr(tmpDs.Tables(0).Rows(intI).Item("UNYO_KEY")).Substring(0, 5))
                ' Names are trimmed for display.
                work.Nm = CStr(tmpDs.Tables(0).Rows(intI).Item("UNYO_VAL")).Trim
                PO_List.Add(work)
            Next

            tmpDs.Dispose()
            tmpDs = Nothing

            '最終処理
            intRet = 0
            Exit Try

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
            Exit Try
        Finally
            Try
                If Not tmpDs Is Nothing Then
                    tmpDs.Dispose()
                    tmpDs = Nothing
                End If
            Catch exException As Exception
            End Try

        End Try

        ' 0 on success, -255 on failure, as with the other persistence routines.
        Return intRet

    End Function


End Module
