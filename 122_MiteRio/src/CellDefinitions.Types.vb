''' <summary>
''' Holds the value types behind a purchase-order detail report: Joken carries the filter
''' conditions, aggregation keys and layout settings; GoukeiStruct accumulates quantity and amount
''' for one key combination; CellDef describes one output cell; MeisaiSortDef pairs SQL and field
''' names for sorting. Joken.Initialize must run before AddHyoji, because it creates the two cell
''' lists and the four-element key arrays that AddHyoji and callers index. AddHyoji places each cell
''' by its list position and, for row-0 cells after the first, can override the width from the
''' program ini file. A GoukeiStruct is set up with Initialize, fed rows through
''' SetValueFromDataRow, then written out as a subtotal row by SetDataRow. Because these are
''' structures, copying one copies its fields, but copies of a Joken still share the same List and
''' array objects until Initialize replaces them.
''' </summary>
Module CellDefinitions

#Region "条件構造体・条件取得関連"
    '条件構造体

    Public Structure Joken
        Dim DenYmdFr As String                  '期間(自)
        Dim DenYmdTo As String                  '期間(至)
        Dim NoukiYmdFr As String                '納期(自)
        Dim NoukiYmdTo As String                '納期(至)

        ''' <summary>
        ''' Kept separate from NoukiYmdFr/To; Initialize clears both pairs to empty strings.
        ''' </summary>
        Dim MeiNoukiYmdFr As String             '　※明細-納期　（発注残用）
        Dim MeiNoukiYmdTo As String             '　※明細-納期　（発注残用）

        ''' <summary>
        ''' Initialize sizes ColNm_Key, ColNm_KeyRm, ColNm_KeyIsDate, Key and GokeiOn alike to four
        ''' elements (index 0 to 3), so code indexing them by key level must stay within that range.
        ''' </summary>
        Dim ColNm_Key() As String
        Dim ColNm_KeyRm() As String
        Dim ColNm_KeyIsDate() As Boolean                'キーインデックス 日付型フラグ
        Dim NeedZanSyukei As Boolean
        Dim JokenNm As String                   '条件名       　　※ユーザー条件リスト用
        Dim Key() As String                     '集計キー
        ''' <summary>
        ''' After Initialize, the first two entries are True and the last two are False.
        ''' </summary>
        Dim GokeiOn() As Boolean                '集計対象       枠表示.tagに対応
        Dim SyukeiGokei As Boolean              '集計行の数量・金額合計 表示
        ''' <summary>
        ''' Initialize sets this to 2.
        ''' </summary>
        Dim LineCount As Integer                '1明細当たり行数
        Dim MeisaiMemo As Boolean               '明細摘要行　出力　（1行形式の時、2行目に出力）
        Dim ZeiKomi As Boolean                  '金額税込表示
        Dim NouhinState As enmJokenNouhin       '納品状態


        'セル配置定義
        '※セル名称 列
        Dim Hyoji_1 As List(Of CellDef)
        Dim Hyoji_2 As List(Of CellDef)

        '基本条件
        Dim HtuNoFr As String                   '発注キー(自)
        Dim HtuNoTo As String                   '発注キー(至)
        ''' <summary>
        ''' Initialize turns on 見積 and 発注 and turns off 仕入.
        ''' </summary>
        Dim HtuStateMitumori As Boolean         '状態(見積)
        Dim HtuStateHattyu As Boolean           '状態(発注)
        Dim HtuStateSittyu As Boolean           '状態(仕入)
        Dim JigyouCd As String                  '事業部
        Dim BukaCd As String                    '部門
        Dim TanCd As String                     '担当者
        Dim SirskCd As String                   '仕入先
        Dim ChokusoCd As String                 '直送先
        Dim ShipVia_Like As String              '配送区分
        Dim TukaCd As String                    '通貨
        Dim RateFr As String                    'レート(自)
        Dim RateTo As String                    'レート(至)
        Dim Gotantou_Like As String             '発注担当者
        Dim TikuCd As String                    '地区
        Dim Kenmei_Like As String               '件名
        Dim Tekiyou_Like As String              '摘要
        Dim Memo_Like As String                 'メモ
        ''' <summary>
        ''' Initialize sets all four transaction-type flags to True.
        ''' </summary>
        Dim Torihiki_Kake As Boolean            '取引区分(掛)
        Dim Torihiki_Miha As Boolean            '取引区分(未払)
        Dim Torihiki_Gen As Boolean             '取引区分(現金)
        Dim Torihiki_Mae As Boolean             '取引区分(前払金　在庫品)
        Dim InpmanCd As String                  '入力マン
        Dim ChgYmdFr As String                  '更新日(自)
        Dim ChgYmdTo As String                  '更新日(至)

        '明細条件

        Dim DenkuCd As String               '伝区
        Dim SoukoCd As String               '倉庫
        Dim JyuNoFr As String               '受注番号(自)
        Dim JyuNoTo As String               '受注番号(至)
        Dim PrdNoFr As String               '生産番号(自)
        Dim PrdNoTo As String               '生産番号(至)
        Dim HinCdFr As String               '品名コード(自)
        Dim HinCdTo As String               '品名コード(至)
        Dim Hinmei_Like As String           '品名(自至)
        Dim HinNm2_Like As String           '品名規格
        Dim IriSurFr As String              '入数(自)
        Dim IriSurTo As String              '入数(至)
        Dim CaseSurFr As String             'ケース数(自)
        Dim CaseSurTo As String             'ケース数(至)
        Dim HinSyuCd As String              '品種コード
        Dim KazeiCd As String               '課税区分
        Dim SurFr As String                 '数量(自)
        Dim SurTo As String                 '数量(至)
        Dim JurFr As String                 '受量(自)
        Dim JurTo As String                 '受量(至)
        Dim TankaFr As String               '単価(自)
        Dim TankaTo As String               '単価(至)
        Dim KinFr As String                 '金額(自)
        Dim KinTo As String                 '金額(至)
        Dim GaiTankaFr As String            '外貨単価(自)
        Dim GaiTankaTo As String            '外貨単価(至)
        Dim GaiKinFr As String              '外貨金額(自)
        Dim GaiKinTo As String              '外貨金額(至)
        Dim Bikou_Like As String            '備考
        Dim Mark As String                  'マーク
        Dim SirskKbn1 As String             '仕入先 開発区分
        Dim SirskKbn2 As String             '仕入先 自動発注
        Dim SirskKbn3 As String             '仕入先 取引区分
        Dim SirskKbn4 As String             '仕入先 区２
        Dim SirskKbn5 As String             '仕入先 区３
        Dim SirskBnrCd1 As String           '仕入先 輸送形態区分
        Dim SirskBnrCd2 As String           '仕入先 輸送方法区分
        Dim SirskBnrCd3 As String           '仕入先 商品区分
        Dim SirskBnrCd4 As String           '仕入先 使用区分
        Dim SirskBnrCd5 As String           '仕入先 親製造区分
        Dim SirskSime As String             '仕入担当者
        Dim SirJigyouCd As String           '仕入先事業部
        Dim SirBukaCd As String
        Dim SirTanCd As String
        ''' <summary>
        ''' Both domestic and foreign flags default to True in Initialize.
        ''' </summary>
        Dim GaikokuFl_Uti As Boolean        '国内 外国フラグ
        Dim GaikokuFl_Soto As Boolean
        Dim HinKbn1 As String               '商品　開発区分
        Dim HinKbn2 As String               '　　　自動入庫区分
        Dim HinKbn3 As String               '　　　管理区分
        Dim HinKbn4 As String               '　　　親品名区分
        Dim HinKbn5 As String               '　　　区5
        Dim HinBnrCd1 As String             '　　　輸送形態区分
        Dim HinBnrCd2 As String             '　　　輸送方法区分
        Dim HinBnrCd3 As String             '　　　商品区分
        Dim HinBnrCd4 As String             '　　　使用区分
        Dim HinBnrCd5 As String             '　　　親製造区分
        Dim HinBnrCd6 As String             '　　　公開区分

        'レイアウト制御
        Dim KaiPage As Boolean              '集計キー　改ページフラグ
        Dim DesignSheetNm As String         '帳票種別
        Dim PageRowCount As Integer         'データ行出力上限行数
        Dim DataStartLine As Integer        'データ出力開始行

        ''' <summary>
        ''' Restores the defaults listed below. Calling it again replaces the cell lists, which
        ''' drops every cell added so far.
        ''' </summary>
        Public Sub Initialize()
            DenYmdFr = ""                       '期間(自)
            DenYmdTo = ""                       '期間(至)
            NoukiYmdFr = ""                     '納期(自)
            NoukiYmdTo = ""                     '納期(至)

            MeiNoukiYmdFr = ""                  '　※明細-納期　（発注残用）
            MeiNoukiYmdTo = ""                  '　※明細-納期　（発注残用）

            ' ReDim without Preserve allocates new arrays with upper bound 3, i.e. four elements.
            ' A Joken copied earlier keeps pointing at the old arrays.
            ReDim ColNm_Key(3)
            ReDim ColNm_KeyRm(3)
            ReDim ColNm_KeyIsDate(3)
            NeedZanSyukei = False

            ColNm_Key(0) = ""                       '集計キー
            ColNm_Key(1) = ""                       '集計キー
            ColNm_Key(2) = ""                       '集計キー
            ColNm_Key(3) = ""                       '集計キー

            ColNm_KeyRm(0) = ""                       '集計キー
            ColNm_KeyRm(1) = ""                       '集計キー
            ColNm_KeyRm(2) = ""                       '集計キー
            ColNm_KeyRm(3) = ""                       '集計キー

            ColNm_KeyIsDate(0) = False
            ColNm_KeyIsDate(1) = False
            ColNm_KeyIsDate(2) = False
            ColNm_KeyIsDate(3) = False


            JokenNm = ""                        '条件名       　　※ユーザー条件リスト用
            ReDim Key(3)                        '集計キー
            Key(0) = ""                         '集計キー
            Key(1) = ""                         '集計キー
            Key(2) = ""                         '集計キー
            Key(3) = ""                         '集計キー

            ReDim GokeiOn(3)
            GokeiOn(0) = True
            GokeiOn(1) = True
            GokeiOn(2) = False
            GokeiOn(3) = False

            SyukeiGokei = False                 '集計行の数量・金額合計 表示
            LineCount = 2                       '1明細当たり行数
            MeisaiMemo = False                  '明細摘要行　出力　（1行形式の時、2行目に出力）
            ZeiKomi = True                          '金額税込表示
            NouhinState = enmJokenNouhin.All        '納品状態

            ' New lists replace any existing ones, so a copy of the structure taken before this
            ' call keeps the old lists and their cells.
            Hyoji_1 = New List(Of CellDef)          'セル配置定義
            Hyoji_2 = New List(Of CellDef)          'セル配置定義

            '基本条件
            HtuNoFr = ""                   '発注キー(自)
            HtuNoTo = ""                   '発注キー(至)
            HtuStateMitumori = True        '状態(見積)
            HtuStateHattyu = True          '状態(発注)
            HtuStateSittyu = False         '状態(仕入)
            JigyouCd = ""                  '事業部
            BukaCd = ""                    '部門
            TanCd = ""                     '担当者
            SirskCd = ""                   '仕入先
            ChokusoCd = ""                 '直送先
            ShipVia_Like = ""              '配送区分
            TukaCd = ""                    '通貨
            RateFr = ""                    'レート(自)
            RateTo = ""                    'レート(至)
            Gotantou_Like = ""             '発注担当者
            TikuCd = ""                    '地区
            Kenmei_Like = ""               '件名
            Tekiyou_Like = ""              '摘要
            Memo_Like = ""                 'メモ
            Torihiki_Kake = True           '取引区分(掛)
            Torihiki_Miha = True           '取引区分(未払)
            Torihiki_Gen = True            '取引区分(現金)
            Torihiki_Mae = True            '取引区分(前払金　在庫品)
            InpmanCd = ""                  '入力マン
            ChgYmdFr = ""                  '更新日(自)
            ChgYmdTo = ""                  '更新日(至)

            '明細条件

            DenkuCd = ""                   '伝区
            SoukoCd = ""                   '倉庫
            JyuNoFr = ""                   '受注番号(自)
            JyuNoTo = ""                   '受注番号(至)
            PrdNoFr = ""                   '生産番号(自)
            PrdNoTo = ""                   '生産番号(至)
            HinCdFr = ""                   '品名コード(自)
            HinCdTo = ""                   '品名コード(至)
            Hinmei_Like = ""               '品名(Like)
            HinNm2_Like = ""               '品名規格(Like)
            IriSurFr = ""                  '入数(自)
            IriSurTo = ""                  '入数(至)
            CaseSurFr = ""                 'ケース数(自)
            CaseSurTo = ""                 'ケース数(至)
            HinSyuCd = ""                  '品種コード
            KazeiCd = ""                   '課税区分
            SurFr = ""                     '数量(自)
            SurTo = ""                     '数量(至)
            JurFr = ""                     '受量(自)
            JurTo = ""                     '受量(至)
            TankaFr = ""                   '単価(自)
            TankaTo = ""                   '単価(至)
            KinFr = ""                     '金額(自)
            KinTo = ""                     '金額(至)
            GaiTankaFr = ""                '外貨単価(自)
            GaiTankaTo = ""                '外貨単価(至)
            GaiKinFr = ""                  '外貨金額(自)
            GaiKinTo = ""                  '外貨金額(至)
            SirskCd = ""
            Bikou_Like = ""
            Mark = ""                      'マーク
            SirskKbn1 = ""                 '仕入先 開発区分
            SirskKbn2 = ""                 '仕入先 自動発注
            SirskKbn3 = ""                 '仕入先 取引区分
            SirskKbn4 = ""                 '仕入先 区２
            SirskKbn5 = ""                 '仕入先 区３
            SirskBnrCd1 = ""               '仕入先 輸送形態
            SirskBnrCd2 = ""               '仕入先 輸送方法
            SirskBnrCd3 = ""               '仕入先 商品区分
            SirskBnrCd4 = ""               '仕入先 使用区分
            SirskBnrCd5 = ""               '仕入先 親製造区分

            SirskSime = ""                 '仕入担当者
            SirJigyouCd = ""               '仕入先事業部
            SirBukaCd = ""
            SirTanCd = ""

            GaikokuFl_Uti = True           '国内 外国フラグ
            GaikokuFl_Soto = True          '国内 外国フラグ
            HinKbn1 = ""                   '商品　開発区分
            HinKbn2 = ""                   '　　　自動入庫区分
            HinKbn3 = ""                   '　　　管理区分
            HinKbn4 = ""                   '　　　親品名区分
            HinKbn5 = ""                   '　　　区5

            HinBnrCd1 = ""                 '　　　輸送形態区分
            HinBnrCd2 = ""                 '　　　輸送方法区分
            HinBnrCd3 = ""                 '　　　商品区分
            HinBnrCd4 = ""                 '　　　使用区分
            HinBnrCd5 = ""                 '　　　親製造区分
            HinBnrCd6 = ""                 '　　　公開区分


            KaiPage = False                 '集計キー　改ページフラグ
            DesignSheetNm = ""
            ' Page rows 60, data starting at row 8.
            PageRowCount = 60               'データ行出力上限行数
            DataStartLine = 8               'データ出力開始行

        End Sub

        ''' <summary>
        ''' Appends a cell to Hyoji_2 when PI_hyojiNo is 2; any other value, including 1 or 0, goes
        ''' to Hyoji_1. CellDef is a structure passed ByVal, so the position and width set here
        ''' apply only to the copy stored in the list, and the caller's variable is unchanged.
        ''' </summary>
        Public Sub AddHyoji(PI_hyojiNo As Integer, PI_cellDef As CellDef)
            Dim wkNm As String
            Dim wkInt As Integer

            If PI_hyojiNo = 2 Then
                ' X is the count before adding, so cells are numbered 0, 1, 2… in insertion order.
                ' Example: the third cell added to row 2 gets pt (2, 1).
                PI_cellDef.pt.X = Hyoji_2.Count
                PI_cellDef.pt.Y = 1

                Hyoji_2.Add(PI_cellDef)
            Else
                PI_cellDef.pt.X = Hyoji_1.Count
                PI_cellDef.pt.Y = 0

                ' The first row-1 cell (index 0) skips the ini lookup and keeps the width it was
                ' passed with.
                If Hyoji_1.Count > 0 Then
                    '読み込みkeyはリスト番号（該当のキーがない場合は標準にて設定)

                    wkNm = ""

                    ' The section is "発注明細表_" plus the JokenNm of the module-level m_Joken plus
                    ' "_幅", and the key is this cell's index as text. Example: for the second
                    ' cell, key "1" is read, and the result comes back in wkNm.
                    Call Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, _
                      "発注明細表_" & m_Joken.JokenNm & "_幅", _
                      CStr(Hyoji_1.Count), _
                      wkNm)

                    If wkNm <> "" Then
                        ' wkInt is reset before conversion, so a non-numeric value such as "abc"
                        ' throws, is swallowed and leaves 0. CInt rounds fractional text, so
                        ' "80.6" becomes 81.
                        Try
                            wkInt = 0
                            wkInt = CInt(wkNm)
                        Catch ex As Exception
                        End Try
                        ' Only positive values override; "0" or "-5" keep the incoming width.
                        If wkInt > 0 Then
                            PI_cellDef.cellWidth = wkInt
                        End If
                    End If

                End If
                Hyoji_1.Add(PI_cellDef)
            End If
        End Sub

    End Structure

    Public Enum enmJokenNouhin
        All = 0
        Zan = 1
        Sumi = 2
    End Enum

    Public Enum enmJokenTorihiki
        All = 0
        Kake = 1
        Cash = 2
        Mae = 3
    End Enum

#End Region

#Region "合計行_要素"
    ''' <summary>
    ''' Running total of quantity and amount for one combination of up to three key code/name pairs,
    ''' later written out as a subtotal row.
    ''' </summary>
    Public Structure GoukeiStruct
        Dim Key1Cd As String
        Dim Key1Nm As String
        Dim Key2Cd As String
        Dim Key2Nm As String
        Dim Key3Cd As String
        Dim Key3Nm As String
        Dim Sur As Decimal
        Dim Kin As Decimal
        ''' <summary>
        ''' Stores the key codes and names, with omitted keys left as empty strings, and zeroes both
        ''' totals. Call it before each new key group, because SetValueFromDataRow only adds.
        ''' </summary>
        Sub Initialize(
                Optional PI_Key1Cd As String = "",
                Optional PI_Key1Nm As String = "",
                Optional PI_Key2Cd As String = "",
                Optional PI_Key2Nm As String = "",
                Optional PI_Key3Cd As String = "",
                Optional PI_Key3Nm As String = ""
            )
            Key1Cd = PI_Key1Cd
            Key1Nm = PI_Key1Nm
            Key2Cd = PI_Key2Cd
            Key2Nm = PI_Key2Nm
            Key3Cd = PI_Key3Cd
            Key3Nm = PI_Key3Nm
            Sur = 0
            Kin = 0
        End Sub
        '合計データセット
        Sub SetValueFromDataRow(ByRef PI_DataRow As DataRow)
            ' CDec throws InvalidCastException on DBNull, so SUR and TARGET_KIN must be non-null
            ' in every row passed in.
            Sur += CDec(PI_DataRow("SUR"))
            Kin += CDec(PI_DataRow("TARGET_KIN"))
        End Sub
        '合計データセット

        Sub SetDataRow(PI_KeyNo As Integer, ByRef PO_DataRow As DataRow)
            PO_DataRow("KEY_KEI_FL") = 1
            PO_DataRow("KEY1_CD") = Key1Cd
            PO_DataRow("KEY1_NM") = Key1Nm
            PO_DataRow("KEY2_CD") = Key2Cd
            PO_DataRow("KEY2_NM") = Key2Nm
            PO_DataRow("KEY3_CD") = Key3Cd
            PO_DataRow("KEY3_NM") = Key3Nm

            Select Case PI_KeyNo
                Case 1
                    PO_DataRow("KEY1_NM") = "計"
                Case 2
                    PO_DataRow("KEY2_NM") = "計"
                Case 3
                    PO_DataRow("KEY3_NM") = "計"
            End Select

            ' Writes the accumulated totals, not the values of any single row.
            PO_DataRow("SUR") = Sur
            PO_DataRow("TARGET_KIN") = Kin
        End Sub
    End Structure
#End Region


#Region "項目　定義"
    ''' <summary>
    ''' One report column cell. AddHyoji sets pt, with X as the column position in its row list and
    ''' Y as 0 or 1 for the row.
    ''' </summary>
    Public Structure CellDef
        Dim pt As Point
        'セル上位置
        Dim ID As String

        'セルID

        'ヘッダーラベル（漢字部分）名称(初期値 スペース１個)
        Dim JpnNm As String
        Dim fieldNm As String                  '項目名含むスペース無しの名称
        Dim fieldSQL As String

        Dim cellType As enmCellType             'セルタイプ
        Dim cellWidth As Integer                'セル幅
        Dim format As enmOutFormat              '変換指定

        ''' <summary>
        ''' JpnNm defaults to a single space rather than empty, and cellWidth to 50, which AddHyoji
        ''' keeps unless a positive ini value overrides it.
        ''' </summary>
        Public Sub Initialize()
            pt = New Point(0, 0)                    'セル上位置
            ID = ""                                 'セルID

            JpnNm = " "                             'ヘッダーラベル（漢字部分）名称
            fieldNm = ""                            '項目名からスペース削除
            fieldSQL = ""

            cellType = enmCellType.LeftTxt          'セルタイプ
            cellWidth = 50                          'セル幅
            format = enmOutFormat.none              '変換指定

        End Sub

    End Structure

    'セルタイプ
    Public Enum enmCellType
        LeftTxt = 0
        RightTxt = 1
        CenterTxt = 2
        Sur = 3
        Jur = 4
        Tnk = 5
        Kin = 6
        GaiTnk = 7
        GaiKin = 8
    End Enum

    '変換指定
    Public Enum enmOutFormat
        none = 0
        day = 1
    End Enum

#End Region

#Region "並び替え定義"
    ''' <summary>
    ''' Describes one sort/aggregation choice as SQL expressions and result field names for keying
    ''' by code or by name, with isDate marking a date key.
    ''' </summary>
    Public Structure MeisaiSortDef
        Dim KeyCd_SQL As String             'コードをキーにした場合SQL上の名称
        Dim KeyNm_SQL As String             '名称をキーにした場合SQL上の名称
        Dim Sort_SQL As String              'ソートSQL Orderby部
        Dim KeyCd_FieldNm As String         'コードをキーにした場合フィールド名
        Dim KeyNm_FieldNm As String         '名称をキーにした場合フィールド名
        Dim isDate As Boolean

        Public Sub Initialize()
            KeyCd_SQL = ""             'コードをキーにした場合SQL上の名称
            KeyNm_SQL = ""             '名称をキーにした場合SQL上の名称
            Sort_SQL = ""              'ソートSQL Orderby部
            KeyCd_FieldNm = ""         'コードをキーにした場合フィールド名
            KeyNm_FieldNm = ""         '名称をキーにした場合フィールド名
            isDate = False
        End Sub
    End Structure

#End Region

End Module
