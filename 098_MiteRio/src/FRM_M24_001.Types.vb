' Declares nested types for the form: a structure pairing a code with a row index, a private mode
' enumeration, and column and sheet enumerations.
Partial Public Class FRM_M24_001
    Inherits FRM_COM01_001

    Public Structure hjoCheck
        Dim hjoCd As String
        Dim rowIdx As Integer

        ''' <summary>
        ''' Sets rowIdx to -1 rather than the default 0, which would be a valid index, so an unset
        ''' value is distinguishable.
        ''' </summary>
        Public Sub Initialize()
            hjoCd = ""
            rowIdx = -1
        End Sub

    End Structure

    Private Enum MyMode
        Init = 0
        InitErr = 1
        ItiranChanged = 2
    End Enum

    ''' <summary>
    ''' Members number implicitly from 0, so HenkoFlg is 0 and Cnter is 25; inserting one shifts
    ''' every later value.
    ''' </summary>
    Public Enum enmCol
        HenkoFlg
        DelBtn
        Cd
        Nm
        BankCd
        SitenCd
        KozaSyu
        KozaSyuNm
        KozaNo
        BankKm
        SitenKm
        Kanameigi
        FbIraiCd
        ItakuCd
        ItakuNm
        HikiFileNm
        YayoiHjo
        BugyoHjo
        BugyoHjo_i
        DaijinHjo
        SiyoKbn
        SiyoKbnNm
        TrkYmd
        MntYmd
        Inpman
        Cnter
    End Enum

    Public Enum enmSht
        Bnr
    End Enum

End Class
