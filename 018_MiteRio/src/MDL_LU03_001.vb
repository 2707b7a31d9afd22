' Builds and runs the SQL for an estimate detail report and its grouped summary, and saves and
' restores the report conditions. Every query builder reads the shared m_Joken condition set, so
' it has to be filled first, by SetDefaultJoken, SetUserJoken or the caller, with Initialize run
' before any field is touched. GetData and GetExportData combine MakeJoinTblSQL's FROM clause
' (GetExportData has its own) with MakeJokenSQL's AND-terminated predicates and close the chain
' with the company filter; GetData also writes the sort-column names back into m_Joken.
' GetGokeiData runs MakeGokeiSQL and hands the grouped rows to SetOtherValue, which inserts
' subtotal rows and appends the grand total. SaveUserJoken and SetUserJoken store each condition
' field as one C15_UNYO row keyed 'JokenN_Field'.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win
Imports GrapeCity.Common
Imports GrapeCity.Spreadsheet
Imports System.Text
Imports GrapeCity.Win.Editors

Module MDL_LU03_001

#Region "データセット"
    ''' <summary>
    ''' Holds one report run's conditions. String filters follow one rule in MakeJokenSQL: an empty
    ''' string adds no predicate, so "" means unfiltered. Paired Boolean checkboxes
    ''' (JyuRelay_Ari/Nasi, GaikokuFl_Uti/Soto) add a predicate only when exactly one of the pair is
    ''' True; both True and both False leave the column unfiltered. The array and list fields are
    ''' Nothing until Initialize runs, because a Structure starts with default field values.
    ''' </summary>
    Public Structure Joken
        Public DenYmdFr As String  '伝票日付From
        Public DenYmdTo As String  '伝票日付To
        ''' <summary>
        ''' Indexed 1 to 3 by sort slot, index 0 unused. GetData fills each slot with the result
        ''' column name of that key's code (KeyCd_FieldNm) and clears it when the slot's Key is
        ''' empty; ColNm_KeyRm gets the name column the same way.
        ''' </summary>
        Public ColNm_Key() As String '集計項目コード（データテーブルのカラム名）
        Public ColNm_KeyRm() As String '集計項目名省略名（データテーブルのカラム名）
        ''' <summary>
        ''' Per-slot flag copied from MeisaiSortDef.isDate by GetData; only the '見積日' key sets it.
        ''' Entries for empty slots keep their previous value, since GetData clears only the two
        ''' name arrays for those slots.
        ''' </summary>
        Public ColNm_KeyIsDate() As Boolean '集計項目が伝票日付を表す場合True
        Public JokenNm As String
        ''' <summary>
        ''' Sort-key labels for slots 1 to 3 as chosen from the SetSortCombo lists; index 0 is
        ''' neither read nor saved, as every loop over Key starts at 1. The label text selects the
        ''' SQL in SetSortDef and MakeGokeiSQL, so it must match their Case strings exactly.
        ''' </summary>
        Public Key() As String
        ''' <summary>
        ''' Four flags, saved and restored as GokeiOn0 to GokeiOn3 with '1' or '0'; Initialize turns
        ''' on the first two.
        ''' </summary>
        Public GokeiOn() As Boolean
        ''' <summary>
        ''' Among the presets in SetDefaultJoken only '見積合計表' sets this True; that preset adds no
        ''' display columns, only grouping keys.
        ''' </summary>
        Public SyukeiGokei As Boolean
        ''' <summary>
        ''' Printed lines per record, 1 or 2 in the presets. GetData's trailing-column trim depends
        ''' on it: with 1 it clears Hyoji_2, with 2 it removes line-1 and line-2 entries in pairs.
        ''' </summary>
        Public LineCount As Integer
        ''' <summary>
        ''' When False, MakeJokenSQL excludes rows with DENKU_CD 'C91'; MeisaiLoss False excludes
        ''' LOSS_FL 1 and MeisaiKei False excludes 'CA1' to 'CA4'. All three start False, so by
        ''' default those rows are left out.
        ''' </summary>
        Public MeisaiMemo As Boolean
        Public MeisaiLoss As Boolean
        Public MeisaiKei As Boolean
        ''' <summary>
        ''' Filter on H.JYU_RELAY_FL: Ari alone gives = 1, Nasi alone gives = 0.
        ''' </summary>
        Public JyuRelay_Ari As Boolean
        Public JyuRelay_Nasi As Boolean
        ''' <summary>
        ''' Chooses the amount column: True selects B.KIN when H.TAX_PROC_FL is 2 and B.ZEIOFF +
        ''' B.IKKATUZEI otherwise; False selects B.ZEIOFF, limits the DN join to ZEIDEN_FL = 0 and
        ''' adds NOT DN.ZEIDEN_FL = 1 to the WHERE clause.
        ''' </summary>
        Public ZeiKomi As Boolean
        Public Hyoji_1 As List(Of CellDef)
        Public Hyoji_2 As List(Of CellDef)
        ''' <summary>
        ''' Status checkboxes for H.MIT_STATE values 10, 1 and 0 respectively; MakeJokenSQL ORs the
        ''' checked ones and adds nothing when all three are checked or all are unchecked.
        ''' </summary>
        Public MitStateKari As Boolean
        Public MitStateMitumori As Boolean
        Public MitStateSittyu As Boolean
        ''' <summary>
        ''' Estimate-number bounds; MakeJokenSQL trims them and left-pads them to 9 characters
        ''' before the string comparison.
        ''' </summary>
        Public MitNoFr As String
        Public MitNoTo As String
        Public JigyouCd As String
        Public BukaCd As String
        Public TanCd As String
        Public TokskCd As String
        Public NounyuCd As String
        ''' <summary>
        ''' Each *_Like field becomes a case-insensitive substring match of the form LOWER(column)
        ''' LIKE LOWER(N'%value%').
        ''' </summary>
        Public ShipVia_Like As String
        Public VesselName_Like As String
        Public TukaCd As String
        ''' <summary>
        ''' Numeric range bounds kept as text; MakeJokenSQL converts each non-empty one through
        ''' SqlNum, so a value CDec cannot parse raises an exception inside the caller's Try.
        ''' </summary>
        Public RateFr As String
        Public RateTo As String
        Public Gotantou_Like As String
        Public Kenmei_Like As String
        Public Tekiyou_Like As String
        Public Memo_Like As String
        Public NounyuKigen_Like As String
        Public NounyuBasyo_Like As String
        Public Torihiki_Like As String
        Public YukoKigen_Like As String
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
        ''' <summary>
        ''' Closing-day code compared with TK.SIME_YMD1; '0' and '00' are both sent as '0'.
        ''' </summary>
        Public TokskSime As String
        Public TokJigyouCd As String
        Public TokBukaCd As String
        Public TokTanCd As String
        ''' <summary>
        ''' Domestic/foreign checkboxes: Uti alone filters TK.GAIKOKU_FL = 0, Soto alone filters =
        ''' 1.
        ''' </summary>
        Public GaikokuFl_Uti As Boolean
        Public GaikokuFl_Soto As Boolean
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

        ''' <summary>
        ''' Resets every condition to its unfiltered default and allocates the arrays and lists;
        ''' SetUserJoken and SetDefaultJoken call it before applying stored or preset values, so
        ''' anything they do not set keeps these values. Note the non-empty defaults: both relay
        ''' flags and both domestic/foreign flags True, ZeiKomi True, and MitStateSittyu False,
        ''' which makes the default status filter (H.MIT_STATE = 10 OR H.MIT_STATE = 1).
        ''' </summary>
        Public Sub Initialize()
            DenYmdFr = ""
            DenYmdTo = ""
            ' Four elements so slot numbers 1 to 3 index the arrays directly.
            ColNm_Key = New String() {"", "", "", ""}
            ColNm_KeyRm = New String() {"", "", "", ""}
            ReDim ColNm_KeyIsDate(3)
            JokenNm = ""
            Key = New String() {"", "", "", ""}
            GokeiOn = New Boolean() {True, True, False, False}
            SyukeiGokei = False
            LineCount = 2
            MeisaiMemo = False
            MeisaiLoss = False
            MeisaiKei = False
            JyuRelay_Ari = True
            JyuRelay_Nasi = True
            ZeiKomi = True
            ' Fresh empty lists; AddHyoji numbers the next column from their Count, so column
            ' positions restart at X = 0.
            Hyoji_1 = New List(Of CellDef)
            Hyoji_2 = New List(Of CellDef)
            MitStateKari = True
            MitStateMitumori = True
            MitStateSittyu = False
            MitNoFr = ""
            MitNoTo = ""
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
            Kenmei_Like = ""
            Tekiyou_Like = ""
            Memo_Like = ""
            NounyuKigen_Like = ""
            NounyuBasyo_Like = ""
            Torihiki_Like = ""
            YukoKigen_Like = ""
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
            CaseSurFr = ""
            CaseSurTo = ""
            JurFr = ""
            JurTo = ""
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
            GaikokuFl_Uti = True
            GaikokuFl_Soto = True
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
            ' Default page layout; the presets restate these values and '見積合計表' lowers
            ' PageRowCount to 56.
            PageRowCount = 60
            DataStartLine = 8
        End Sub

        Public Sub AddHyoji(ByVal PI_hyojiNo As Integer, ByVal PI_cellDef As CellDef)
            '表示項目追加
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

    ''' <summary>
    ''' Running totals for one grouping level in SetOtherValue: the key codes and names identify the
    ''' group, and the four Decimals accumulate the grouped rows' SUR, TARGET_KIN, ZEIOFF and
    ''' GEN_ZEIOFF.
    ''' </summary>
    Public Structure GoukeiStruct
        Public Key1Cd As String
        Public Key1Nm As String
        Public Key2Cd As String
        Public Key2Nm As String
        Public Key3Cd As String
        Public Key3Nm As String
        Public Sur As Decimal
        Public Kin As Decimal
        Public Zeioff As Decimal
        Public GenZeioff As Decimal

        ''' <summary>
        ''' Starts a new group: stores the key identity passed in (levels not passed stay "") and
        ''' zeroes the totals. SetOtherValue calls it with no arguments for the grand total.
        ''' </summary>
        Public Sub Initialize(Optional ByVal PI_Key1Cd As String = "", Optional ByVal PI_Key1Nm As String = "", _
                              Optional ByVal PI_Key2Cd As String = "", Optional ByVal PI_Key2Nm As String = "", _
                              Optional ByVal PI_Key3Cd As String = "", Optional ByVal PI_Key3Nm As String = "")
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
        ''' Adds one grouped row's amounts to the totals. The row must still have the ZEIOFF and
        ''' GEN_ZEIOFF columns, which SetOtherValue removes only after its loop; a DBNull in any of
        ''' the four columns makes CDec throw.
        ''' </summary>
        Public Sub SetValueFromDataRow(ByRef PI_DataRow As DataRow)
            '合計値を計算する
            Sur += CDec(PI_DataRow("SUR"))
            Kin += CDec(PI_DataRow("TARGET_KIN"))
            Zeioff += CDec(PI_DataRow("ZEIOFF"))
            GenZeioff += CDec(PI_DataRow("GEN_ZEIOFF"))

        End Sub

        ''' <summary>
        ''' Fills a new row as the subtotal for key level PI_KeyNo: KEY_KEI_FL 1 marks it as a total
        ''' row, the stored key values are copied, and that level's name is overwritten with '計'.
        ''' ARARI and ARARI_RITU must already exist in the table, which SetOtherValue ensures by
        ''' adding them before its loop. Example: Zeioff 1000 and GenZeioff 700 give ARARI 300 and a
        ''' rate built from 30 with '%' appended.
        ''' </summary>
        Public Sub SetDataRow(ByVal PI_KeyNo As Integer, ByRef PO_DataRow As DataRow)
            '合計行を作成する
            PO_DataRow("KEY_KEI_FL") = 1
            PO_DataRow("KEY1_CD") = Key1Cd
            PO_DataRow("KEY1_NM") = Key1Nm
            PO_DataRow("KEY2_CD") = Key2Cd
            PO_DataRow("KEY2_NM") = Key2Nm
            PO_DataRow("KEY3_CD") = Key3Cd
            PO_DataRow("KEY3_NM") = Key3Nm
            ' A level-1 subtotal carries only KEY1 identity, because its Initialize call stored ""
            ' for the lower keys; a level-2 subtotal carries KEY1 and KEY2.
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
            PO_DataRow("ARARI") = Zeioff - GenZeioff
            PO_DataRow("ARARI_RITU") = CalcArariRituStr(Zeioff, GenZeioff)

        End Sub

    End Structure

    ''' <summary>
    ''' One report column: pt is its grid position from AddHyoji, ID the label SaveUserJoken stores
    ''' and SetUserJoken feeds back to MakeCellDef, JpnNm the header, fieldNm the result column to
    ''' read and fieldSQL the SELECT expression GetData adds. An empty fieldSQL means the column
    ''' arrives another way, since GetData always selects TANKA_FL, G_TANKA_FL, ARARI and GAI_KIN.
    ''' </summary>
    Public Structure CellDef
        Public pt As Point
        Public ID As String
        Public JpnNm As String
        Public fieldNm As String
        Public fieldSQL As String
        Public cellType As enmCellType
        Public cellWidth As Integer
        Public format As enmOutFormat

        ''' <summary>
        ''' Defaults for a cell before MakeCellDef specialises it: left-aligned text, width 50, no
        ''' format and a single-space header.
        ''' </summary>
        Public Sub Initialize()
            pt = New Point(0, 0)
            ID = ""
            JpnNm = " "
            fieldNm = ""
            fieldSQL = ""
            cellType = enmCellType.LeftTxt
            cellWidth = 50
            format = enmOutFormat.none
        End Sub
    End Structure

    ''' <summary>
    ''' SQL pieces for one sort slot, made by SetSortDef: select expressions for the key code and
    ''' name (either may be empty), the ORDER BY expression, the result column names GetData copies
    ''' into m_Joken, and whether the key is a date.
    ''' </summary>
    Public Structure MeisaiSortDef
        Public KeyCd_SQL As String
        Public KeyNm_SQL As String
        Public Sort_SQL As String
        Public KeyCd_FieldNm As String
        Public KeyNm_FieldNm As String
        Public isDate As Boolean

        Public Sub Initialize()
            KeyCd_SQL = ""
            KeyNm_SQL = ""
            Sort_SQL = ""
            KeyCd_FieldNm = ""
            KeyNm_FieldNm = ""
            isDate = False
        End Sub
    End Structure

    ''' <summary>
    ''' Display kinds set per column in MakeCellDef: three text alignments, then Sur for '数量', Jur
    ''' for '重量', Tnk for '単価' and '原単価', Kin for '金額', '原価', '粗利', '入数' and 'ケース', GaiTnk for
    ''' '外貨単価' and 'レート', and GaiKin for '外貨金額'.
    ''' </summary>
    Public Enum enmCellType As Integer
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

    ''' <summary>
    ''' day is set only for the '見積日' column in MakeCellDef; every other column stays none.
    ''' </summary>
    Public Enum enmOutFormat As Integer
        none = 0
        day = 1
    End Enum
