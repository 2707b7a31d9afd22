' Declares the types this form's partial class uses: a small structure pairing a code with a row
' index, a private set of seven numbered modes, a numbering of 109 grid columns from 0 to 108, and
' a two-value choice between Itiran and Kobetu.
Partial Class FRM_M42_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' As a structure, a declared variable starts with hjoCd as Nothing and rowIdx as 0 until
    ''' Initialize sets the empty-string and -1 values.
    ''' </summary>
    Public Structure hjoCheck
        Public hjoCd As String
        Public rowIdx As Integer

        Public Sub Initialize()
            hjoCd = ""
            ' -1 lies outside any zero-based row index, so it can be told apart from a real row,
            ' unlike the default 0.
            rowIdx = -1
        End Sub
    End Structure

    ''' <summary>
    ''' InitErr has value 0, so a MyMode variable that was never assigned reads as InitErr.
    ''' </summary>
    Private Enum MyMode
        InitErr = 0
        ItiranInit = 1
        ItiranChanged = 2
        KobetuInit = 3
        KobetuAdd = 4
        KobetuEdit = 5
        KobetuEditChanged = 6
    End Enum

    ''' <summary>
    ''' Each member is a fixed column position, with most name columns right after their code
    ''' column, such as TukaCd 10 then TukaNm 11; inserting a member shifts every later number.
    ''' </summary>
    Public Enum enmCol
        HenkoFlg = 0
        DelBtn = 1
        Cd = 2
        Nm1 = 3
        Nm2 = 4
        KeisyoNm = 5
        Rm = 6
        Km = 7
        GaikokuFl = 8
        GaikokuFlNm = 9
        TukaCd = 10
        TukaNm = 11
        PostNo = 12
        Adr1 = 13
        Adr2 = 14
        Adr3 = 15
        Adr4 = 16
        Telno = 17
        Faxno = 18
        Mail = 19
        Url = 20
        Bikou = 21
        Bikou2 = 22
        Bikou3 = 23
        SirskKbn1 = 24
        SirskKbn2 = 25
        SirskKbn3 = 26
        SirskKbn4 = 27
        SirskKbn5 = 28
        JigyouCd = 29
        JigyouRm = 30
        SirskBnrCd1 = 31
        SirskBnrNm1 = 32
        SirskBnrCd2 = 33
        SirskBnrNm2 = 34
        SirskBnrCd3 = 35
        SirskBnrNm3 = 36
        SirskBnrCd4 = 37
        SirskBnrNm4 = 38
        SirskBnrCd5 = 39
        SirskBnrNm5 = 40
        EigTntCd = 41
        EigTntRm = 42
        SirskSyubetu = 43
        SirskSyubetuNm = 44
        TikuCd = 45
        TikuNm = 46
        OyaFl = 47
        OyaFlNm = 48
        SihskCd = 49
        SimeType = 50
        SimeTypeNm = 51
        KaisyuCdTudo = 52
        KaisyuNmTudo = 53
        SimeYmd1 = 54
        KaisyuCd1 = 55
        KaisyuNm1 = 56
        SimeYmd2 = 57
        KaisyuCd2 = 58
        KaisyuNm2 = 59
        SimeYmd3 = 60
        KaisyuCd3 = 61
        KaisyuNm3 = 62
        TaxProcFl = 63
        TaxProcFlNm = 64
        TaxHsuFl = 65
        TaxHsuFlNm = 66
        KngHsuFl = 67
        KngHsuFlNm = 68
        TkaSyurui = 69
        TkaSyuruiNm = 70
        TkaKakeRate = 71
        Gotantou = 72
        TesuuryoFl = 73
        TesuuryoFlNm = 74
        TegataSite = 75
        KozaCd = 76
        KozaNm = 77
        SousaiTokskCd = 78
        SousaiTokskRm = 79
        YayoiHjo = 80
        BugyoTorisk = 81
        DaijinHjo = 82
        SiyoKbn = 83
        SiyoKbnNm = 84
        FbFl = 85
        FbFlNm = 86
        FbBankCd = 87
        FbBankNm = 88
        FbBankKn = 89
        FbSitenCd = 90
        FbSitenNm = 91
        FbSitenKn = 92
        FbKozaNo = 93
        FbKozaSyu = 94
        FbKozaSyuNm = 95
        FbKozaKn = 96
        FbTakoFl = 97
        FbTakoFlNm = 98
        FbTesuryoFl = 99
        FbTesuryoFlNm = 100
        FbTesuryo = 101
        FbFuriHouFl = 102
        FbFuriHouFlNm = 103
        ShaSimYmd = 104
        TrkYmd = 105
        MntYmd = 106
        Inpman = 107
        ''' <summary>
        ''' Cnter at 108 is the last member, giving 109 columns in all.
        ''' </summary>
        Cnter = 108
    End Enum

    ''' <summary>
    ''' Itiran is 0, so an unassigned enmTaisyo value reads as Itiran.
    ''' </summary>
    Public Enum enmTaisyo
        Itiran = 0
        Kobetu = 1
    End Enum
End Class
