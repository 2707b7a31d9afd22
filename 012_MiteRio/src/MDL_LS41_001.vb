''' <summary>
''' 仕入分析表の集計条件と列挙。FRM_LS41_001・MDL_LS41_002(順位)・MDL_LS41_003(推移)が使う。
''' </summary>
Module MDL_LS41_001

    ''' <summary>集計条件。MDL_LS41_Main.m_Joken に保持する。</summary>
    Public Structure Joken
        ''' <summary>
        ''' Initialize does not reset Tyohyo, so the report type survives a reset. In a structure
        ''' that was never set, Tyohyo is 0, which is Juni.
        ''' </summary>
        Public Tyohyo As TyohyoSyu              '帳票種別 0:順位 1:推移
        Public KikanFr As String                '対象期間(開始)
        Public KikanTo As String                '対象期間(終了)
        Public Syukei As SyukeiTaisyo           '集計対象 0:仕入先 1:商品
        Public SirskBnrCd1 As String            '抜粋 仕入先分類１
        Public HinBnrCd1 As String              '抜粋 商品分類１
        Public SubJokenJuni As JokenJuni        '順位用条件
        Public SubJokenSuii As JokenSuii        '推移用条件

        ''' <summary>
        ''' Resets every field except Tyohyo, then resets both sub-conditions through their own
        ''' Initialize.
        ''' </summary>
        Public Sub Initialize()
            KikanFr = ""
            KikanTo = ""
            Syukei = SyukeiTaisyo.Sirsk
            SirskBnrCd1 = ""
            HinBnrCd1 = ""
            ' SubJokenJuni is a field of Me, so Initialize runs on the stored structure in place
            ' rather than on a copy.
            Me.SubJokenJuni.Initialize()
            Me.SubJokenSuii.Initialize()
        End Sub
    End Structure

    ''' <summary>順位用条件</summary>
    Public Structure JokenJuni
        Public Koumoku As JuniKoumoku           '項目 0:金額 1:数量
        Public SortCd As JuniSort               '並び順 0:多い順 1:少ない順 2:コード順
        Public Jisya As JisyaSyuturyoku         '自社出力
        Public DenJigyouCd As String            '伝票の事業所
        Public TopKensu As Integer              'トップ件数
        Public Jogai_0 As Boolean               '計上0を除外
        Public KikanFr_Zen As String            '対象期間(前年)FROM
        Public KikanTo_Zen As String            '対象期間(前年)TO

        Public Sub Initialize()
            Koumoku = JuniKoumoku.Kin
            SortCd = JuniSort.Best
            Jisya = JisyaSyuturyoku.Ari
            ' The default office depends on a shared FK01 setting: it is the login office when the
            ' setting is LoginJigyou, and blank otherwise.
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                DenJigyouCd = FK01.gstrInpJigyou
            Else
                DenJigyouCd = ""
            End If
            ' 0 means no top limit, matching the "(0:全件)" hint in FRM_LS41_002.
            TopKensu = 0
            Jogai_0 = True
            KikanFr_Zen = ""
            KikanTo_Zen = ""
        End Sub
    End Structure

    ''' <summary>推移用条件</summary>
    Public Structure JokenSuii
        Public SortType As SuiiSortType         '推移順
        Public Jisya As JisyaSyuturyoku         '自社出力
        Public DenJigyouCd As String            '伝票の事業所
        Public SirTanCd As String               '仕入先担当者コード
        Public Jogai_All0 As Boolean            '全ての月で計上が無ければ除外する
        ''' <summary>
        ''' These List fields are Nothing in a fresh structure. Initialize gives each one a new
        ''' empty list, so it must run before the lists are used.
        ''' </summary>
        Public monSimYmd As List(Of String)     '基準月
        Public zenSimYmd As List(Of String)     '基準月(前年)
        Public siteiTukisu As Integer           '推移期間月数
        Public setlYmd As List(Of String)       '対象月度
        Public keikaTukisu As List(Of String)   '基準月からの経過月数

        Public Sub Initialize()
            SortType = SuiiSortType.CdJun
            Jisya = JisyaSyuturyoku.Ari
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                DenJigyouCd = FK01.gstrInpJigyou
            Else
                DenJigyouCd = ""
            End If
            SirTanCd = ""
            Jogai_All0 = True
            monSimYmd = New List(Of String)
            zenSimYmd = New List(Of String)
            ' The trend period starts at one month.
            siteiTukisu = 1
            setlYmd = New List(Of String)
            keikaTukisu = New List(Of String)
        End Sub
    End Structure

    ''' <summary>帳票種別。cboTyohyo の並びと同じ。</summary>
    Public Enum TyohyoSyu
        Juni = 0        '順位
        Suii = 1        '推移
    End Enum

    ''' <summary>集計対象。cboSyukei の並びと同じ。</summary>
    Public Enum SyukeiTaisyo
        Sirsk = 0       '仕入先
        Hin = 1         '商品
    End Enum

    ''' <summary>順位の項目</summary>
    Public Enum JuniKoumoku
        Kin = 0         '金額
        Sur = 1         '数量
    End Enum

    ''' <summary>順位の並び順</summary>
    Public Enum JuniSort
        Best = 0        '多い順
        Worst = 1       '少ない順
        Cd = 2          'コード順
    End Enum

    ''' <summary>
    ''' 推移順（ソート種 0:なし 1:分類 2:担当者）。コード順はまとめ表を作らないので None と同じ 0。
    ''' 仕入先分類と商品分類は集計対象ごとの「分類」で、どちらも 1。
    ''' </summary>
    Public Enum SuiiSortType
        ''' <summary>
        ''' Because the values are shared, comparisons cannot tell the members apart:
        ''' SuiiSortType.SirBnr = SuiiSortType.HinBnr is True, and so is None = CdJun.
        ''' </summary>
        None = 0
        CdJun = 0       'コード順
        SirBnr = 1      '仕入先分類・仕入先コード順
        HinBnr = 1      '商品分類１・商品コード順
        SirTan = 2      '仕入先担当者・仕入先コード順
    End Enum

    ''' <summary>自社出力</summary>
    Public Enum JisyaSyuturyoku
        ''' <summary>
        ''' Ari is 0, so a Jisya that was never set means the own company is output.
        ''' </summary>
        Ari = 0         '自社出力する
        Nasi = 1        '自社出力しない
    End Enum

    ''' <summary>推移のデータ種別</summary>
    Public Enum Suii_DataType
        KonSir = 0      '今年度仕入
        ZenSir = 1      '前年度仕入
    End Enum

    ''' <summary>推移の項目（KOUMOKU_CD）</summary>
    Public Enum Suii_KoumokuType
        ZenJisseki = 0  '前年実績
        KonJisseki = 1  '今年実績
        ZennenHi = 2    '前年比
    End Enum

End Module
