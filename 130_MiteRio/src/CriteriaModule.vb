Module CriteriaModule

    ''' <summary>
    ''' A value type: assigning a Joken copies its fields, but the List fields inside SubJokenSuii
    ''' still point to the same lists.
    ''' </summary>
    Public Structure Joken

        Public ReportKind As CriteriaModule.ReportKindType 'home001:印刷する帳票
        Public KikanFr As String               'home002:対象月度(開始)
        Public KikanTo As String               'home003:対象月度(終了)
        Public Aggregation As CriteriaModule.SyukeiTaisyo      'home005:集計対象 1:与信設定順 0:取引先マスタ順 2:商品順 3:品番分類順 4:担当 5:部課
        Public CustomerCodeFrom As String           'home007:得意先分類                    
        Public ProductCodeFrom As String             'home009:商品分類                          
        Public BukaCd As String                'home011:部課
        Public BusinessCode As String
        Public SubJokenJuni As CriteriaModule.JokenJuni
        Public SubJokenSuii As CriteriaModule.JokenSuii

        ''' <summary>
        ''' ReportKind and BusinessCode are left unchanged.
        ''' </summary>
        Public Sub Initialize()
            KikanFr = ""         'home002:対象月度(開始)
            KikanTo = ""         'home003:対象月度(終了)
            Aggregation = CriteriaModule.SyukeiTaisyo.Toksk         'home005:集計対象 1:与信設定順 0:取引先マスタ順 2:商品順 3:品番分類順 4:担当 5:部課
            CustomerCodeFrom = ""     'home007:得意先分類                    
            ProductCodeFrom = ""       'home009:商品分類                          
            BukaCd = ""          'home011:部課
            ' Called on the field itself, so the nested structure is reset in place rather than a
            ' copy.
            Me.SubJokenJuni.Initialize()
            Me.SubJokenSuii.Initialize()

        End Sub
    End Structure

    Public Structure JokenJuni
        Public Koumoku As CriteriaModule.JuniKoumoku         'd_jun01:項目   (売上：0、粗利：1、その他：2)
        Public SortCd As CriteriaModule.JuniSort         'd_jun02:並び順 (BEST：0、WORST：1、コード順：2)
        Public BranchOutput As CriteriaModule.JisyaSyuturyoku      'd_jun09:自社製品出力
        Public SlipBusinessCode As String
        Public TopKensu As Integer             'd_jun03:トップ件数

        Public ExcludeZero As Boolean              'd_jun04:計上データ外0表示
        Public KikanFr_Zen As String           'd_jun05:対象期間(前年)FROM
        Public KikanTo_Zen As String           'd_jun06:対象期間(前年)TO

        Public Sub Initialize()
            Koumoku = CriteriaModule.JuniKoumoku.Uri         'd_jun01:項目   (売上：0、粗利：1、その他：2)
            SortCd = CriteriaModule.JuniSort.Best         'd_jun02:並び順 (BEST：0、WORST：1、コード順：2)
            BranchOutput = CriteriaModule.JisyaSyuturyoku.Shown      'd_jun09:自社製品出力
            ' Reads AppDatabase settings, so the default follows their values at the time
            ' Initialize runs.
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                SlipBusinessCode = FK01.gstrInpJigyou
            Else
                SlipBusinessCode = ""
            End If
            TopKensu = 0
            ExcludeZero = True           'd_jun04:計上データ外0表示
            KikanFr_Zen = ""         'd_jun05:対象期間(前年)FROM
            KikanTo_Zen = ""         'd_jun06:対象期間(前年)TO

        End Sub
    End Structure

    Public Structure JokenSuii
        Public SortType As CriteriaModule.SuiiSortType        'd_sui10:推移順
        Public KoumokuUri As Boolean           'd_sui01:項目 売上
        Public KoumokuAra As Boolean           'd_sui02:項目 粗利
        Public TokTanCd As String              'd_sui03:担当者コード
        'd_sui12:自社製品出力
        Public BranchOutput As CriteriaModule.JisyaSyuturyoku
        Public SlipBusinessCode As String
        Public Jogai_All0 As Boolean           'd_sui04:全ての月で計上が無ければ除外する。
        Public monSimYmd As List(Of String) 'd_sui05:基準月
        Public zenSimYmd As List(Of String) 'd_sui06:基準月(前年)   
        Public siteiTukisu As Integer          'd_sui07:推移期間月数
        Public setlYmd As List(Of String) 'd_sui08:対象月度   
        Public keikaTukisu As List(Of String) 'd_sui09:基準月からの経過月数

        Public Sub Initialize()
            SortType = CriteriaModule.SuiiSortType.ByCodeOrder        'd_sui10:推移順
            KoumokuUri = True           'd_sui01:項目 売上
            KoumokuAra = False           'd_sui02:項目 粗利
            TokTanCd = ""              'd_sui03:担当者コード
            'd_sui12:自社製品出力
            BranchOutput = CriteriaModule.JisyaSyuturyoku.Shown
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                SlipBusinessCode = FK01.gstrInpJigyou
            Else
                SlipBusinessCode = ""
            End If
            Jogai_All0 = True           'd_sui04:全ての月で計上が無ければ除外する。
            ' New lists are created rather than cleared, so copies taken earlier keep their old
            ' contents.
            monSimYmd = New List(Of String) 'd_sui05:基準月
            zenSimYmd = New List(Of String) 'd_sui06:基準月(前年)        
            siteiTukisu = 1                 'd_sui07:推移期間月数
            Me.setlYmd = New List(Of String) 'd_sui08:対象月度   
            keikaTukisu = New List(Of String) 'd_sui09:基準月からの経過月数
        End Sub
    End Structure

    ''' <summary>
    ''' ZennenHi and TasseiRitu are String while the amount arrays are Decimal; all arrays stay
    ''' Nothing until Initialize is called.
    ''' </summary>
    Public Structure SeriesData
        Public BusinessCode As String
        Public Code As String
        Public Label As String
        Public Spec As String
        Public KoumokuSelNm As String
        Public Zennen() As Decimal
        Public Jisseki() As Decimal
        Public ZennenHi() As String
        Public Target() As Decimal
        Public TasseiRitu() As String

        ''' <summary>
        ''' Each array gets PI_SiteiTukisu + 3 elements, indices 0 to PI_SiteiTukisu + 2; for 12
        ''' months that is 15 elements, 0 to 14. All five share this length, so one index addresses
        ''' the same position in each.
        ''' </summary>
        Public Sub Initialize(ByVal PI_SiteiTukisu As Integer)

            BusinessCode = ""
            Code = ""
            Label = ""
            Spec = ""
            KoumokuSelNm = ""

            ReDim Me.Zennen(PI_SiteiTukisu + 2)     'm_Zennen( 0 to T_TUKISU_inp ) '前年同月度実績            ( 0 to T_TUKISU_inp ) 
            ReDim Me.Jisseki(PI_SiteiTukisu + 2)    'm_Jisseki( 0 to T_TUKISU_inp ) '今年度実績              ( 0 to T_TUKISU_inp ) 
            ReDim Me.ZennenHi(PI_SiteiTukisu + 2)   'm_ZennenHi(     to T_TUKISU_inp ) '前年比                ( 1 to T_TUKISU_inp ) 
            ReDim Me.Target(PI_SiteiTukisu + 2)    'm_Mokuhyo( 1 to T_TUKISU_inp ) '目標                    ( 1 to T_TUKISU_inp ) 
            ReDim Me.TasseiRitu(PI_SiteiTukisu + 2) 'm_TasseiRitu(   to T_TUKISU_inp ) '達成率                ( 1 to T_TUKISU_inp ) 
        End Sub
    End Structure

    ''' <summary>
    ''' Series takes the value 1 implicitly.
    ''' </summary>
    Public Enum ReportKindType
        Juni = 0        'home001:帳票種別 0:順位レポート
        Series          'home001:帳票種別 1:推移レポート
    End Enum

    ''' <summary>
    ''' Members after Toksk take consecutive values, so Business is 6; inserting a member shifts
    ''' every later value.
    ''' </summary>
    Public Enum SyukeiTaisyo
        Toksk = 0           'home005:集計対象 1:与信設定順 0:取引先マスタ順 2:商品順 3:品番分類順 4:担当 5:部課
        Sequence            'home005:集計対象 1:与信設定順 0:取引先マスタ順 2:商品順 3:品番分類順 4:担当 5:部課
        Product             'home005:集計対象 1:与信設定順 0:取引先マスタ順 2:商品順 3:品番分類順 4:担当 5:部課
        ProductCode         'home005:集計対象 1:与信設定順 0:取引先マスタ順 2:商品順 3:品番分類順 4:担当 5:部課
        Tanto               'home005:集計対象 1:与信設定順 0:取引先マスタ順 2:商品順 3:品番分類順 4:担当 5:部課
        Buka                'home005:集計対象 1:与信設定順 0:取引先マスタ順 2:商品順 3:品番分類順 4:担当 5:部課
        Business
    End Enum

    '----------------------------------------------------------------------------------------------
    ' d_jun項目
    ' 0:売上
    ' 1:粗利
    ' 2:その他(数量)
    '----------------------------------------------------------------------------------------------
    Public Enum JuniKoumoku
        ''' <summary>
        ''' GrossProfit is 1 and Volume 2 by implicit numbering.
        ''' </summary>
        Uri = 0
        GrossProfit
        Volume
    End Enum

    '----------------------------------------------------------------------------------------------
    ' d_jun並び順
    ' 0:BEST
    ' 1:WORST
    ' 2:コード順
    '----------------------------------------------------------------------------------------------
    Public Enum JuniSort
        ''' <summary>
        ''' Worst is 1 and ByCode 2 by implicit numbering, as listed above.
        ''' </summary>
        Best = 0
        Worst
        ByCode
    End Enum

    '----------------------------------------------------------------------------------------------
    ' d_sui推移順
    ' 0:コード順
    ' 1:得意先分類順
    ' 2:担当者順
    ' 3:商品分類順
    ' 4:部課順
    ' 5:事業順
    '----------------------------------------------------------------------------------------------
    Public Enum SuiiSortType
        ''' <summary>
        ''' Implicit numbering gives ByBusiness 5, matching the list above; inserting a member
        ''' shifts the later values.
        ''' </summary>
        ByCodeOrder = 0
        ByCustomerCode
        TokTan
        ByProductCode
        Buka
        ByBusiness
    End Enum

    '----------------------------------------------------------------------------------------------
    ' 0:自社出力
    ' 1:自社出力しない→"XX YY"を除く
    '----------------------------------------------------------------------------------------------
    Public Enum JisyaSyuturyoku
        ''' <summary>
        ''' Nasi takes the value 1 implicitly.
        ''' </summary>
        Shown = 0
        Nasi
    End Enum
End Module