#End Region
#Region "明細データの取得"
    ''' <summary>
    ''' Builds and runs the detail query into PO_ds. Returns 0 on success, or -255 with PO_ErrMsg
    ''' set when the adapter fails or an exception occurs. Besides the query it changes m_Joken:
    ''' trailing blank display columns are removed from Hyoji_1/Hyoji_2, and ColNm_Key, ColNm_KeyRm
    ''' and ColNm_KeyIsDate are filled from the sort definitions, so code reading those arrays must
    ''' run after this.
    ''' </summary>
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim l_sbSQL As New StringBuilder
        ' Failure code until the query succeeds; both the GoTo and the Catch leave it at -255.
        Dim l_intRtn As Integer = -255
        Dim l_sortDefList As New List(Of MeisaiSortDef)
        ' SELECT list in order, de-duplicated by exact trimmed text with IndexOf before every Add.
        Dim l_sl As New List(Of String)

        Try
            PO_ErrMsg = ""
            'ランタイム対策
            '表示項目から空白を取り除く
            Dim l_loop As Integer
            If m_Joken.Hyoji_1.Count > 0 Then
                l_loop = m_Joken.Hyoji_1.Count - 1
                Do
                    If m_Joken.LineCount = 1 Then
                        If m_Joken.Hyoji_1(l_loop).JpnNm <> "" Then
                            Exit Do
                        Else
                            m_Joken.Hyoji_1.RemoveAt(l_loop)
                            m_Joken.Hyoji_2.Clear()
                        End If

                    Else
                        ' Indexes Hyoji_2 at the same position, so in two-line mode Hyoji_2 must
                        ' hold at least as many entries as Hyoji_1; the two-line presets add
                        ' columns in pairs, keeping the counts equal.
                        If m_Joken.Hyoji_1(l_loop).JpnNm = "" And m_Joken.Hyoji_2(l_loop).JpnNm = "" Then
                            m_Joken.Hyoji_1.RemoveAt(l_loop)
                            m_Joken.Hyoji_2.RemoveAt(l_loop)
                        Else
                            Exit Do
                        End If
                    End If
                    l_loop -= 1
                    ' Stops after index 0, so an all-blank list is emptied without reading index
                    ' -1.
                    If l_loop < 0 Then Exit Do
                Loop
            End If

            ' SetSortDef adds one entry per slot, empty ones included, so entry n-1 belongs to
            ' Key(n) in the ORDER BY loop below.
            SetSortDef(l_sortDefList)
            '出力項目の設定
            l_sl.Add("B.JUR")
            l_sl.Add("B.SUR")
            ' KIN follows ZeiKomi: with it on, rows where H.TAX_PROC_FL is 2 use B.KIN and all
            ' others B.ZEIOFF + B.IKKATUZEI; with it off, B.ZEIOFF. MakeGokeiSQL computes
            ' TARGET_KIN by the same rule.
            If m_Joken.ZeiKomi = True Then
                l_sl.Add("CASE H.TAX_PROC_FL WHEN " & 2 & " THEN B.KIN " & _
                         "ELSE (B.ZEIOFF+B.IKKATUZEI) END AS KIN")
            Else
                l_sl.Add("(B.ZEIOFF) AS KIN")
            End If
            l_sl.Add("B.GEN_ZEIOFF")
            ' ARARI is ZEIOFF minus GEN_ZEIOFF per detail row, the same difference SetOtherValue
            ' and GoukeiStruct use for totals.
            l_sl.Add("(B.ZEIOFF - B.GEN_ZEIOFF) AS ARARI")
            l_sl.Add("B.GAI_KIN")

            '2016/04/13 MOD START
            l_sl.Add("(CASE B.HIN_CD  WHEN 'ZEIKIN' THEN ''  ELSE   B.TANKA_FL END ) AS TANKA_FL")     '空白　金額摘要行以外は単価も空白
            l_sl.Add("(CASE B.HIN_CD  WHEN 'ZEIKIN' THEN ''  ELSE   B.G_TANKA_FL END ) AS G_TANKA_FL")   '空白　金額摘要行以外は原単価も空白
            '2016/04/13 MOD END

            Dim l_intLoop1 As Integer
            Dim l_str As String
            '表示項目１
            For l_intLoop1 = 0 To m_Joken.Hyoji_1.Count - 1
                ' Line-1 display columns, then line-2 ones, are appended in order; thanks to the
                ' trim and exact-text check, an expression also used by a sort key, such as the
                ' '状況' CASE text that MakeCellDef and SetSortDef spell identically, is selected
                ' once.
                l_str = m_Joken.Hyoji_1(l_intLoop1).fieldSQL.Trim
                If l_str <> "" Then
                    If l_sl.IndexOf(l_str) < 0 Then
                        l_sl.Add(l_str)
                    End If
                End If
            Next

            '表示項目２
            For l_intLoop1 = 0 To m_Joken.Hyoji_2.Count - 1
                l_str = m_Joken.Hyoji_2(l_intLoop1).fieldSQL.Trim
                If l_str <> "" Then
                    If l_sl.IndexOf(l_str) < 0 Then
                        l_sl.Add(l_str)
                    End If
                End If
            Next

            'キー項目
            For l_intLoop1 = 0 To l_sortDefList.Count - 1
                ' Key code and name expressions come last; keys without a name expression, such as
                ' '見積日', have an empty KeyNm_SQL, which is skipped.
                l_str = l_sortDefList(l_intLoop1).KeyCd_SQL.Trim
                If l_str.Trim <> "" Then
                    If l_sl.IndexOf(l_str) < 0 Then
                        l_sl.Add(l_str)
                    End If
                End If
                l_str = l_sortDefList(l_intLoop1).KeyNm_SQL.Trim
                If l_str <> "" Then
                    If l_sl.IndexOf(l_str) < 0 Then
                        l_sl.Add(l_str)
                    End If

                End If
            Next

            'SQL文作成
            l_sbSQL.AppendLine("SELECT ")
            ' H.MDATA_NO and H.MIT_NO open the list, so every list item after them is written with
            ' a leading ' ,'.
            l_sbSQL.AppendLine(" H.MDATA_NO, H.MIT_NO ")
            For l_intLoop1 = 0 To l_sl.Count - 1
                l_sbSQL.AppendLine(" ," & l_sl(l_intLoop1))
            Next
            l_sbSQL.AppendLine("FROM ")
            ' MakeJokenSQL returns predicates that each end in AND, so the company filter on the
            ' next line has to follow to close the WHERE clause. With only DenYmdFr set and other
            ' defaults it reads: B.DENKU_CD <> 'C90' AND B.DENKU_CD <> 'C91' AND B.LOSS_FL <> 1
            ' AND the four 'CA' exclusions AND H.DEN_YMD >= '...' AND (H.MIT_STATE = 10 OR
            ' H.MIT_STATE = 1) AND H.KAISYA_CD = '...'.
            l_sbSQL.Append(MakeJoinTblSQL())
            l_sbSQL.Append("WHERE " & MakeJokenSQL())
            l_sbSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            l_sbSQL.Append("ORDER BY ")
            'ソートの指定
            Dim l_intLoop As Integer
            ' Slot 1 is written without a leading comma, so Key(1) is expected to be set;
            ' SetSortCombo gives the first combo no blank entry. An empty slot adds nothing to
            ' ORDER BY and clears its ColNm_Key and ColNm_KeyRm entries.
            For l_intLoop = 1 To 3
                If m_Joken.Key(l_intLoop) = "" Then
                    m_Joken.ColNm_Key(l_intLoop) = ""
                    m_Joken.ColNm_KeyRm(l_intLoop) = ""
                Else
                    If l_intLoop <> 1 Then l_sbSQL.Append(", ")
                    ' Every key sorts ascending; slot n reads entry n-1 of the definition list.
                    l_sbSQL.Append(l_sortDefList(l_intLoop - 1).Sort_SQL & " ASC ")
                    m_Joken.ColNm_Key(l_intLoop) = l_sortDefList(l_intLoop - 1).KeyCd_FieldNm.Trim
                    m_Joken.ColNm_KeyRm(l_intLoop) = l_sortDefList(l_intLoop - 1).KeyNm_FieldNm.Trim
                    m_Joken.ColNm_KeyIsDate(l_intLoop) = l_sortDefList(l_intLoop - 1).isDate
                End If
            Next l_intLoop
            ' Adds H.MDATA_NO and B.LINE_NO as final tiebreakers so rows keep estimate and line
            ' order inside each key group; the text check keeps H.MDATA_NO from being listed
            ' twice, though none of SetSortDef's keys sort by it.
            If l_sbSQL.ToString.IndexOf("H.MDATA_NO ASC") < 0 Then
                l_sbSQL.AppendLine(", H.MDATA_NO ASC, B.LINE_NO ASC ")
            Else
                l_sbSQL.AppendLine(", B.LINE_NO ASC ")
            End If

            '見積データ取得
            If gcnnMain.ExecuteAdapter(l_sbSQL.ToString, PO_ds) < 0 Then
                'trnBegin=Falseの場合hUserErr()ダイアログが表示されないため、ここで設定する。
                PO_ErrMsg = "見積データの読み込みに失敗しました"
                ' Skips the success assignment, so the function returns -255 with the message set
                ' above.
                GoTo ExitPath
            End If

            l_intRtn = 0
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names this
            ' function and its declaring module after the exception text; the other functions here
            ' build their messages the same way.
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

ExitPath:
        GetData = l_intRtn
    End Function

    ''' <summary>
    ''' Turns each sort-key label in m_Joken.Key(1..3) into a MeisaiSortDef and adds exactly three
    ''' entries, one per slot. An empty or unrecognised label leaves an entry whose strings are all
    ''' empty, which GetData skips. Keys without a separate name column ('見積日', '見積No', '受注確度',
    ''' '通貨', '商品カナ名', '税率') reuse the code column as the name field. '税区分' and '税率' are handled
    ''' here but are not offered by SetSortCombo and fall to the blank key in MakeGokeiSQL.
    ''' </summary>
    Public Sub SetSortDef(ByRef PO_sortDefList As List(Of MeisaiSortDef))   '出力結果のソート項目を設定する

        Dim PI_Index As Integer
        For PI_Index = 1 To 3
            Dim msd As New MeisaiSortDef
            msd.Initialize()

            ' Select Case takes the first matching Case, so if a runtime label such as
            ' gstrHIN_BNR1 equals one of the literal labels above it, the literal's branch wins.
            Select Case m_Joken.Key(PI_Index)
                Case "見積日"
                    msd.KeyCd_SQL = "H.DEN_YMD"
                    msd.KeyNm_SQL = ""
                    msd.Sort_SQL = "H.DEN_YMD"
                    msd.KeyCd_FieldNm = "DEN_YMD"
                    msd.KeyNm_FieldNm = "DEN_YMD"
                    ' The only date key; GetData copies this flag into ColNm_KeyIsDate.
                    msd.isDate = True
                Case "得意先"
                    msd.KeyCd_SQL = "H.TOKSK_CD"
                    ' ISNULL turns a missing master row from the LEFT JOIN into a single space.
                    msd.KeyNm_SQL = "ISNULL(TK.TOKSK_RM, ' ') AS TOKSK_RM"
                    msd.Sort_SQL = "H.TOKSK_CD"
                    msd.KeyCd_FieldNm = "TOKSK_CD"
                    msd.KeyNm_FieldNm = "TOKSK_RM"
                Case "倉庫"
                    msd.KeyCd_SQL = "B.SOUKO_CD"
                    msd.KeyNm_SQL = "ISNULL(SO.SOUKO_RM, ' ') AS SOUKO_RM "
                    msd.Sort_SQL = "B.SOUKO_CD"
                    msd.KeyCd_FieldNm = "SOUKO_CD"
                    msd.KeyNm_FieldNm = "SOUKO_RM"
                Case "商品"
                    msd.KeyCd_SQL = "B.HIN_CD"
                    msd.KeyNm_SQL = "ISNULL(HN.HIN_RM, ' ') AS HIN_RM "
                    msd.Sort_SQL = "B.HIN_CD"
                    msd.KeyCd_FieldNm = "HIN_CD"
                    msd.KeyNm_FieldNm = "HIN_RM"
                Case "納入先"
                    msd.KeyCd_SQL = "H.NOUNYU_CD"
                    msd.KeyNm_SQL = "ISNULL(NN.NOUNYU_RM, ' ') AS NOUNYU_RM"
                    msd.Sort_SQL = "H.NOUNYU_CD"
                    msd.KeyCd_FieldNm = "NOUNYU_CD"
                    msd.KeyNm_FieldNm = "NOUNYU_RM"
                Case "見積No"
                    msd.KeyCd_SQL = "H.MIT_NO"
                    msd.KeyNm_SQL = ""
                    msd.Sort_SQL = "H.MIT_NO"
                    msd.KeyCd_FieldNm = "MIT_NO"
                    msd.KeyNm_FieldNm = "MIT_NO"
                Case "担当者"
                    msd.KeyCd_SQL = "H.TAN_CD"
                    msd.KeyNm_SQL = "ISNULL(TN.TAN_RM, ' ') AS TAN_RM"
                    msd.Sort_SQL = "H.TAN_CD"
                    msd.KeyCd_FieldNm = "TAN_CD"
                    msd.KeyNm_FieldNm = "TAN_RM"
                Case "状況"
                    msd.KeyCd_SQL = "H.MIT_STATE"
                    ' Maps H.MIT_STATE 10, 1 and 0 to '仮見積', '見積' and '失注', and any other value to
                    ' ''. The text matches MakeCellDef's '状況' column exactly so GetData selects it
                    ' once; MakeGokeiSQL's version differs and labels every value other than 10
                    ' and 1 as '失注'.
                    msd.KeyNm_SQL = "CASE H.MIT_STATE WHEN " & 10 & " THEN '仮見積'"
                    msd.KeyNm_SQL &= "WHEN " & 1 & " THEN '見積' "
                    msd.KeyNm_SQL &= "WHEN " & 0 & " THEN '失注' ELSE '' END AS MIT_STATE_NM"
                    msd.Sort_SQL = "H.MIT_STATE"
                    msd.KeyCd_FieldNm = "MIT_STATE"
                    msd.KeyNm_FieldNm = "MIT_STATE_NM"
                Case "受注確度"
                    msd.KeyCd_SQL = "H.JYU_KAKUDO"
                    msd.KeyNm_SQL = ""
                    msd.Sort_SQL = "H.JYU_KAKUDO"
                    msd.KeyCd_FieldNm = "JYU_KAKUDO"
                    msd.KeyNm_FieldNm = "JYU_KAKUDO"
                Case "国内/海外"
                    ' The code is the raw TK.GAIKOKU_FL; the name gives '海外' for 1 and '国内' for
                    ' anything else, the same text as MakeCellDef's '国内/海外' column.
                    msd.KeyCd_SQL = "TK.GAIKOKU_FL"
                    msd.KeyNm_SQL = "(CASE TK.GAIKOKU_FL WHEN " & 1 & " THEN '海外' ELSE '国内' END) AS GAIKOKU_FL_NM"
                    msd.Sort_SQL = "TK.GAIKOKU_FL"
                    msd.KeyCd_FieldNm = "GAIKOKU_FL"
                    msd.KeyNm_FieldNm = "GAIKOKU_FL_NM"
                Case "通貨"
                    msd.KeyCd_SQL = "H.TUKA_CD"
                    msd.KeyNm_SQL = ""
                    msd.Sort_SQL = "H.TUKA_CD"
                    msd.KeyCd_FieldNm = "TUKA_CD"
                    msd.KeyNm_FieldNm = "TUKA_CD"
                Case "商品カナ名"
                    ' The code expression carries its own alias while sorting uses the bare
                    ' HN.HIN_KM, so a NULL kana name is shown as ' ' but sorted as NULL.
                    msd.KeyCd_SQL = "ISNULL(HN.HIN_KM, ' ') AS HIN_KM"
                    msd.KeyNm_SQL = ""
                    msd.Sort_SQL = "HN.HIN_KM"
                    msd.KeyCd_FieldNm = "HIN_KM"
                    msd.KeyNm_FieldNm = "HIN_KM"

                '商品分類１～６
                Case gstrHIN_BNR1
                    ' Product classification keys read code and name from the HNBn joins made in
                    ' MakeJoinTblSQL; the numeric suffix on the aliases lets all six appear in one
                    ' query. A product whose classification code has no HNBn row shows ' ' for
                    ' both.
                    msd.KeyCd_SQL = "ISNULL(HNB1.HIN_BNR_CD, ' ') AS HIN_BNR_CD1"
                    msd.KeyNm_SQL = "ISNULL(HNB1.HIN_BNR_NM, ' ') AS HIN_BNR_NM1"
                    msd.Sort_SQL = "HNB1.HIN_BNR_CD"
                    msd.KeyCd_FieldNm = "HIN_BNR_CD1"
                    msd.KeyNm_FieldNm = "HIN_BNR_NM1"
                Case gstrHIN_BNR2
                    msd.KeyCd_SQL = "ISNULL(HNB2.HIN_BNR_CD, ' ') AS HIN_BNR_CD2"
                    msd.KeyNm_SQL = "ISNULL(HNB2.HIN_BNR_NM, ' ') AS HIN_BNR_NM2"
                    msd.Sort_SQL = "HNB2.HIN_BNR_CD"
                    msd.KeyCd_FieldNm = "HIN_BNR_CD2"
                    msd.KeyNm_FieldNm = "HIN_BNR_NM2"
                Case gstrHIN_BNR3
                    msd.KeyCd_SQL = "ISNULL(HNB3.HIN_BNR_CD, ' ') AS HIN_BNR_CD3"
                    msd.KeyNm_SQL = "ISNULL(HNB3.HIN_BNR_NM, ' ') AS HIN_BNR_NM3"
                    msd.Sort_SQL = "HNB3.HIN_BNR_CD"
                    msd.KeyCd_FieldNm = "HIN_BNR_CD3"
                    msd.KeyNm_FieldNm = "HIN_BNR_NM3"
                Case gstrHIN_BNR4
                    msd.KeyCd_SQL = "ISNULL(HNB4.HIN_BNR_CD, ' ') AS HIN_BNR_CD4"
                    msd.KeyNm_SQL = "ISNULL(HNB4.HIN_BNR_NM, ' ') AS HIN_BNR_NM4"
                    msd.Sort_SQL = "HNB4.HIN_BNR_CD"
                    msd.KeyCd_FieldNm = "HIN_BNR_CD4"
                    msd.KeyNm_FieldNm = "HIN_BNR_NM4"
                Case gstrHIN_BNR5
                    msd.KeyCd_SQL = "ISNULL(HNB5.HIN_BNR_CD, ' ') AS HIN_BNR_CD5"
                    msd.KeyNm_SQL = "ISNULL(HNB5.HIN_BNR_NM, ' ') AS HIN_BNR_NM5"
                    msd.Sort_SQL = "HNB5.HIN_BNR_CD"
                    msd.KeyCd_FieldNm = "HIN_BNR_CD5"
                    msd.KeyNm_FieldNm = "HIN_BNR_NM5"
                Case gstrHIN_BNR6
                    msd.KeyCd_SQL = "ISNULL(HNB6.HIN_BNR_CD, ' ') AS HIN_BNR_CD6"
                    msd.KeyNm_SQL = "ISNULL(HNB6.HIN_BNR_NM, ' ') AS HIN_BNR_NM6"
                    msd.Sort_SQL = "HNB6.HIN_BNR_CD"
                    msd.KeyCd_FieldNm = "HIN_BNR_CD6"
                    msd.KeyNm_FieldNm = "HIN_BNR_NM6"

                '得意先分類１～５
                Case "得意先分類１"
                    ' Customer classification keys follow the same pattern through the TKB1 to
                    ' TKB5 joins.
                    msd.KeyCd_SQL = "ISNULL(TKB1.TOKSK_BNR_CD, ' ') AS TOKSK_BNR_CD1"
                    msd.KeyNm_SQL = "ISNULL(TKB1.TOKSK_BNR_NM, ' ') AS TOKSK_BNR_NM1"
                    msd.Sort_SQL = "TKB1.TOKSK_BNR_CD"
                    msd.KeyCd_FieldNm = "TOKSK_BNR_CD1"
                    msd.KeyNm_FieldNm = "TOKSK_BNR_NM1"
                Case "得意先分類２"
                    msd.KeyCd_SQL = "ISNULL(TKB2.TOKSK_BNR_CD, ' ') AS TOKSK_BNR_CD2"
                    msd.KeyNm_SQL = "ISNULL(TKB2.TOKSK_BNR_NM, ' ') AS TOKSK_BNR_NM2"
                    msd.Sort_SQL = "TKB2.TOKSK_BNR_CD"
                    msd.KeyCd_FieldNm = "TOKSK_BNR_CD2"
                    msd.KeyNm_FieldNm = "TOKSK_BNR_NM2"
                Case "得意先分類３"
                    msd.KeyCd_SQL = "ISNULL(TKB3.TOKSK_BNR_CD, ' ') AS TOKSK_BNR_CD3"
                    msd.KeyNm_SQL = "ISNULL(TKB3.TOKSK_BNR_NM, ' ') AS TOKSK_BNR_NM3"
                    msd.Sort_SQL = "TKB3.TOKSK_BNR_CD"
                    msd.KeyCd_FieldNm = "TOKSK_BNR_CD3"
                    msd.KeyNm_FieldNm = "TOKSK_BNR_NM3"
                Case "得意先分類４"
                    msd.KeyCd_SQL = "ISNULL(TKB4.TOKSK_BNR_CD, ' ') AS TOKSK_BNR_CD4"
                    msd.KeyNm_SQL = "ISNULL(TKB4.TOKSK_BNR_NM, ' ') AS TOKSK_BNR_NM4"
                    msd.Sort_SQL = "TKB4.TOKSK_BNR_CD"
                    msd.KeyCd_FieldNm = "TOKSK_BNR_CD4"
                    msd.KeyNm_FieldNm = "TOKSK_BNR_NM4"
                Case "得意先分類５"
                    msd.KeyCd_SQL = "ISNULL(TKB5.TOKSK_BNR_CD, ' ') AS TOKSK_BNR_CD5"
                    msd.KeyNm_SQL = "ISNULL(TKB5.TOKSK_BNR_NM, ' ') AS TOKSK_BNR_NM5"
                    msd.Sort_SQL = "TKB5.TOKSK_BNR_CD"
                    msd.KeyCd_FieldNm = "TOKSK_BNR_CD5"
                    msd.KeyNm_FieldNm = "TOKSK_BNR_NM5"
                Case "税区分"
                    ' Tax keys read B.KAZEI_CD with the KZ name, or B.ZEIRIT directly with no name
                    ' column.
                    msd.KeyCd_SQL = "B.KAZEI_CD"
                    msd.KeyNm_SQL = "ISNULL(KZ.KAZEI_RM, ' ') AS KAZEI_RM "
                    msd.Sort_SQL = "B.KAZEI_CD"
                    msd.KeyCd_FieldNm = "KAZEI_CD"
                    msd.KeyNm_FieldNm = "KAZEI_RM"
                Case "税率"
                    msd.KeyCd_SQL = "B.ZEIRIT"
                    msd.KeyNm_SQL = ""
                    msd.Sort_SQL = "B.ZEIRIT"
                    msd.KeyCd_FieldNm = "ZEIRIT"
                    msd.KeyNm_FieldNm = "ZEIRIT"
            End Select
            ' Added even when no Case matched, keeping the list at three entries.
            PO_sortDefList.Add(msd)
        Next
    End Sub

    ''' <summary>
    ''' Converts a user-entered number for inline SQL: CDec parses the text with the current culture
    ''' and the invariant culture writes it back with a '.' decimal point, so '1,234.5' under a
    ''' culture using ',' for grouping gives '1234.5'. Text CDec cannot parse, '' included, throws
    ''' InvalidCastException; MakeJokenSQL calls this only for non-empty fields.
    ''' </summary>
    Private Function SqlNum(ByVal PI_Val As String) As String
        '数値としてSQLに埋め込む
        SqlNum = CDec(PI_Val).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Builds the WHERE predicates from m_Joken. Each predicate, the last included, ends in AND and
    ''' there is no leading WHERE, so callers write 'WHERE ' before it and a final predicate after
    ''' it; all three callers add H.KAISYA_CD. The aliases used here (H, B, TK, HN, DN, TokTN) must
    ''' be joined by the caller's FROM clause. Text values go into quoted literals through
    ''' Com06_ForSql; numeric ranges go in unquoted through SqlNum.
    ''' </summary>
    Public Function MakeJokenSQL() As String
        Dim l_sbSQL As New StringBuilder

        With m_Joken
            'ランタイム対策　データ行、原価未入力の時
            '摘要行、原価入力済の場合を除く
            l_sbSQL.AppendLine("B.DENKU_CD <> 'C90' AND ")

            If .MeisaiMemo = False Then
                l_sbSQL.AppendLine(" B.DENKU_CD <> 'C91' AND ")
            End If

            '失注含む場合
            If .MeisaiLoss = False Then
                l_sbSQL.AppendLine(" B.LOSS_FL <> " & 1 & " AND ")
            End If

            '小計、中計含む場合
            If .MeisaiKei = False Then
                l_sbSQL.AppendLine(" B.DENKU_CD <> 'CA1' AND ")
                l_sbSQL.AppendLine(" B.DENKU_CD <> 'CA2' AND ")
                l_sbSQL.AppendLine(" B.DENKU_CD <> 'CA3'  AND ")
                l_sbSQL.AppendLine(" B.DENKU_CD <> 'CA4' AND ")
            End If

            ' Relay filter written only when exactly one of the two boxes is on; if both are off
            ' neither inner branch fires and nothing is added.
            If .JyuRelay_Ari = False Or .JyuRelay_Nasi = False Then
                If .JyuRelay_Ari = True Then
                    l_sbSQL.AppendLine(" H.JYU_RELAY_FL = " & 1 & " AND ")
                ElseIf .JyuRelay_Nasi = True Then
                    l_sbSQL.AppendLine(" H.JYU_RELAY_FL = " & 0 & " AND ")
                End If
            End If

            If .DenYmdFr <> "" Then
                ' Document dates are compared as quoted text in whatever form the caller supplies;
                ' no conversion happens here, unlike ChgYmdFr/To below, which pass through
                ' Com06_DayFmt.
                l_sbSQL.AppendLine("H.DEN_YMD >= '" & Com06_ForSql(.DenYmdFr) & "' AND ")
            End If
            If .DenYmdTo <> "" Then
                l_sbSQL.AppendLine("H.DEN_YMD <= '" & Com06_ForSql(.DenYmdTo) & "' AND ")
            End If

            '状況フラグ
            If .MitStateKari = False Or .MitStateMitumori = False Or .MitStateSittyu = False Then
                ' Runs only when at least one status box is off. One checked box gives
                ' 'H.MIT_STATE = n AND'; two give '(H.MIT_STATE = 10  OR H.MIT_STATE = 1) AND';
                ' with all three off the list stays empty, the loop below runs zero times and
                ' nothing is added.
                Dim l_state As New List(Of String)
                If .MitStateKari = True Then
                    l_state.Add("H.MIT_STATE = " & 10)
                End If

                If .MitStateMitumori = True Then
                    l_state.Add("H.MIT_STATE = " & 1)
                End If

                If .MitStateSittyu = True Then
                    l_state.Add("H.MIT_STATE = " & 0)
                End If

                If l_state.Count = 1 Then
                    l_sbSQL.AppendLine(l_state(0) & " AND ")
                Else
                    Dim l_loop As Integer

                    ' The first term opens the parenthesis and the last closes it; a middle term
                    ' would need three checked boxes, which the guard above rules out, so the list
                    ' holds at most two terms here.
                    For l_loop = 0 To l_state.Count - 1
                        If l_loop = 0 Then
                            l_sbSQL.Append("(" & l_state(l_loop) & " ")
                        ElseIf l_loop = l_state.Count - 1 Then
                            l_sbSQL.AppendLine(" OR " & l_state(l_loop) & ") AND  ")
                        Else
                            l_sbSQL.Append(" OR " & l_state(l_loop) & "  ")
                        End If
                    Next
                End If
            End If

            '見積NoFromTo
            If Trim(.MitNoFr) <> "" Then
                ' Trimmed, then left-padded with spaces to 9 characters, so '123' becomes six
                ' spaces followed by '123' before the string comparison; values of 9 or more
                ' characters are left as they are.
                l_sbSQL.AppendLine("H.MIT_NO >= '" & Com06_ForSql(Trim(.MitNoFr).PadLeft(9)) & "' AND ")
            End If
            If Trim(.MitNoTo) <> "" Then
                l_sbSQL.AppendLine("H.MIT_NO <= '" & Com06_ForSql(Trim(.MitNoTo).PadLeft(9)) & "' AND ")
            End If

            '事業所部課担当者
            If .JigyouCd <> "" Then l_sbSQL.AppendLine("H.JIGYOU_CD = '" & Com06_ForSql(.JigyouCd) & "' AND ")
            If .BukaCd <> "" Then l_sbSQL.AppendLine("H.BUKA_CD = '" & Com06_ForSql(.BukaCd) & "' AND ")
            If .TanCd <> "" Then l_sbSQL.AppendLine("H.TAN_CD = '" & Com06_ForSql(.TanCd) & "' AND ")

            '得意先、納入先
            If .TokskCd <> "" Then l_sbSQL.AppendLine("H.TOKSK_CD = '" & Com06_ForSql(.TokskCd) & "' AND ")
            If .NounyuCd <> "" Then l_sbSQL.AppendLine("H.NOUNYU_CD = '" & Com06_ForSql(.NounyuCd) & "' AND ")

            'ShipVia、船名等
            If .ShipVia_Like <> "" Then l_sbSQL.AppendLine("(LOWER(H.SHIP_VIA) LIKE LOWER( N'%" & Com06_ForSql(.ShipVia_Like) & "%')) AND ")
            If .VesselName_Like <> "" Then l_sbSQL.AppendLine("(LOWER(H.VESSEL_NAME) LIKE LOWER( N'%" & Com06_ForSql(.VesselName_Like) & "%')) AND ")

            '通貨、レート、
            If .TukaCd <> "" Then l_sbSQL.AppendLine("H.TUKA_CD = '" & Com06_ForSql(.TukaCd) & "' AND ")
            ' RATE bounds go through SqlNum and are written unquoted.
            If .RateFr <> "" Then l_sbSQL.AppendLine("H.RATE >= " & SqlNum(.RateFr) & " AND ")
            If .RateTo <> "" Then l_sbSQL.AppendLine("H.RATE <= " & SqlNum(.RateTo) & " AND ")
            '先方担当者、件名、摘要、メモ、納入期限、納入場所、取引方法
            If .Gotantou_Like <> "" Then l_sbSQL.AppendLine("(LOWER(H.GOTANTOU) LIKE LOWER( N'%" & Com06_ForSql(.Gotantou_Like) & "%')) AND ")
            If .Kenmei_Like <> "" Then l_sbSQL.AppendLine("LOWER(H.KENMEI) LIKE LOWER( N'%" & Com06_ForSql(.Kenmei_Like) & "%') AND ")
            ' Matches when either TEKI_NM1 or TEKI_NM2 contains the text; the OR is parenthesised
            ' so it stays inside the AND chain.
            If .Tekiyou_Like <> "" Then l_sbSQL.AppendLine("(LOWER(H.TEKI_NM1) LIKE LOWER( N'%" & Com06_ForSql(.Tekiyou_Like) & "%') " & _
                                                                          "OR LOWER(H.TEKI_NM2) LIKE LOWER( N'%" & Com06_ForSql(.Tekiyou_Like) & "%')) AND ")
            If .Memo_Like <> "" Then l_sbSQL.AppendLine("(LOWER(H.MEMO) LIKE LOWER( N'%" & Com06_ForSql(.Memo_Like) & "%')) AND ")
            If .NounyuKigen_Like <> "" Then l_sbSQL.AppendLine("(LOWER(H.NOUNYUKIGEN_NM) LIKE LOWER( N'%" & Com06_ForSql(.NounyuKigen_Like) & "%')) AND ")
            If .NounyuBasyo_Like <> "" Then l_sbSQL.AppendLine("(LOWER(H.NOUNYUBASYO_NM) LIKE LOWER( N'%" & Com06_ForSql(.NounyuBasyo_Like) & "%')) AND ")
            If .Torihiki_Like <> "" Then l_sbSQL.AppendLine("(LOWER(H.TORIHIKI_NM) LIKE LOWER( N'%" & Com06_ForSql(.Torihiki_Like) & "%')) AND ")
            If .YukoKigen_Like <> "" Then l_sbSQL.AppendLine("(LOWER(H.YUKOKIGEN_NM) LIKE LOWER( N'%" & Com06_ForSql(.YukoKigen_Like) & "%')) AND ")

            '入力者、更新日（From～To）
            If .InpmanCd <> "" Then l_sbSQL.AppendLine("H.INPMAN = '" & Com06_ForSql(.InpmanCd) & "' AND ")
            ' The update-date range covers whole days: Com06_DayFmt formats the input date and the
            ' bounds are fixed at 00:00:00 and 23:59:59.
            If .ChgYmdFr <> "" Then l_sbSQL.AppendLine("H.CHG_YMD >= '" & Com06_ForSql(Com06_DayFmt(.ChgYmdFr)) & " 00:00:00' AND ")
            If .ChgYmdTo <> "" Then l_sbSQL.AppendLine("H.CHG_YMD <= '" & Com06_ForSql(Com06_DayFmt(.ChgYmdTo)) & " 23:59:59' AND ")
            If .DenkuCd <> "" Then l_sbSQL.AppendLine("B.DENKU_CD = '" & Com06_ForSql(.DenkuCd) & "' AND ")

            '倉庫、商品（From～To）
            If .SoukoCd <> "" Then l_sbSQL.AppendLine("B.SOUKO_CD = '" & Com06_ForSql(.SoukoCd) & "' AND ")
            If .HinCdFr <> "" Then l_sbSQL.AppendLine("B.HIN_CD >= '" & Com06_ForSql(.HinCdFr) & "' AND ")
            If .HinCdTo <> "" Then l_sbSQL.AppendLine("B.HIN_CD <= '" & Com06_ForSql(.HinCdTo) & "' AND ")
            If .Hinmei_Like <> "" Then l_sbSQL.AppendLine("(LOWER(B.HIN_NM1) LIKE LOWER( N'%" & Com06_ForSql(.Hinmei_Like) & "%')) AND ")

            '規格・型番
            If .HinNm2_Like <> "" Then l_sbSQL.AppendLine("(LOWER(B.KIKAKU) LIKE LOWER( N'%" & Com06_ForSql(.HinNm2_Like) & "%')) AND ")

            '入数、ケース数、商品種別、課税区分、重量（～To）、数量（From To)、単価（From To)
            If .IriSurFr <> "" Then l_sbSQL.AppendLine("B.IRI_SUR >= " & SqlNum(.IriSurFr) & " AND ")
            If .IriSurTo <> "" Then l_sbSQL.AppendLine("B.IRI_SUR <= " & SqlNum(.IriSurTo) & " AND ")
            If .CaseSurFr <> "" Then l_sbSQL.AppendLine("B.CASE_SUR >= " & SqlNum(.CaseSurFr) & " AND ")
            If .CaseSurTo <> "" Then l_sbSQL.AppendLine("B.CASE_SUR <= " & SqlNum(.CaseSurTo) & " AND ")
            If .HinSyuCd <> "" Then l_sbSQL.AppendLine("B.HIN_SYU_CD = '" & Com06_ForSql(.HinSyuCd) & "' AND ")
            If .KazeiCd <> "" Then l_sbSQL.AppendLine("B.KAZEI_CD = '" & Com06_ForSql(.KazeiCd) & "' AND ")

            If .JurFr <> "" Then l_sbSQL.AppendLine("B.JUR >= " & SqlNum(.JurFr) & " AND ")
            If .JurTo <> "" Then l_sbSQL.AppendLine("B.JUR <= " & SqlNum(.JurTo) & " AND ")

            If .SurFr <> "" Then l_sbSQL.AppendLine("B.SUR >= " & SqlNum(.SurFr) & " AND ")
            If .SurTo <> "" Then l_sbSQL.AppendLine("B.SUR <= " & SqlNum(.SurTo) & " AND ")
            If .TankaFr <> "" Then l_sbSQL.AppendLine("B.TANKA >= " & SqlNum(.TankaFr) & " AND ")
            If .TankaTo <> "" Then l_sbSQL.AppendLine("B.TANKA <= " & SqlNum(.TankaTo) & " AND ")

            '金額、外貨単価、外貨金額
            If .KinFr <> "" Then l_sbSQL.AppendLine("B.KIN >= " & SqlNum(.KinFr) & " AND ")
            If .KinTo <> "" Then l_sbSQL.AppendLine("B.KIN <= " & SqlNum(.KinTo) & " AND ")

            If .GaiTankaFr <> "" Then l_sbSQL.AppendLine("B.GAI_TANKA >= " & SqlNum(.GaiTankaFr) & " AND ")
            If .GaiTankaTo <> "" Then l_sbSQL.AppendLine("B.GAI_TANKA <= " & SqlNum(.GaiTankaTo) & " AND ")
            If .GaiKinFr <> "" Then l_sbSQL.AppendLine("B.GAI_KIN >= " & SqlNum(.GaiKinFr) & " AND ")
            If .GaiKinTo <> "" Then l_sbSQL.AppendLine("B.GAI_KIN <= " & SqlNum(.GaiKinTo) & " AND ")

            '仕入先、備考、マーク
            If .SirskCd <> "" Then l_sbSQL.AppendLine("B.SIRSK_CD = '" & Com06_ForSql(.SirskCd) & "' AND ")
            If .Bikou_Like <> "" Then
                ' BIKOU and BIKOU2 are searched together, OR-ed inside parentheses.
                l_sbSQL.AppendLine(" (LOWER(B.BIKOU) LIKE LOWER( N'%" & Com06_ForSql(.Bikou_Like) & "%') OR ")
                l_sbSQL.AppendLine("  LOWER(B.BIKOU2) LIKE LOWER( N'%" & Com06_ForSql(.Bikou_Like) & "%')) AND ")
            End If
            ' The mark is numeric, so it goes through SqlNum like the ranges and is compared with
            ' the raw B.CHECK_MK.
            If .Mark <> "" Then l_sbSQL.AppendLine("B.CHECK_MK = " & SqlNum(.Mark) & " AND ")

            '得意先区分
            If .TokskKbn1 <> "" Then l_sbSQL.AppendLine("TK.TOKSK_KBN1 = '" & Com06_ForSql(.TokskKbn1) & "' AND ")
            If .TokskKbn2 <> "" Then l_sbSQL.AppendLine("TK.TOKSK_KBN2 = '" & Com06_ForSql(.TokskKbn2) & "' AND ")
            If .TokskKbn3 <> "" Then l_sbSQL.AppendLine("TK.TOKSK_KBN3 = '" & Com06_ForSql(.TokskKbn3) & "' AND ")
            If .TokskKbn4 <> "" Then l_sbSQL.AppendLine("TK.TOKSK_KBN4 = '" & Com06_ForSql(.TokskKbn4) & "' AND ")
            If .TokskKbn5 <> "" Then l_sbSQL.AppendLine("TK.TOKSK_KBN5 = '" & Com06_ForSql(.TokskKbn5) & "' AND ")

            '得意先分類
            If .TokskBnrCd1 <> "" Then l_sbSQL.AppendLine("TK.TOKSK_BNR_CD1 = '" & Com06_ForSql(.TokskBnrCd1) & "' AND ")
            If .TokskBnrCd2 <> "" Then l_sbSQL.AppendLine("TK.TOKSK_BNR_CD2 = '" & Com06_ForSql(.TokskBnrCd2) & "' AND ")
            If .TokskBnrCd3 <> "" Then l_sbSQL.AppendLine("TK.TOKSK_BNR_CD3 = '" & Com06_ForSql(.TokskBnrCd3) & "' AND ")
            If .TokskBnrCd4 <> "" Then l_sbSQL.AppendLine("TK.TOKSK_BNR_CD4 = '" & Com06_ForSql(.TokskBnrCd4) & "' AND ")
            If .TokskBnrCd5 <> "" Then l_sbSQL.AppendLine("TK.TOKSK_BNR_CD5 = '" & Com06_ForSql(.TokskBnrCd5) & "' AND ")

            '得意先締日
            If .TokskSime <> "" Then
                ' '0' and '00' are both sent as '0'; any other text is compared as entered.
                If .TokskSime = "0" Or .TokskSime = "00" Then
                    l_sbSQL.AppendLine("TK.SIME_YMD1 = '0' AND ")
                Else
                    l_sbSQL.AppendLine("TK.SIME_YMD1 = '" & Com06_ForSql(.TokskSime) & "' AND ")
                End If
            End If

            '得意先の事業所部課担当者
            If .TokJigyouCd <> "" Then l_sbSQL.AppendLine("TK.JIGYOU_CD = '" & Com06_ForSql(.TokJigyouCd) & "' AND ")
            ' The department filter goes through TokTN, the M29_TANTO row joined on TK.EIG_TNT_CD,
            ' rather than through H.BUKA_CD.
            If .TokBukaCd <> "" Then l_sbSQL.AppendLine("TokTN.BUKA_CD = '" & Com06_ForSql(.TokBukaCd) & "' AND ")
            If .TokTanCd <> "" Then l_sbSQL.AppendLine("TK.EIG_TNT_CD = '" & Com06_ForSql(.TokTanCd) & "' AND ")

            '国内海外区分
            If .GaikokuFl_Uti = False Or .GaikokuFl_Soto = False Then
                ' Same one-of-two rule as the relay filter: Uti alone gives GAIKOKU_FL = 0, Soto
                ' alone gives 1.
                If .GaikokuFl_Uti = True Then
                    l_sbSQL.AppendLine("TK.GAIKOKU_FL = " & 0 & " AND ")
                ElseIf .GaikokuFl_Soto = True Then
                    l_sbSQL.AppendLine("TK.GAIKOKU_FL = " & 1 & " AND ")
                End If
            End If

            '商品区分
            If .HinKbn1 <> "" Then l_sbSQL.AppendLine("HN.HIN_KBN1 = '" & Com06_ForSql(.HinKbn1) & "' AND ")
            If .HinKbn2 <> "" Then l_sbSQL.AppendLine("HN.HIN_KBN2 = '" & Com06_ForSql(.HinKbn2) & "' AND ")
            If .HinKbn3 <> "" Then l_sbSQL.AppendLine("HN.HIN_KBN3 = '" & Com06_ForSql(.HinKbn3) & "' AND ")
            If .HinKbn4 <> "" Then l_sbSQL.AppendLine("HN.HIN_KBN4 = '" & Com06_ForSql(.HinKbn4) & "' AND ")
            If .HinKbn5 <> "" Then l_sbSQL.AppendLine("HN.HIN_KBN5 = '" & Com06_ForSql(.HinKbn5) & "' AND ")

            '商品分類
            If .HinBnrCd1 <> "" Then l_sbSQL.AppendLine("HN.HIN_BNR_CD1 = '" & Com06_ForSql(.HinBnrCd1) & "' AND ")
            If .HinBnrCd2 <> "" Then l_sbSQL.AppendLine("HN.HIN_BNR_CD2 = '" & Com06_ForSql(.HinBnrCd2) & "' AND ")
            If .HinBnrCd3 <> "" Then l_sbSQL.AppendLine("HN.HIN_BNR_CD3 = '" & Com06_ForSql(.HinBnrCd3) & "' AND ")
            If .HinBnrCd4 <> "" Then l_sbSQL.AppendLine(" HN.HIN_BNR_CD4 = '" & Com06_ForSql(.HinBnrCd4) & "' AND ")
            If .HinBnrCd5 <> "" Then l_sbSQL.AppendLine(" HN.HIN_BNR_CD5 = '" & Com06_ForSql(.HinBnrCd5) & "' AND ")
            If .HinBnrCd6 <> "" Then l_sbSQL.AppendLine(" HN.HIN_BNR_CD6 = '" & Com06_ForSql(.HinBnrCd6) & "' AND ")

            If .ZeiKomi = False Then
                ' With ZeiKomi off, rows whose DN.ZEIDEN_FL is 1 are excluded here too;
                ' MakeJoinTblSQL also restricts its DN join, but GetExportData uses its own joins
                ' without that restriction, so there this predicate is what filters.
                l_sbSQL.AppendLine(" NOT DN.ZEIDEN_FL = " & 1 & " AND")
            End If


        End With

        MakeJokenSQL = l_sbSQL.ToString


    End Function

    ''' <summary>
    ''' Builds the FROM clause shared by GetData and MakeGokeiSQL. H (D01_MIT_HD), B (D02_MIT_BD),
    ''' TK (M32_TOKSK) and DN (C06_DENKU) are inner joins, so a detail row without a matching
    ''' customer or DENKU master drops out; every other table is a LEFT JOIN whose missing rows
    ''' appear as NULL, which the select expressions wrap in ISNULL. Every join except KZ also
    ''' matches KAISYA_CD to gstrKaiCd. The aliases here are the ones SetSortDef, MakeCellDef and
    ''' MakeJokenSQL refer to.
    ''' </summary>
    Public Function MakeJoinTblSQL() As String
        Dim l_sbSQL As New StringBuilder
        l_sbSQL.AppendLine("D01_MIT_HD AS H ")

        l_sbSQL.AppendLine("INNER JOIN D02_MIT_BD AS B ON  B.MDATA_NO = H.MDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
        l_sbSQL.AppendLine("INNER JOIN M32_TOKSK AS TK ON  TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")

        l_sbSQL.AppendLine("INNER JOIN C06_DENKU AS DN ON  DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' Appended to the DN join's ON condition, so with ZeiKomi off any ZEIDEN_FL other than 0
        ' removes the row through the inner join.
        If m_Joken.ZeiKomi = False Then
            l_sbSQL.AppendLine(" AND DN.ZEIDEN_FL = " & 0 & " ")
        End If

        l_sbSQL.AppendLine("LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
        l_sbSQL.AppendLine("LEFT JOIN M33_NOUNYUSAKI AS NN ON NN.NOUNYU_CD = H.NOUNYU_CD AND NN.KAISYA_CD = '" & gstrKaiCd & "' ")
        l_sbSQL.AppendLine("LEFT JOIN M62_HIN_SYU AS HNS ON  HNS.HIN_SYU_CD = B.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
        l_sbSQL.AppendLine("LEFT JOIN M50_SOUKO AS SO ON  SO.SOUKO_CD = B.SOUKO_CD AND SO.KAISYA_CD = '" & gstrKaiCd & "' ")
        l_sbSQL.AppendLine("LEFT JOIN M42_SIRSK AS SK ON  SK.SIRSK_CD = B.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' ")
        l_sbSQL.AppendLine("LEFT JOIN M52_HIN AS HN ON  HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
        Dim l_intLoop As Integer
        ' One join per classification slot; for n = 2 the line reads LEFT JOIN M51_HIN_BNR AS HNB2
        ' ON HNB2.HIN_BNR_KBN = '2' AND HNB2.HIN_BNR_CD = HN.HIN_BNR_CD2 AND HNB2.KAISYA_CD =
        ' '...'. The aliases HNB1 to HNB6 must stay in step with SetSortDef, MakeGokeiSQL and
        ' MakeCellDef.
        For l_intLoop = 1 To 6
            l_sbSQL.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB" & CStr(l_intLoop) & " ON " & _
                                " HNB" & CStr(l_intLoop) & ".HIN_BNR_KBN = '" & CStr(l_intLoop) & "' AND " & _
                                " HNB" & CStr(l_intLoop) & ".HIN_BNR_CD = " & _
                                "HN.HIN_BNR_CD" & CStr(l_intLoop) & " AND HNB" & CStr(l_intLoop) & ".KAISYA_CD = '" & gstrKaiCd & "' ")
        Next

        ' Same pattern for the five customer classifications, joined from TK.TOKSK_BNR_CDn as TKB1
        ' to TKB5.
        For l_intLoop = 1 To 5
            l_sbSQL.AppendLine("LEFT JOIN M31_TOKSK_BNR AS TKB" & CStr(l_intLoop) & " ON " & _
                                " TKB" & CStr(l_intLoop) & ".TOKSK_BNR_KBN = '" & CStr(l_intLoop) & "' AND " & _
                                " TKB" & CStr(l_intLoop) & ".TOKSK_BNR_CD = " & _
                                "TK.TOKSK_BNR_CD" & CStr(l_intLoop) & " AND TKB" & CStr(l_intLoop) & ".KAISYA_CD = '" & gstrKaiCd & "' ")
        Next
        ' KZ is matched on ZEIBUN = 1 and the row's KAZEI_CD, with no company condition.
        l_sbSQL.AppendLine("LEFT JOIN M01_KAZEI_HD AS KZ ON  KZ.ZEIBUN = 1 AND KZ.KAZEI = B.KAZEI_CD ")
        ' A second M29_TANTO join, aliased TokTN, keyed on TK.EIG_TNT_CD rather than H.TAN_CD;
        ' MakeJokenSQL's TokBukaCd filter depends on it.
        l_sbSQL.AppendLine("LEFT JOIN M29_TANTO AS TokTN ON TokTN.TAN_CD = TK.EIG_TNT_CD AND TokTN.KAISYA_CD = '" & gstrKaiCd & "' ")
        MakeJoinTblSQL = l_sbSQL.ToString
    End Function

#End Region
#Region "合計のみ"
    ''' <summary>
    ''' Runs the grouped summary query and, when it returns rows, lets SetOtherValue add
    ''' gross-profit columns, subtotals and the grand total. With zero rows SetOtherValue is
    ''' skipped, so the table keeps ZEIOFF and GEN_ZEIOFF and has no ARARI or ARARI_RITU column and
    ''' no total row. Returns 0 on success and -255 on failure, cancellation or exception.
    ''' </summary>
    Public Function GetGokeiData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim l_intRtn As Integer = -255
        Try
            PO_ErrMsg = ""
            '見積データ取得
            If gcnnMain.ExecuteAdapter(MakeGokeiSQL(), PO_ds) < 0 Then
                'hUserWrnの代わりにここで設定
                PO_ErrMsg = "見積データの読み込みに失敗しました"
                GoTo ExitPath
            End If

            If PO_ds.Tables(0).Rows.Count > 0 Then
                Dim l_dt As DataTable = PO_ds.Tables(0)
                ' SetOtherValue shows its own message box for errors and cancellation and returns
                ' a negative value; the message also stays in PO_ErrMsg for the caller.
                If SetOtherValue(l_dt, PO_ErrMsg) < 0 Then
                    GoTo ExitPath
                End If
            End If


            l_intRtn = 0
        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
ExitPath:
        GetGokeiData = l_intRtn
    End Function

    ''' <summary>
    ''' Builds a two-level query: the inner SELECT turns each detail row into KEY1 to KEY3 code/name
    ''' pairs chosen by m_Joken.Key plus its amounts, and the outer SELECT sums the amounts per
    ''' distinct key combination. A slot with an empty or unhandled label becomes the constant ' ',
    ''' so it does not split groups; with Key(1) '得意先', Key(2) '商品' and Key(3) empty, the result has
    ''' one row per customer and product. Rows come back ordered by key codes, which SetOtherValue's
    ''' break detection relies on.
    ''' </summary>
    Public Function MakeGokeiSQL() As String
        Dim l_sbSQL As New StringBuilder
        ' KEY_KEI_FL 0 marks grouped data rows; SetOtherValue writes 1 on the subtotal rows it
        ' adds and 0 on the grand total.
        l_sbSQL.AppendLine("SELECT 0 AS KEY_KEI_FL, ")
        l_sbSQL.AppendLine(" A.KEY1_CD, A.KEY1_NM, A.KEY2_CD, A.KEY2_NM, A.KEY3_CD, A.KEY3_NM, ")
        l_sbSQL.AppendLine(" SUM(A.SUR) AS SUR, SUM(A.TARGET_KIN) AS TARGET_KIN, ")
        l_sbSQL.AppendLine(" SUM(A.ZEIOFF) AS ZEIOFF, SUM(A.GEN_ZEIOFF) AS GEN_ZEIOFF ")

        l_sbSQL.AppendLine("FROM ")
        l_sbSQL.AppendLine("(SELECT ")
        'キーコード
        Dim l_intLoop As Integer
        For l_intLoop = 1 To 3
            ' Reset per slot, so a Case that sets only the code, such as '通貨', leaves the name
            ' blank.
            Dim l_keyCdPtn As String = ""
            Dim l_keyNmPtn As String = ""
            Select Case m_Joken.Key(l_intLoop)
                Case "見積日"
                    l_keyCdPtn = "H.DEN_YMD"
                    l_keyNmPtn = ""
                Case "得意先"
                    l_keyCdPtn = "H.TOKSK_CD"
                    l_keyNmPtn = "IsNull(TK.TOKSK_RM, ' ')"
                Case "倉庫"
                    l_keyCdPtn = "B.SOUKO_CD"
                    l_keyNmPtn = "IsNull(SO.SOUKO_RM, ' ')"
                Case "商品"
                    l_keyCdPtn = "B.HIN_CD"
                    l_keyNmPtn = "IsNull(HN.HIN_RM, ' ')"
                Case "納入先"
                    l_keyCdPtn = "H.NOUNYU_CD"
                    l_keyNmPtn = "IsNull(NN.NOUNYU_RM, '')"
                Case "見積No"
                    l_keyCdPtn = "H.MIT_NO"
                    l_keyNmPtn = ""
                Case "担当者"
                    l_keyCdPtn = "H.TAN_CD"
                    l_keyNmPtn = "IsNull(TN.TAN_RM, ' ')"
                Case "状況"
                    ' The status code is cast to varchar so it sits in the same text key column as
                    ' the other keys; the name CASE has no branch for 0, so any state other than
                    ' 10 or 1 is labelled '失注'.
                    l_keyCdPtn = "CAST(H.MIT_STATE AS varchar)"
                    l_keyNmPtn = "(CASE H.MIT_STATE WHEN " & 10 & " THEN '仮見積' " & _
                            "WHEN " & 1 & " THEN '見積' " & _
                            "ELSE '失注' END)"
                Case "受注確度"
                    l_keyCdPtn = "H.JYU_KAKUDO"
                    l_keyNmPtn = ""
                Case "国内/海外"
                    ' For '国内/海外' the label text itself is the code and the name is blank.
                    l_keyCdPtn = "(CASE TK.GAIKOKU_FL WHEN " & 1 & " THEN '海外' ELSE '国内' END)"
                    l_keyNmPtn = ""
                Case "通貨"
                    l_keyCdPtn = "H.TUKA_CD"
                Case "商品カナ名"
                    l_keyCdPtn = "IsNull(HN.HIN_KM, ' ')"
                    l_keyNmPtn = ""

                ' The classification code comes from the product master column HN.HIN_BNR_CDn and
                ' only the name from HNBn, unlike SetSortDef, which takes both from HNBn; a code
                ' with no HNBn row therefore keeps its value here and gets a ' ' name.
                Case gstrHIN_BNR1
                    l_keyCdPtn = "IsNull(HN.HIN_BNR_CD1, ' ')"
                    l_keyNmPtn = "IsNull(HNB1.HIN_BNR_NM, ' ')"
                Case gstrHIN_BNR2
                    l_keyCdPtn = "IsNull(HN.HIN_BNR_CD2, ' ')"
                    l_keyNmPtn = "IsNull(HNB2.HIN_BNR_NM, ' ')"
                Case gstrHIN_BNR3
                    l_keyCdPtn = "IsNull(HN.HIN_BNR_CD3, ' ')"
                    l_keyNmPtn = "IsNull(HNB3.HIN_BNR_NM, ' ')"
                Case gstrHIN_BNR4
                    l_keyCdPtn = "IsNull(HN.HIN_BNR_CD4, ' ')"
                    l_keyNmPtn = "IsNull(HNB4.HIN_BNR_NM, ' ')"
                Case gstrHIN_BNR5
                    l_keyCdPtn = "IsNull(HN.HIN_BNR_CD5, ' ')"
                    l_keyNmPtn = "IsNull(HNB5.HIN_BNR_NM, ' ')"
                Case gstrHIN_BNR6
                    l_keyCdPtn = "IsNull(HN.HIN_BNR_CD6, ' ')"
                    l_keyNmPtn = "IsNull(HNB6.HIN_BNR_NM, ' ')"

                Case "得意先分類１"
                    l_keyCdPtn = "IsNull(TK.TOKSK_BNR_CD1, ' ')"
                    l_keyNmPtn = "IsNull(TKB1.TOKSK_BNR_NM, ' ')"
                Case "得意先分類２"
                    l_keyCdPtn = "IsNull(TK.TOKSK_BNR_CD2, ' ')"
                    l_keyNmPtn = "IsNull(TKB2.TOKSK_BNR_NM, ' ')"
                Case "得意先分類３"
                    l_keyCdPtn = "IsNull(TK.TOKSK_BNR_CD3, ' ')"
                    l_keyNmPtn = "IsNull(TKB3.TOKSK_BNR_NM, ' ')"
                Case "得意先分類４"
                    l_keyCdPtn = "IsNull(TK.TOKSK_BNR_CD4, ' ')"
                    l_keyNmPtn = "IsNull(TKB4.TOKSK_BNR_NM, ' ')"
                Case "得意先分類５"
                    l_keyCdPtn = "IsNull(TK.TOKSK_BNR_CD5, ' ')"
                    l_keyNmPtn = "IsNull(TKB5.TOKSK_BNR_NM, ' ')"
                ' Covers an empty slot and any label not handled above, '税区分' and '税率' among them.
                Case Else
                    l_keyCdPtn = ""
                    l_keyNmPtn = ""
            End Select

            ' A constant ' ' keeps the column list and the GROUP BY the same shape whatever keys
            ' are chosen.
            If l_keyCdPtn = "" Then
                l_sbSQL.AppendLine(" ' ' AS KEY" & CStr(l_intLoop) & "_CD, ")
            Else
                l_sbSQL.AppendLine(" " & l_keyCdPtn & " AS KEY" & CStr(l_intLoop) & "_CD, ")
            End If

            If l_keyNmPtn = "" Then
                l_sbSQL.AppendLine(" ' ' AS KEY" & CStr(l_intLoop) & "_NM, ")
            Else
                l_sbSQL.AppendLine(" " & l_keyNmPtn & " AS KEY" & CStr(l_intLoop) & "_NM, ")
            End If

        Next

        ' TARGET_KIN uses the same ZeiKomi rule as GetData's KIN; ZEIOFF and GEN_ZEIOFF are
        ' carried separately because SetOtherValue derives gross profit from them.
        l_sbSQL.AppendLine(" (B.SUR) AS SUR, ")
        If m_Joken.ZeiKomi = True Then
            l_sbSQL.AppendLine("CASE H.TAX_PROC_FL WHEN " & 2 & " THEN B.KIN " & _
                                    "ELSE (B.ZEIOFF+B.IKKATUZEI) END AS TARGET_KIN,")
        Else
            l_sbSQL.AppendLine(" (B.ZEIOFF) AS TARGET_KIN, ")
        End If
        l_sbSQL.AppendLine(" (B.ZEIOFF) AS ZEIOFF, ")
        l_sbSQL.AppendLine(" (B.GEN_ZEIOFF) AS GEN_ZEIOFF ")
        l_sbSQL.AppendLine("FROM ")
        ' Shares the FROM and WHERE builders with GetData, so both queries start from the same
        ' rows.
        l_sbSQL.Append(MakeJoinTblSQL())
        l_sbSQL.Append("WHERE " & MakeJokenSQL())
        l_sbSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
        l_sbSQL.AppendLine(") AS A ")
        ' Groups by names as well as codes, so one code with two different name values yields two
        ' rows; the ordering uses the codes only.
        l_sbSQL.AppendLine("GROUP BY KEY1_CD, KEY1_NM, KEY2_CD, KEY2_NM, KEY3_CD, KEY3_NM ")
        l_sbSQL.AppendLine("ORDER BY KEY1_CD ASC, KEY2_CD ASC, KEY3_CD ASC ")
        MakeGokeiSQL = l_sbSQL.ToString
    End Function

    ''' <summary>
    ''' Post-processes the grouped table in place. It adds ARARI and ARARI_RITU, formats date keys,
    ''' fills gross profit per row, inserts a level-2 subtotal whenever KEY1 or KEY2 changes (only
    ''' when Key(3) is set) and a level-1 subtotal whenever KEY1 changes (only when Key(2) is set),
    ''' then removes ZEIOFF and GEN_ZEIOFF and appends the last subtotals and the grand total. Rows
    ''' must arrive sorted by the key codes, as MakeGokeiSQL's ORDER BY provides. Returns 0, or -255
    ''' after an exception or a cancel.
    ''' </summary>
    Private Function SetOtherValue(ByRef PO_dt As DataTable, ByRef PO_ErrMsg As String) As Integer
        Dim l_dr As DataRow
        Dim l_intRtn As Integer = -255

        Try
            ' l_key1Goukei and l_key2Goukei hold the open group at each level and l_keisai the
            ' grand total; all start with empty keys, so a first row with a non-empty key code
            ' registers as a change.
            Dim l_key1Goukei As New GoukeiStruct
            Dim l_key2Goukei As New GoukeiStruct
            Dim l_keisai As New GoukeiStruct

            l_keisai.Initialize()
            l_key1Goukei.Initialize()
            l_key2Goukei.Initialize()

            '粗利、粗利率カラム追加
            PO_dt.Columns.Add("ARARI", Type.GetType("System.Decimal"))
            PO_dt.Columns.Add("ARARI_RITU", Type.GetType("System.String"))

            Dim l_intRow As Integer = 0
            ' Rows.Count is re-read on each pass, so inserted subtotal rows are counted; l_intRow
            ' is advanced past each insertion to stay on the current data row.
            While l_intRow < PO_dt.Rows.Count
                l_dr = PO_dt.Rows(l_intRow)

                '見積日をYYYY/MM/DD形式に
                Dim l_intLoop As Integer
                ' Date keys are reformatted through Com06_99toDD and Com06_DayFmt; a blank date
                ' becomes a single space.
                For l_intLoop = 1 To 3
                    If m_Joken.Key(l_intLoop) = "見積日" Then
                        If l_dr("KEY" & CStr(l_intLoop) & "_CD").ToString.Trim = "" Then
                            l_dr("KEY" & CStr(l_intLoop) & "_CD") = " "
                        Else
                            l_dr("KEY" & CStr(l_intLoop) & "_CD") = Com06_DayFmt(Com06_99toDD(l_dr("KEY" & CStr(l_intLoop) & "_CD").ToString))
                        End If
                    End If
                Next

                '粗利
                l_dr("ARARI") = CDec(l_dr("ZEIOFF")) - CDec(l_dr("GEN_ZEIOFF"))
                ' Per-row gross profit from the grouped sums: ZEIOFF 5000 and GEN_ZEIOFF 4000 give
                ' ARARI 1000 and a rate built from 20 with '%' appended.
                l_dr("ARARI_RITU") = CalcArariRituStr(CDec(l_dr("ZEIOFF")), CDec(l_dr("GEN_ZEIOFF")))

                'key2の合計行作成
                If m_Joken.Key(3) <> "" Then
                    'Key1(Key2)が変わったタイミング
                    If CStr(l_dr("KEY1_CD")) <> l_key2Goukei.Key1Cd Or CStr(l_dr("KEY2_CD")) <> l_key2Goukei.Key2Cd Then
                        '２件目以降
                        If l_intRow <> 0 Then
                            '合計を入れる行作成
                            Dim l_dr2 As DataRow = PO_dt.NewRow
                            ' The level-2 check runs before the level-1 check, so when KEY1
                            ' changes both subtotals are inserted and the inner one comes first.
                            ' Nothing is inserted at index 0, where no group is open yet.
                            l_key2Goukei.SetDataRow(2, l_dr2)
                            ' InsertAt places the subtotal before the current row and pushes that
                            ' row down one; the increment keeps l_intRow on the same data row.
                            PO_dt.Rows.InsertAt(l_dr2, l_intRow)
                            l_intRow += 1
                        End If

                        ' Opens the new level-2 group with the row's KEY1 and KEY2 identity and
                        ' zero totals.
                        l_key2Goukei.Initialize(CStr(l_dr("KEY1_CD")), CStr(l_dr("KEY1_NM")), CStr(l_dr("KEY2_CD")), CStr(l_dr("KEY2_NM")))

                    End If
                    ' Accumulated after any reset, so the row that starts a group counts in that
                    ' group.
                    l_key2Goukei.SetValueFromDataRow(l_dr)
                End If

                If m_Joken.Key(2) <> "" Then
                    If CStr(l_dr("KEY1_CD")) <> l_key1Goukei.Key1Cd Then
                        '２件目以降
                        If l_intRow <> 0 Then
                            '合計を入れる行作成
                            Dim l_dr2 As DataRow = PO_dt.NewRow
                            ' Trace with Key(1) and Key(2) set and Key(3) empty on rows (A,p1),
                            ' (A,p2), (B,p1): row 0 opens group A without inserting, row 1
                            ' accumulates, row 2 sees KEY1 change, inserts A's subtotal at index 2
                            ' and moves to index 3, where (B,p1) now sits. Group B gets its
                            ' subtotal after the loop, giving A p1, A p2, A 計, B p1, B 計, grand
                            ' total.
                            l_key1Goukei.SetDataRow(1, l_dr2)
                            PO_dt.Rows.InsertAt(l_dr2, l_intRow)
                            l_intRow += 1
                        End If

                        l_key1Goukei.Initialize(CStr(l_dr("KEY1_CD")), CStr(l_dr("KEY1_NM")))

                    End If
                    l_key1Goukei.SetValueFromDataRow(l_dr)
                End If

                ' Each grouped row counts once toward the grand total; inserted subtotal rows are
                ' skipped because the index moves past them.
                l_keisai.SetValueFromDataRow(l_dr)

                l_intRow += 1
                ' The progress bar and DoEvents let the form repaint and register a cancel click
                ' while this loop runs on the UI thread.
                m_frmSyori.SetBarValue(PO_dt.Rows.Count, 0, l_intRow)
                Application.DoEvents()                   '画面描画更新

                ' On cancel the message is set and Exit Try skips the column removal and totals;
                ' Finally shows the message and the function returns -255.
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If

            End While

            '再び削除

            PO_dt.Columns.Remove("ZEIOFF")
            ' Removing ZEIOFF and GEN_ZEIOFF leaves the eleven columns KEY_KEI_FL, KEY1_CD to
            ' KEY3_NM, SUR, TARGET_KIN, ARARI and ARARI_RITU, the order the positional Rows.Add
            ' calls below rely on.
            PO_dt.Columns.Remove("GEN_ZEIOFF")

            '最終行に合計！
            If m_Joken.Key(3) <> "" Then
                ' The last open groups never see a key change, so their subtotals are appended
                ' here, level 2 before level 1 to match the in-loop order.
                PO_dt.Rows.Add(1, l_key2Goukei.Key1Cd, l_key2Goukei.Key1Nm, l_key2Goukei.Key2Cd, "計", "", "", l_key2Goukei.Sur, l_key2Goukei.Kin, l_key2Goukei.Zeioff - l_key2Goukei.GenZeioff, CalcArariRituStr(l_key2Goukei.Zeioff, l_key2Goukei.GenZeioff))
            End If
            If m_Joken.Key(2) <> "" Then
                PO_dt.Rows.Add(1, l_key1Goukei.Key1Cd, "計", "", "", "", "", l_key1Goukei.Sur, l_key1Goukei.Kin, l_key1Goukei.Zeioff - l_key1Goukei.GenZeioff, CalcArariRituStr(l_key1Goukei.Zeioff, l_key1Goukei.GenZeioff))
            End If
            ' The grand total goes in KEY1_CD with KEY_KEI_FL 0, the same flag as data rows, and
            ' is appended even when no lower key levels are set.
            PO_dt.Rows.Add(0, "＊" & gstrKaiRyk & "計＊", "", "", "", "", "", l_keisai.Sur, l_keisai.Kin, l_keisai.Zeioff - l_keisai.GenZeioff, CalcArariRituStr(l_keisai.Zeioff, l_keisai.GenZeioff))
            l_intRtn = 0
        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Any message, from an exception or a cancel, is shown here before returning, in
            ' addition to anything the caller does with PO_ErrMsg.
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, "見積明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
        SetOtherValue = l_intRtn
    End Function

    ''' <summary>
    ''' Gross-profit rate as text: '' when PI_Zeioff is 0, otherwise (PI_Zeioff - PI_GenZeioff) /
    ''' PI_Zeioff * 100 passed to COM07_RoundDecimal with 0 and the Down kind, then '%'. Example:
    ''' 1000 and 745 give 25.5 before rounding; 1000 and 1200 give -20.
    ''' </summary>
    Private Function CalcArariRituStr(ByVal PI_Zeioff As Decimal, ByRef PI_GenZeioff As Decimal) As String
        Dim l_strARARI_RITU As String
        If PI_Zeioff = 0 Then
            l_strARARI_RITU = ""
        Else
            l_strARARI_RITU = COM07_RoundDecimal(((PI_Zeioff - PI_GenZeioff) / PI_Zeioff) * 100, 0, Com07.Com07_RoundKbn.Down) & "%"
        End If
        CalcArariRituStr = l_strARARI_RITU

    End Function

#End Region
#Region "ユーザー条件の設定・復元"
    ''' <summary>
    ''' Saves PI_Joken as one C15_UNYO row per field (PG_ID 'LU03', TAN_CD '').
    ''' FK12_Joken.GetJokenNo returns a status, negative on error and 15 when the name is not
    ''' registered (then GetNewJokenNo assigns one), and fills l_intJokenCount, which becomes the
    ''' 'JokenN_' prefix of every key. Each field is written by UPDATE, falling back to INSERT when
    ''' the update does not hit exactly one row. Returns 0 after all fields are written, -255
    ''' otherwise.
    ''' </summary>
    Public Function SaveUserJoken(ByRef PI_JokenNm As String, ByRef PI_Joken As Joken, ByRef PO_ErrMsg As String) As Integer
        Dim l_intRec As Integer
        Dim l_intRtn As Integer = -255
        Dim l_intJokenNo As Integer
        Dim l_sb As New StringBuilder
        Dim l_errinfo As Com01Def.Com01Err
        Dim l_ds As DataSet = Nothing
        Dim l_key As New List(Of String)
        Dim l_nm As New List(Of String)
        Dim l_val As New List(Of String)
        Dim l_intJokenCount As Integer = 0

        Try

            '①条件名から条件No取得または、未登録なら新規に取得
            l_intJokenNo = FK12_Joken.GetJokenNo(PI_JokenNm, l_intJokenCount, PO_ErrMsg)
            If l_intJokenNo < 0 Then Exit Try

            '未登録の場合
            If l_intJokenNo = 15 Then
                l_intJokenNo = FK12_Joken.GetNewJokenNo(l_intJokenCount, PO_ErrMsg)
                If l_intJokenNo < 0 Then Exit Try
            End If

            ' Key prefix such as 'Joken3_' for number 3; SetUserJoken rebuilds the same prefix to
            ' read the rows back.
            Dim l_header As String = "Joken" & l_intJokenCount & "_"

            '運用設定マスタをロックするSQL
            l_sb.AppendLine("SELECT * FROM C15_UNYO WITH (UPDLOCK) WHERE ")
            l_sb.AppendLine(" TAN_CD = '' AND ")
            l_sb.AppendLine(" PG_ID = 'LU03' AND ")
            l_sb.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
            l_ds = New DataSet
            l_errinfo = gcnnMain.ExecuteAdapter(l_sb.ToString, l_ds)
            If l_errinfo < 0 Then
                PO_ErrMsg = "運用設定マスタのロックに失敗しました。"
                Exit Try
            Else
                ' The rows read are not needed; only the lock matters.
                l_ds.Dispose()
                l_ds = Nothing
            End If

            ' l_key, l_nm and l_val are parallel lists: index i gives the UNYO_KEY, the KEY_NM
            ' label and the UNYO_VAL text of one setting.
            l_key.Add(l_header & "JokenNm")
            l_nm.Add("条件名")
            l_val.Add(PI_Joken.JokenNm)
            Dim l_intLoop As Integer
            ' Slot 0 of Key is not saved; GokeiOn is saved from index 0.
            For l_intLoop = 1 To PI_Joken.Key.Length - 1
                l_key.Add(l_header & "Key" & CStr(l_intLoop))
                l_nm.Add("並べ替え順" & CStr(l_intLoop))
                l_val.Add(PI_Joken.Key(l_intLoop))
            Next l_intLoop
            For l_intLoop = 0 To PI_Joken.GokeiOn.Length - 1
                l_key.Add(l_header & "GokeiOn" & CStr(l_intLoop))
                l_nm.Add("合計行表示" & CStr(l_intLoop))
                If PI_Joken.GokeiOn(l_intLoop) = True Then
                    l_val.Add("1")
                Else
                    l_val.Add("0")
                End If
            Next
            l_key.Add(l_header & "SyukeiGokei")
            l_nm.Add("集計タイプ")
            ' Booleans are stored as '1' or '0'; SetUserJoken treats anything but '1' as False.
            If PI_Joken.SyukeiGokei = True Then
                l_val.Add("1")
            Else
                l_val.Add("0")
            End If

            l_key.Add(l_header & "LineCount")
            l_nm.Add("出力形式")
            l_val.Add(PI_Joken.LineCount.ToString)
            l_key.Add(l_header & "MeisaiMemo")
            l_nm.Add("メモ行表示")
            If PI_Joken.MeisaiMemo = True Then
                l_val.Add("1")
            Else
                l_val.Add("0")
            End If
            l_key.Add(l_header & "MeisaiLoss")
            l_nm.Add("失注行表示")
            If PI_Joken.MeisaiLoss = True Then
                l_val.Add("1")
            Else
                l_val.Add("0")
            End If
            l_key.Add(l_header & "MeisaiKei")
            l_nm.Add("小計中計行表示")
            If PI_Joken.MeisaiKei = True Then
                l_val.Add("1")
            Else
                l_val.Add("0")
            End If
            l_key.Add(l_header & "JyuRelay_Ari")
            l_nm.Add("受注リレー　あり")
            If PI_Joken.JyuRelay_Ari = True Then
                l_val.Add("1")
            Else
                l_val.Add("0")
            End If
            l_key.Add(l_header & "JyuRelay_Nasi")
            l_nm.Add("受注リレー　なし")
            If PI_Joken.JyuRelay_Nasi = True Then
                l_val.Add("1")
            Else
                l_val.Add("0")
            End If

            l_key.Add(l_header & "ZeiKomi")
            l_nm.Add("税込み")
            If PI_Joken.ZeiKomi = True Then
                l_val.Add("1")
            Else
                l_val.Add("0")
            End If

            l_key.Add(l_header & "Hyoji_1")
            l_nm.Add("表示項目１行目")
            Dim l_str As String = ""
            ' Columns are stored as their IDs, each followed by a comma, such as '商品ｺｰﾄﾞ,品名,';
            ' SetUserJoken drops the empty last piece and rebuilds each column with MakeCellDef.
            For l_intLoop = 0 To PI_Joken.Hyoji_1.Count - 1
                l_str &= PI_Joken.Hyoji_1(l_intLoop).ID & ","
            Next
            l_val.Add(l_str)

            l_key.Add(l_header & "Hyoji_2")
            l_nm.Add("表示項目２行目")
            l_str = ""
            For l_intLoop = 0 To PI_Joken.Hyoji_2.Count - 1
                l_str &= PI_Joken.Hyoji_2(l_intLoop).ID & ","
            Next
            l_val.Add(l_str)

            l_key.Add(l_header & "MitStateKari")
            l_nm.Add("状況_仮見積")
            If PI_Joken.MitStateKari = True Then
                l_val.Add("1")
            Else
                l_val.Add("0")
            End If
            l_key.Add(l_header & "MitStateMitumori")
            l_nm.Add("状況_見積")
            If PI_Joken.MitStateMitumori = True Then
                l_val.Add("1")
            Else
                l_val.Add("0")
            End If
            l_key.Add(l_header & "MitStateSittyu")
            l_nm.Add("状況_失注")
            If PI_Joken.MitStateSittyu = True Then
                l_val.Add("1")
            Else
                l_val.Add("0")
            End If

            l_key.Add(l_header & "MitNoFr")
            l_nm.Add("見積NoFrom")
            l_val.Add(PI_Joken.MitNoFr)

            l_key.Add(l_header & "MitNoTo")
            l_nm.Add("見積NoTo")
            l_val.Add(PI_Joken.MitNoTo)

            l_key.Add(l_header & "JigyouCd")
            l_nm.Add("事業所")
            l_val.Add(PI_Joken.JigyouCd)

            l_key.Add(l_header & "BukaCd")
            l_nm.Add("部課")
            l_val.Add(PI_Joken.BukaCd)

            l_key.Add(l_header & "TanCd")
            l_nm.Add("担当者")
            l_val.Add(PI_Joken.TanCd)

            l_key.Add(l_header & "TokskCd")
            l_nm.Add("得意先")
            l_val.Add(PI_Joken.TokskCd)

            l_key.Add(l_header & "NounyuCd")
            l_nm.Add("納入先")
            l_val.Add(PI_Joken.NounyuCd)

            l_key.Add(l_header & "ShipVia_Like")
            l_nm.Add("Ship Via")
            l_val.Add(PI_Joken.ShipVia_Like)

            l_key.Add(l_header & "VesselName_Like")
            l_nm.Add("船名等")
            l_val.Add(PI_Joken.VesselName_Like)

            l_key.Add(l_header & "TukaCd")
            l_nm.Add("通貨")
            l_val.Add(PI_Joken.TukaCd)

            l_key.Add(l_header & "RateFr")
            l_nm.Add("レートFrom")
            l_val.Add(PI_Joken.RateFr)

            l_key.Add(l_header & "RateTo")
            l_nm.Add("レートTo")
            l_val.Add(PI_Joken.RateTo)

            l_key.Add(l_header & "Gotantou_Like")
            l_nm.Add("先方担当者")
            l_val.Add(PI_Joken.Gotantou_Like)

            l_key.Add(l_header & "Kenmei_Like")
            l_nm.Add("件名")
            l_val.Add(PI_Joken.Kenmei_Like)

            l_key.Add(l_header & "Tekiyou_Like")
            l_nm.Add("摘要")
            l_val.Add(PI_Joken.Tekiyou_Like)

            l_key.Add(l_header & "Memo_Like")
            l_nm.Add("メモ")
            l_val.Add(PI_Joken.Memo_Like)

            l_key.Add(l_header & "NounyuKigen_Like")
            l_nm.Add("納入期限")
            l_val.Add(PI_Joken.NounyuKigen_Like)

            l_key.Add(l_header & "NounyuBasyo_Like")
            l_nm.Add("納入場所")
            l_val.Add(PI_Joken.NounyuBasyo_Like)

            l_key.Add(l_header & "Torihiki_Like")
            l_nm.Add("取引方法")
            l_val.Add(PI_Joken.Torihiki_Like)

            l_key.Add(l_header & "YukoKigen_Like")
            l_nm.Add("有効期限")
            l_val.Add(PI_Joken.YukoKigen_Like)

            l_key.Add(l_header & "InpmanCd")
            l_nm.Add("入力者")
            l_val.Add(PI_Joken.InpmanCd)

            l_key.Add(l_header & "ChgYmdFr")
            l_nm.Add("更新日From")
            l_val.Add(PI_Joken.ChgYmdFr)

            l_key.Add(l_header & "ChgYmdTo")
            l_nm.Add("更新日To")
            l_val.Add(PI_Joken.ChgYmdTo)

            l_key.Add(l_header & "DenkuCd")
            l_nm.Add("伝区")
            l_val.Add(PI_Joken.DenkuCd)

            l_key.Add(l_header & "SoukoCd")
            l_nm.Add("倉庫")
            l_val.Add(PI_Joken.SoukoCd)

            l_key.Add(l_header & "HinCdFr")
            l_nm.Add("商品From")
            l_val.Add(PI_Joken.HinCdFr)

            l_key.Add(l_header & "HinCdTo")
            l_nm.Add("商品To")
            l_val.Add(PI_Joken.HinCdTo)

            l_key.Add(l_header & "Hinmei_Like")
            l_nm.Add("品名")
            l_val.Add(PI_Joken.Hinmei_Like)

            l_key.Add(l_header & "HinNm2_Like")
            l_nm.Add("規格・型番")
            l_val.Add(PI_Joken.HinNm2_Like)

            l_key.Add(l_header & "Hinmei_Like")
            l_nm.Add("品名")
            l_val.Add(PI_Joken.Hinmei_Like)

            l_key.Add(l_header & "IriSurFr")
            l_nm.Add("入数From")
            l_val.Add(PI_Joken.IriSurFr)

            l_key.Add(l_header & "IriSurTo")
            l_nm.Add("入数To")
            l_val.Add(PI_Joken.IriSurTo)

            l_key.Add(l_header & "CaseSurFr")
            l_nm.Add("ケース数From")
            l_val.Add(PI_Joken.CaseSurFr)

            l_key.Add(l_header & "CaseSurTo")
            l_nm.Add("ケース数To")
            l_val.Add(PI_Joken.CaseSurTo)

            l_key.Add(l_header & "HinSyuCd")
            l_nm.Add("商品種別")
            l_val.Add(PI_Joken.HinSyuCd)

            l_key.Add(l_header & "KazeiCd")
            l_nm.Add("課税区分")
            l_val.Add(PI_Joken.KazeiCd)

            l_key.Add(l_header & "JurFr")
            l_nm.Add("重量From")
            l_val.Add(PI_Joken.JurFr)
            l_key.Add(l_header & "JurTo")
            l_nm.Add("重量To")
            l_val.Add(PI_Joken.JurTo)

            l_key.Add(l_header & "SurFr")
            l_nm.Add("数量From")
            l_val.Add(PI_Joken.SurFr)
            l_key.Add(l_header & "SurTo")
            l_nm.Add("数量To")
            l_val.Add(PI_Joken.SurTo)

            l_key.Add(l_header & "TankaFr")
            l_nm.Add("単価From")
            l_val.Add(PI_Joken.TankaFr)
            l_key.Add(l_header & "TankaTo")
            l_nm.Add("単価To")
            l_val.Add(PI_Joken.TankaTo)

            l_key.Add(l_header & "KinFr")
            l_nm.Add("金額From")
            l_val.Add(PI_Joken.KinFr)
            l_key.Add(l_header & "KinTo")
            l_nm.Add("金額To")
            l_val.Add(PI_Joken.KinTo)

            l_key.Add(l_header & "GaiTankaFr")
            l_nm.Add("外貨単価From")
            l_val.Add(PI_Joken.GaiTankaFr)
            l_key.Add(l_header & "GaiTankaTo")
            l_nm.Add("外貨単価To")
            l_val.Add(PI_Joken.GaiTankaTo)

            l_key.Add(l_header & "GaiKinFr")
            l_nm.Add("外貨金額From")
            l_val.Add(PI_Joken.GaiKinFr)
            l_key.Add(l_header & "GaiKinTo")
            l_nm.Add("外貨金額To")
            l_val.Add(PI_Joken.GaiKinTo)

            l_key.Add(l_header & "SirskCd")
            l_nm.Add("仕入先")
            l_val.Add(PI_Joken.SirskCd)

            l_key.Add(l_header & "Bikou_Like")
            l_nm.Add("備考")
            l_val.Add(PI_Joken.Bikou_Like)

            l_key.Add(l_header & "Mark")
            l_nm.Add("マーク")
            l_val.Add(PI_Joken.Mark)

            l_key.Add(l_header & "TokskKbn1")
            l_nm.Add("得意先区分１")
            l_val.Add(PI_Joken.TokskKbn1)

            l_key.Add(l_header & "TokskKbn2")
            l_nm.Add("得意先区分２")
            l_val.Add(PI_Joken.TokskKbn2)

            l_key.Add(l_header & "TokskKbn3")
            l_nm.Add("得意先区分３")
            l_val.Add(PI_Joken.TokskKbn3)

            l_key.Add(l_header & "TokskKbn4")
            l_nm.Add("得意先区分４")
            l_val.Add(PI_Joken.TokskKbn4)

            l_key.Add(l_header & "TokskKbn5")
            l_nm.Add("得意先区分５")
            l_val.Add(PI_Joken.TokskKbn5)

            l_key.Add(l_header & "TokskBnrCd1")
            l_nm.Add("得意先分類１")
            l_val.Add(PI_Joken.TokskBnrCd1)

            l_key.Add(l_header & "TokskBnrCd2")
            l_nm.Add("得意先分類２")
            l_val.Add(PI_Joken.TokskBnrCd2)

            l_key.Add(l_header & "TokskBnrCd3")
            l_nm.Add("得意先分類３")
            l_val.Add(PI_Joken.TokskBnrCd3)

            l_key.Add(l_header & "TokskBnrCd4")
            l_nm.Add("得意先分類４")
            l_val.Add(PI_Joken.TokskBnrCd4)

            l_key.Add(l_header & "TokskBnrCd5")
            l_nm.Add("得意先分類５")
            l_val.Add(PI_Joken.TokskBnrCd5)

            l_key.Add(l_header & "TokskSime")
            l_nm.Add("得意先締日")
            l_val.Add(PI_Joken.TokskSime)

            l_key.Add(l_header & "TokJigyouCd")
            l_nm.Add("得意先事業所")
            l_val.Add(PI_Joken.TokJigyouCd)

            l_key.Add(l_header & "TokBukaCd")
            l_nm.Add("得意先部課")
            l_val.Add(PI_Joken.TokBukaCd)

            l_key.Add(l_header & "TokTanCd")
            l_nm.Add("得意先担当者")
            l_val.Add(PI_Joken.TokTanCd)

            l_key.Add(l_header & "GaikokuFl_Uti")
            l_nm.Add("国内/海外区分（国内）")
            If PI_Joken.GaikokuFl_Uti = True Then
                l_val.Add("1")
            Else
                l_val.Add("0")
            End If

            l_key.Add(l_header & "GaikokuFl_Soto")
            l_nm.Add("国内/海外区分（海外）")
            If PI_Joken.GaikokuFl_Soto = True Then
                l_val.Add("1")
            Else
                l_val.Add("0")
            End If

            l_key.Add(l_header & "HinKbn1")
            l_nm.Add("商品区分１")
            l_val.Add(PI_Joken.HinKbn1)

            l_key.Add(l_header & "HinKbn2")
            l_nm.Add("商品区分２")
            l_val.Add(PI_Joken.HinKbn2)

            l_key.Add(l_header & "HinKbn3")
            l_nm.Add("商品区分３")
            l_val.Add(PI_Joken.HinKbn3)

            l_key.Add(l_header & "HinKbn4")
            l_nm.Add("商品区分４")
            l_val.Add(PI_Joken.HinKbn4)

            l_key.Add(l_header & "HinKbn5")
            l_nm.Add("商品区分５")
            l_val.Add(PI_Joken.HinKbn5)

            l_key.Add(l_header & "HinBnrCd1")
            l_nm.Add("商品分類１")
            l_val.Add(PI_Joken.HinBnrCd1)

            l_key.Add(l_header & "HinBnrCd2")
            l_nm.Add("商品分類２")
            l_val.Add(PI_Joken.HinBnrCd2)

            l_key.Add(l_header & "HinBnrCd3")
            l_nm.Add("商品分類３")
            l_val.Add(PI_Joken.HinBnrCd3)

            l_key.Add(l_header & "HinBnrCd4")
            l_nm.Add("商品分類４")
            l_val.Add(PI_Joken.HinBnrCd4)

            l_key.Add(l_header & "HinBnrCd5")
            l_nm.Add("商品分類５")
            l_val.Add(PI_Joken.HinBnrCd5)

            l_key.Add(l_header & "HinBnrCd6")
            l_nm.Add("商品分類６")
            l_val.Add(PI_Joken.HinBnrCd6)

            l_key.Add(l_header & "KaiPage")
            l_nm.Add("並べ替え1改ﾍﾟｰｼﾞ")
            If PI_Joken.KaiPage = True Then
                l_val.Add("1")
            Else
                l_val.Add("0")
            End If

            l_key.Add(l_header & "DesignSheetNm")
            l_nm.Add("デザインシート名")
            l_val.Add(PI_Joken.DesignSheetNm)

            l_key.Add(l_header & "PageRowCount")
            l_nm.Add("１ﾍﾟｰｼﾞ行数")
            ' Integers are stored as text and converted back implicitly by SetUserJoken under
            ' Option Strict Off.
            l_val.Add(PI_Joken.PageRowCount.ToString)

            l_key.Add(l_header & "DataStartLine")
            l_nm.Add("データ開始行")
            l_val.Add(PI_Joken.DataStartLine.ToString)

            ' Upserts each setting: UPDATE by UNYO_KEY, company, PG_ID and TAN_CD, bumping CNTER
            ' and stamping the server time and gstrInpMan; l_sb is cleared at the top of each
            ' pass.
            For l_intLoop = 0 To l_key.Count - 1
                l_sb.Length = 0

                l_sb.AppendLine("UPDATE C15_UNYO SET ")
                l_sb.AppendLine(" KEY_NM = '" & Com06_ForSql(l_nm(l_intLoop)) & "', ")
                ' UNYO_VAL is an N'' literal so Japanese text is kept as Unicode.
                l_sb.AppendLine(" UNYO_VAL = N'" & Com06_ForSql(l_val(l_intLoop)) & "', ")
                l_sb.AppendLine(" MNT_YMD = '" & gcnnMain.GetSvrTime & "', ")
                l_sb.AppendLine(" INPMAN = '" & gstrInpMan & "', ")
                l_sb.AppendLine(" CNTER = CNTER+1 ")
                l_sb.AppendLine("WHERE ")
                l_sb.AppendLine(" UNYO_KEY = '" & Com06_ForSql(l_key(l_intLoop)) & "' AND ")
                l_sb.AppendLine(" TAN_CD = '' AND ")
                l_sb.AppendLine(" PG_ID = 'LU03' AND ")
                l_sb.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

                l_errinfo = gcnnMain.RunSql(l_sb.ToString, l_intRec)
                If l_errinfo = Com01Def.Com01Err.Ok Then

                    '更新件数が１以外の場合
                    If l_intRec <> 1 Then
                        ' An update count other than 1 (0 for a key saved for the first time)
                        ' leads to an INSERT with the same values and the server time as both
                        ' TRK_YMD and MNT_YMD.
                        l_sb.Length = 0
                        l_sb.AppendLine("INSERT INTO C15_UNYO ")
                        l_sb.AppendLine("(")
                        l_sb.AppendLine(" KAISYA_CD, PG_ID, ")
                        l_sb.AppendLine(" UNYO_KEY, ")
                        l_sb.AppendLine(" KEY_NM, ")
                        l_sb.AppendLine(" UNYO_VAL, ")
                        l_sb.AppendLine(" TRK_YMD , ")
                        l_sb.AppendLine(" MNT_YMD , ")
                        l_sb.AppendLine(" INPMAN ")
                        l_sb.AppendLine(") VALUES ( ")
                        l_sb.AppendLine("'" & gstrKaiCd & "', 'LU03', ")
                        l_sb.AppendLine("'" & Com06_ForSql(l_key(l_intLoop)) & "', ")
                        l_sb.AppendLine("'" & Com06_ForSql(l_nm(l_intLoop)) & "', ")
                        l_sb.AppendLine(" N'" & Com06_ForSql(l_val(l_intLoop)) & "', ")
                        l_sb.AppendLine("'" & gcnnMain.GetSvrTime & "', ")
                        l_sb.AppendLine("'" & gcnnMain.GetSvrTime & "', ")
                        l_sb.AppendLine("'" & gstrInpMan & "' ")
                        l_sb.AppendLine(")")
                        l_errinfo = gcnnMain.RunSql(l_sb.ToString)
                        If l_errinfo <> Com01Def.Com01Err.Ok Then
                            PO_ErrMsg = "運用設定マスタの追加に失敗しました。"
                            ' A failed insert or update stops the loop at that setting and the
                            ' function returns -255.
                            Exit Try
                        End If
                    End If
                Else
                    PO_ErrMsg = "運用設定マスタの更新に失敗しました。"
                    Exit Try
                End If
            Next l_intLoop
            l_intRtn = 0
        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
        SaveUserJoken = l_intRtn

    End Function

    ''' <summary>
    ''' Loads the saved condition named PI_JokenNm into m_Joken. Returns 0 when loaded, 15 when
    ''' FK12_Joken.ReadUserJoken reports 15 (m_Joken is reset to defaults), and -255 on any error, a
    ''' name that GetJokenNo reports as 15 included. As in SaveUserJoken, the 'JokenN_' prefix comes
    ''' from GetJokenNo's ByRef second argument.
    ''' </summary>
    Public Function SetUserJoken(ByVal PI_JokenNm As String, ByRef PO_ErrMsg As String) As Integer
        Dim l_intRtn As Integer
        Dim l_intRtnNo As Integer
        Dim l_ds As DataSet = Nothing
        Dim l_dt As DataTable
        Dim l_dr As DataRow
        Dim l_strHead As String

        Dim l_intRet As Integer = -255


        Try
            PO_ErrMsg = ""
            '条件NOを取得
            l_intRtn = FK12_Joken.GetJokenNo(PI_JokenNm, l_intRtnNo, PO_ErrMsg)
            If l_intRtn < 0 Then Exit Try
            If l_intRtn = 15 Then
                PO_ErrMsg = "指定した条件は削除されています"
                Exit Try
            End If

            l_strHead = "Joken" & l_intRtnNo & "_"


            '条件を読み込む
            l_ds = New DataSet
            l_intRtn = FK12_Joken.ReadUserJoken(l_strHead, l_ds, PO_ErrMsg)

            If l_intRtn < 0 Then
                Exit Try
            End If

            ' ReadUserJoken's 15 resets m_Joken to its defaults, and the caller receives 15 rather
            ' than 0.
            If l_intRtn = 15 Then
                m_Joken.Initialize()
                l_intRet = 15
                Exit Try
            End If

            l_dt = l_ds.Tables(0)
            ' A primary key on UNYO_KEY lets each setting be fetched with Rows.Find; setting it
            ' requires UNYO_KEY to be unique in the result.
            l_dt.PrimaryKey = New DataColumn() {l_dt.Columns("UNYO_KEY")}


            '各コントロールに条件を設定
            With m_Joken
                ' Initialize runs first, so a setting with no stored row keeps its default and
                ' each Find below overwrites one field only when its row exists.
                .Initialize()

                l_dr = l_dt.Rows.Find(l_strHead & "JokenNm")
                If Not l_dr Is Nothing Then
                    .JokenNm = l_dr("UNYO_VAL")
                End If

                Dim l_intLoop As Integer
                ' Reads Key1 to Key3, matching what SaveUserJoken writes.
                For l_intLoop = 1 To .Key.Length - 1
                    l_dr = l_dt.Rows.Find(l_strHead & "Key" & CStr(l_intLoop))
                    If Not l_dr Is Nothing Then
                        .Key(l_intLoop) = l_dr("UNYO_VAL")
                    End If
                Next l_intLoop
                For l_intLoop = 0 To .GokeiOn.Length - 1
                    l_dr = l_dt.Rows.Find(l_strHead & "GokeiOn" & CStr(l_intLoop))
                    If Not l_dr Is Nothing Then
                        ' Only '1' means True; a stored '0' or any other text gives False.
                        If l_dr("UNYO_VAL") = "1" Then
                            .GokeiOn(l_intLoop) = True
                        Else
                            .GokeiOn(l_intLoop) = False
                        End If
                    End If
                Next

                l_dr = l_dt.Rows.Find(l_strHead & "SyukeiGokei")
                If Not l_dr Is Nothing Then
                    If l_dr("UNYO_VAL") = "1" Then
                        .SyukeiGokei = True
                    Else
                        .SyukeiGokei = False
                    End If
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "LineCount")
                If Not l_dr Is Nothing Then
                    ' Option Strict Off converts the stored text to Integer implicitly; text that
                    ' does not convert throws and ends in the Catch with -255.
                    .LineCount = l_dr("UNYO_VAL")
                End If
                l_dr = l_dt.Rows.Find(l_strHead & "MeisaiMemo")
                If Not l_dr Is Nothing Then
                    If l_dr("UNYO_VAL") = "1" Then
                        .MeisaiMemo = True
                    Else
                        .MeisaiMemo = False
                    End If
                End If
                l_dr = l_dt.Rows.Find(l_strHead & "MeisaiLoss")
                If Not l_dr Is Nothing Then
                    If l_dr("UNYO_VAL") = "1" Then
                        .MeisaiLoss = True
                    Else
                        .MeisaiLoss = False
                    End If
                End If
                l_dr = l_dt.Rows.Find(l_strHead & "MeisaiKei")
                If Not l_dr Is Nothing Then
                    If l_dr("UNYO_VAL") = "1" Then
                        .MeisaiKei = True
                    Else
                        .MeisaiKei = False
                    End If
                End If
                l_dr = l_dt.Rows.Find(l_strHead & "JyuRelay_Ari")
                If Not l_dr Is Nothing Then
                    If l_dr("UNYO_VAL") = "1" Then
                        .JyuRelay_Ari = True
                    Else
                        .JyuRelay_Ari = False
                    End If
                End If
                l_dr = l_dt.Rows.Find(l_strHead & "JyuRelay_Nasi")
                If Not l_dr Is Nothing Then
                    If l_dr("UNYO_VAL") = "1" Then
                        .JyuRelay_Nasi = True
                    Else
                        .JyuRelay_Nasi = False
                    End If
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "ZeiKomi")
                If Not l_dr Is Nothing Then
                    If l_dr("UNYO_VAL") = "1" Then
                        .ZeiKomi = True
                    Else
                        .ZeiKomi = False
                    End If
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "MitStateKari")
                If Not l_dr Is Nothing Then
                    If l_dr("UNYO_VAL") = "1" Then
                        .MitStateKari = True
                    Else
                        .MitStateKari = False
                    End If
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "MitStateMitumori")
                If Not l_dr Is Nothing Then
                    If l_dr("UNYO_VAL") = "1" Then
                        .MitStateMitumori = True
                    Else
                        .MitStateMitumori = False
                    End If
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "MitStateSittyu")
                If Not l_dr Is Nothing Then
                    If l_dr("UNYO_VAL") = "1" Then
                        .MitStateSittyu = True
                    Else
                        .MitStateSittyu = False
                    End If
                End If
                l_dr = l_dt.Rows.Find(l_strHead & "Hyoji_1")
                If Not l_dr Is Nothing Then
                    '一列目
                    Dim l_aryStr As String()
                    ' Splits the comma-terminated ID list; the empty piece after the final comma
                    ' is skipped, but an empty piece elsewhere ('A,,B,') becomes a blank
                    ' MakeCellDef("") column. A stored '' yields one empty piece and no columns.
                    ' Each column is rebuilt from its ID, so widths and SQL come from MakeCellDef,
                    ' and an unknown ID is still added after MakeCellDef's message box.
                    l_aryStr = CStr(l_dr("UNYO_VAL")).Split(",")
                    For l_intLoop = 0 To l_aryStr.Length - 1
                        If l_intLoop = l_aryStr.Length - 1 And l_aryStr(l_intLoop) = "" Then
                            Exit For
                        Else
                            .AddHyoji(1, MakeCellDef(l_aryStr(l_intLoop)))
                        End If
                    Next l_intLoop
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "Hyoji_2")
                If Not l_dr Is Nothing Then
                    '二列目
                    Dim l_aryStr As String()
                    l_aryStr = CStr(l_dr("UNYO_VAL")).Split(",")
                    For l_intLoop = 0 To l_aryStr.Length - 1
                        If l_intLoop = l_aryStr.Length - 1 And l_aryStr(l_intLoop) = "" Then
                            Exit For
                        Else
                            .AddHyoji(2, MakeCellDef(l_aryStr(l_intLoop)))
                        End If
                    Next l_intLoop
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "MitNoFr")
                If Not l_dr Is Nothing Then
                    .MitNoFr = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "MitNoTo")
                If Not l_dr Is Nothing Then
                    .MitNoTo = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "JigyouCd")
                If Not l_dr Is Nothing Then
                    .JigyouCd = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "BukaCd")
                If Not l_dr Is Nothing Then
                    .BukaCd = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "TanCd")
                If Not l_dr Is Nothing Then
                    .TanCd = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "TokskCd")
                If Not l_dr Is Nothing Then
                    .TokskCd = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "NounyuCd")
                If Not l_dr Is Nothing Then
                    .NounyuCd = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "ShipVia_Like")
                If Not l_dr Is Nothing Then
                    .ShipVia_Like = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "VesselName_Like")
                If Not l_dr Is Nothing Then
                    .VesselName_Like = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "TukaCd")
                If Not l_dr Is Nothing Then
                    .TukaCd = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "RateFr")
                If Not l_dr Is Nothing Then
                    .RateFr = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "RateTo")
                If Not l_dr Is Nothing Then
                    .RateTo = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "Gotantou_Like")
                If Not l_dr Is Nothing Then
                    .Gotantou_Like = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "Kenmei_Like")
                If Not l_dr Is Nothing Then
                    .Kenmei_Like = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "Tekiyou_Like")
                If Not l_dr Is Nothing Then
                    .Tekiyou_Like = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "Memo_Like")
                If Not l_dr Is Nothing Then
                    .Memo_Like = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "NounyuKigen_Like")
                If Not l_dr Is Nothing Then
                    .NounyuKigen_Like = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "NounyuBasyo_Like")
                If Not l_dr Is Nothing Then
                    .NounyuBasyo_Like = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "Torihiki_Like")
                If Not l_dr Is Nothing Then
                    .Torihiki_Like = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "YukoKigen_Like")
                If Not l_dr Is Nothing Then
                    .YukoKigen_Like = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "InpmanCd")
                If Not l_dr Is Nothing Then
                    .InpmanCd = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "ChgYmdFr")
                If Not l_dr Is Nothing Then
                    .ChgYmdFr = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "ChgYmdTo")
                If Not l_dr Is Nothing Then
                    .ChgYmdTo = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "DenkuCd")
                If Not l_dr Is Nothing Then
                    .DenkuCd = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "SoukoCd")
                If Not l_dr Is Nothing Then
                    .SoukoCd = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "HinCdFr")
                If Not l_dr Is Nothing Then
                    .HinCdFr = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "HinCdTo")
                If Not l_dr Is Nothing Then
                    .HinCdTo = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "Hinmei_Like")
                If Not l_dr Is Nothing Then
                    .Hinmei_Like = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "HinNm2_Like")
                If Not l_dr Is Nothing Then
                    .HinNm2_Like = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "IriSurFr")
                If Not l_dr Is Nothing Then
                    .IriSurFr = l_dr("UNYO_VAL")
                End If
                l_dr = l_dt.Rows.Find(l_strHead & "IriSurTo")
                If Not l_dr Is Nothing Then
                    .IriSurTo = l_dr("UNYO_VAL")
                End If


                l_dr = l_dt.Rows.Find(l_strHead & "CaseSurFr")
                If Not l_dr Is Nothing Then
                    .CaseSurFr = l_dr("UNYO_VAL")
                End If
                l_dr = l_dt.Rows.Find(l_strHead & "CaseSurTo")
                If Not l_dr Is Nothing Then
                    .CaseSurTo = l_dr("UNYO_VAL")
                End If


                l_dr = l_dt.Rows.Find(l_strHead & "HinSyuCd")
                If Not l_dr Is Nothing Then
                    .HinSyuCd = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "JurFr")
                If Not l_dr Is Nothing Then
                    .JurFr = l_dr("UNYO_VAL")
                End If
                l_dr = l_dt.Rows.Find(l_strHead & "JurTo")
                If Not l_dr Is Nothing Then
                    .JurTo = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "KazeiCd")
                If Not l_dr Is Nothing Then
                    .KazeiCd = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "SurFr")
                If Not l_dr Is Nothing Then
                    .SurFr = l_dr("UNYO_VAL")
                End If
                l_dr = l_dt.Rows.Find(l_strHead & "SurTo")
                If Not l_dr Is Nothing Then
                    .SurTo = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "TankaFr")
                If Not l_dr Is Nothing Then
                    .TankaFr = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "TankaTo")
                If Not l_dr Is Nothing Then
                    .TankaTo = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "KinFr")
                If Not l_dr Is Nothing Then
                    .KinFr = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "KinTo")
                If Not l_dr Is Nothing Then
                    .KinTo = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "GaiTankaFr")
                If Not l_dr Is Nothing Then
                    .GaiTankaFr = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "GaiTankaTo")
                If Not l_dr Is Nothing Then
                    .GaiTankaTo = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "GaiKinFr")
                If Not l_dr Is Nothing Then
                    .GaiKinFr = l_dr("UNYO_VAL")
                End If
                l_dr = l_dt.Rows.Find(l_strHead & "GaiKinTo")
                If Not l_dr Is Nothing Then
                    .GaiKinTo = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "SirskCd")
                If Not l_dr Is Nothing Then
                    .SirskCd = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "Bikou_Like")
                If Not l_dr Is Nothing Then
                    .Bikou_Like = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "Mark")
                If Not l_dr Is Nothing Then
                    .Mark = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "TokskKbn1")
                If Not l_dr Is Nothing Then
                    .TokskKbn1 = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "TokskKbn2")
                If Not l_dr Is Nothing Then
                    .TokskKbn2 = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "TokskKbn3")
                If Not l_dr Is Nothing Then
                    .TokskKbn3 = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "TokskKbn4")
                If Not l_dr Is Nothing Then
                    .TokskKbn4 = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "TokskKbn5")
                If Not l_dr Is Nothing Then
                    .TokskKbn5 = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "TokskBnrCd1")
                If Not l_dr Is Nothing Then
                    .TokskBnrCd1 = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "TokskBnrCd2")
                If Not l_dr Is Nothing Then
                    .TokskBnrCd2 = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "TokskBnrCd3")
                If Not l_dr Is Nothing Then
                    .TokskBnrCd3 = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "TokskBnrCd4")
                If Not l_dr Is Nothing Then
                    .TokskBnrCd4 = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "TokskBnrCd5")
                If Not l_dr Is Nothing Then
                    .TokskBnrCd5 = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "TokskSime")
                If Not l_dr Is Nothing Then
                    .TokskSime = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "TokJigyouCd")
                If Not l_dr Is Nothing Then
                    .TokJigyouCd = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "TokBukaCd")
                If Not l_dr Is Nothing Then
                    .TokBukaCd = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "TokTanCd")
                If Not l_dr Is Nothing Then
                    .TokTanCd = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "GaikokuFl_Uti")
                If Not l_dr Is Nothing Then
                    If l_dr("UNYO_VAL") = "1" Then
                        .GaikokuFl_Uti = True
                    Else
                        .GaikokuFl_Uti = False
                    End If
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "GaikokuFl_Soto")
                If Not l_dr Is Nothing Then
                    If l_dr("UNYO_VAL") = "1" Then
                        .GaikokuFl_Soto = True
                    Else
                        .GaikokuFl_Soto = False
                    End If
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "HinKbn1")
                If Not l_dr Is Nothing Then
                    .HinKbn1 = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "HinKbn2")
                If Not l_dr Is Nothing Then
                    .HinKbn2 = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "HinKbn3")
                If Not l_dr Is Nothing Then
                    .HinKbn3 = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "HinKbn4")
                If Not l_dr Is Nothing Then
                    .HinKbn4 = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "HinKbn5")
                If Not l_dr Is Nothing Then
                    .HinKbn5 = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "HinBnrCd1")
                If Not l_dr Is Nothing Then
                    .HinBnrCd1 = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "HinBnrCd2")
                If Not l_dr Is Nothing Then
                    .HinBnrCd2 = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "HinBnrCd3")
                If Not l_dr Is Nothing Then
                    .HinBnrCd3 = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "HinBnrCd4")
                If Not l_dr Is Nothing Then
                    .HinBnrCd4 = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "HinBnrCd5")
                If Not l_dr Is Nothing Then
                    .HinBnrCd5 = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "HinBnrCd6")
                If Not l_dr Is Nothing Then
                    .HinBnrCd6 = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "KaiPage")
                If Not l_dr Is Nothing Then
                    If l_dr("UNYO_VAL") = "1" Then
                        .KaiPage = True
                    Else
                        .KaiPage = False
                    End If
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "DesignSheetNm")
                If Not l_dr Is Nothing Then
                    .DesignSheetNm = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "PageRowCount")
                If Not l_dr Is Nothing Then
                    ' PageRowCount and DataStartLine convert implicitly like LineCount.
                    .PageRowCount = l_dr("UNYO_VAL")
                End If

                l_dr = l_dt.Rows.Find(l_strHead & "DataStartLine")
                If Not l_dr Is Nothing Then
                    .DataStartLine = l_dr("UNYO_VAL")
                End If
            End With
            l_intRet = 0
        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Disposes the dataset on every path and ignores any error from doing so.
            Try
                If Not l_ds Is Nothing Then
                    l_ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        SetUserJoken = l_intRet

    End Function

