' Defines the value types that carry report conditions, column layout and subtotal rows for the
' order detail report. Joken gathers the search ranges, the LIKE filters, four grouping keys and
' the page layout. Its Initialize must run before use, because a new structure starts with Nothing
' arrays and lists. AddHyoji then places CellDef entries onto one of two display rows.
' GoukeiStruct is reset with Initialize, summed row by row with SetValueFromDataRow, and written
' out as a total row with SetDataRow. CellDef and MeisaiSortDef describe an output cell and a sort
' key, and the enums give the allowed choices for trade type, delivery state, format and cell
' kind.
Partial Module OrderCellCatalog

    ''' <summary>
    ''' Range conditions come as Fr/To string pairs and partial-match filters end in _Like;
    ''' Initialize sets each of them to an empty string, which is the unset state.
    ''' </summary>
    Public Structure Joken
        Public DenYmdFr As String
        Public DenYmdTo As String
        Public NoukiYmdFr As String
        Public NoukiYmdTo As String
        Public MeiNoukiYmdFr As String
        Public MeiNoukiYmdTo As String

        ''' <summary>
        ''' ColNm_Key, ColNm_KeyRm, ColNm_KeyIsDate, Key and GokeiOn are parallel four-slot arrays
        ''' indexed 0 to 3. Until Initialize runs they are Nothing, and indexing them throws.
        ''' </summary>
        Public ColNm_Key() As String
        Public ColNm_KeyRm() As String
        Public ColNm_KeyIsDate() As Boolean
        Public NeedZanSyukei As Boolean
        Public JokenNm As String
        Public Key() As String
        Public GokeiOn() As Boolean
        Public SyukeiGokei As Boolean
        Public LineCount As Integer
        Public MeisaiMemo As Boolean
        Public ZeiKomi As Boolean
        Public NouhinState As enmJokenNouhin
        Public Hyoji_1 As List(Of CellDef)
        Public Hyoji_2 As List(Of CellDef)

        Public JyuNoFr As String
        Public JyuNoTo As String
        Public JigyouCd As String
        Public BukaCd As String
        Public TanCd As String
        Public TokskCd As String
        Public NounyuCd As String
        Public ShipVia_Like As String
        Public VesselName_Like As String

        Public TukaCd As String
        Public RateFr As String
        Public RateTo As String
        Public Gotantou_Like As String
        Public TokskTno_Like As String
        Public TikuCd As String
        Public Kenmei_Like As String
        Public Tekiyou_Like As String
        Public Memo_Like As String
        Public Busyo_Like As String

        Public Torihiki As enmJokenTorihiki
        Public InpmanCd As String
        Public ChgYmdFr As String
        Public ChgYmdTo As String
        Public DenkuCd As String
        Public SoukoCd As String
        Public HinCdFr As String
        Public HinCdTo As String
        Public Hinmei_Like As String
        Public HinNm2_Like As String
        Public IriSurFr As String
        Public IriSurTo As String
        Public CaseSurFr As String
        Public CaseSurTo As String
        Public JurFr As String
        Public JurTo As String
        Public HinSyuCd As String
        Public KazeiCd As String
        Public SurFr As String
        Public SurTo As String
        Public TankaFr As String
        Public TankaTo As String
        Public KinFr As String
        Public KinTo As String
        Public GaiTankaFr As String
        Public GaiTankaTo As String
        Public GaiKinFr As String
        Public GaiKinTo As String
        Public LotNoFr As String
        Public LotNoTo As String
        Public LotRenbanFr As String
        Public LotRenbanTo As String
        Public SellByYmdFr As String
        Public SellByYmdTo As String
        Public SirskCd As String
        Public Bikou_Like As String
        Public Mark As String
        Public TokskKbn1 As String
        Public TokskKbn2 As String
        Public TokskKbn3 As String
        Public TokskKbn4 As String
        Public TokskKbn5 As String
        Public TokskBnrCd1 As String
        Public TokskBnrCd2 As String
        Public TokskBnrCd3 As String
        Public TokskBnrCd4 As String
        Public TokskBnrCd5 As String
        Public TokskSime As String
        Public TokJigyouCd As String
        Public TokBukaCd As String
        Public TokTanCd As String
        Public GaikokuFl_Uti As Boolean
        Public GaikokuFl_Soto As Boolean
        Public LotFl_Normal As Boolean
        Public LotFl_Lot As Boolean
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

        Public KaiPage As Boolean
        Public DesignSheetNm As String
        Public PageRowCount As Integer
        Public DataStartLine As Integer

        Public Sub Initialize()

            DenYmdFr = ""
            DenYmdTo = ""
            NoukiYmdFr = ""
            NoukiYmdTo = ""
            MeiNoukiYmdFr = ""
            MeiNoukiYmdTo = ""

            ' An upper bound of 4 - 1 = 3 gives four slots. ColNm_KeyIsDate is not assigned below,
            ' so after ReDim it holds False in every slot.
            ReDim ColNm_Key(4 - 1)
            ReDim ColNm_KeyRm(4 - 1)
            ReDim ColNm_KeyIsDate(4 - 1)


            ColNm_Key(0) = ""
            ColNm_Key(1) = ""
            ColNm_Key(2) = ""
            ColNm_Key(3) = ""

            ColNm_KeyRm(0) = ""
            ColNm_KeyRm(1) = ""
            ColNm_KeyRm(2) = ""
            ColNm_KeyRm(3) = ""

            JokenNm = ""

            ReDim Key(4 - 1)
            Key(0) = ""
            Key(1) = ""
            Key(2) = ""
            Key(3) = ""

            ReDim GokeiOn(4 - 1)
            ' By default, totals are on for the first two keys and off for the third and fourth.
            GokeiOn(0) = True
            GokeiOn(1) = True
            GokeiOn(2) = False
            GokeiOn(3) = False

            SyukeiGokei = False
            LineCount = 2

            MeisaiMemo = False

            ZeiKomi = True
            NouhinState = enmJokenNouhin.All
            Hyoji_1 = New List(Of CellDef)
            Hyoji_2 = New List(Of CellDef)

            JyuNoFr = ""
            JyuNoTo = ""
            JigyouCd = ""
            BukaCd = ""
            TanCd = ""
            TokskCd = ""
            NounyuCd = ""
            ShipVia_Like = ""
            VesselName_Like = ""

            TukaCd = ""
            RateFr = ""
            RateTo = ""
            Gotantou_Like = ""
            TokskTno_Like = ""
            TikuCd = ""
            Kenmei_Like = ""
            Tekiyou_Like = ""
            Memo_Like = ""
            Busyo_Like = ""

            Torihiki = enmJokenTorihiki.All
            InpmanCd = ""
            ChgYmdFr = ""
            ChgYmdTo = ""
            DenkuCd = ""
            SoukoCd = ""
            HinCdFr = ""
            HinCdTo = ""

            Hinmei_Like = ""
            HinNm2_Like = ""
            IriSurFr = ""
            IriSurTo = ""
            JurFr = ""
            JurTo = ""
            CaseSurFr = ""
            CaseSurTo = ""

            HinSyuCd = ""
            KazeiCd = ""
            SurFr = ""
            SurTo = ""
            TankaFr = ""
            TankaTo = ""
            KinFr = ""
            KinTo = ""
            GaiTankaFr = ""
            GaiTankaTo = ""
            GaiKinFr = ""
            GaiKinTo = ""
            LotNoFr = ""
            LotNoTo = ""
            LotRenbanFr = ""
            LotRenbanTo = ""
            SellByYmdFr = ""
            SellByYmdTo = ""
            SirskCd = ""
            Bikou_Like = ""
            Mark = ""
            TokskKbn1 = ""
            TokskKbn2 = ""
            TokskKbn3 = ""
            TokskKbn4 = ""
            TokskKbn5 = ""
            TokskBnrCd1 = ""
            TokskBnrCd2 = ""
            TokskBnrCd3 = ""
            TokskBnrCd4 = ""
            TokskBnrCd5 = ""
            TokskSime = ""
            TokJigyouCd = ""
            TokBukaCd = ""
            TokTanCd = ""
            ' Each of these two flag pairs starts with both values True.
            GaikokuFl_Uti = True
            GaikokuFl_Soto = True
            LotFl_Normal = True
            LotFl_Lot = True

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

            KaiPage = False
            DesignSheetNm = ""
            ' These equal MC_DSN_HYO_PAGEROW and MC_DSN_HYO_START_ROW in MDL_LU06_Main; the GOU
            ' layout's 56 rows per page must be set separately.
            PageRowCount = 60
            DataStartLine = 8

        End Sub

        ''' <summary>
        ''' PI_cellDef is passed by value, so setting pt changes only the stored copy and the
        ''' caller's CellDef keeps its old pt. Hyoji_1 and Hyoji_2 are List references, so calling
        ''' this on a copy of a Joken adds to the same lists as the original.
        ''' </summary>
        Public Sub AddHyoji(PI_hyojiNo As Integer, PI_cellDef As CellDef)

            ' Any number other than 2, such as 0, 1 or 3, goes to the first row. X is the list
            ' count before adding, so cells get columns 0, 1, 2 in call order. For example, with
            ' three cells already in Hyoji_2, the new cell gets pt (3, 1).
            If PI_hyojiNo = 2 Then
                PI_cellDef.pt.X = Hyoji_2.Count
                PI_cellDef.pt.Y = 1
                Hyoji_2.Add(PI_cellDef)
            Else
                PI_cellDef.pt.X = Hyoji_1.Count
                PI_cellDef.pt.Y = 0
                Hyoji_1.Add(PI_cellDef)
            End If

        End Sub

    End Structure


    ''' <summary> 小計・合計情報 </summary>
    Public Structure GoukeiStruct
        ''' <summary>
        ''' The three code/name pairs identify the group that the sums belong to; SetDataRow copies
        ''' them into the output row unchanged, apart from the one name it replaces.
        ''' </summary>
        Public Key1Cd As String
        Public Key1Nm As String
        Public Key2Cd As String
        Public Key2Nm As String
        Public Key3Cd As String
        Public Key3Nm As String

        ''' <summary>
        ''' These are running sums of the SUR, TARGET_KIN, ZEIOFF and GEN_ZEIOFF columns, and they
        ''' only grow until Initialize sets them back to zero.
        ''' </summary>
        Public Sur As Decimal
        Public Kin As Decimal
        Public Zeioff As Decimal
        Public GenZeioff As Decimal

        ''' <summary>
        ''' Every key defaults to an empty string and the four sums go back to zero, so call this
        ''' when a new group starts or the previous group's figures carry over.
        ''' </summary>
        Public Sub Initialize(Optional PI_Key1Cd As String = "", Optional PI_Key1Nm As String = "", Optional PI_Key2Cd As String = "", Optional PI_Key2Nm As String = "", Optional PI_Key3Cd As String = "", Optional PI_Key3Nm As String = "")
            Key1Cd = PI_Key1Cd
            Key1Nm = PI_Key1Nm
            Key2Cd = PI_Key2Cd
            Key2Nm = PI_Key2Nm
            Key3Cd = PI_Key3Cd
            Key3Nm = PI_Key3Nm
            Sur = 0
            Kin = 0
            Zeioff = 0
            GenZeioff = 0
        End Sub
        ''' <summary>
        ''' Adds one source row to the running sums. Each of the four columns must hold a value CDec
        ''' can convert; a DBNull value makes CDec throw.
        ''' </summary>
        Public Sub SetValueFromDataRow(ByRef PI_DataRow As DataRow)
            Sur += CDec(PI_DataRow("SUR"))
            Kin += CDec(PI_DataRow("TARGET_KIN"))
            Zeioff += CDec(PI_DataRow("ZEIOFF"))
            GenZeioff += CDec(PI_DataRow("GEN_ZEIOFF"))
        End Sub

        ''' <summary>
        ''' PO_DataRow must already have every column named here; only the sums and the marker, key
        ''' and ARARI fields are written.
        ''' </summary>
        Public Sub SetDataRow(PI_KeyNo As Integer, ByRef PO_DataRow As DataRow)
            ' KEY_KEI_FL is set to 1 on every row this method writes, which tells these total rows
            ' apart from ordinary detail rows.
            PO_DataRow("KEY_KEI_FL") = 1
            PO_DataRow("KEY1_CD") = Key1Cd
            PO_DataRow("KEY1_NM") = Key1Nm
            PO_DataRow("KEY2_CD") = Key2Cd
            PO_DataRow("KEY2_NM") = Key2Nm
            PO_DataRow("KEY3_CD") = Key3Cd
            PO_DataRow("KEY3_NM") = Key3Nm

            ' PI_KeyNo chooses which level's name becomes 計: 1, 2 or 3 replaces KEY1_NM, KEY2_NM
            ' or KEY3_NM, and any other number keeps all three names as stored.
            Select Case PI_KeyNo
                Case 1
                    PO_DataRow("KEY1_NM") = "計"
                Case 2
                    PO_DataRow("KEY2_NM") = "計"
                Case 3
                    PO_DataRow("KEY3_NM") = "計"
            End Select

            PO_DataRow("SUR") = Sur
            PO_DataRow("TARGET_KIN") = Kin
            ' ARARI is Zeioff minus GenZeioff; for example, Zeioff 1000 and GenZeioff 700 give
            ' 300. The same two sums are passed to CalcArariRituStr for ARARI_RITU.
            PO_DataRow("ARARI") = (Zeioff - GenZeioff)

            PO_DataRow("ARARI_RITU") = CalcArariRituStr(Zeioff, GenZeioff)

        End Sub


    End Structure

    ''' <summary>ユーザー選択条件</summary>
    Public Enum enmJokenTorihiki
        ''' <summary>すべて</summary>
        All = 0
        ''' <summary>掛売上</summary>
        Kake = 1
        ''' <summary>現金売上</summary>
        Cash = 2
        ''' <summary>前受売上</summary>
        Mae = 3
    End Enum

    ''' <summary>ユーザー選択条件</summary>
    Public Enum enmJokenNouhin
        ''' <summary>すべて</summary>
        All = 0
        ''' <summary>未納のみ</summary>
        Zan = 1
        ''' <summary>納品済分のみ</summary>
        Sumi = 2
    End Enum

    ''' <summary>
    ''' Day has no explicit value, so it takes 1, following none at 0.
    ''' </summary>
    Public Enum enmOutFormat
        none = 0
        Day
    End Enum

    ''' <summary>
    ''' The values run from 0 to 8. CellDef.Initialize picks LeftTxt (0) as the default cell type.
    ''' </summary>
    Public Enum enmCellType
        LeftTxt = 0
        RightTxt = 1
        CenterTxt = 2
        Quantity = 3
        Weight = 4
        UnitPrice = 5
        Amount = 6
        ForeignUnitPrice = 7
        ForeignAmount = 8
    End Enum

    Public Structure CellDef
        Public pt As Point
        Public ItemId As String
        Public JapaneseName As String
        Public fieldNm As String
        Public fieldSQL As String
        Public cellType As enmCellType
        Public cellWidth As Integer
        Public format As enmOutFormat

        ''' <summary>
        ''' pt (0, 0) is only a starting value; Joken.AddHyoji overwrites it with the column and row
        ''' when the cell is added.
        ''' </summary>
        Public Sub Initialize()
            pt = New Point(0, 0)
            ItemId = ""
            ' The default name is a single space rather than an empty string, and the default
            ' width is 50.
            JapaneseName = " "
            fieldNm = ""
            fieldSQL = ""
            cellType = enmCellType.LeftTxt
            cellWidth = 50
            format = enmOutFormat.none
        End Sub

    End Structure

    ''' <summary>明細ソート定義</summary>
    Public Structure MeisaiSortDef
        ''' <summary>キーコード１</summary>
        Public KeyCd_SQL As String
        Public KeyNm_SQL As String
        Public Sort_SQL As String
        Public KeyCd_FieldNm As String
        Public KeyNm_FieldNm As String
        Public isDate As Boolean

        ''' <summary>
        ''' Resets all five strings to empty and isDate to False, so the definition carries no key
        ''' until its fields are filled.
        ''' </summary>
        Public Sub Initialize()
            KeyCd_SQL = ""
            KeyNm_SQL = ""
            Sort_SQL = ""
            KeyCd_FieldNm = ""
            KeyNm_FieldNm = ""
            isDate = False

        End Sub
    End Structure

End Module
