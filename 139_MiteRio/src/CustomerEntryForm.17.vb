' Declares the nested types this part of CustomerEntryForm shares with the rest of the form.
' hjoCheck pairs a code string with a row index. MyMode names the form's states. enmCol and
' enmTaisyo give names to integer positions, so code elsewhere can refer to a column or tab by
' name instead of by number.
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.MultiRow
Imports GrapeCity.Win.CalendarControl
Imports GrapeCity.Win.Validation

Partial Public Class CustomerEntryForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Holds a code and the row it came from. A new instance leaves hjoCd as Nothing and rowIdx as
    ''' 0, so call Initialize to get the empty-string and -1 state instead.
    ''' </summary>
    Public Structure hjoCheck
        Dim hjoCd As String
        Dim rowIdx As Integer
        ''' <summary>
        ''' Resets the pair. The -1 lies outside any zero-based row range, so it marks that no row
        ''' is held.
        ''' </summary>
        Sub Initialize()
            hjoCd = ""
            rowIdx = -1
        End Sub

    End Structure

    ''' <summary>
    ''' Private, so these states can only be set and compared inside CustomerEntryForm.
    ''' </summary>
    Private Enum MyMode
        InitErr
        ItiranInit
        ItiranChanged
        KobetuInit
        KobetuAdd
        KobetuEdit
        KobetuEditChanged
    End Enum

    '列番号
    Public Enum enmCol
        ''' <summary>
        ''' Values follow declaration order from zero: HenkoFlg is 0, DelBtn is 1, Code is 2, and
        ''' the last member, Cnter, is 123. Inserting, removing or reordering a member shifts every
        ''' later value, so any code using these as column positions must change with it.
        ''' </summary>
        HenkoFlg
        DelBtn
        Code
        Name1
        Name2
        KeisyoNm
        ShortName
        KanaName
        ForeignFlag
        ForeignFlagName
        CurrencyCode
        CurrencyName
        PostNo
        Address1
        Address2
        Address3
        Address4
        Telno
        FaxNumber
        Mail
        Url
        Remarks
        Remarks2
        Remarks3
        SalesStaffCode
        SalesStaffName
        BusinessCode
        BusinessName
        ParentFlag
        ParentFlagName
        SequenceCode
        NyukinGrpKbn
        SimeType
        SimeTypeNm
        KaisyuCdTudo
        KaisyuNmTudo
        SimeYmd1
        CollectionCode1
        CollectionName1
        SimeYmd2
        CollectionCode2
        CollectionName2
        SimeYmd3
        CollectionCode3
        CollectionName3
        ChuketMd
        ChuketKaisyuCd
        ChuketKaisyuNm
        HonketMd
        HonketKaisyuCd
        HonketKaisyuNm
        Ysn_t_day
        BudgetTargetAmount
        Ysn_r_day
        BudgetResultAmount
        InvoicePrintFlag
        InvoicePrintFlagName
        TokskSyubetu
        TokskSyubetuNm
        TesuuryoFl
        TesuuryoFlNm
        TegataSite
        AccountCode
        AccountName
        SousaiSirskCd
        SousaiSirskRm
        IraininNm
        AutoDebitRequired
        JidoHikiKozaFl
        AutoDebitAccountFlagName
        JidoBankCd
        JidoBankNm
        JidoSitenCd
        JidoSitenNm
        JidoKozaSyu
        JidoKozaSyuNm
        JidoKozaNo
        JidoMeigi
        TaxProcFl
        TaxProcFlNm
        TaxRoundingFlag
        TaxRoundingFlagName
        ExchangeRoundingFlag
        ExchangeRoundingFlagName
        TkaSyurui
        TkaSyuruiNm
        TkaKakeRate
        Gotantou
        DeliveryPrintFlag
        DeliveryPrintFlagName
        ForeignReceiptPrintFlag
        ForeignReceiptPrintFlagName
        TokskKbn1
        TokskKbn2
        TokskKbn3
        TokskKbn4
        TokskKbn5
        SpecialBannerCode1
        SpecialBannerName1
        SpecialBannerCode2
        SpecialBannerName2
        SpecialBannerCode3
        SpecialBannerName3
        SpecialBannerCode4
        SpecialBannerName4
        SpecialBannerCode5
        SpecialBannerName5
        RegionCode
        RegionName
        UnsouCd
        UnsouNm
        SoufuCd
        SoufuRm
        YayoiSlip
        BugyoTorisk
        DaijinHjo
        UsageType
        UsageTypeName
        SeiqSimYmd
        BillingConfirmDate
        RegisterDate
        MaintenanceDate
        Inpman
        Cnter
    End Enum
    'タブ制御
    Public Enum enmTaisyo
        ''' <summary>
        ''' Itiran is 0 and DetailTarget is 1, again by declaration order.
        ''' </summary>
        Itiran
        DetailTarget
    End Enum

End Class
