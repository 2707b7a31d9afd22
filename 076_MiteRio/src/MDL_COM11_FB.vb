''' <summary>
''' Splits fixed-width 200-character FB record lines into trimmed string fields. Each record kind
''' has an enum giving every field's width in layout order, with AllByte as the total. A matching
''' structure's Initialize reads the fields in that same order through GetStr_byByte, which returns
''' one trimmed slice and advances a shared position. Two families are covered, deposit/withdrawal
''' and transfer, each with header, detail and trailer layouts; the two trailer layouts have enums
''' only, and no structure here parses them.
''' </summary>
Module MDL_COM11_FB
#Region "列挙体"
#Region "入出金FBファイルレイアウト"

    ''' <summary>
    ''' Values are widths, not offsets, so several members share a value (SakuseiYmd, KanjoYmd_From
    ''' and KanjoYmd_To are all 6). A field starts at the sum of the widths above it. The widths add
    ''' up to AllByte: 1+2+1+6+6+6+4+15+3+15+3+1+10+40+1+1+14+71 = 200.
    ''' </summary>
    Public Enum genmByte_fb_nyusyu_HD
        DataKbn = 1
        SyubetuCd = 2
        MojiCdKbn = 1
        SakuseiYmd = 6
        KanjoYmd_From = 6
        KanjoYmd_To = 6
        BankCd = 4
        BankKm = 15
        SitenCd = 3
        SitenKm = 15
        Dummy1 = 3
        YokinSyumoku = 1
        KozaNo = 10
        KozaKm = 40
        KarikosiFl = 1
        TuchoKbn = 1
        Zandaka = 14
        Dummy2 = 71
        ''' <summary>
        ''' No Initialize reads AllByte. It only records the total that the widths above reach
        ''' exactly.
        ''' </summary>
        AllByte = 200
    End Enum

    ''' <summary>
    ''' Detail layout with 20 fields summing to 200. For example, TorihikiKin starts at 1+8+6+6+1+2
    ''' = 24 and covers characters 24 to 35.
    ''' </summary>
    Public Enum genmByte_fb_nyusyu_BD
        DataKbn = 1
        SyokaiNo = 8
        KanjoYmd = 6
        IriharaiYmd = 6
        IriHaraiKbn = 1
        TorihikiKbn = 2
        TorihikiKin = 12
        TatanKin = 12
        KokanYmd = 6
        FuwatariYmd = 6
        TegataKbn = 1
        TegataNo = 7
        RyotenNo = 3
        IraininCd = 10
        IraininNm = 48
        SimukeBankNm = 15
        SimukeMiseNm = 15
        Tekiyou = 20
        EDIinfo = 20
        Dummy1 = 1
        AllByte = 200
    End Enum

    ''' <summary>
    ''' Trailer layout: 1+6+13+6+13+1+14+7+139 = 200.
    ''' </summary>
    Public Enum genmByte_fb_nyusyu_TR
        DataKbn = 1
        NykinKensu = 6
        NykinGaku = 13
        SyukinKensu = 6
        SyukinGaku = 13
        KaikoriKbn = 1
        Zandaka = 14
        DataKensu = 7
        Dummy = 139
        AllByte = 200
    End Enum

#End Region

#Region "振込FBファイルレイアウト"

    ''' <summary>
    ''' Differs from the deposit header after SitenKm: there is no Dummy1, KozaNo is 7 wide instead
    ''' of 10, and KarikosiFl, TuchoKbn and Zandaka are absent. Dummy grows to 93 so the total stays
    ''' 200.
    ''' </summary>
    Public Enum genmByte_fb_furinyu_HD
        DataKbn = 1
        SyubetuCd = 2
        MojiCdKbn = 1
        SakuseiYmd = 6
        KanjoYmd_From = 6
        KanjoYmd_To = 6
        BankCd = 4
        BankKm = 15
        SitenCd = 3
        SitenKm = 15
        YokinSyumoku = 1
        KozaNo = 7
        KozaKm = 40
        Dummy = 93
        AllByte = 200
    End Enum

    ''' <summary>
    ''' Transfer detail with 15 fields totaling 200. Amounts appear twice: 10 wide early on, then as
    ''' the 12-wide _2 members after CancelKbn.
    ''' </summary>
    Public Enum genmByte_fb_furinyu_BD
        DataKbn = 1
        SyokaiYmd = 6
        KanjoYmd = 6
        IriharaiYmd = 6
        TorihikiKin = 10
        UtiTatenKin = 10
        IraininCd = 10
        IraininNm = 48
        SimukeBankNm = 15
        SimukeMiseNm = 15
        CancelKbn = 1
        TorihikiKin_2 = 12
        UtiTatenKin_2 = 12
        EDIinfo = 20
        Dummy = 28
        AllByte = 200
    End Enum

    ''' <summary>
    ''' Transfer trailer: 1+6+12+6+12+163 = 200.
    ''' </summary>
    Public Enum genmByte_fb_furinyu_TR
        DataKbn = 1
        NykinKensu = 6
        NykinGaku = 12
        CancelKensu = 6
        CancelGaku = 12
        Dummy = 163
        AllByte = 200
    End Enum

#End Region
#End Region

#Region "構造体"
#Region "入出金用"
    ''' <summary>
    ''' Deposit/withdrawal header record. Every field is a String that Initialize fills with its
    ''' slice, with surrounding white space removed.
    ''' </summary>
    Public Structure gtypFB_nyusyuHd
        Dim DataKbn As String               'データ区分
        Dim SyubetuCd As String             '種別コード
        Dim MojiCdKbn As String             '文字コード区分
        Dim SakuseiYmd As String            '作成日時
        Dim KanjoYmd_From As String         '勘定日(FROM)
        Dim KanjoYmd_To As String           '勘定日(TO)
        Dim BankCd As String                '銀行コード
        Dim BankKm As String                '銀行コード名称
        Dim SitenCd As String               '支店コード
        Dim SitenKm As String               '支店コード名称
        Dim Dummy1 As String                'ダミー
        Dim YokinSyumoku As String          '預金種目
        Dim KozaNo As String                '口座番号
        Dim KozaKm As String                '口座名称
        Dim KarikosiFl As String            '借越フラグ
        Dim TuchoKbn As String              '通貨区分
        Dim Zandaka As String               '残高
        Dim Dummy2 As String                'ダミー


        ''' <summary>
        ''' Reads the line strictly left to right, with each call consuming its width from the
        ''' shared WK_nowPosi. The statements must therefore stay in the enum's field order and none
        ''' may be dropped, or every later field would shift. A line shorter than 200 throws from
        ''' Substring at the first field that runs past its end, with no handler here; characters
        ''' beyond 200 are ignored.
        ''' </summary>
        Public Sub Initialize(ByVal PI_str As String)
            Dim WK_nowPosi As Integer = 0
            ' Cursor trace: DataKbn takes character 0, SyubetuCd 1-2, MojiCdKbn 3, the three dates
            ' 4-21, and BankCd 22-25.
            DataKbn = GetStr_byByte(PI_str, genmByte_fb_nyusyu_HD.DataKbn, WK_nowPosi)
            SyubetuCd = GetStr_byByte(PI_str, genmByte_fb_nyusyu_HD.SyubetuCd, WK_nowPosi)
            MojiCdKbn = GetStr_byByte(PI_str, genmByte_fb_nyusyu_HD.MojiCdKbn, WK_nowPosi)
            SakuseiYmd = GetStr_byByte(PI_str, genmByte_fb_nyusyu_HD.SakuseiYmd, WK_nowPosi)
            KanjoYmd_From = GetStr_byByte(PI_str, genmByte_fb_nyusyu_HD.KanjoYmd_From, WK_nowPosi)
            KanjoYmd_To = GetStr_byByte(PI_str, genmByte_fb_nyusyu_HD.KanjoYmd_To, WK_nowPosi)
            BankCd = GetStr_byByte(PI_str, genmByte_fb_nyusyu_HD.BankCd, WK_nowPosi)
            BankKm = GetStr_byByte(PI_str, genmByte_fb_nyusyu_HD.BankKm, WK_nowPosi)
            SitenCd = GetStr_byByte(PI_str, genmByte_fb_nyusyu_HD.SitenCd, WK_nowPosi)
            SitenKm = GetStr_byByte(PI_str, genmByte_fb_nyusyu_HD.SitenKm, WK_nowPosi)
            Dummy1 = GetStr_byByte(PI_str, genmByte_fb_nyusyu_HD.Dummy1, WK_nowPosi)
            YokinSyumoku = GetStr_byByte(PI_str, genmByte_fb_nyusyu_HD.YokinSyumoku, WK_nowPosi)
            KozaNo = GetStr_byByte(PI_str, genmByte_fb_nyusyu_HD.KozaNo, WK_nowPosi)
            KozaKm = GetStr_byByte(PI_str, genmByte_fb_nyusyu_HD.KozaKm, WK_nowPosi)
            KarikosiFl = GetStr_byByte(PI_str, genmByte_fb_nyusyu_HD.KarikosiFl, WK_nowPosi)
            TuchoKbn = GetStr_byByte(PI_str, genmByte_fb_nyusyu_HD.TuchoKbn, WK_nowPosi)
            Zandaka = GetStr_byByte(PI_str, genmByte_fb_nyusyu_HD.Zandaka, WK_nowPosi)
            Dummy2 = GetStr_byByte(PI_str, genmByte_fb_nyusyu_HD.Dummy2, WK_nowPosi)

        End Sub
    End Structure

    ''' <summary>
    ''' Deposit/withdrawal detail record. IriharaiYmd_Seireki is the one field with no slice of the
    ''' line behind it.
    ''' </summary>
    Public Structure gtypFB_nyusyuBd
        Dim DataKbn As String               'データ区分
        Dim SyokaiNo As String              '照会番号
        Dim KanjoYmd As String              '勘定日
        Dim IriharaiYmd As String           '入払
        Dim IriHaraiKbn As String           '入払区分
        Dim TorihikiKbn As String           '取引区分
        Dim TorihikiKin As String           '取引金額
        Dim TatenKin As String              '立替金額
        Dim KokanYmd As String              '交換日
        Dim FuwatariYmd As String           '振渡日
        Dim TegataKbn As String             '手形区分
        Dim TegataNo As String              '手形番号
        Dim RyotenNo As String              '両店番号
        Dim IraininCd As String             '委託者コード
        Dim IraininNm As String             '委託者名
        Dim SimukeBankNm As String          '仕向銀行名
        Dim SimukeMiseNm As String          '仕向支店名
        Dim Tekiyou As String               '摘要
        Dim EDIinfo As String               'EDI情報
        Dim Dummy1 As String                'ダミー
        Dim IriharaiYmd_Seireki As String   '入払日　西暦

        ''' <summary>
        ''' Same left-to-right cursor rule as the header, over the 20 detail widths, which end
        ''' exactly at character 200.
        ''' </summary>
        Public Sub Initialize(ByVal PI_str As String)
            Dim WK_nowPosi As Integer = 0
            DataKbn = GetStr_byByte(PI_str, genmByte_fb_nyusyu_BD.DataKbn, WK_nowPosi)
            SyokaiNo = GetStr_byByte(PI_str, genmByte_fb_nyusyu_BD.SyokaiNo, WK_nowPosi)
            KanjoYmd = GetStr_byByte(PI_str, genmByte_fb_nyusyu_BD.KanjoYmd, WK_nowPosi)
            IriharaiYmd = GetStr_byByte(PI_str, genmByte_fb_nyusyu_BD.IriharaiYmd, WK_nowPosi)
            IriHaraiKbn = GetStr_byByte(PI_str, genmByte_fb_nyusyu_BD.IriHaraiKbn, WK_nowPosi)
            TorihikiKbn = GetStr_byByte(PI_str, genmByte_fb_nyusyu_BD.TorihikiKbn, WK_nowPosi)
            TorihikiKin = GetStr_byByte(PI_str, genmByte_fb_nyusyu_BD.TorihikiKin, WK_nowPosi)
            TatenKin = GetStr_byByte(PI_str, genmByte_fb_nyusyu_BD.TatanKin, WK_nowPosi)
            KokanYmd = GetStr_byByte(PI_str, genmByte_fb_nyusyu_BD.KokanYmd, WK_nowPosi)
            FuwatariYmd = GetStr_byByte(PI_str, genmByte_fb_nyusyu_BD.FuwatariYmd, WK_nowPosi)
            TegataKbn = GetStr_byByte(PI_str, genmByte_fb_nyusyu_BD.TegataKbn, WK_nowPosi)
            TegataNo = GetStr_byByte(PI_str, genmByte_fb_nyusyu_BD.TegataNo, WK_nowPosi)
            RyotenNo = GetStr_byByte(PI_str, genmByte_fb_nyusyu_BD.RyotenNo, WK_nowPosi)
            IraininCd = GetStr_byByte(PI_str, genmByte_fb_nyusyu_BD.IraininCd, WK_nowPosi)
            IraininNm = GetStr_byByte(PI_str, genmByte_fb_nyusyu_BD.IraininNm, WK_nowPosi)
            SimukeBankNm = GetStr_byByte(PI_str, genmByte_fb_nyusyu_BD.SimukeBankNm, WK_nowPosi)
            SimukeMiseNm = GetStr_byByte(PI_str, genmByte_fb_nyusyu_BD.SimukeMiseNm, WK_nowPosi)
            Tekiyou = GetStr_byByte(PI_str, genmByte_fb_nyusyu_BD.Tekiyou, WK_nowPosi)
            EDIinfo = GetStr_byByte(PI_str, genmByte_fb_nyusyu_BD.EDIinfo, WK_nowPosi)
            Dummy1 = GetStr_byByte(PI_str, genmByte_fb_nyusyu_BD.Dummy1, WK_nowPosi)
            ' Set to an empty string, not read from the line; nothing in this module gives it any
            ' other value.
            IriharaiYmd_Seireki = ""
        End Sub
    End Structure
#End Region

#Region "振込用"
    ''' <summary>
    ''' Transfer header record laid out by genmByte_fb_furinyu_HD. It shares most field names with
    ''' the deposit header, but its KozaNo slice is only 7 characters.
    ''' </summary>
    Public Structure gtypFB_furinyuHd
        Dim DataKbn As String               'データ区分
        Dim SyubetuCd As String             '種別コード
        Dim MojiCdKbn As String             '文字コード区分
        Dim SakuseiYmd As String            '作成日時
        Dim KanjoYmd_From As String         '勘定日(FROM)
        Dim KanjoYmd_To As String           '勘定日(TO)
        Dim BankCd As String                '銀行コード
        Dim BankKm As String                '銀行コード名称
        Dim SitenCd As String               '支店コード
        Dim SitenKm As String               '支店コード名称
        Dim YokinSyumoku As String          '預金種目
        Dim KozaNo As String                '口座番号
        Dim KozaKm As String                '口座名称
        Dim Dummy As String                'ダミー


        ''' <summary>
        ''' Fourteen sequential reads. With this shorter layout YokinSyumoku sits at 59, KozaNo at
        ''' 60 and KozaKm at 67, so parsing a line with the other header type would misalign every
        ''' field after SitenKm.
        ''' </summary>
        Public Sub Initialize(ByVal PI_str As String)
            Dim WK_nowPosi As Integer = 0
            DataKbn = GetStr_byByte(PI_str, genmByte_fb_furinyu_HD.DataKbn, WK_nowPosi)
            SyubetuCd = GetStr_byByte(PI_str, genmByte_fb_furinyu_HD.SyubetuCd, WK_nowPosi)
            MojiCdKbn = GetStr_byByte(PI_str, genmByte_fb_furinyu_HD.MojiCdKbn, WK_nowPosi)
            SakuseiYmd = GetStr_byByte(PI_str, genmByte_fb_furinyu_HD.SakuseiYmd, WK_nowPosi)
            KanjoYmd_From = GetStr_byByte(PI_str, genmByte_fb_furinyu_HD.KanjoYmd_From, WK_nowPosi)
            KanjoYmd_To = GetStr_byByte(PI_str, genmByte_fb_furinyu_HD.KanjoYmd_To, WK_nowPosi)
            BankCd = GetStr_byByte(PI_str, genmByte_fb_furinyu_HD.BankCd, WK_nowPosi)
            BankKm = GetStr_byByte(PI_str, genmByte_fb_furinyu_HD.BankKm, WK_nowPosi)
            SitenCd = GetStr_byByte(PI_str, genmByte_fb_furinyu_HD.SitenCd, WK_nowPosi)
            SitenKm = GetStr_byByte(PI_str, genmByte_fb_furinyu_HD.SitenKm, WK_nowPosi)
            YokinSyumoku = GetStr_byByte(PI_str, genmByte_fb_furinyu_HD.YokinSyumoku, WK_nowPosi)
            KozaNo = GetStr_byByte(PI_str, genmByte_fb_furinyu_HD.KozaNo, WK_nowPosi)
            KozaKm = GetStr_byByte(PI_str, genmByte_fb_furinyu_HD.KozaKm, WK_nowPosi)
            Dummy = GetStr_byByte(PI_str, genmByte_fb_furinyu_HD.Dummy, WK_nowPosi)
        End Sub
    End Structure

    ''' <summary>
    ''' Transfer detail record. As in the deposit detail, IriharaiYmd_Seireki gets no characters
    ''' from the line.
    ''' </summary>
    Public Structure gtypFB_furinyuBd
        Dim DataKbn As String               'データ区分
        Dim SyokaiYmd As String             '処理日
        Dim KanjoYmd As String              '勘定日
        Dim IriharaiYmd As String           '入払日
        Dim TorihikiKin As String           '取引金額
        Dim UtiTatenKin As String           '内立替金額
        Dim IraininCd As String             '委託者コード
        Dim IraininNm As String             '委託者名
        Dim SimukeBankNm As String          '仕向銀行名
        Dim SimukeMiseNm As String          '仕向支店名
        Dim CancelKbn As String             '取消区分
        Dim TorihikiKin_2 As String         '取引金額　（取消の場合は取消金額）
        Dim UtiTatenKin_2 As String         '内立替金額　（取消の場合は取消金額）
        Dim EDIinfo As String               'EDI情報
        Dim Dummy As String                'ダミー
        Dim IriharaiYmd_Seireki As String   '入払日　西暦

        ''' <summary>
        ''' Cursor trace: the first four fields fill characters 0-18, TorihikiKin 19-28 and
        ''' UtiTatenKin 29-38, and CancelKbn sits at 127, just before the two 12-wide amounts.
        ''' </summary>
        Public Sub Initialize(ByVal PI_str As String)
            Dim WK_nowPosi As Integer = 0
            DataKbn = GetStr_byByte(PI_str, genmByte_fb_furinyu_BD.DataKbn, WK_nowPosi)
            SyokaiYmd = GetStr_byByte(PI_str, genmByte_fb_furinyu_BD.SyokaiYmd, WK_nowPosi)
            KanjoYmd = GetStr_byByte(PI_str, genmByte_fb_furinyu_BD.KanjoYmd, WK_nowPosi)
            IriharaiYmd = GetStr_byByte(PI_str, genmByte_fb_furinyu_BD.IriharaiYmd, WK_nowPosi)
            TorihikiKin = GetStr_byByte(PI_str, genmByte_fb_furinyu_BD.TorihikiKin, WK_nowPosi)
            UtiTatenKin = GetStr_byByte(PI_str, genmByte_fb_furinyu_BD.UtiTatenKin, WK_nowPosi)
            IraininCd = GetStr_byByte(PI_str, genmByte_fb_furinyu_BD.IraininCd, WK_nowPosi)
            IraininNm = GetStr_byByte(PI_str, genmByte_fb_furinyu_BD.IraininNm, WK_nowPosi)
            SimukeBankNm = GetStr_byByte(PI_str, genmByte_fb_furinyu_BD.SimukeBankNm, WK_nowPosi)
            SimukeMiseNm = GetStr_byByte(PI_str, genmByte_fb_furinyu_BD.SimukeMiseNm, WK_nowPosi)
            CancelKbn = GetStr_byByte(PI_str, genmByte_fb_furinyu_BD.CancelKbn, WK_nowPosi)
            TorihikiKin_2 = GetStr_byByte(PI_str, genmByte_fb_furinyu_BD.TorihikiKin_2, WK_nowPosi)
            UtiTatenKin_2 = GetStr_byByte(PI_str, genmByte_fb_furinyu_BD.UtiTatenKin_2, WK_nowPosi)
            EDIinfo = GetStr_byByte(PI_str, genmByte_fb_furinyu_BD.EDIinfo, WK_nowPosi)
            Dummy = GetStr_byByte(PI_str, genmByte_fb_furinyu_BD.Dummy, WK_nowPosi)
            IriharaiYmd_Seireki = ""

        End Sub
    End Structure
#End Region
#End Region

#Region "関数"
    ''' <summary>
    ''' Returns PI_byte characters starting at PO_startIdx, with leading and trailing white space
    ''' trimmed, then moves PO_startIdx past them through ByRef so the next call continues where
    ''' this one stopped. Substring counts string characters, so widths apply to the decoded text,
    ''' not to encoded bytes. If start plus width passes the end, Substring throws
    ''' ArgumentOutOfRangeException before the cursor moves.
    ''' </summary>
    Private Function GetStr_byByte(ByVal PI_src As String, ByVal PI_byte As Integer, ByRef PO_startIdx As Integer) As String

        Dim WK_str As String
        ' An all-blank field comes back as an empty string.
        WK_str = PI_src.Substring(PO_startIdx, PI_byte).Trim()
        PO_startIdx = PO_startIdx + PI_byte

        Return WK_str
    End Function


#End Region


End Module