#End Region
    ''' <summary>
    ''' Builds the column definition for a display ID. The header defaults to the ID itself; '型番・規格'
    ''' takes gstrKIKAKU_TITLE, the product classifications take their runtime labels gstrHIN_BNRn,
    ''' and an empty ID becomes a blank column with a full-width space header. fieldSQL texts that a
    ''' sort key also selects are identical to SetSortDef's after trimming, so GetData selects them
    ''' once. An unknown ID shows a message box and still returns a default definition with empty
    ''' fieldNm and fieldSQL.
    ''' </summary>
    Public Function MakeCellDef(ByVal PI_KoumokuID As String) As CellDef
        Dim l_CellDef As New CellDef
        l_CellDef.Initialize()
        l_CellDef.ID = PI_KoumokuID
        l_CellDef.JpnNm = PI_KoumokuID

        Select Case PI_KoumokuID
            Case "見積No"
                l_CellDef.fieldNm = "MIT_NO"
                l_CellDef.fieldSQL = "H.MIT_NO"
                l_CellDef.cellType = enmCellType.RightTxt
                l_CellDef.cellWidth = 70
            Case "見積日"
                l_CellDef.fieldNm = "DEN_YMD"
                l_CellDef.fieldSQL = "H.DEN_YMD"
                l_CellDef.cellWidth = 84
                l_CellDef.format = enmOutFormat.day
            Case "状況"
                l_CellDef.fieldNm = "MIT_STATE_NM"
                ' Same CASE text as SetSortDef's '状況' name expression; the two must stay identical
                ' for GetData's exact-text check to merge them.
                l_CellDef.fieldSQL = "CASE H.MIT_STATE WHEN " & 10 & " THEN '仮見積'"
                l_CellDef.fieldSQL &= "WHEN " & 1 & " THEN '見積' "
                l_CellDef.fieldSQL &= "WHEN " & 0 & " THEN '失注' ELSE '' END AS MIT_STATE_NM"
                l_CellDef.cellWidth = 60
            Case "受注確度"
                l_CellDef.fieldNm = "JYU_KAKUDO"
                l_CellDef.fieldSQL = "H.JYU_KAKUDO"
                l_CellDef.cellType = enmCellType.RightTxt
                l_CellDef.cellWidth = 60
            Case "得意先ｺｰﾄﾞ"
                l_CellDef.fieldNm = "TOKSK_CD"
                l_CellDef.fieldSQL = "H.TOKSK_CD"
                l_CellDef.cellWidth = 110
            Case "得意先略名"
                l_CellDef.fieldNm = "TOKSK_RM"
                l_CellDef.fieldSQL = "TK.TOKSK_RM"
                l_CellDef.cellWidth = 150
            Case "得意先名１"
                l_CellDef.fieldNm = "TOKSK_NM1"
                l_CellDef.fieldSQL = "H.TOKSK_NM1"
                l_CellDef.cellWidth = 180
            Case "得意先名２"
                l_CellDef.fieldNm = "TOKSK_NM2"
                l_CellDef.fieldSQL = "H.TOKSK_NM2"
                l_CellDef.cellWidth = 100
            Case "担当者ｺｰﾄﾞ"
                l_CellDef.fieldNm = "TAN_CD"
                l_CellDef.fieldSQL = "H.TAN_CD"
                l_CellDef.cellWidth = 40
            Case "担当者名"
                l_CellDef.fieldNm = "TAN_RM"
                ' Matches the '担当者' sort key's name expression, so choosing both adds one select
                ' item.
                l_CellDef.fieldSQL = "ISNULL(TN.TAN_RM, ' ') AS TAN_RM"
                l_CellDef.cellWidth = 90
            Case "納入先名１"
                l_CellDef.fieldNm = "NOUNYU_NM1"
                l_CellDef.fieldSQL = "H.NOUNYU_NM1"
                l_CellDef.cellWidth = 180
            Case "納入先名２"
                l_CellDef.fieldNm = "NOUNYU_NM2"
                l_CellDef.fieldSQL = "H.NOUNYU_NM2"
                l_CellDef.cellWidth = 100
            Case "納入先〒"
                l_CellDef.fieldNm = "POST_NO"
                l_CellDef.fieldSQL = "H.POST_NO"
                l_CellDef.cellWidth = 80
            Case "納入先住所１"
                l_CellDef.fieldNm = "ADR1"
                l_CellDef.fieldSQL = "H.ADR1"
                l_CellDef.cellWidth = 180
            Case "納入先住所２"
                l_CellDef.fieldNm = "ADR2"
                l_CellDef.fieldSQL = "H.ADR2"
                l_CellDef.cellWidth = 120
            Case "納入先住所３"
                l_CellDef.fieldNm = "ADR3"
                l_CellDef.fieldSQL = "H.ADR3"
                l_CellDef.cellWidth = 120
            Case "納入先住所４"
                l_CellDef.fieldNm = "ADR4"
                l_CellDef.fieldSQL = "H.ADR4"
                l_CellDef.cellWidth = 120
            Case "納入先TEL"
                l_CellDef.fieldNm = "TELNO"
                l_CellDef.fieldSQL = "H.TELNO"
                l_CellDef.cellWidth = 100
            Case "納入先FAX"
                l_CellDef.fieldNm = "FAXNO"
                l_CellDef.fieldSQL = "H.FAXNO"
                l_CellDef.cellWidth = 100
            Case "先方担当者"
                l_CellDef.fieldNm = "GOTANTOU"
                l_CellDef.fieldSQL = "H.GOTANTOU"
                l_CellDef.cellWidth = 150
            Case "摘要１"
                l_CellDef.fieldNm = "TEKI_NM1"
                l_CellDef.fieldSQL = "H.TEKI_NM1"
                l_CellDef.cellWidth = 150
            Case "摘要２"
                l_CellDef.fieldNm = "TEKI_NM2"
                l_CellDef.fieldSQL = "H.TEKI_NM2"
                l_CellDef.cellWidth = 150
            Case "件名"
                l_CellDef.fieldNm = "KENMEI"
                l_CellDef.fieldSQL = "H.KENMEI"
                l_CellDef.cellWidth = 150
            Case "メモ"
                l_CellDef.fieldNm = "MEMO"
                l_CellDef.fieldSQL = "H.MEMO"
                l_CellDef.cellWidth = 150
            Case "納入期限"
                l_CellDef.fieldNm = "NOUNYUKIGEN_NM"
                l_CellDef.fieldSQL = "H.NOUNYUKIGEN_NM"
                l_CellDef.cellWidth = 150
            Case "納入場所"
                l_CellDef.fieldNm = "NOUNYUBASYO_NM"
                l_CellDef.fieldSQL = "H.NOUNYUBASYO_NM"
                l_CellDef.cellWidth = 150
            Case "取引方法"
                l_CellDef.fieldNm = "TORIHIKI_NM"
                l_CellDef.fieldSQL = "H.TORIHIKI_NM"
                l_CellDef.cellWidth = 150
            Case "有効期限"
                l_CellDef.fieldNm = "YUKOKIGEN_NM"
                l_CellDef.fieldSQL = "H.YUKOKIGEN_NM"
                l_CellDef.cellWidth = 150
            Case "行No"
                l_CellDef.fieldNm = "LINE_NO"
                l_CellDef.fieldSQL = "B.LINE_NO"
                l_CellDef.cellType = enmCellType.RightTxt
                l_CellDef.cellWidth = 54
            Case "失注"
                l_CellDef.fieldNm = "LOSS_FL_NM"
                l_CellDef.fieldSQL = "CASE B.LOSS_FL WHEN " & 1 & " THEN '失注' ELSE '' END AS LOSS_FL_NM"
                l_CellDef.cellWidth = 54
            Case "受注済"
                l_CellDef.fieldNm = "JYU_SUMI_FL_NM"
                l_CellDef.fieldSQL = "CASE B.JYU_SUMI_FL WHEN " & 1 & " THEN '受注済' ELSE '' END AS JYU_SUMI_FL_NM"
                l_CellDef.cellWidth = 70
            Case "伝区"
                l_CellDef.fieldNm = "DENKU_RM"
                l_CellDef.fieldSQL = "DN.DENKU_RM"
                l_CellDef.cellWidth = 54

            Case "商品ｺｰﾄﾞ"
                l_CellDef.fieldNm = "HIN_CD"
                l_CellDef.fieldSQL = "B.HIN_CD"

                l_CellDef.cellWidth = 110
            Case "品名"
                l_CellDef.fieldNm = "HIN_NM1"
                l_CellDef.fieldSQL = "B.HIN_NM1"
                l_CellDef.cellWidth = 150
            Case "型番・規格"
                ' The header comes from gstrKIKAKU_TITLE instead of the ID; SaveUserJoken still
                ' stores the ID '型番・規格'.
                l_CellDef.JpnNm = gstrKIKAKU_TITLE
                l_CellDef.fieldNm = "KIKAKU"
                l_CellDef.fieldSQL = "B.KIKAKU"
                l_CellDef.cellWidth = 84
            Case "入数"
                l_CellDef.fieldNm = "IRI_SUR"
                l_CellDef.fieldSQL = "B.IRI_SUR"
                ' '入数' and 'ケース' use the Kin display kind.
                l_CellDef.cellType = enmCellType.Kin
                l_CellDef.cellWidth = 60
            Case "ケース"
                l_CellDef.fieldNm = "CASE_SUR"
                l_CellDef.fieldSQL = "B.CASE_SUR"
                l_CellDef.cellType = enmCellType.Kin
                l_CellDef.cellWidth = 60
            Case "重量"
                l_CellDef.fieldNm = "JUR"
                l_CellDef.fieldSQL = "B.JUR"
                l_CellDef.cellType = enmCellType.Jur
                l_CellDef.cellWidth = 85
            Case "重単"
                l_CellDef.fieldNm = "JUR_TANI_NM"
                l_CellDef.fieldSQL = "ISNULL(HN.JUR_TANI_NM, ' ') AS JUR_TANI_NM"
                l_CellDef.cellWidth = 60
            Case "単区"
                l_CellDef.fieldNm = "TANKA_FL"
                ' No SQL of its own: GetData always selects TANKA_FL, blank for ZEIKIN rows; '原区'
                ' reads G_TANKA_FL the same way.
                l_CellDef.fieldSQL = ""
                l_CellDef.cellWidth = 54
            Case "原区"
                l_CellDef.fieldNm = "G_TANKA_FL"
                l_CellDef.fieldSQL = ""
                l_CellDef.cellWidth = 54
            Case "倉庫"
                l_CellDef.fieldNm = "SOUKO_RM"
                ' Trimmed, this equals the '倉庫' sort key's name expression, so GetData selects
                ' SOUKO_RM once.
                l_CellDef.fieldSQL = "ISNULL(SO.SOUKO_RM, ' ') AS SOUKO_RM"
                l_CellDef.fieldSQL = "ISNULL(SO.SOUKO_RM, ' ') AS SOUKO_RM"
                l_CellDef.cellWidth = 80
            Case "数量"
                l_CellDef.fieldNm = "SUR"
                l_CellDef.fieldSQL = "B.SUR"
                l_CellDef.cellType = enmCellType.Sur
                l_CellDef.cellWidth = 85
            Case "単位"
                l_CellDef.fieldNm = "TANI_NM"
                l_CellDef.fieldSQL = "B.TANI_NM"
                l_CellDef.cellWidth = 60
            Case "単価"
                l_CellDef.fieldNm = "TANKA"
                l_CellDef.fieldSQL = "B.TANKA"
                l_CellDef.cellType = enmCellType.Tnk
                l_CellDef.cellWidth = 85
            Case "原単価"
                l_CellDef.fieldNm = "GENTANKA"
                l_CellDef.fieldSQL = "B.GENTANKA"
                l_CellDef.cellType = enmCellType.Tnk
                l_CellDef.cellWidth = 85
            Case "原価"
                l_CellDef.fieldNm = "GEN_ZEIOFF"
                l_CellDef.fieldSQL = "B.GEN_ZEIOFF"
                l_CellDef.cellType = enmCellType.Kin
                l_CellDef.cellWidth = 85
            Case "種別"
                l_CellDef.fieldNm = "HIN_SYU_RM"
                l_CellDef.fieldSQL = "ISNULL(HNS.HIN_SYU_RM, ' ') AS HIN_SYU_RM"
                l_CellDef.cellWidth = 60
            Case "金額"
                l_CellDef.fieldNm = "KIN"
                l_CellDef.fieldSQL = "B.KIN"
                l_CellDef.cellType = enmCellType.Kin
                l_CellDef.cellWidth = 85
            Case "仕入先"
                l_CellDef.fieldNm = "SIRSK_RM"
                l_CellDef.fieldSQL = "ISNULL(SK.SIRSK_RM, '') SIRSK_RM"
                l_CellDef.cellWidth = 150
            Case "備考１"
                l_CellDef.fieldNm = "BIKOU"
                l_CellDef.fieldSQL = "B.BIKOU"
                l_CellDef.cellWidth = 150
            Case "備考２"
                l_CellDef.fieldNm = "BIKOU2"
                l_CellDef.fieldSQL = "B.BIKOU2"
                l_CellDef.cellWidth = 150
            Case "ﾏｰｸ"
                l_CellDef.fieldNm = "CHECK_MK"
                ' CHECK_MK becomes '○' for 1 and '' otherwise; MakeJokenSQL's Mark filter compares
                ' the raw B.CHECK_MK.
                l_CellDef.fieldSQL = "(CASE B.CHECK_MK WHEN 1 THEN '○' ELSE '' END) AS CHECK_MK"
                l_CellDef.cellWidth = 60
            Case "粗利"
                l_CellDef.fieldNm = "ARARI"
                ' Filled by GetData's fixed ARARI expression, B.ZEIOFF - B.GEN_ZEIOFF.
                l_CellDef.fieldSQL = ""
                l_CellDef.cellType = enmCellType.Kin
                l_CellDef.cellWidth = 100
            Case "更新日"
                l_CellDef.fieldNm = "CHG_YMD"
                ' CONVERT style 111 gives yyyy/mm/dd text.
                l_CellDef.fieldSQL = "CONVERT(VARCHAR,B.CHG_YMD,111) AS CHG_YMD"
                l_CellDef.cellWidth = 84
            '商品分類
            Case gstrHIN_BNR1
                ' The Case labels and the header are runtime values; if two gstrHIN_BNRn labels
                ' are equal, only the first of those Cases is reachable.
                l_CellDef.JpnNm = gstrHIN_BNR1
                l_CellDef.fieldNm = "HIN_BNR_NM1"
                l_CellDef.fieldSQL = "ISNULL(HNB1.HIN_BNR_NM, '') AS HIN_BNR_NM1"
                l_CellDef.cellWidth = 100
            Case gstrHIN_BNR2
                l_CellDef.JpnNm = gstrHIN_BNR2
                l_CellDef.fieldNm = "HIN_BNR_NM2"
                l_CellDef.fieldSQL = "ISNULL(HNB2.HIN_BNR_NM, '') AS HIN_BNR_NM2"
                l_CellDef.cellWidth = 100
            Case gstrHIN_BNR3
                l_CellDef.JpnNm = gstrHIN_BNR3
                l_CellDef.fieldNm = "HIN_BNR_NM3"
                l_CellDef.fieldSQL = "ISNULL(HNB3.HIN_BNR_NM, '') AS HIN_BNR_NM3"
                l_CellDef.cellWidth = 100
            Case gstrHIN_BNR4
                l_CellDef.JpnNm = gstrHIN_BNR4
                l_CellDef.fieldNm = "HIN_BNR_NM4"
                l_CellDef.fieldSQL = "ISNULL(HNB4.HIN_BNR_NM, '') AS HIN_BNR_NM4"
                l_CellDef.cellWidth = 100
            Case gstrHIN_BNR5
                l_CellDef.JpnNm = gstrHIN_BNR5
                l_CellDef.fieldNm = "HIN_BNR_NM5"
                l_CellDef.fieldSQL = "ISNULL(HNB5.HIN_BNR_NM, '') AS HIN_BNR_NM5"
                l_CellDef.cellWidth = 100
            Case gstrHIN_BNR6
                l_CellDef.JpnNm = gstrHIN_BNR6
                l_CellDef.fieldNm = "HIN_BNR_NM6"
                l_CellDef.fieldSQL = "ISNULL(HNB6.HIN_BNR_NM, '') AS HIN_BNR_NM6"
                l_CellDef.cellWidth = 100
            ' Customer classification names come from the TKB1 to TKB5 joins, with '' for a
            ' missing row.
            Case "得意先分類１"
                l_CellDef.fieldNm = "TOKSK_BNR_NM1"
                l_CellDef.fieldSQL = "ISNULL(TKB1.TOKSK_BNR_NM, '') AS TOKSK_BNR_NM1"
                l_CellDef.cellWidth = 110
            Case "得意先分類２"
                l_CellDef.fieldNm = "TOKSK_BNR_NM2"
                l_CellDef.fieldSQL = "ISNULL(TKB2.TOKSK_BNR_NM, '') AS TOKSK_BNR_NM2"
                l_CellDef.cellWidth = 110
            Case "得意先分類３"
                l_CellDef.fieldNm = "TOKSK_BNR_NM3"
                l_CellDef.fieldSQL = "ISNULL(TKB3.TOKSK_BNR_NM, '') AS TOKSK_BNR_NM3"
                l_CellDef.cellWidth = 110
            Case "得意先分類４"
                l_CellDef.fieldNm = "TOKSK_BNR_NM4"
                l_CellDef.fieldSQL = "ISNULL(TKB4.TOKSK_BNR_NM, '') AS TOKSK_BNR_NM4"
                l_CellDef.cellWidth = 110
            Case "得意先分類５"
                l_CellDef.fieldNm = "TOKSK_BNR_NM5"
                l_CellDef.fieldSQL = "ISNULL(TKB5.TOKSK_BNR_NM, '') AS TOKSK_BNR_NM5"
                l_CellDef.cellWidth = 110
            Case "Ship Via"
                l_CellDef.fieldNm = "SHIP_VIA"
                l_CellDef.fieldSQL = "H.SHIP_VIA"
                l_CellDef.cellWidth = 90
            Case "船名等"
                l_CellDef.fieldNm = "VESSEL_NAME"
                l_CellDef.fieldSQL = "H.VESSEL_NAME"
                l_CellDef.cellWidth = 90
            Case "通貨"
                l_CellDef.fieldNm = "TUKA_CD"
                l_CellDef.fieldSQL = "H.TUKA_CD"
                l_CellDef.cellWidth = 60

            Case "レート"
                l_CellDef.fieldNm = "RATE"
                l_CellDef.fieldSQL = "H.RATE"
                ' 'レート' shares the GaiTnk display kind with '外貨単価'.
                l_CellDef.cellType = enmCellType.GaiTnk
                l_CellDef.cellWidth = 100

            Case "国内/海外"
                l_CellDef.fieldNm = "GAIKOKU_FL_NM"
                l_CellDef.fieldSQL = "(CASE TK.GAIKOKU_FL WHEN " & 1 & " THEN '海外' ELSE '国内' END) AS GAIKOKU_FL_NM"
                l_CellDef.cellWidth = 90
            Case "税区分"
                l_CellDef.fieldNm = "KAZEI_RM"
                l_CellDef.fieldSQL = "ISNULL(KZ.KAZEI_RM, ' ') AS KAZEI_RM"
                l_CellDef.cellWidth = 80
            Case "外貨単価"
                l_CellDef.fieldNm = "GAI_TANKA"
                l_CellDef.fieldSQL = "B.GAI_TANKA"
                l_CellDef.cellType = enmCellType.GaiTnk
                l_CellDef.cellWidth = 100
            Case "外貨金額"
                l_CellDef.fieldNm = "GAI_KIN"
                ' Read from the GAI_KIN column that GetData always selects.
                l_CellDef.fieldSQL = ""
                l_CellDef.cellType = enmCellType.GaiKin
                l_CellDef.cellWidth = 100
            Case ""
                ' Blank placeholder column; its full-width space header is not treated as empty by
                ' GetData's trailing-blank trim.
                l_CellDef.JpnNm = "　"
            Case Else
                ' Unknown IDs are reported to the user but not rejected; the returned definition
                ' has empty fieldNm and fieldSQL.
                MessageBox.Show(PI_KoumokuID & "は定義されていません")
        End Select
        MakeCellDef = l_CellDef
    End Function

    ''' <summary>
    ''' Resets m_Joken and applies one of the named presets. Each preset sets the name, design
    ''' sheet, page layout, sort keys with Key(3) empty, and display columns; when
    ''' gunyKNSK_INIT_JIGYOU is LoginJigyou the office filter starts at gstrInpJigyou. An unknown
    ''' name returns -255 with a message, leaving m_Joken in its Initialize state.
    ''' </summary>
    Public Function SetDefaultJoken(ByVal PI_JokenNm As String, ByRef PO_ErrMsg As String) As Integer
        Dim l_intRet As Integer = -255
        Try
            PO_ErrMsg = ""

            m_Joken.Initialize()

            Select Case PI_JokenNm
                Case "得意先別見積明細表(２行形式)"
                    With m_Joken
                        .JokenNm = "得意先別見積明細表(２行形式)"
                        .DesignSheetNm = "得意先別見積明細表２"
                        .PageRowCount = 60
                        .DataStartLine = 8
                        .Key(1) = "得意先"
                        .Key(2) = "見積No"
                        .Key(3) = ""
                        .LineCount = 2

                        If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If

                        ' Two-line presets add columns in line-1/line-2 pairs, keeping Hyoji_1 and
                        ' Hyoji_2 the same length as GetData's pairwise trim expects.
                        .AddHyoji(1, MakeCellDef("得意先ｺｰﾄﾞ"))
                        .AddHyoji(2, MakeCellDef("得意先略名"))

                        .AddHyoji(1, MakeCellDef("見積No"))
                        .AddHyoji(2, MakeCellDef("見積日"))

                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(2, MakeCellDef("倉庫"))

                        .AddHyoji(1, MakeCellDef("伝区"))
                        .AddHyoji(2, MakeCellDef("行No"))

                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(2, MakeCellDef("品名"))

                        ' A blank line-1 cell above '型番・規格' keeps the pairs aligned.
                        .AddHyoji(1, MakeCellDef(""))
                        .AddHyoji(2, MakeCellDef("型番・規格"))

                        .AddHyoji(1, MakeCellDef("原区"))
                        .AddHyoji(2, MakeCellDef("単区"))

                        .AddHyoji(1, MakeCellDef("重量"))
                        .AddHyoji(2, MakeCellDef("数量"))

                        .AddHyoji(1, MakeCellDef("原単価"))
                        .AddHyoji(2, MakeCellDef("単価"))

                        .AddHyoji(1, MakeCellDef("原価"))
                        .AddHyoji(2, MakeCellDef("金額"))

                        .AddHyoji(1, MakeCellDef("備考１"))
                        .AddHyoji(2, MakeCellDef("納入先名１"))

                        .AddHyoji(1, MakeCellDef("ケース"))
                        .AddHyoji(2, MakeCellDef("状況"))
                    End With

                Case "商品別見積明細表　(２行形式)"
                    With m_Joken
                        .JokenNm = "商品別見積明細表　(２行形式)"
                        .DesignSheetNm = "商品別見積明細表２"
                        .PageRowCount = 60
                        .DataStartLine = 8
                        .Key(1) = "商品"
                        .Key(2) = "見積No"
                        .Key(3) = ""
                        .LineCount = 2
                        If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(2, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef(""))
                        .AddHyoji(2, MakeCellDef("型番・規格"))
                        .AddHyoji(1, MakeCellDef("見積No"))
                        .AddHyoji(2, MakeCellDef("見積日"))
                        .AddHyoji(1, MakeCellDef("得意先ｺｰﾄﾞ"))
                        .AddHyoji(2, MakeCellDef("得意先略名"))
                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(2, MakeCellDef("倉庫"))
                        .AddHyoji(1, MakeCellDef("伝区"))
                        .AddHyoji(2, MakeCellDef("行No"))
                        .AddHyoji(1, MakeCellDef("原区"))
                        .AddHyoji(2, MakeCellDef("単区"))
                        .AddHyoji(1, MakeCellDef("重量"))
                        .AddHyoji(2, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("原単価"))
                        .AddHyoji(2, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("原価"))
                        .AddHyoji(2, MakeCellDef("金額"))
                        .AddHyoji(1, MakeCellDef("備考１"))
                        .AddHyoji(2, MakeCellDef("納入先名１"))
                        .AddHyoji(1, MakeCellDef("ケース"))
                        .AddHyoji(2, MakeCellDef("状況"))

                    End With
                Case "担当者別見積明細表(２行形式)"
                    With m_Joken
                        .JokenNm = "担当者別見積明細表(２行形式)"
                        .DesignSheetNm = "担当者別見積明細表２"
                        .PageRowCount = 60
                        .DataStartLine = 8
                        .Key(1) = "担当者"
                        .Key(2) = "得意先"
                        .Key(3) = ""
                        .LineCount = 2
                        If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(2, MakeCellDef("倉庫"))
                        .AddHyoji(1, MakeCellDef("得意先ｺｰﾄﾞ"))
                        .AddHyoji(2, MakeCellDef("得意先略名"))
                        .AddHyoji(1, MakeCellDef("見積No"))
                        .AddHyoji(2, MakeCellDef("見積日"))
                        .AddHyoji(1, MakeCellDef("伝区"))
                        .AddHyoji(2, MakeCellDef("行No"))
                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(2, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef(""))
                        .AddHyoji(2, MakeCellDef("型番・規格"))
                        .AddHyoji(1, MakeCellDef("原区"))
                        .AddHyoji(2, MakeCellDef("単区"))
                        .AddHyoji(1, MakeCellDef("重量"))
                        .AddHyoji(2, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("原単価"))
                        .AddHyoji(2, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("原価"))
                        .AddHyoji(2, MakeCellDef("金額"))
                        .AddHyoji(1, MakeCellDef("備考１"))
                        .AddHyoji(2, MakeCellDef("納入先名１"))
                        .AddHyoji(1, MakeCellDef("ケース"))
                        .AddHyoji(2, MakeCellDef("状況"))
                    End With
                Case "得意先別見積明細表(１行形式)"
                    With m_Joken
                        .JokenNm = "得意先別見積明細表(１行形式)"
                        .DesignSheetNm = "得意先別見積明細表１"
                        .PageRowCount = 60
                        .DataStartLine = 8
                        .Key(1) = "得意先"
                        .Key(2) = "見積No"
                        .Key(3) = ""
                        .LineCount = 1

                        If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If

                        ' One-line presets fill only Hyoji_1; Hyoji_2 stays empty from Initialize.
                        .AddHyoji(1, MakeCellDef("得意先ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("得意先略名"))
                        .AddHyoji(1, MakeCellDef("見積No"))
                        .AddHyoji(1, MakeCellDef("見積日"))
                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("型番・規格"))
                        .AddHyoji(1, MakeCellDef("単区"))
                        .AddHyoji(1, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("重量"))
                        .AddHyoji(1, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("金額"))
                        .AddHyoji(1, MakeCellDef("状況"))
                    End With
                Case "商品別見積明細表　(１行形式)"
                    With m_Joken
                        .JokenNm = "商品別見積明細表　(１行形式)"
                        .DesignSheetNm = "商品別見積明細表１"
                        .PageRowCount = 60
                        .DataStartLine = 8
                        .Key(1) = "商品"
                        .Key(2) = "見積No"
                        .Key(3) = ""
                        .LineCount = 1
                        If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("型番・規格"))
                        .AddHyoji(1, MakeCellDef("見積No"))
                        .AddHyoji(1, MakeCellDef("見積日"))
                        .AddHyoji(1, MakeCellDef("得意先ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("得意先略名"))
                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(1, MakeCellDef("単区"))
                        .AddHyoji(1, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("重量"))
                        .AddHyoji(1, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("金額"))
                        .AddHyoji(1, MakeCellDef("状況"))
                    End With
                Case "担当者別見積明細表(１行形式)"
                    With m_Joken
                        .JokenNm = "担当者別見積明細表(１行形式)"
                        .DesignSheetNm = "担当者別見積明細表１"
                        .PageRowCount = 60
                        .DataStartLine = 8
                        .Key(1) = "担当者"
                        .Key(2) = "得意先"
                        .Key(3) = ""
                        .LineCount = 1
                        If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(1, MakeCellDef("得意先ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("得意先略名"))
                        .AddHyoji(1, MakeCellDef("見積No"))
                        .AddHyoji(1, MakeCellDef("見積日"))
                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("型番・規格"))
                        .AddHyoji(1, MakeCellDef("単区"))
                        .AddHyoji(1, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("重量"))
                        .AddHyoji(1, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("金額"))
                        .AddHyoji(1, MakeCellDef("状況"))
                    End With
                ' The summary preset sets no display columns and leaves LineCount at 2;
                ' SyukeiGokei marks it, and a page holds 56 rows instead of 60.
                Case "見積合計表"
                    With m_Joken
                        .JokenNm = "見積合計表"
                        .DesignSheetNm = "見積合計表"
                        .PageRowCount = 56
                        .DataStartLine = 8
                        .Key(1) = "得意先"
                        .Key(2) = "商品"
                        .Key(3) = ""
                        If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        .SyukeiGokei = True
                    End With
                Case Else
                    PO_ErrMsg = "指定されたデフォルト条件はありません"
                    Exit Try
            End Select
            l_intRet = 0
        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
        SetDefaultJoken = l_intRet
    End Function

    ''' <summary>
    ''' Fills the three sort-key combos with the labels SetSortDef and MakeGokeiSQL recognise, so
    ''' the item text must stay identical to their Case strings. Combos 2 and 3 start with a blank
    ''' entry so those slots can be left empty; combo 1 has none, which keeps Key(1) set for
    ''' GetData's ORDER BY. '国内/海外' and '通貨' are offered only when gunyGAIKOKU_RIYO is Ari.
    ''' SelectedIndex 0 picks '見積日' in combo 1 and the blank in the others.
    ''' </summary>
    Public Sub SetSortCombo(ByRef PO_Combo1 As Ctl_GcColorCombo, ByRef PO_Combo2 As Ctl_GcColorCombo, ByRef PO_Combo3 As Ctl_GcColorCombo)
        Dim l_strErr As String = ""
        Try
            Dim l_Combo As Ctl_GcColorCombo
            Dim l_intLoop As Integer
            For l_intLoop = 1 To 3
                Select Case l_intLoop
                    Case 1
                        l_Combo = PO_Combo1
                    Case 2
                        l_Combo = PO_Combo2
                    Case Else
                        l_Combo = PO_Combo3
                End Select
                With l_Combo
                    ' Cleared first so repeated calls do not duplicate items.
                    .Items.Clear()
                    If l_intLoop <> 1 Then .AddList("", "")
                    .AddList("見積日", "見積日")
                    .AddList("得意先", "得意先")
                    .AddList("倉庫", "倉庫")
                    .AddList("商品", "商品")
                    .AddList("納入先", "納入先")
                    .AddList("見積No", "見積No")
                    .AddList("担当者", "担当者")
                    .AddList("状況", "状況")
                    .AddList("受注確度", "受注確度")
                    If gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
                        .AddList("国内/海外", "国内/海外")
                        .AddList("通貨", "通貨")
                    End If
                    .AddList("商品カナ名", "商品カナ名")
                    .AddList(gstrHIN_BNR1, gstrHIN_BNR1)
                    .AddList(gstrHIN_BNR2, gstrHIN_BNR2)
                    .AddList(gstrHIN_BNR3, gstrHIN_BNR3)
                    .AddList(gstrHIN_BNR4, gstrHIN_BNR4)
                    .AddList(gstrHIN_BNR5, gstrHIN_BNR5)
                    .AddList(gstrHIN_BNR6, gstrHIN_BNR6)
                    .AddList("得意先分類１", "得意先分類１")
                    .AddList("得意先分類２", "得意先分類２")
                    .AddList("得意先分類３", "得意先分類３")
                    .AddList("得意先分類４", "得意先分類４")
                    .AddList("得意先分類５", "得意先分類５")
                End With
            Next
            PO_Combo1.SelectedIndex = 0
            PO_Combo2.SelectedIndex = 0
            PO_Combo3.SelectedIndex = 0
        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            l_strErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Errors are shown here rather than returned, since this is a Sub.
            If l_strErr <> "" Then
                MessageBox.Show(l_strErr, "見積明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

#Region "出力データの取得"
    ''' <summary>
    ''' Runs the export query into PO_ds. Column expressions come from gusrFK12_ColSelect and sort
    ''' columns from gintFK12_SortCol and gstrFK12_SortType; the WHERE clause is MakeJokenSQL's. The
    ''' FROM clause is built here: it adds BK and JG joins and leaves out KZ and the ZeiKomi
    ''' condition on the DN join, so the ZEIDEN_FL exclusion for ZeiKomi off comes only from
    ''' MakeJokenSQL. Returns 0 or -255.
    ''' </summary>
    Public Function GetExportData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim l_sbSQL As New StringBuilder
        Dim l_intRtn As Integer = -255
        Try
            PO_ErrMsg = ""

            '選択項目をSQL送り用文字列に変換
            Dim l_str As String = ""
            Dim l_intLoop As Integer
            ' Joins every selected SqlColNm with ', '.
            For l_intLoop = 0 To UBound(gusrFK12_ColSelect)
                If l_str <> "" Then
                    l_str &= ", "
                End If
                l_str &= gusrFK12_ColSelect(l_intLoop).SqlColNm
            Next

            'SQL文作成
            l_sbSQL.AppendLine("SELECT DISTINCT ")
            ' B.MDATA_NO and B.LINE_NO are selected first and take part in DISTINCT, so two
            ' different detail lines are not merged even when all chosen columns match.
            l_sbSQL.AppendLine(" B.MDATA_NO, B.LINE_NO, ")
            l_sbSQL.AppendLine(l_str)
            l_sbSQL.AppendLine("FROM ")
            l_sbSQL.AppendLine("D01_MIT_HD AS H ")
            l_sbSQL.AppendLine("INNER JOIN D02_MIT_BD AS B ON  B.MDATA_NO = H.MDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            l_sbSQL.AppendLine("INNER JOIN M32_TOKSK AS TK ON  TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            l_sbSQL.AppendLine("INNER JOIN C06_DENKU AS DN ON  DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            l_sbSQL.AppendLine("LEFT JOIN M33_NOUNYUSAKI AS NN ON NN.NOUNYU_CD = H.NOUNYU_CD AND NN.KAISYA_CD = '" & gstrKaiCd & "' ")
            l_sbSQL.AppendLine("LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            l_sbSQL.AppendLine("LEFT JOIN M28_BUKA AS BK ON BK.BUKA_CD = H.BUKA_CD AND BK.KAISYA_CD = '" & gstrKaiCd & "' ")
            l_sbSQL.AppendLine("LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = H.JIGYOU_CD AND JG.KAISYA_CD = '" & gstrKaiCd & "' ")
            l_sbSQL.AppendLine("LEFT JOIN M62_HIN_SYU AS HNS ON  HNS.HIN_SYU_CD = B.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
            l_sbSQL.AppendLine("LEFT JOIN M50_SOUKO AS SO ON  SO.SOUKO_CD = B.SOUKO_CD AND SO.KAISYA_CD = '" & gstrKaiCd & "' ")
            l_sbSQL.AppendLine("LEFT JOIN M42_SIRSK AS SK ON  SK.SIRSK_CD = B.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' ")
            l_sbSQL.AppendLine("LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            For l_intLoop = 1 To 6
                l_sbSQL.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB" & CStr(l_intLoop) & " ON " & _
                             " HNB" & CStr(l_intLoop) & ".HIN_BNR_KBN = '" & CStr(l_intLoop) & "' AND " & _
                             " HNB" & CStr(l_intLoop) & ".HIN_BNR_CD = " & _
                             "HN.HIN_BNR_CD" & CStr(l_intLoop) & " AND HNB" & CStr(l_intLoop) & ".KAISYA_CD = '" & gstrKaiCd & "' ")
            Next

            For l_intLoop = 1 To 5
                l_sbSQL.AppendLine("LEFT JOIN M31_TOKSK_BNR AS TKB" & CStr(l_intLoop) & " ON " & _
                                    " TKB" & CStr(l_intLoop) & ".TOKSK_BNR_KBN = '" & CStr(l_intLoop) & "' AND " & _
                                    " TKB" & CStr(l_intLoop) & ".TOKSK_BNR_CD = " & _
                                    "TK.TOKSK_BNR_CD" & CStr(l_intLoop) & " AND TKB" & CStr(l_intLoop) & ".KAISYA_CD = '" & gstrKaiCd & "' ")
            Next
            l_sbSQL.AppendLine("LEFT JOIN M29_TANTO AS TokTN ON  TokTN.TAN_CD = TK.EIG_TNT_CD AND TokTN.KAISYA_CD = '" & gstrKaiCd & "' ")

            '条件SQLの作成
            l_sbSQL.AppendLine("WHERE " & MakeJokenSQL())

            l_sbSQL.AppendLine("H.KAISYA_CD = '" & gstrKaiCd & "' ")

            '並び順の指定

            l_sbSQL.AppendLine("ORDER BY ")

            'ソートの指定
            For l_intLoop = 0 To 2
                ' Each chosen sort column is followed by ', ' and B.MDATA_NO ASC closes the list,
                ' so zero to three sort columns all give valid SQL. Example: only 'H.TOKSK_CD'
                ' with 'ASC' gives ORDER BY H.TOKSK_CD ASC, B.MDATA_NO ASC , B.LINE_NO ASC.
                If Not (gintFK12_SortCol(l_intLoop) = "") Then
                    l_sbSQL.AppendLine(gintFK12_SortCol(l_intLoop) & " " & gstrFK12_SortType(l_intLoop) & ", ")
                End If
            Next
            l_sbSQL.AppendLine(" B.MDATA_NO ASC ")

            ' B.LINE_NO is added as the last tiebreaker unless one of the three sort columns
            ' already is B.LINE_NO.
            If Trim(gintFK12_SortCol(0)) <> "B.LINE_NO" And Trim(gintFK12_SortCol(1)) <> "B.LINE_NO" And Trim(gintFK12_SortCol(2)) <> "B.LINE_NO" Then
                l_sbSQL.AppendLine(" , B.LINE_NO ASC")
            End If


            '見積データ取得
            If gcnnMain.ExecuteAdapter(l_sbSQL.ToString, PO_ds) < 0 Then
                'hUserErrがエラーを表示しないため、ここで設定する
                PO_ErrMsg = "見積データの読み込みに失敗しました"
                ' Leaves the return value at -255 with the message set above.
                GoTo ExitPath
            End If

            l_intRtn = 0
        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

ExitPath:

        GetExportData = l_intRtn

    End Function
#End Region

End Module
