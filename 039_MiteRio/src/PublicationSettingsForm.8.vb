' Declares the nested value types and enumerations the form uses: two structures whose Initialize
' methods reset their fields, a private mode enumeration, a column enumeration numbered 0 to 27,
' and a one-member enumeration. A structure created without calling Initialize holds Nothing in
' its strings and 0 in rowIdx.
Partial Class PublicationSettingsForm
    Inherits FRM_COM01_001

    Public Structure hjoCheck
        Public hjoCd As String
        Public rowIdx As Integer

        Public Sub Initialize()
            hjoCd = ""
            ' Sets -1 rather than 0, so a reset value differs from the default 0.
            rowIdx = -1
        End Sub
    End Structure

    Public Structure BtoBSiyoChechk
        Public TokskCd As String
        Public OldNm1 As String
        Public OldNm2 As String
        Public BtoBUserTokskCd As String

        Public Sub Initialize()
            TokskCd = ""
            OldNm1 = ""
            OldNm2 = ""
            BtoBUserTokskCd = ""
        End Sub
    End Structure

    Private Enum MyMode As Integer
        InitErr = 0
        Init = 1
        ItiranInit = 2
        ItiranChanged = 3
    End Enum

    ''' <summary>
    ''' Values run consecutively from 0, so inserting or reordering a member changes the number of
    ''' every later member.
    ''' </summary>
    Public Enum enmCol As Integer
        HenkoFlg = 0
        DelBtn = 1
        Kokaikbn = 2
        KokaiBtn = 3
        StatusFl = 4
        Status = 5
        TorihikiKbn = 6
        TorihikiKbnNm = 7
        ChoboId = 8
        OyaChoboId = 9
        HakkoYmd = 10
        TorihikiskCd = 11
        TorihikiskNm = 12
        TokskNm1 = 13
        TokskNm2 = 14
        KeisyoNm = 15
        UserMail = 16
        TokskMailFlNm = 17
        UserNm = 18
        PgId = 19
        PgNm = 20
        DataNo = 21
        DenNo = 22
        TorihikiYmd = 23
        FileNm = 24
        Kin = 25
        DwloadYmd = 26
        HakkoTanNm = 27
    End Enum

    Public Enum enmTaisyo As Integer
        Itiran = 0
    End Enum
End Class
