' Declares the search-criteria structure and the enumerations that CLS_M42_Sirsk uses to describe
' supplier lookups, plus a small helper structure for delete checks. gtypSearch.Initialize resets
' every criterion to a neutral starting value: strings to empty, enum filters to their All member
' of -1, the bit-flag fields to 0 and Cnter to -1. Most find enums reserve -1 for All, so 0 and up
' stay free for real codes. enmFindSimeType and enmFindTaxProcKbn instead use powers of two, so
' several choices can be OR-combined into one integer. The MstDef module holds lookup helpers over
' value/name lists and shared master-maintenance types.
Partial Public Class CLS_M42_Sirsk

#Region "構造体宣言"

    Partial Public Structure gtypSearch
        'ORとなる税処理 1:課税仕入(請求書:外税,伝票:外税) 2:課税仕入(請求書:外税,伝票:内税) 4:課税仕入(請求書:課税,伝票:内税) 8:課税仕入(請求書:課税,伝票:外税)

        Public Sub Initialize()
            ' Structures are value types, so each field is assigned explicitly here rather than
            ' left at its default, which would make the strings Nothing instead of empty.
            Cd1 = ""
            Cd2 = ""
            Cd_Not = ""
            Cd_Like = ""
            Nm_Like = ""
            Km_Like = ""
            Rm_Like = ""
            YayoiHjo = ""
            BugyoTorisk = ""
            DaijinHjo = ""
            TikuCd = ""
            PostNo = ""
            Adr_Like = ""
            TelNo = ""
            FaxNo = ""
            MailNo = ""
            Url = ""
            Gotantou = ""
            ' SimeType holds OR-combined enmFindSimeType flags (1, 2, 4), and 0 sets none of them;
            ' for example, Tuki Or Tudo would be 1 + 4 = 5.
            SimeType = 0
            SimeYmd_Any = ""
            GenKakeKbn = enmFindGenKakeKbn.All
            SihaHou1 = enmFindSihaHou.All
            SihaHou2 = enmFindSihaHou.All
            SihaKijyn = ""
            KijynWake = enmFindKijynWake.All
            TesuuryoKbn = enmFindTesuuryoKbn.All
            TegataSite = ""
            ChuPrnKbn = enmFindChuPrnKbn.All
            SirskSyubetu = enmFindSirskSyubetu.All
            SirskKbn1 = ""
            SirskKbn2 = ""
            SirskKbn3 = ""
            SirskKbn4 = ""
            SirskKbn5 = ""
            KngHsuKbn = enmFindKngHsuKbn.All
            JigyouCd = ""
            EigTntCd = ""
            GaikokuFl = enmFindGaikokuFl.All
            SirskBnrCd1 = ""
            SirskBnrCd2 = ""
            SirskBnrCd3 = ""
            SirskBnrCd4 = ""
            SirskBnrCd5 = ""
            OyaFl = enmFindOyaFl.All
            SihskCd = ""
            TkaSyurui = enmFindTkaSyurui.All
            TkaKakeRate = ""
            ' TaxProcKbn is a bit set of enmFindTaxProcKbn values, as the comment at the top of
            ' the structure describes; 0 selects no flag, while SeiqSoto Or DenUti gives 1 + 4 =
            ' 5.
            TaxProcKbn = 0
            TaxHsuKbn = CLS_M42_Sirsk.enmFindTaxHsuKbn.All
            KozaCd = ""
            SousaiTokskCd = ""
            TukaCd = ""
            Bikou = ""
            Bikou2 = ""
            Bikou3 = ""
            ' SiyoKbn takes its All member from MstDef's defFindSiyoKbn rather than from an enum
            ' of this class.
            SiyoKbn = MstDef.defFindSiyoKbn.All
            ShaSimYmd = ""
            ShaFl = ""
            TrkDate1 = ""
            TrkDate2 = ""
            MntDate1 = ""
            MntDate2 = ""
            Inpman = ""
            ' Cnter starts at -1, the same starting value gtypBnr.Initialize gives its CNTER.
            Cnter = -1
            Junjo = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Groups a table name, its Japanese display name and a column name; SetValue fills all three
    ''' in one call, so an entry can be built in one statement.
    ''' </summary>
    Private Structure typDelCheck
        Dim tblNm As String
        Dim tblJpnNm As String
        Dim ColNm As String
        Public Sub SetValue(PI_tblNm As String, PI_JpnNm As String, PI_ColNm As String)
            tblNm = PI_tblNm
            tblJpnNm = PI_JpnNm
            ColNm = PI_ColNm
        End Sub
    End Structure
    Public Enum enmSirskType
        All = 0             '全て
        OnlySihsk = 1       '仕入先のみ
        OnlySirsk = 2       '取引先マスタのみ
    End Enum

    Public Enum enmUpdKeisiki
        All = 0             '共通
        Kake = 1            '掛金
        Mae = 2             '前渡金
        Seiq = 3            '請求
    End Enum

    ''' <summary>
    ''' -1 is kept for All, leaving 0 to 4 as the selectable payment methods.
    ''' </summary>
    Public Enum enmFindSihaHou
        All = -1
        Nasi = 0
        Furikomi = 1
        Genkin = 2
        Tegata = 3
        Sousai = 4
    End Enum

    ''' <summary>
    ''' Unlike the other find enums it has no All member, and its values are powers of two so they
    ''' can be OR-combined.
    ''' </summary>
    Public Enum enmFindSimeType
        Tuki = 1
        Syu = 2
        Tudo = 4
    End Enum
    Public Enum enmFindKijynWake
        All = -1
        Over = 0
        Zengaku = 1
    End Enum
    Public Enum enmFindGenKakeKbn
        All = -1
        Kake = 0
        Cash = 1
        Kari = 2
    End Enum
    Public Enum enmFindKngHsuKbn
        All = -1
        Down = 0
        Up = 1
        UpDown = 2
    End Enum
    Public Enum enmFindTesuuryoKbn
        All = -1
        Touhou = 0
        Senpou = 1
    End Enum
    Public Enum enmFindChuPrnKbn
        All = -1
        Nasi = 0
        Common = 1
    End Enum
    Public Enum enmFindSekPrnKbn
        All = -1
        Nasi = 0
        Common = 1
    End Enum
    Public Enum enmFindSirskSyubetu
        All = -1
        Common = 0
        Jisya = 1
    End Enum
    Public Enum enmFindGaikokuFl
        All = -1
        Uti = 0
        Soto = 1
    End Enum
    Public Enum enmFindOyaFl
        All = -1
        Ko = 0
        Oya = 1
    End Enum
    Public Enum enmFindTkaSyurui
        All = -1
        HyojunUri = 0
        UriTka1 = 1
        UriTka2 = 2
        UriTka3 = 3
        UriTka4 = 4
        UriGenTka = 5
        SaisyuUriTka = 6
    End Enum
    Public Enum enmFindTaxProcKbn
        SeiqSoto = 1
        DenSoto = 2
        DenUti = 4
        ''' <summary>
        ''' &amp;H10 is 16, skipping 8, so Nasi has its own bit and can be combined with the other
        ''' three without overlap.
        ''' </summary>
        Nasi = &H10
    End Enum
    Public Enum enmFindTaxHsuKbn
        All = -1
        Down = 0
        Up = 1
        UpDown = 2
    End Enum
#End Region


End Class
' MstDef is built once, from 069's copy, in MiteRio.Common
#If False Then
Public Module MstDef

    'コンボリストマスタから名称を参照
    Public Function GetValListNm(ByRef PI_List As List(Of gtypValList), PI_Val As String) As String
        ' A linear search returns the name of the first entry whose value matches exactly; with no
        ' match, or an empty list, the result is an empty string.
        For cnt As Integer = 0 To PI_List.Count - 1
            If PI_List(cnt).value = PI_Val Then Return PI_List(cnt).nm
        Next
        Return ""
    End Function
    ''' <summary>
    ''' The integer is converted with CStr before comparing, so 5 matches the value "5" but not
    ''' "05".
    ''' </summary>
    Public Function GetValListNm(ByRef PI_List As List(Of gtypValList), PI_Val As Integer) As String
        For cnt As Integer = 0 To PI_List.Count - 1
            If PI_List(cnt).value = CStr(PI_Val) Then Return PI_List(cnt).nm
        Next
        Return ""
    End Function

    Public Function GetValListIdx(ByRef PI_List As List(Of gtypValList), PI_Val As String) As Integer
        For cnt As Integer = 0 To PI_List.Count - 1
            ' Only the argument is trimmed: " 3 " finds a stored "3", but a stored " 3" is never
            ' matched.
            If PI_List(cnt).value = Trim(PI_Val) Then Return cnt
        Next
        ' -1 signals no match, the same convention a combo uses for no selection.
        Return -1
    End Function

    Public Function GetValListItem(ByRef PI_List As List(Of gtypValList), PI_Val As String) As gtypValList
        For cnt As Integer = 0 To PI_List.Count - 1
            If PI_List(cnt).value = PI_Val Then Return PI_List(cnt)
        Next
        ' With no match the caller gets a default structure whose value and nm are Nothing, not
        ' empty strings.
        Return New gtypValList
    End Function
    ''' <summary>
    ''' The combo items must be in the same order as PI_List, because the selected index is used
    ''' directly as the list index.
    ''' </summary>
    Public Function GetComboListVal(ByRef PI_List As List(Of gtypValList), PI_Combo As GrapeCity.Win.Editors.GcComboBox) As String
        If PI_Combo Is Nothing Then Return ""
        If PI_Combo.SelectedIndex = -1 Then Return "" '＊未選択あり
        ' An index past the end of the list, such as index 3 with only 3 entries, returns an empty
        ' string instead of reading out of range.
        If PI_Combo.SelectedIndex >= PI_List.Count Then Return "" '＊未選択あり
        Return PI_List(PI_Combo.SelectedIndex).value
    End Function

    ''' <summary>
    ''' Skip is 0, so a row marker left at its default or reset by Initialize means no change.
    ''' </summary>
    Public Enum defKousin
        Del = -1
        Skip = 0
        Add = 1
        Upd = 2
    End Enum
    Public Structure gtypMstListKoumoku
        Dim JpnColNm As String
        Dim SqlColNm As String
        Dim XlsDataType As MstDef.defMstListExcelFormat
        Dim SyosuKeta As Integer
        Dim FormatStr As String
        Dim checked As Boolean
        Public Sub Initialize()
            JpnColNm = ""
            SqlColNm = ""
            XlsDataType = defMstListExcelFormat.xlGeneral
            SyosuKeta = 0
            FormatStr = ""
            checked = False
        End Sub
    End Structure
    Public Enum defMstListExcelFormat
        xlGeneral = 1
        xlText = 2
    End Enum
    Public Enum defMstOutListType
        Excel = 0
        Text = 1
    End Enum
    Public Structure gtypBnr
        Dim KBN As String
        Dim CD As String
        Dim NM As String
        Dim NM2 As String
        Dim TRK_YMD As String    '登録日
        Dim MNT_YMD As String    '更新日
        Dim INPMAN As String    '入力者'2013-04-24追加
        Dim INPMAN_RM As String    '入力者名称'2013-04-24追加
        Dim CNTER As Integer '更新者
        Dim KousinSiji As defKousin '差分チェック添字
        Public Sub Initialize()
            KBN = ""
            CD = ""
            NM = ""
            NM2 = ""
            TRK_YMD = ""
            MNT_YMD = ""
            INPMAN = ""
            INPMAN_RM = ""
            CNTER = -1
            KousinSiji = defKousin.Skip
        End Sub
    End Structure
    ''' <summary>
    ''' UpdBefore and UpdAfter are separate values, so one update can be logged as two states.
    ''' </summary>
    Public Enum defLogFl
        Add = 0
        UpdBefore = 1
        UpdAfter = 2
        Del = 3
    End Enum
    Public Structure gtypValList
        Dim value As String
        Dim nm As String
    End Structure
    Public Enum defFindSiyoKbn
        All = -1
        SiyoOff = 0
        SiyoOn = 1
        SiyoOnTeisi = 2
    End Enum
    ''' <summary>
    ''' Pairs an item name with its error message; SetValue sets both together.
    ''' </summary>
    Public Structure gtypMstErrCheck
        Dim Koumoku As String
        Dim ErrMsg As String
        Public Sub SetValue(PI_Koumoku As String, PI_ErrMsg As String)
            Koumoku = PI_Koumoku
            ErrMsg = PI_ErrMsg
        End Sub
    End Structure
End Module
#End If
