' Builds and runs the SQL behind a stock-movement report over D41_NYUSYU_HD and D42_NYUSYU_BD, and
' keeps the report's settings in the Joken structure held in m_Joken. m_Joken is filled first,
' either by SetDefaultJoken from a named preset or by SetUserJoken from conditions saved in
' C15_UNYO. GetData, GetGokeiData and GetExportData then read it, taking the WHERE body from
' MakeJokenSQL and, for the first two, the joins from MakeJoinTblSQL. GetData records in m_Joken
' which result columns each sort level maps to, while GetGokeiData sums by up to three keys and
' lets SetOtherValue insert subtotal and grand-total rows into the result. SaveUserJoken writes
' the same settings back to C15_UNYO as one row per setting. The Integer functions return 0 on
' success and -255 on failure, with messages passed back through PO_ErrMsg; SetUserJoken can also
' return 15.
Option Explicit On
Imports System.Text

Module MovementReportModule

    '条件
    Public Structure Joken
        ''' <summary>
        ''' Date bounds for H.IN_YMD and H.OUT_YMD. MakeJokenSQL adds a bound only when the string
        ''' is non-empty, so "" on either side leaves that side of the range open.
        ''' </summary>
        Public InYmdFr As String
        Public InYmdTo As String
        Public OutYmdFr As String
        Public OutYmdTo As String

        Public ColNm_Key1 As String      '並べ替えキー1カラム名
        Public ColNm_Key1Rm As String      '並べ替えキー1カラム名
        Public Key1RmTitle As String    '並べ替えキー1名称
        ''' <summary>
        ''' GetData fills these for sort levels 1 to 3 with the result column that holds each
        ''' level's code, and gives a level with no key "". Index 0 is never written there.
        ''' ColNm_KeyRm holds the matching name column, which for date, number and lot keys is the
        ''' same column as the code.
        ''' </summary>
        Public ColNm_Key() As String  'ｸﾞﾙｰﾌﾟｷｰカラム名
        Public ColNm_KeyRm() As String
        ''' <summary>
        ''' Set True by GetData for the date sort keys (入庫日, 出庫日, 伝票日付); Initialize is what resets
        ''' all four entries to False.
        ''' </summary>
        Public ColNm_KeyIsDate() As Boolean ' 日付型かを示すフラグ配列
        Public JokenNm As String    '抽出条件名
        ''' <summary>
        ''' Sort and grouping keys by level, used at indexes 1 to 3 only. Each value must equal one
        ''' of the Case labels in GetData and MakeGoukeiSQL, which are the texts SetSortCombo loads
        ''' into the combos; "" switches the level off.
        ''' </summary>
        Public Key() As String
        ''' <summary>
        ''' Four flags, saved and loaded as GokeiOn0 to GokeiOn3; Initialize starts them as True,
        ''' True, False, False.
        ''' </summary>
        Public GokeiOn() As Boolean     '表示時に最後に合計行を表示するかどうか
        Public SyukeiGokei As Boolean   '0:明細 1:合計
        ''' <summary>
        ''' GetData's column trimming reads this. With 1 it trims by the first row alone and empties
        ''' SecondRowCells; otherwise it trims the first and second rows in pairs.
        ''' </summary>
        Public LineCount As Integer     '1:1行表示 2:2行表示
        ''' <summary>
        ''' Cells per printed row, kept in display order. AddDisplayColumn keeps each cell's
        ''' Position.X equal to its index in the list, and SaveUserJoken stores only each cell's ID.
        ''' </summary>
        Public FirstRowCells As List(Of CellDef)
        Public SecondRowCells As List(Of CellDef)

        ''' <summary>
        ''' Filter values from here on are held as strings, and MakeJokenSQL treats "" as no filter.
        ''' It quotes text and code values and sends the numeric ones (weights, counts, prices,
        ''' amounts, lot sequence, mark) through ToSqlNumber. The _Like fields become case-folded
        ''' contains-matches.
        ''' </summary>
        Public DenNoFr As String        '伝票No
        Public DenNoTo As String
        Public SyoriKbn As String       '処理区分
        Public SyuSoukoCd As String     '出庫倉庫
        Public NyuSoukoCd As String     '入庫倉庫
        Public JigyouCd As String       '事業所
        Public BukaCd As String         '部課
        Public TanCd As String          '担当者
        Public IdoSoukoCd As String     '移動中倉庫
        Public Tekiyou_Like As String   '摘要
        Public InpmanCd As String       '入力者
        Public ChgYmdFr As String       '更新日時
        Public ChgYmdTo As String
        Public DenkuCd As String        '伝区
        Public HinCdFr As String        '商品
        Public Hinmei_Like As String    '品名
        Public HinNm2_Like As String    '型番・規格
        Public SellByYmdFr As String    '賞味期限
        Public SellByYmdTo As String
        Public IriSurFr As String       '入数
        Public IriSurTo As String
        Public CaseSurFr As String      'ケース
        Public CaseSurTo As String
        Public HinSyuCd As String       '商品種別
        Public JurFr As String          '重量
        Public JurTo As String
        Public SurFr As String          '数量From
        Public SurTo As String          '数量To
        Public TankaFr As String        '単価From
        Public TankaTo As String
        Public KinFr As String          '金額From
        Public KinTo As String
        Public JyuNoFr As String        '受注No-行No
        Public JyuNoTo As String
        Public LotNoFr As String        'LotNo
        Public LotNoTo As String
        Public LotRenbanFr As String    'Lot連番
        Public LotRenbanTo As String
        Public Bikou_Like As String     '備考
        Public Mark As String           'マーク
        Public HinKbn1 As String        '商品区分１
        Public HinKbn2 As String        '商品区分２
        Public HinKbn3 As String        '商品区分３
        Public HinKbn4 As String        '商品区分４
        Public HinKbn5 As String        '商品区分５
        Public HinBnrCd1 As String      '商品分類１
        Public HinBnrCd2 As String      '商品分類２
        Public HinBnrCd3 As String      '商品分類３
        Public HinBnrCd4 As String      '商品分類４
        Public HinBnrCd5 As String      '商品分類５
        Public HinBnrCd6 As String      '商品分類６
        Public KaiPage As Boolean       '並べ替えキー1が変わったら改ページ
        Public DesignSheetNm As String  '出力するデザインシート名
        Public PageRowCount As Integer  '１ページの行数
        Public DataStartLine As Integer 'データ開始行

        '----------------------------------------------
        '条件を初期状態にセット
        '----------------------------------------------
        Public Sub Initialize()
            ' Must run before any other use, because a fresh Joken has its arrays and lists set to
            ' Nothing and GetData, AddDisplayColumn and SaveUserJoken dereference them.
            ' SetUserJoken and SetDefaultJoken both call it first, so every field they do not load
            ' falls back to the values set here.
            InYmdFr = "" : InYmdTo = ""
            OutYmdFr = "" : OutYmdTo = ""

            ' Four slots let levels 1 to 3 be addressed by their own number. Slot 0 of Key and of
            ' the column-name arrays stays "" and is skipped by the save, load and SQL loops.
            ColNm_Key = {"", "", "", ""}
            ColNm_KeyRm = {"", "", "", ""}
            ColNm_KeyIsDate = New Boolean(3) {}
            JokenNm = ""
            Key = {"", "", "", ""}

            GokeiOn = {True, True, False, False}
            SyukeiGokei = False     '明細
            LineCount = 2           '明細は2行
            FirstRowCells = New List(Of CellDef)
            SecondRowCells = New List(Of CellDef)

            DenNoFr = ""
            DenNoTo = ""
            SyoriKbn = ""
            SyuSoukoCd = ""
            NyuSoukoCd = ""
            JigyouCd = ""
            BukaCd = ""
            TanCd = ""
            IdoSoukoCd = ""
            Tekiyou_Like = ""
            InpmanCd = ""
            ChgYmdFr = ""
            ChgYmdTo = ""
            DenkuCd = ""
            HinCdFr = ""
            Hinmei_Like = ""
            HinNm2_Like = ""
            SellByYmdFr = ""
            SellByYmdTo = ""
            IriSurFr = ""
            IriSurTo = ""
            CaseSurFr = ""
            CaseSurTo = ""
            HinSyuCd = ""
            JurFr = ""
            JurTo = ""
            SurFr = ""
            SurTo = ""
            TankaFr = ""
            TankaTo = ""
            KinFr = ""
            KinTo = ""
            JyuNoFr = ""
            JyuNoTo = ""
            LotNoFr = ""
            LotNoTo = ""
            LotRenbanFr = ""
            LotRenbanTo = ""
            Bikou_Like = ""
            Mark = ""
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
            KaiPage = False             '並べ替え1が変わっても改ページしない
            DesignSheetNm = ""
            PageRowCount = 60
            DataStartLine = 8
        End Sub
        ''' <summary>
        ''' Appends a cell to the second row when PI_hyojiNo is 2, and to the first row for any
        ''' other value. PI_cellDef is a structure passed ByVal, so Position is set on the local
        ''' copy that then goes into the list. X becomes the cell's index in its row and Y the row
        ''' (0 or 1). Adding 伝票No to row 1, then 処理区分 to row 2, then 商品ｺｰﾄﾞ to row 1 gives positions
        ''' (0,0), (0,1) and (1,0).
        ''' </summary>
        Public Sub AddDisplayColumn(ByVal PI_hyojiNo As Integer, ByVal PI_cellDef As CellDef)
            If PI_hyojiNo = 2 Then
                PI_cellDef.Position.X = SecondRowCells.Count
                PI_cellDef.Position.Y = 1
                SecondRowCells.Add(PI_cellDef)
            Else
                PI_cellDef.Position.X = FirstRowCells.Count
                PI_cellDef.Position.Y = 0
                FirstRowCells.Add(PI_cellDef)
            End If
        End Sub
    End Structure

    '集計
    Public Structure GoukeiStruct
        ''' <summary>
        ''' Code and name of the group this accumulator currently covers. SetOtherValue compares
        ''' each incoming row against these to detect a group change.
        ''' </summary>
        Public Key1Cd As String
        Public Key1Nm As String
        Public Key2Cd As String
        Public Key2Nm As String
        Public Key3Cd As String
        Public Key3Nm As String
        Public JurNyu As Decimal
        Public JurSyu As Decimal
        Public SurNyu As Decimal
        Public KinNyu As Decimal
        Public SurSyu As Decimal
        Public KinSyu As Decimal
        ''' <summary>
        ''' Starts a new group: stores the given keys (default "") and clears the four quantity and
        ''' amount totals. Calling it with fewer arguments leaves the lower key levels as "".
        ''' </summary>
        Public Sub Initialize(Optional PI_Key1Cd As String = "", Optional PI_Key1Nm As String = "", Optional PI_Key2Cd As String = "", Optional PI_Key2Nm As String = "", Optional PI_Key3Cd As String = "", Optional PI_Key3Nm As String = "")
            Key1Cd = PI_Key1Cd
            Key1Nm = PI_Key1Nm
            Key2Cd = PI_Key2Cd
            Key2Nm = PI_Key2Nm
            Key3Cd = PI_Key3Cd
            Key3Nm = PI_Key3Nm
            SurNyu = 0
            KinNyu = 0
            SurSyu = 0
            KinSyu = 0
        End Sub
        ''' <summary>
        ''' Adds one result row's SUR_NYU, TARGET_KIN_NYU, SUR_SYU and TARGET_KIN_SYU to the running
        ''' totals. The row must carry those four columns, as rows from MakeGoukeiSQL do. CDec
        ''' raises an exception for a value it cannot convert, and SetOtherValue's Catch then
        ''' reports it.
        ''' </summary>
        Public Sub SetValueFromDataRow(ByRef PI_DataRow As DataRow)
            SurNyu += CDec(PI_DataRow("SUR_NYU"))
            KinNyu += CDec(PI_DataRow("TARGET_KIN_NYU"))
            SurSyu += CDec(PI_DataRow("SUR_SYU"))
            KinSyu += CDec(PI_DataRow("TARGET_KIN_SYU"))
        End Sub
        ''' <summary>
        ''' Writes the totals into PO_DataRow as a subtotal row. KEY_KEI_FL 1 marks the row, all six
        ''' key columns are copied, and the name at level PI_KeyNo is replaced by "計". For PI_KeyNo
        ''' 2 after Initialize("A", "WA", "B01", "PB"), the key columns read A, WA, B01, 計, "", "".
        ''' A PI_KeyNo outside 1 to 3 leaves all names as stored.
        ''' </summary>
        Public Sub SetDataRow(ByVal PI_KeyNo As Integer, ByRef PO_DataRow As DataRow)
            '売上合計DataRowデータ設定
            PO_DataRow("KEY_KEI_FL") = 1    '合計行はtrue
            PO_DataRow("KEY1_CD") = Key1Cd
            PO_DataRow("KEY1_NM") = Key1Nm
            PO_DataRow("KEY2_CD") = Key2Cd
            PO_DataRow("KEY2_NM") = Key2Nm
            PO_DataRow("KEY3_CD") = Key3Cd
            PO_DataRow("KEY3_NM") = Key3Nm
            Select Case PI_KeyNo
                Case 1
                    PO_DataRow("KEY1_NM") = "計"
                Case 2
                    PO_DataRow("KEY2_NM") = "計"
                Case 3
                    PO_DataRow("KEY3_NM") = "計"
            End Select
            PO_DataRow("SUR_NYU") = SurNyu
            PO_DataRow("TARGET_KIN_NYU") = KinNyu
            PO_DataRow("SUR_SYU") = SurSyu
            PO_DataRow("TARGET_KIN_SYU") = KinSyu
        End Sub
    End Structure

    ''' <summary>
    ''' Describes one report cell: the result column it shows (fieldNm), its heading (JapaneseName),
    ''' its layout kind, its width and its output format. MakeCellDef builds these from an item ID,
    ''' and the ID alone is what gets saved.
    ''' </summary>
    Public Structure CellDef
        ''' <summary>
        ''' Grid slot of the cell: X is the column index in its row and Y is the row (0 first, 1
        ''' second). AddDisplayColumn overwrites it on every add.
        ''' </summary>
        Public Position As Point
        Public ID As String
        Public JapaneseName As String
        ''' <summary>
        ''' Name of a column in GetData's SELECT list, such as DEN_NO or SOUKO_RM_NYU. MakeCellDef
        ''' leaves it "" for an empty or unknown ID.
        ''' </summary>
        Public fieldNm As String
        Public cellType As enmCellType
        Public cellWidth As Integer
        Public format As enmOutFormat
        ''' <summary>
        ''' Defaults are left-aligned text, width 50, no formatting and a single half-width space as
        ''' heading. MakeCellDef changes only what each item needs.
        ''' </summary>
        Public Sub Initialize()
            Position = New Point(0, 0) 'X,Y座標
            ID = ""
            JapaneseName = " "
            fieldNm = ""
            cellType = enmCellType.LeftTxt
            cellWidth = 50
            format = enmOutFormat.none
        End Sub
    End Structure
    Public Enum enmCellType
        LeftTxt
        RightTxt
        CenterTxt
        Quantity
        Count
        UnitPrice
        Amount
    End Enum

    Public Enum enmOutFormat
        none '取得時の形式で出力
        day '99日に変える
    End Enum

    '----------------------------------------------
    'データ読み込み
    '----------------------------------------------
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' Loads the detail rows for the report into PO_ds. It first trims trailing blank display
        ' columns, then builds SELECT, FROM and WHERE from the shared helpers. It then builds
        ' ORDER BY from Key(1..3), recording in m_Joken which result columns each level uses. ret
        ' stays -255 unless the read succeeds.
        Dim sb As StringBuilder = New StringBuilder
        Dim ret As Integer = -255
        Try
            PO_ErrMsg = ""
            Dim i As Integer
            ' Walks the display columns from the last one backwards and drops each one whose
            ' heading is "", stopping at the first non-empty heading; earlier columns are never
            ' touched. MakeCellDef gives an empty ID a full-width space as its heading, so
            ' deliberate blank placeholders count as non-empty and survive.
            If m_Joken.FirstRowCells.Count > 0 Then
                For i = m_Joken.FirstRowCells.Count - 1 To 0 Step -1
                    ' One-line layout: only the first row is tested, and each removal also empties
                    ' SecondRowCells.
                    If m_Joken.LineCount = 1 Then
                        If m_Joken.FirstRowCells(i).JapaneseName <> "" Then
                            Exit For
                        End If
                        m_Joken.FirstRowCells.RemoveAt(i)
                        m_Joken.SecondRowCells.Clear()

                    Else
                        ' Two-line layout: a column position is removed only when both the
                        ' first-row and the second-row cell at that index have empty headings,
                        ' which keeps the two lists the same length. SecondRowCells is indexed
                        ' with the same i, so it must hold at least as many cells as
                        ' FirstRowCells.
                        If m_Joken.FirstRowCells(i).JapaneseName <> "" Or m_Joken.SecondRowCells(i).JapaneseName <> "" Then
                            Exit For
                        End If
                        m_Joken.FirstRowCells.RemoveAt(i)
                        m_Joken.SecondRowCells.RemoveAt(i)

                    End If
                Next
            End If


            ' Detail columns. The aliases here are the fieldNm values MakeCellDef points at and
            ' the ColNm_Key values set below, so renaming an alias means changing those too.
            ' Nullable master lookups are wrapped in ISNULL(..., ' ').
            sb.AppendLine("SELECT ")
            sb.AppendLine(" H.DATA_NO, H.DEN_NO, H.DEN_YMD, ")
            sb.AppendLine(" H.IN_YMD, H.OUT_YMD, ")
            sb.AppendLine(" H.TAN_CD, ")
            sb.AppendLine(" H.IDOSOUKO_CD, ")
            sb.AppendLine(" ISNULL(SO_IDO.SOUKO_RM, ' ') AS SOUKO_RM_IDO,")
            ' A header whose DENKU_CD is '714' (在庫振替 in SYORI_KBN_NM) takes its warehouse from the
            ' detail line. A line with B.DENKU_CD '711' fills the incoming side, a line with '712'
            ' fills the outgoing side, and the other side shows ' '. Every other header takes
            ' NYUSOUKO_CD and SYUSOUKO_CD from H. The warehouse name columns below follow the same
            ' split and read SO_MEI, which is joined on B.SOUKO_CD, for '714'.
            sb.AppendLine(" CASE H.DENKU_CD WHEN '714' THEN  ")
            sb.AppendLine("  (CASE B.DENKU_CD WHEN '711' THEN B.SOUKO_CD ELSE ' ' END) ")
            sb.AppendLine(" ELSE   ")

            sb.AppendLine(" H.NYUSOUKO_CD END AS NYUSOUKO_CD, ")
            sb.AppendLine(" ")
            sb.AppendLine(" CASE H.DENKU_CD WHEN '714' THEN  ")
            sb.AppendLine("  (CASE B.DENKU_CD WHEN '712' THEN B.SOUKO_CD ELSE ' ' END) ")
            sb.AppendLine(" ELSE   ")
            sb.AppendLine(" H.SYUSOUKO_CD END AS SYUSOUKO_CD, ")
            sb.AppendLine(" CASE H.DENKU_CD WHEN '714' THEN  ")
            sb.AppendLine("  (CASE B.DENKU_CD WHEN '711' THEN ISNULL(SO_MEI.SOUKO_RM, ' ') ELSE ' ' END) ")
            sb.AppendLine(" ELSE   ")
            sb.AppendLine(" ISNULL(SO_NYU.SOUKO_RM, ' ') END AS SOUKO_RM_NYU, ")
            sb.AppendLine("  CASE H.DENKU_CD WHEN '714' THEN  ")
            sb.AppendLine("  (CASE B.DENKU_CD WHEN '712' THEN ISNULL(SO_MEI.SOUKO_RM, ' ') ELSE ' ' END) ")
            sb.AppendLine(" ELSE   ")
            sb.AppendLine(" ISNULL(SO_SYU.SOUKO_RM, ' ') END AS SOUKO_RM_SYU, ")
            sb.AppendLine(" H.DENKU_CD AS SYORI_KBN_CD, ")
            ' Label for the header's DENKU_CD; codes not listed yield ''. Ordering by 処理区分 sorts
            ' on the code SYORI_KBN_CD, not on this label.
            sb.AppendLine(" CASE H.DENKU_CD WHEN '710' THEN '倉庫間移動' WHEN '711' THEN '入庫処理' WHEN '712' THEN '出庫処理' WHEN '714' THEN '在庫振替' WHEN '713' THEN '棚卸処理' ELSE '' END AS SYORI_KBN_NM, ")
            sb.AppendLine(" H.DENKU_CD, ")
            sb.AppendLine(" H.TEKI_NM1, H.TEKI_NM2, ")
            sb.AppendLine(" DN.DENKU_RM, ")
            sb.AppendLine(" B.LINE_NO, B.JYU_NO, B.HIN_CD, B.HIN_NM1, B.KIKAKU, ")
            sb.AppendLine(" B.LOT_NO, ")
            ' A lot sequence of 0 is shown as an empty string rather than 0; other values become
            ' text of up to 12 characters.
            sb.AppendLine(" (CASE B.LOT_RENBAN WHEN 0 THEN '' ELSE CONVERT(VARCHAR(12), B.LOT_RENBAN) END) AS LOT_RENBAN, ")
            ' Lines whose HIN_CD is 'ZEIKIN' show no G_TANKA_FL, but the TANKA column below still
            ' reads the stored flag.
            sb.AppendLine(" (CASE B.HIN_CD  WHEN 'ZEIKIN' THEN ''  ELSE   B.G_TANKA_FL END ) AS G_TANKA_FL,")
            sb.AppendLine(" B.JUR, ")
            sb.AppendLine(" B.SELL_BY_YMD, B.IRI_SUR, B.CASE_SUR, ")
            sb.AppendLine(" B.SUR, B.TANI_NM, ")


            ' When the line's G_TANKA_FL is 'K', the price shown is TANKA_JUR; otherwise it is
            ' TANKA.
            sb.AppendLine(" (CASE B.G_TANKA_FL ")
            sb.AppendLine("    WHEN 'K' THEN B.TANKA_JUR ")
            sb.AppendLine("    ELSE B.TANKA ")
            sb.AppendLine("  END) AS TANKA, ")
            sb.AppendLine(" B.KIN, ")
            sb.AppendLine(" B.BIKOU, B.BIKOU2,")
            sb.AppendLine(" (CASE B.CHECK_MK WHEN 1 THEN '○' ELSE '' END) AS CHECK_MK, ")
            ' Style 111 renders the date as yyyy/mm/dd text and drops the time.
            sb.AppendLine(" CONVERT(VARCHAR,B.CHG_YMD,111) AS CHG_YMD, ")

            ' Splits each line into incoming and outgoing by B.DENKU_CD: '710' and '711' count as
            ' incoming, and every code except '711' counts as outgoing. A '710' line with SUR 5
            ' gives SUR_NYU 5 and SUR_SYU 5, a '711' line gives 5 and 0, and a '712' line gives 0
            ' and 5. The JUR pair follows the same rule.
            sb.AppendLine(" (CASE B.DENKU_CD WHEN '710' THEN B.SUR WHEN '711' THEN B.SUR ELSE 0 END) AS SUR_NYU, ")
            sb.AppendLine(" (CASE B.DENKU_CD WHEN '710' THEN B.JUR WHEN '711' THEN B.JUR ELSE 0 END) AS JUR_NYU, ")
            sb.AppendLine(" (CASE B.DENKU_CD WHEN '711' THEN 0 ELSE B.SUR END) AS SUR_SYU, ")
            sb.AppendLine(" (CASE B.DENKU_CD WHEN '711' THEN 0 ELSE B.JUR END) AS JUR_SYU, ")

            ' Joins the order number and the order line from JB with a three-digit zero pad, so
            ' JYU_NO 'A100' with JB.LINE_NO 5 gives 'A100-005'. With no JB match the line part
            ' becomes '', and RIGHT('000' + '', 3) gives 'A100-000'. A blank JYU_NO gives ''.
            sb.AppendLine(" (CASE WHEN B.JYU_NO <> '' THEN B.JYU_NO + '-' + RIGHT('000' + IsNull(CONVERT(VARCHAR(3), JB.LINE_NO), '') , 3) ELSE '' END) AS JYU_NO_LINE_NO, ")

            sb.AppendLine(" ISNULL(TN.TAN_RM, ' ') AS TAN_RM,")
            sb.AppendLine(" ISNULL(HN.HIN_KM, ' ') AS HIN_KM,")
            sb.AppendLine(" ISNULL(HN.HIN_RM, ' ') AS HIN_RM,")
            sb.AppendLine(" ISNULL(HN.JUR_TANI_NM, ' ') AS JUR_TANI_NM,")
            sb.AppendLine(" ISNULL(HNS.HIN_SYU_RM, ' ') AS HIN_SYU_RM, ")

            sb.AppendLine(" ISNULL(HN.HIN_BNR_CD1, ' ') AS HIN_BNR_CD1, ")
            sb.AppendLine(" ISNULL(HNB1.HIN_BNR_NM, ' ') AS HIN_BNR_NM1 ")

            sb.AppendLine(" ,ISNULL(HN.HIN_BNR_CD2, ' ') AS HIN_BNR_CD2 ")
            sb.AppendLine(" ,ISNULL(HNB2.HIN_BNR_NM, ' ') AS HIN_BNR_NM2 ")

            sb.AppendLine(" ,ISNULL(HN.HIN_BNR_CD3, ' ') AS HIN_BNR_CD3 ")
            sb.AppendLine(" ,ISNULL(HNB3.HIN_BNR_NM, ' ') AS HIN_BNR_NM3 ")

            sb.AppendLine(" ,ISNULL(HN.HIN_BNR_CD4, ' ') AS HIN_BNR_CD4 ")
            sb.AppendLine(" ,ISNULL(HNB4.HIN_BNR_NM, ' ') AS HIN_BNR_NM4 ")

            sb.AppendLine(" ,ISNULL(HN.HIN_BNR_CD5, ' ') AS HIN_BNR_CD5 ")
            sb.AppendLine(" ,ISNULL(HNB5.HIN_BNR_NM, ' ') AS HIN_BNR_NM5 ")

            sb.AppendLine(" ,ISNULL(HN.HIN_BNR_CD6, ' ') AS HIN_BNR_CD6 ")
            sb.AppendLine(" ,ISNULL(HNB6.HIN_BNR_NM, ' ') AS HIN_BNR_NM6 ")


            sb.AppendLine("FROM ")
            '共通テーブル部分の作成
            sb.Append(MakeJoinTblSQL)

            ' MakeJokenSQL returns conditions that each end in AND, so the company condition on
            ' the next line must follow to close the last one; it also limits the query to
            ' gstrKaiCd.
            sb.AppendLine("WHERE " + MakeJokenSQL)
            sb.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' ORDER BY is built level by level from Key(1) to Key(3), with a comma written before
            ' every level except the first. Key(1) is therefore expected to be non-empty, and
            ' SetSortCombo supports this by giving the first combo no blank entry.
            sb.Append("ORDER BY ")

            For i = 1 To 3
                Select Case m_Joken.Key(i)
                    ' An empty level clears its recorded column names, so any reader of ColNm_Key
                    ' sees no grouping at that level.
                    Case ""
                        m_Joken.ColNm_Key(i) = ""
                        m_Joken.ColNm_KeyRm(i) = ""

                    Case Else
                        If i <> 1 Then
                            sb.Append(", ")
                        End If
                        ' Case labels are matched top to bottom. If one of the runtime gstrHIN_BNR
                        ' labels equals a fixed label above it, the fixed label wins.
                        Select Case m_Joken.Key(i)
                            Case "出庫倉庫"
                                ' Repeats the SYUSOUKO_CD CASE from the SELECT so that the sort
                                ' follows the same warehouse that is displayed, including the
                                ' '714' line-level rule.
                                sb.AppendLine(" CASE H.DENKU_CD WHEN '714' THEN  ")
                                sb.AppendLine("  (CASE B.DENKU_CD WHEN '712' THEN B.SOUKO_CD ELSE ' ' END) ")
                                sb.AppendLine(" ELSE   ")
                                sb.AppendLine(" H.SYUSOUKO_CD END ASC ")
                                m_Joken.ColNm_Key(i) = "SYUSOUKO_CD"
                                m_Joken.ColNm_KeyRm(i) = "SOUKO_RM_SYU"
                            Case "入庫倉庫"
                                sb.AppendLine(" CASE H.DENKU_CD WHEN '714' THEN  ")
                                sb.AppendLine("  (CASE B.DENKU_CD WHEN '711' THEN B.SOUKO_CD ELSE ' ' END) ")
                                sb.AppendLine(" ELSE   ")
                                sb.AppendLine(" H.NYUSOUKO_CD END ASC ")
                                m_Joken.ColNm_Key(i) = "NYUSOUKO_CD"
                                m_Joken.ColNm_KeyRm(i) = "SOUKO_RM_NYU"
                            Case "商品"
                                sb.Append("B.HIN_CD ASC ")
                                m_Joken.ColNm_Key(i) = "HIN_CD"
                                m_Joken.ColNm_KeyRm(i) = "HIN_RM"
                            ' Date keys record the same column as both code and name, and raise
                            ' ColNm_KeyIsDate for the level.
                            Case "入庫日"
                                sb.Append("H.IN_YMD ASC ")
                                m_Joken.ColNm_Key(i) = "IN_YMD"
                                m_Joken.ColNm_KeyRm(i) = "IN_YMD" '空白
                                m_Joken.ColNm_KeyIsDate(i) = True
                            Case "出庫日"
                                sb.Append("H.OUT_YMD ASC ")
                                m_Joken.ColNm_Key(i) = "OUT_YMD"
                                m_Joken.ColNm_KeyRm(i) = "OUT_YMD" '空白
                                m_Joken.ColNm_KeyIsDate(i) = True
                            Case "伝票日付"
                                sb.Append("H.DEN_YMD ASC ")
                                m_Joken.ColNm_Key(i) = "DEN_YMD"
                                m_Joken.ColNm_KeyRm(i) = "DEN_YMD" '空白
                                m_Joken.ColNm_KeyIsDate(i) = True
                            Case "伝票No"
                                sb.Append("H.DEN_NO ASC ")
                                m_Joken.ColNm_Key(i) = "DEN_NO"
                                m_Joken.ColNm_KeyRm(i) = "DEN_NO" '空白

                            ' Sorts on the SELECT alias SYORI_KBN_CD, which is the header's
                            ' DENKU_CD, and records SYORI_KBN_NM as the name column.
                            Case "処理区分"
                                sb.Append("SYORI_KBN_CD ASC ")
                                m_Joken.ColNm_Key(i) = "SYORI_KBN_CD"
                                m_Joken.ColNm_KeyRm(i) = "SYORI_KBN_NM"

                            Case "伝区"
                                sb.Append("DN.DENKU_RM ASC ")
                                m_Joken.ColNm_Key(i) = "DENKU_RM"
                                m_Joken.ColNm_KeyRm(i) = "DENKU_RM"

                            Case "LotNo"
                                sb.Append("B.LOT_NO ASC ")
                                m_Joken.ColNm_Key(i) = "LOT_NO"
                                m_Joken.ColNm_KeyRm(i) = "LOT_NO" '空白

                            Case "Lot連番"
                                sb.Append("B.LOT_RENBAN ASC ")
                                m_Joken.ColNm_Key(i) = "LOT_RENBAN"
                                m_Joken.ColNm_KeyRm(i) = "LOT_RENBAN" '空白

                            Case "商品カナ名"
                                sb.Append("HN.HIN_KM ASC ")
                                m_Joken.ColNm_Key(i) = "HIN_KM"
                                m_Joken.ColNm_KeyRm(i) = "HIN_KM" '空白

                            Case gstrHIN_BNR1
                                sb.Append("HN.HIN_BNR_CD1 ASC ")
                                m_Joken.ColNm_Key(i) = "HIN_BNR_CD1"
                                m_Joken.ColNm_KeyRm(i) = "HIN_BNR_NM1"

                            Case gstrHIN_BNR2
                                sb.Append("HN.HIN_BNR_CD2 ASC ")
                                m_Joken.ColNm_Key(i) = "HIN_BNR_CD2"
                                m_Joken.ColNm_KeyRm(i) = "HIN_BNR_NM2"

                            Case gstrHIN_BNR3
                                sb.Append("HN.HIN_BNR_CD3 ASC ")
                                m_Joken.ColNm_Key(i) = "HIN_BNR_CD3"
                                m_Joken.ColNm_KeyRm(i) = "HIN_BNR_NM3"

                            Case gstrHIN_BNR4
                                sb.Append("HN.HIN_BNR_CD4 ASC ")
                                m_Joken.ColNm_Key(i) = "HIN_BNR_CD4"
                                m_Joken.ColNm_KeyRm(i) = "HIN_BNR_NM4"

                            Case gstrHIN_BNR5
                                sb.Append("HN.HIN_BNR_CD5 ASC ")
                                m_Joken.ColNm_Key(i) = "HIN_BNR_CD5"
                                m_Joken.ColNm_KeyRm(i) = "HIN_BNR_NM5"

                            Case gstrHIN_BNR6
                                sb.Append("HN.HIN_BNR_CD6 ASC ")
                                m_Joken.ColNm_Key(i) = "HIN_BNR_CD6"
                                m_Joken.ColNm_KeyRm(i) = "HIN_BNR_NM6"
                        End Select
                End Select
            Next
            ' H.DATA_NO and then B.LINE_NO follow the chosen keys, so rows with equal keys come
            ' out in slip and line order and the result is fully ordered.
            sb.AppendLine(", H.DATA_NO ASC, B.LINE_NO ASC ")

            ' A negative result from ExecuteAdapter is treated as a failed read, and ret stays
            ' -255.
            If gcnnMain.ExecuteAdapter(sb.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "入出庫データの読み込みに失敗しました"
            Else
                ret = 0
            End If

        Catch ex As Exception
            ' Frame 0 of a stack trace taken here is this method, so the message ends with the
            ' declaring type and the method name. Every Catch in this module uses the same
            ' pattern.
            Dim sf As System.Diagnostics.StackFrame
            sf = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Builds the shared WHERE body from m_Joken. Every fragment, the fixed first one included,
    ''' ends in 'AND ', so the caller must append one more condition; all three queries here append
    ''' H.KAISYA_CD. Empty settings add nothing, so when every filter is blank only the first
    ''' fragment remains.
    ''' </summary>
    Public Function MakeJokenSQL() As String
        Dim sb As StringBuilder = New StringBuilder
        With m_Joken
            ' This condition is always present, so the WHERE clause is never empty; lines with
            ' B.DENKU_CD '790' are left out of every query built here.
            sb.AppendLine("B.DENKU_CD <> '790' AND ") '棚卸終了除外

            ' Range bounds are inclusive (>= and <=) and compared as quoted values after
            ' Com06_ForSql; either side may be set alone.
            If .InYmdFr <> "" Then
                sb.AppendLine("H.IN_YMD >= '" & Com06_ForSql(.InYmdFr, False) & "' AND ")
            End If
            If .InYmdTo <> "" Then
                sb.AppendLine("H.IN_YMD <= '" & Com06_ForSql(.InYmdTo, False) & "' AND ")
            End If
            If .OutYmdFr <> "" Then
                sb.AppendLine("H.OUT_YMD >= '" & Com06_ForSql(.OutYmdFr, False) & "' AND ")
            End If
            If .OutYmdTo <> "" Then
                sb.AppendLine("H.OUT_YMD <= '" & Com06_ForSql(.OutYmdTo, False) & "' AND ")
            End If

            If .DenNoFr <> "" Then
                sb.AppendLine("H.DEN_NO >= '" & Com06_ForSql(.DenNoFr, False) & "' AND ")
            End If
            If .DenNoTo <> "" Then
                sb.AppendLine("H.DEN_NO <= '" & Com06_ForSql(.DenNoTo, False) & "' AND ")
            End If
            ' SyoriKbn and DenkuCd are tested after Trim, so a value made only of spaces counts as
            ' no filter. SyoriKbn filters the header code H.DENKU_CD.
            If Trim(.SyoriKbn) <> "" Then
                sb.AppendLine("H.DENKU_CD = '" & Com06_ForSql(.SyoriKbn, False) & "' AND ")
            End If
            If .SyuSoukoCd <> "" Then
                sb.AppendLine("H.SYUSOUKO_CD = '" & Com06_ForSql(.SyuSoukoCd, False) & "' AND ")
            End If
            If .NyuSoukoCd <> "" Then
                sb.AppendLine("H.NYUSOUKO_CD = '" & Com06_ForSql(.NyuSoukoCd, False) & "' AND ")
            End If
            If .JigyouCd <> "" Then
                sb.AppendLine("H.JIGYOU_CD = '" & Com06_ForSql(.JigyouCd, False) & "' AND ")
            End If
            If .BukaCd <> "" Then
                sb.AppendLine("H.BUKA_CD = '" & Com06_ForSql(.BukaCd, False) & "' AND ")
            End If
            If .TanCd <> "" Then
                sb.AppendLine("H.TAN_CD = '" & Com06_ForSql(.TanCd, False) & "' AND ")
            End If
            If .IdoSoukoCd <> "" Then
                sb.AppendLine("H.IDOSOUKO_CD = '" & Com06_ForSql(.IdoSoukoCd, False) & "' AND ")
            End If
            ' Contains-match on either of the two summary fields. Both sides go through LOWER, so
            ' case differences do not matter, and the N prefix keeps the pattern Unicode. Input
            ' 'abc' becomes LIKE LOWER(N'%abc%').
            If .Tekiyou_Like <> "" Then
                sb.AppendLine("(LOWER(H.TEKI_NM1) LIKE LOWER( N'%" + Com06_ForSql(.Tekiyou_Like, False) + "%') OR " &
                               "LOWER(H.TEKI_NM2) LIKE LOWER( N'%" + Com06_ForSql(.Tekiyou_Like, False) + "%')) AND ")
            End If
            If .InpmanCd <> "" Then
                sb.AppendLine("H.INPMAN = '" & Com06_ForSql(.InpmanCd, False) & "' AND ")
            End If
            ' The update-date bounds are widened to whole days. After Com06_DayFmt, From gets '
            ' 00:00:00' and To gets ' 23:59:59', so a To date includes changes made up to the last
            ' second of that day.
            If .ChgYmdFr <> "" Then
                sb.AppendLine("H.CHG_YMD >= '" & Com06_ForSql(Com06_DayFmt(.ChgYmdFr), False) & " 00:00:00' AND ")
            End If
            If .ChgYmdTo <> "" Then
                sb.AppendLine("H.CHG_YMD <= '" & Com06_ForSql(Com06_DayFmt(.ChgYmdTo), False) & " 23:59:59' AND ")
            End If
            ' DenkuCd selects the line type. For '711' and '712' the clause also lets through
            ' every line of a '710' header, so DenkuCd '712' gives (B.DENKU_CD = '712' OR
            ' H.DENKU_CD = '710'). '713' matches the line code only, and any other non-blank value
            ' adds no condition.
            If Trim(.DenkuCd) <> "" Then
                If Trim(.DenkuCd) = "711" Then
                    '入庫はヘッダー条件てを入れる
                    sb.AppendLine("(B.DENKU_CD = '" & .DenkuCd & "' OR ")
                    sb.AppendLine(" H.DENKU_CD = '710') AND ")

                ElseIf Trim(.DenkuCd) = "712" Then
                    '出庫はヘッダー条件てを入れる
                    sb.AppendLine("(B.DENKU_CD = '" & .DenkuCd & "' OR ")
                    sb.AppendLine(" H.DENKU_CD = '710') AND ")
                ElseIf Trim(.DenkuCd) = "713" Then
                    sb.AppendLine("B.DENKU_CD = '" & .DenkuCd & "' AND ")
                End If
            End If
            ' HinCdFr is an exact product match; there is no upper bound.
            If .HinCdFr <> "" Then
                sb.AppendLine("B.HIN_CD = '" & Com06_ForSql(.HinCdFr, False) & "' AND ")
            End If
            If .Hinmei_Like <> "" Then
                sb.AppendLine("(LOWER(B.HIN_NM1) LIKE LOWER( N'%" + Com06_ForSql(.Hinmei_Like, False) + "%')) AND ")
            End If
            If .HinNm2_Like <> "" Then
                sb.AppendLine("(LOWER(B.KIKAKU) LIKE LOWER( N'%" + Com06_ForSql(.HinNm2_Like, False) + "%')) AND ")
            End If
            If .HinSyuCd <> "" Then
                sb.AppendLine("B.HIN_SYU_CD = '" & Com06_ForSql(.HinSyuCd, False) & "' AND ")
            End If
            ' Numeric bounds are written unquoted after ToSqlNumber, which throws on text that is
            ' not a number. Each calling function in this module runs this inside its Try, so the
            ' error ends up in PO_ErrMsg.
            If .JurFr <> "" Then
                sb.AppendLine("B.JUR >= " & ToSqlNumber(.JurFr) & " AND ")
            End If
            If .JurTo <> "" Then
                sb.AppendLine("B.JUR <= " & ToSqlNumber(.JurTo) & " AND ")
            End If
            If .SellByYmdFr <> "" Then
                sb.AppendLine("B.SELL_BY_YMD >= '" & Com06_ForSql(.SellByYmdFr, False) & "' AND ")
            End If
            If .SellByYmdTo <> "" Then
                sb.AppendLine("B.SELL_BY_YMD <= '" & Com06_ForSql(.SellByYmdTo, False) & "' AND ")
            End If
            If .IriSurFr <> "" Then
                sb.AppendLine("B.IRI_SUR >= " & ToSqlNumber(.IriSurFr) & " AND ")
            End If
            If .IriSurTo <> "" Then
                sb.AppendLine("B.IRI_SUR <= " & ToSqlNumber(.IriSurTo) & " AND ")
            End If
            If .CaseSurFr <> "" Then
                sb.AppendLine("B.CASE_SUR >= " & ToSqlNumber(.CaseSurFr) & " AND ")
            End If
            If .CaseSurTo <> "" Then
                sb.AppendLine("B.CASE_SUR <= " & ToSqlNumber(.CaseSurTo) & " AND ")
            End If
            If .SurFr <> "" Then
                sb.AppendLine("B.SUR >= " & ToSqlNumber(.SurFr) & " AND ")
            End If
            If .SurTo <> "" Then
                sb.AppendLine("B.SUR <= " & ToSqlNumber(.SurTo) & " AND ")
            End If
            If .TankaFr <> "" Then
                sb.AppendLine("B.TANKA >= " & ToSqlNumber(.TankaFr) & " AND ")
            End If
            If .TankaTo <> "" Then
                sb.AppendLine("B.TANKA <= " & ToSqlNumber(.TankaTo) & " AND ")
            End If
            If .KinFr <> "" Then
                sb.AppendLine("B.KIN >= " & ToSqlNumber(.KinFr) & " AND ")
            End If
            If .KinTo <> "" Then
                sb.AppendLine("B.KIN <= " & ToSqlNumber(.KinTo) & " AND ")
            End If
            If Trim(.JyuNoFr) <> "" Then
                sb.AppendLine("B.JYU_NO >= '" + Com06_ForSql(.JyuNoFr, False) + "' AND ")
            End If
            If Trim(.JyuNoTo) <> "" Then
                sb.AppendLine("B.JYU_NO <= '" & Com06_ForSql(.JyuNoTo, False) & "' AND ")
            End If
            If .LotNoFr <> "" Then
                sb.AppendLine("B.LOT_NO >= '" & Com06_ForSql(.LotNoFr, False) & "' AND ")
            End If
            If .LotNoTo <> "" Then
                sb.AppendLine("B.LOT_NO <= '" & Com06_ForSql(.LotNoTo, False) & "' AND ")
            End If
            If .LotRenbanFr <> "" Then
                sb.AppendLine("B.LOT_RENBAN >= " & ToSqlNumber(.LotRenbanFr) & " AND ")
            End If
            If .LotRenbanTo <> "" Then
                sb.AppendLine("B.LOT_RENBAN <= " & ToSqlNumber(.LotRenbanTo) & " AND ")
            End If
            If .Bikou_Like <> "" Then
                sb.AppendLine(" (LOWER(B.BIKOU) LIKE LOWER( N'%" + Com06_ForSql(.Bikou_Like, False) + "%') OR ")
                sb.AppendLine("  LOWER(B.BIKOU2) LIKE LOWER( N'%" + Com06_ForSql(.Bikou_Like, False) + "%')) AND ")
            End If

            ' Mark is compared as a number with CHECK_MK, the raw flag, not with the '○' display
            ' text.
            If .Mark <> "" Then
                sb.AppendLine("B.CHECK_MK = " & ToSqlNumber(.Mark) & " AND ")
            End If
            ' These filter on columns of HN, which is a LEFT JOIN. A row with no matching M52_HIN
            ' entry has NULL there, so it fails any of these equalities.
            If .HinKbn1 <> "" Then
                sb.AppendLine("HN.HIN_KBN1 = '" & Com06_ForSql(.HinKbn1, False) & "' AND ")
            End If
            If .HinKbn2 <> "" Then
                sb.AppendLine("HN.HIN_KBN2 = '" & Com06_ForSql(.HinKbn2, False) & "' AND ")
            End If
            If .HinKbn3 <> "" Then
                sb.AppendLine("HN.HIN_KBN3 = '" & Com06_ForSql(.HinKbn3, False) & "' AND ")
            End If
            If .HinKbn4 <> "" Then
                sb.AppendLine("HN.HIN_KBN4 = '" & Com06_ForSql(.HinKbn4, False) & "' AND ")
            End If
            If .HinKbn5 <> "" Then
                sb.AppendLine("HN.HIN_KBN5 = '" & Com06_ForSql(.HinKbn5, False) & "' AND ")
            End If
            If .HinBnrCd1 <> "" Then
                sb.AppendLine("HN.HIN_BNR_CD1 = '" & Com06_ForSql(.HinBnrCd1, False) & "' AND ")
            End If
            If .HinBnrCd2 <> "" Then
                sb.AppendLine("HN.HIN_BNR_CD2 = '" & Com06_ForSql(.HinBnrCd2, False) & "' AND ")
            End If
            If .HinBnrCd3 <> "" Then
                sb.AppendLine("HN.HIN_BNR_CD3 = '" & Com06_ForSql(.HinBnrCd3, False) & "' AND ")
            End If
            If .HinBnrCd4 <> "" Then
                sb.AppendLine(" HN.HIN_BNR_CD4 = '" & Com06_ForSql(.HinBnrCd4, False) & "' AND ")
            End If
            If .HinBnrCd5 <> "" Then
                sb.AppendLine(" HN.HIN_BNR_CD5 = '" & Com06_ForSql(.HinBnrCd5, False) & "' AND ")
            End If
            If .HinBnrCd6 <> "" Then
                sb.AppendLine(" HN.HIN_BNR_CD6 = '" & Com06_ForSql(.HinBnrCd6, False) & "' AND ")
            End If


        End With

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Turns a user-entered number into invariant text for SQL. NumberStyles.Number accepts
    ''' surrounding spaces, a sign, thousands separators and a decimal point, so ' 1,234.50' becomes
    ''' '1234.50'. Any other text makes Decimal.Parse throw.
    ''' </summary>
    Private Function ToSqlNumber(ByVal PI_Val As String) As String
        Return Decimal.Parse(PI_Val, Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Returns the FROM body shared by GetData and MakeGoukeiSQL, starting with D41_NYUSYU_HD as H
    ''' and D42_NYUSYU_BD as B. Every join also restricts the joined table to KAISYA_CD = gstrKaiCd.
    ''' The aliases here are what both SELECT lists and MakeJokenSQL refer to.
    ''' </summary>
    Public Function MakeJoinTblSQL() As String
        Dim sb As StringBuilder = New StringBuilder

        sb.AppendLine("D41_NYUSYU_HD AS H ")

        ' With an INNER JOIN, headers without detail lines produce no rows, and each output row is
        ' one detail line.
        sb.AppendLine("INNER JOIN D42_NYUSYU_BD AS B ON " &
                       " B.DATA_NO = H.DATA_NO " &
                       "AND B.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' The same warehouse master is joined four times under different aliases: SO_MEI on the
        ' line's SOUKO_CD, and SO_SYU, SO_NYU and SO_IDO on the header's SYUSOUKO_CD, NYUSOUKO_CD
        ' and IDOSOUKO_CD.
        sb.AppendLine("LEFT JOIN M50_SOUKO AS SO_MEI ON " &
                       " SO_MEI.SOUKO_CD = B.SOUKO_CD " &
                       "AND SO_MEI.KAISYA_CD = '" & gstrKaiCd & "' ")

        sb.AppendLine(" LEFT JOIN M50_SOUKO AS SO_SYU ON " &
                      " SO_SYU.SOUKO_CD = H.SYUSOUKO_CD " &
                      "AND SO_SYU.KAISYA_CD = '" & gstrKaiCd & "' ")

        sb.AppendLine("LEFT JOIN M50_SOUKO AS SO_NYU ON " &
               " SO_NYU.SOUKO_CD = H.NYUSOUKO_CD " &
               "AND SO_NYU.KAISYA_CD = '" & gstrKaiCd & "' ")

        sb.AppendLine("LEFT JOIN M50_SOUKO AS SO_IDO ON " &
               " SO_IDO.SOUKO_CD = H.IDOSOUKO_CD " &
               "AND SO_IDO.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' This is an INNER JOIN on the line's DENKU_CD, so a line whose code has no C06_DENKU
        ' entry for this company is dropped from the report.
        sb.AppendLine("INNER JOIN C06_DENKU AS DN ON " &
                      " DN.DENKU_CD = B.DENKU_CD " &
                      "AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")

        sb.AppendLine("LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
        sb.AppendLine("LEFT JOIN M62_HIN_SYU AS HNS ON " &
                      " HNS.HIN_SYU_CD = B.HIN_SYU_CD " &
                      "AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
        sb.AppendLine("LEFT JOIN M52_HIN AS HN ON " &
                      " HN.HIN_CD = B.HIN_CD " &
                      "AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' HNB1 to HNB3 use Append instead of AppendLine. Each fragment ends in a space, so the
        ' next LEFT JOIN still starts as a separate word.
        sb.Append("LEFT JOIN M51_HIN_BNR AS HNB1 ON " &
                      " HNB1.HIN_BNR_KBN = '1' AND " &
                      " HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 " &
                      "AND HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")

        sb.Append("LEFT JOIN M51_HIN_BNR AS HNB2 ON " &
                      " HNB2.HIN_BNR_KBN = '2' AND " &
                      " HNB2.HIN_BNR_CD = HN.HIN_BNR_CD2 " &
                      "AND HNB2.KAISYA_CD = '" & gstrKaiCd & "' ")

        sb.Append("LEFT JOIN M51_HIN_BNR AS HNB3 ON " &
                      " HNB3.HIN_BNR_KBN = '3' AND " &
                      " HNB3.HIN_BNR_CD = HN.HIN_BNR_CD3 " &
                      "AND HNB3.KAISYA_CD = '" & gstrKaiCd & "' ")

        sb.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB4 ON " &
                      " HNB4.HIN_BNR_KBN = '4' AND " &
                      " HNB4.HIN_BNR_CD = HN.HIN_BNR_CD4 " &
                      "AND HNB4.KAISYA_CD = '" & gstrKaiCd & "' ")

        sb.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB5 ON " &
                      " HNB5.HIN_BNR_KBN = '5' AND " &
                      " HNB5.HIN_BNR_CD = HN.HIN_BNR_CD5 " &
                      "AND HNB5.KAISYA_CD = '" & gstrKaiCd & "' ")

        sb.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB6 ON " &
                      " HNB6.HIN_BNR_KBN = '6' AND " &
                      " HNB6.HIN_BNR_CD = HN.HIN_BNR_CD6 " &
                      "AND HNB6.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' Joined on JDATA_NO and JMEI_SEQ to supply JB.LINE_NO for JYU_NO_LINE_NO; lines with no
        ' match still appear.
        sb.AppendLine("LEFT JOIN D07_JYU_BD AS JB ON " &
                       "JB.JDATA_NO = B.JDATA_NO " &
                       "AND JB.JMEI_SEQ = B.JMEI_SEQ " &
                      "AND JB.KAISYA_CD = '" & gstrKaiCd & "' ")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Loads the summary for the total report: it runs MakeGoukeiSQL, then, if any rows came back,
    ''' lets SetOtherValue insert subtotal and grand-total rows in place. With zero rows it still
    ''' returns 0, and no total row is added. A failure or cancel in SetOtherValue leaves ret at
    ''' -255, and SetOtherValue has already shown its message.
    ''' </summary>
    Public Function GetGokeiData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim ret As Integer = -255
        Try
            PO_ErrMsg = ""
            If gcnnMain.ExecuteAdapter(MakeGoukeiSQL, PO_ds, "") < 0 Then
                PO_ErrMsg = "入出庫データの読み込みに失敗しました"
                Exit Try
            Else
                If PO_ds.Tables(0).Rows.Count > 0 Then
                    If SetOtherValue(PO_ds.Tables(0), PO_ErrMsg) < 0 Then
                        Exit Try
                    End If
                End If

                ret = 0
            End If

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame
            sf = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Builds a grouped query. An inner SELECT derives KEY1 to KEY3 code and name columns from
    ''' Key(1..3) plus split quantity and amount columns. An outer SELECT sums those by the six key
    ''' columns. Data rows come out with KEY_KEI_FL 0, while subtotal rows written by
    ''' GoukeiStruct.SetDataRow carry 1.
    ''' </summary>
    Public Function MakeGoukeiSQL() As String
        Dim sb As StringBuilder = New StringBuilder

        sb.AppendLine("SELECT 0 AS KEY_KEI_FL, ")
        sb.AppendLine(" A.KEY1_CD, A.KEY1_NM, A.KEY2_CD, A.KEY2_NM, A.KEY3_CD, A.KEY3_NM, ")
        sb.AppendLine(" SUM(A.SUR_NYU) AS SUR_NYU, SUM(A.TARGET_KIN_NYU) AS TARGET_KIN_NYU, ")
        sb.AppendLine(" SUM(A.SUR_SYU) AS SUR_SYU, SUM(A.TARGET_KIN_SYU) AS TARGET_KIN_SYU ")

        sb.AppendLine("FROM ")
        sb.AppendLine("(SELECT ")

        Dim i As Integer

        ' Each level always emits both KEYn_CD and KEYn_NM, so the outer SELECT and GROUP BY can
        ' name all six columns whatever keys are set. An unused level gets '' and collapses into a
        ' single group.
        For i = 1 To 3
            Dim Key_CD As String = ""
            Dim Key_Nm As String = ""
            Select Case m_Joken.Key(i)

                Case "出庫倉庫"
                    ' This is the same '714' rule as GetData, wrapped in ISNULL so that a '714'
                    ' line that is neither '711' nor '712' groups under ' ' instead of NULL.
                    Key_CD = "ISNULL(CASE H.DENKU_CD WHEN '714' THEN CASE B.DENKU_CD WHEN '712' THEN B.SOUKO_CD END ELSE H.SYUSOUKO_CD END,' ')"
                    Key_Nm = "ISNULL(CASE H.DENKU_CD WHEN '714' THEN CASE B.DENKU_CD WHEN '712' THEN IsNull(SO_MEI.SOUKO_RM, ' ') END ELSE IsNull(SO_SYU.SOUKO_RM, ' ') END,' ')"
                Case "入庫倉庫"
                    Key_CD = "ISNULL(CASE H.DENKU_CD WHEN '714' THEN CASE B.DENKU_CD WHEN '711' THEN B.SOUKO_CD END ELSE H.NYUSOUKO_CD END,' ')"
                    Key_Nm = "ISNULL(CASE H.DENKU_CD WHEN '714' THEN CASE B.DENKU_CD WHEN '711' THEN IsNull(SO_MEI.SOUKO_RM, ' ') END ELSE IsNull(SO_NYU.SOUKO_RM, ' ') END,' ')"
                Case "商品"
                    Key_CD = "B.HIN_CD"
                    Key_Nm = "IsNull(HN.HIN_RM, '')"
                Case "入庫日"
                    Key_CD = "H.IN_YMD"
                    Key_Nm = ""
                Case "出庫日"
                    Key_CD = "H.OUT_YMD"
                    Key_Nm = ""
                Case "伝票日付"
                    Key_CD = "H.DEN_YMD"
                    Key_Nm = ""
                Case "伝票No"
                    ' Pads DEN_NO on the left to nine characters so the text sort follows numeric
                    ' order: 12 becomes '       12' and sorts before '      100'.
                    Key_CD = "RIGHT('         ' + CAST(H.DEN_NO AS varchar), 9)"
                    Key_Nm = ""

                Case "処理区分"
                    Key_CD = "H.DENKU_CD"
                    Key_Nm = "(CASE H.DENKU_CD WHEN '710' THEN '倉庫間移動' WHEN '711' THEN '入庫処理' WHEN '712' THEN '出庫処理' WHEN '713' THEN '棚卸処理' ELSE '' END)"

                Case "伝区"
                    Key_CD = "DN.DENKU_RM"
                    Key_Nm = ""

                Case "LotNo"
                    Key_CD = "RIGHT('         ' + CAST(B.LOT_NO AS varchar), 9)"
                    Key_Nm = ""

                Case "Lot連番"
                    ' A lot sequence of 0 groups as ' ' here, where GetData shows ''.
                    Key_CD = "(CASE B.LOT_RENBAN WHEN 0 THEN ' ' ELSE CONVERT(VARCHAR(12), B.LOT_RENBAN) END)"
                    Key_Nm = ""

                Case "商品カナ名"
                    Key_CD = "IsNull(HN.HIN_KM, ' ')"
                    Key_Nm = ""

                Case gstrHIN_BNR1
                    Key_CD = "IsNull(HN.HIN_BNR_CD1, ' ')"
                    Key_Nm = "IsNull(HNB1.HIN_BNR_NM, ' ')"
                Case gstrHIN_BNR2
                    Key_CD = "IsNull(HN.HIN_BNR_CD2, ' ')"
                    Key_Nm = "IsNull(HNB2.HIN_BNR_NM, ' ')"

                Case gstrHIN_BNR3
                    Key_CD = "IsNull(HN.HIN_BNR_CD3, ' ')"
                    Key_Nm = "IsNull(HNB3.HIN_BNR_NM, ' ')"

                Case gstrHIN_BNR4
                    Key_CD = "IsNull(HN.HIN_BNR_CD4, ' ')"
                    Key_Nm = "IsNull(HNB4.HIN_BNR_NM, ' ')"

                Case gstrHIN_BNR5
                    Key_CD = "IsNull(HN.HIN_BNR_CD5, ' ')"
                    Key_Nm = "IsNull(HNB5.HIN_BNR_NM, ' ')"

                Case gstrHIN_BNR6
                    Key_CD = "IsNull(HN.HIN_BNR_CD6, ' ')"
                    Key_Nm = "IsNull(HNB6.HIN_BNR_NM, ' ')"

                ' Labels that match no case, including "", give an empty key, which is written
                ' below as ''.
                Case Else
                    Key_CD = ""
                    Key_Nm = ""

            End Select

            If Key_CD = "" Then
                sb.AppendLine(" '' AS KEY" & i & "_CD, ")
            Else
                sb.AppendLine(" " & Key_CD & " AS KEY" & i & "_CD, ")
            End If

            If Key_Nm = "" Then
                sb.AppendLine(" '' AS KEY" & i & "_NM, ")
            Else
                sb.AppendLine(" " & Key_Nm & " AS KEY" & i & "_NM, ")
            End If

        Next

        ' Uses the same incoming/outgoing split as GetData and splits KIN the same way into
        ' TARGET_KIN_NYU and TARGET_KIN_SYU, which the outer query sums.
        sb.AppendLine(" (CASE B.DENKU_CD WHEN '710' THEN B.SUR WHEN '711' THEN B.SUR ELSE 0 END) AS SUR_NYU, ")
        sb.AppendLine(" (CASE B.DENKU_CD WHEN '710' THEN B.JUR WHEN '711' THEN B.JUR ELSE 0 END) AS JUR_NYU, ")
        sb.AppendLine(" (CASE B.DENKU_CD WHEN '710' THEN B.KIN WHEN '711' THEN B.KIN ELSE 0 END) AS TARGET_KIN_NYU, ")
        sb.AppendLine(" (CASE B.DENKU_CD WHEN '711' THEN 0 ELSE B.SUR END) AS SUR_SYU, ")
        sb.AppendLine(" (CASE B.DENKU_CD WHEN '711' THEN 0 ELSE B.JUR END) AS JUR_SYU, ")
        sb.AppendLine(" (CASE B.DENKU_CD WHEN '711' THEN 0 ELSE B.KIN END) AS TARGET_KIN_SYU ")

        sb.AppendLine("FROM ")

        '共通テーブル部分の作成
        sb.Append(MakeJoinTblSQL)

        ' Uses the same joins and filters as GetData, so the totals cover exactly the rows GetData
        ' would list. MakeJokenSQL's text ends in a line break, so Append is enough before the
        ' company condition.
        sb.Append("WHERE " + MakeJokenSQL)
        sb.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

        sb.AppendLine(") AS A ")
        ' Grouping by all six columns and ordering by the three codes places each group's rows
        ' next to each other. SetOtherValue relies on this when it detects a change by comparing
        ' each row with the previous one.
        sb.AppendLine("GROUP BY KEY1_CD, KEY1_NM, KEY2_CD, KEY2_NM, KEY3_CD, KEY3_NM ")
        sb.AppendLine("ORDER BY KEY1_CD ASC, KEY2_CD ASC, KEY3_CD ASC ")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Turns the grouped rows in PO_dt into a report with control breaks, walking the table by
    ''' index i while inserting rows into it. gk2 accumulates the level-2 group (KEY1 and KEY2) when
    ''' Key(3) is set, gk1 the level-1 group when Key(2) is set, and gkTotal everything. When a
    ''' group key changes, the finished group's row is inserted before the current row. Any message
    ''' is shown from Finally and also returned in PO_ErrMsg.
    ''' </summary>
    Private Function SetOtherValue(ByRef PO_dt As DataTable, ByRef PO_ErrMsg As String) As Integer
        Dim ret As Integer = -255
        Try
            Dim dr As DataRow
            Dim gk1 As New GoukeiStruct
            Dim gk2 As New GoukeiStruct
            Dim gkTotal As New GoukeiStruct
            gkTotal.Initialize()
            gk1.Initialize()
            gk2.Initialize()
            Dim i As Integer = 0
            Dim p As Integer
            ' PO_dt.Rows.Count grows as subtotal rows are inserted, so the bound is re-read on
            ' each pass.
            While i < PO_dt.Rows.Count
                dr = PO_dt.Rows(i)
                For p = 1 To 3
                    ' Date keys are reformatted in place before the group comparisons, so groups
                    ' are compared on the formatted text; a blank date becomes ' '.
                    If m_Joken.Key(p) = "伝票日付" Or
                    m_Joken.Key(p) = "出庫日" Or
                    m_Joken.Key(p) = "入庫日" Then
                        If dr("KEY" & p & "_CD").ToString.Trim = "" Then
                            dr("KEY" & p & "_CD") = " "
                        Else
                            dr("KEY" & p & "_CD") = Com06_DayFmt(Com06_99toDD(dr("KEY" & p & "_CD").ToString()))
                        End If
                    End If
                Next

                ' Level-2 subtotals exist only when three levels are in use. This check runs
                ' before level 1, so when KEY1 changes the finished group's level-2 row is
                ' inserted first and its level-1 row after it.
                If m_Joken.Key(3) <> "" Then
                    If (CStr(dr("KEY1_CD")) <> gk2.Key1Cd Or CStr(dr("KEY2_CD")) <> gk2.Key2Cd) Then
                        ' No subtotal is inserted before the first row: at i = 0 there is no
                        ' finished group yet, only the accumulator to set up.
                        If i <> 0 Then
                            '2グループ目の商品グループ集計を挿入
                            Dim dr1 As DataRow = PO_dt.NewRow
                            gk2.SetDataRow(2, dr1)
                            ' InsertAt pushes the current row down one place. i += 1 moves i with
                            ' it so i again points at dr, and the later i += 1 steps past it.
                            PO_dt.Rows.InsertAt(dr1, i)
                            i += 1
                        End If
                        gk2.Initialize(CStr(dr("KEY1_CD")), CStr(dr("KEY1_NM")), CStr(dr("KEY2_CD")), CStr(dr("KEY2_NM")))

                    End If
                    gk2.SetValueFromDataRow(dr)

                End If

                ' The level-1 subtotal is used when at least two levels are set, and it compares
                ' KEY1_CD only.
                If m_Joken.Key(2) <> "" Then
                    If CStr(dr("KEY1_CD")) <> gk1.Key1Cd Then
                        If i <> 0 Then
                            '2グループ目の商品グループ集計を挿入
                            Dim dr1 As DataRow = PO_dt.NewRow
                            gk1.SetDataRow(1, dr1)
                            ' Example with keys 1 and 2: rows (A,x), (A,y), (B,x) become (A,x),
                            ' (A,y), (A,計), (B,x), then (B,計) after the loop and finally the grand
                            ' total.
                            PO_dt.Rows.InsertAt(dr1, i)
                            i += 1
                        End If
                        gk1.Initialize(CStr(dr("KEY1_CD")), CStr(dr("KEY1_NM")))

                    End If
                    gk1.SetValueFromDataRow(dr)

                End If


                ' Every data row goes into the grand total. Inserted subtotal rows are never read,
                ' because i always steps past them.
                gkTotal.SetValueFromDataRow(dr)

                i += 1
                ' Reports progress and lets the UI process events, so a click on the cancel
                ' control can set CancelClicked during the loop. A cancel returns -255 and leaves
                ' the rows already inserted in PO_dt.
                m_frmSyori.SetBarValue(PO_dt.Rows.Count, 0, i)
                Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            End While

            ' After the loop, the last open groups still need their rows; they are added at the
            ' end in level-2 then level-1 order. Rows.Add fills columns by position, so the eleven
            ' values must follow MakeGoukeiSQL's column order: flag, three code/name pairs, then
            ' SUR_NYU, TARGET_KIN_NYU, SUR_SYU and TARGET_KIN_SYU.
            If m_Joken.Key(3) <> "" Then
                PO_dt.Rows.Add(1, gk2.Key1Cd, gk2.Key1Nm, gk2.Key2Cd, "計", "", "", gk2.SurNyu, gk2.KinNyu, gk2.SurSyu, gk2.KinSyu)
            End If
            If m_Joken.Key(2) <> "" Then
                PO_dt.Rows.Add(1, gk1.Key1Cd, "計", "", "", "", "", gk1.SurNyu, gk1.KinNyu, gk1.SurSyu, gk1.KinSyu)
            End If

            ' The grand total row has flag 0, a label built from gstrKaiRyk in KEY1_CD, and all
            ' names blank.
            PO_dt.Rows.Add(0, "＊" & gstrKaiRyk & "計＊", "", "", "", "", "", gkTotal.SurNyu, gkTotal.KinNyu, gkTotal.SurSyu, gkTotal.KinSyu)
            ret = 0


        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame
            sf = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            ' The error or cancel message is shown here, so the caller receives a message that is
            ' already on screen.
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, "入出庫明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return ret
    End Function
    ''' <summary>
    ''' Saves PI_Joken under the name PI_JokenNm as rows of C15_UNYO for PG_ID 'LZ01' with an empty
    ''' TAN_CD. GetJokenNo maps the name to a number, and a result of 15 makes GetNewJokenNo supply
    ''' one instead. Each setting becomes a UNYO_KEY of the form Joken{n}_{setting}, for example
    ''' Joken3_DenNoFr, which is updated if present and inserted otherwise.
    ''' </summary>
    Public Function SaveUserJoken(ByRef PI_JokenNm As String, ByRef PI_Joken As Joken, ByRef PO_ErrMsg As String) As Integer
        Dim ret As Integer = -255
        Dim jokenRet As Integer
        Dim sb As StringBuilder = New StringBuilder
        Dim err As Com01Def.Com01Err
        Dim ds As DataSet = Nothing
        Dim KeyNm As List(Of String) = New List(Of String)  'デフォルト抽出条件レコードキー
        Dim jokenTtl As List(Of String) = New List(Of String) '抽出条件項目名
        Dim Joken As List(Of String) = New List(Of String) '抽出条件内容
        Dim jokenNo As Integer = 0
        Try
            Dim RecUpdCnt As Integer

            ' A negative result from the number lookup stops the save before anything is written.
            jokenRet = GetJokenNo(PI_JokenNm, jokenNo, PO_ErrMsg)
            If jokenRet < 0 Then
                Exit Try
            End If
            If jokenRet = 15 Then

                jokenRet = GetNewJokenNo(jokenNo, PO_ErrMsg)

                If jokenRet < 0 Then
                    Exit Try
                End If

            End If
            ' Prefix for every key of this condition set. SetUserJoken builds the same prefix to
            ' read them back, so the key names on both sides must match exactly.
            Dim ukeKey As String = "Joken" & jokenNo & "_"

            ' Reads this company's LZ01 rows WITH (UPDLOCK) before writing. The rows read are
            ' discarded, and a failed read stops the save.
            sb.AppendLine("SELECT * FROM C15_UNYO WITH (UPDLOCK) WHERE ")
            sb.AppendLine(" TAN_CD = '' AND ")
            sb.AppendLine(" PG_ID = 'LZ01' AND ")
            sb.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
            ds = New DataSet
            err = gcnnMain.ExecuteAdapter(sb.ToString, ds, "")
            If err < 0 Then
                PO_ErrMsg = "運用設定マスタのロックに失敗しました。"
                Exit Try
            Else
                ds.Dispose()
                ds = Nothing
            End If

            ' KeyNm, jokenTtl and Joken are parallel lists. The write loop below uses the same
            ' index in all three, so every setting must add exactly one entry to each.
            KeyNm.Add(ukeKey & "JokenNm") : jokenTtl.Add("条件名") : Joken.Add(PI_Joken.JokenNm)

            ' Sort keys are saved from index 1, matching SetUserJoken's load loop; slot 0 is not
            ' stored.
            For i As Integer = 1 To PI_Joken.Key.Length - 1
                KeyNm.Add(ukeKey & "Key" & i) : jokenTtl.Add("並べ替え順" & i) : Joken.Add(PI_Joken.Key(i))
            Next
            ' Booleans are stored as '1' or '0', and SetUserJoken treats only '1' as True.
            For i As Integer = 0 To PI_Joken.GokeiOn.Length - 1
                KeyNm.Add(ukeKey & "GokeiOn" & i) : jokenTtl.Add("合計行表示" & i)
                If PI_Joken.GokeiOn(i) = True Then
                    Joken.Add("1")
                Else
                    Joken.Add("0")
                End If
            Next

            KeyNm.Add(ukeKey & "SyukeiGokei") : jokenTtl.Add("集計タイプ")
            If PI_Joken.SyukeiGokei = True Then
                Joken.Add("1")
            Else
                Joken.Add("0")
            End If

            KeyNm.Add(ukeKey & "LineCount") : jokenTtl.Add("出力形式")
            Joken.Add(PI_Joken.LineCount.ToString)

            ' Display columns are saved as their IDs, each followed by a comma, so 伝票No and 品名
            ' give '伝票No,品名,'. A blank placeholder keeps its slot as an empty entry, as in
            ' '伝票No,,品名,'. Positions are rebuilt from this order on load.
            KeyNm.Add(ukeKey & "Hyoji_1") : jokenTtl.Add("表示項目１行目")
            Dim hyojiStr1 As String = ""
            For i1 As Integer = 0 To PI_Joken.FirstRowCells.Count - 1
                hyojiStr1 &= PI_Joken.FirstRowCells(i1).ID & ","
            Next
            Joken.Add(hyojiStr1)

            KeyNm.Add(ukeKey & "Hyoji_2") : jokenTtl.Add("表示項目２行目")
            Dim hyojiStr2 As String = ""
            For i2 As Integer = 0 To PI_Joken.SecondRowCells.Count - 1
                hyojiStr2 &= PI_Joken.SecondRowCells(i2).ID & ","
            Next
            Joken.Add(hyojiStr2)


            KeyNm.Add(ukeKey & "DenNoFr") : jokenTtl.Add("伝票NoFrom") : Joken.Add(PI_Joken.DenNoFr)
            KeyNm.Add(ukeKey & "DenNoTo") : jokenTtl.Add("伝票NoTo") : Joken.Add(PI_Joken.DenNoTo)
            KeyNm.Add(ukeKey & "SyoriKbn") : jokenTtl.Add("処理区分") : Joken.Add(PI_Joken.SyoriKbn)
            KeyNm.Add(ukeKey & "SyuSoukoCd") : jokenTtl.Add("出庫倉庫コード") : Joken.Add(PI_Joken.SyuSoukoCd)
            KeyNm.Add(ukeKey & "NyuSoukoCd") : jokenTtl.Add("入庫倉庫コード") : Joken.Add(PI_Joken.NyuSoukoCd)
            KeyNm.Add(ukeKey & "JigyouCd") : jokenTtl.Add("事業所") : Joken.Add(PI_Joken.JigyouCd)
            KeyNm.Add(ukeKey & "BukaCd") : jokenTtl.Add("部課") : Joken.Add(PI_Joken.BukaCd)
            KeyNm.Add(ukeKey & "TanCd") : jokenTtl.Add("担当者") : Joken.Add(PI_Joken.TanCd)
            KeyNm.Add(ukeKey & "IdoSoukoCd") : jokenTtl.Add("移動中倉庫コード") : Joken.Add(PI_Joken.IdoSoukoCd)
            KeyNm.Add(ukeKey & "Tekiyou_Like") : jokenTtl.Add("摘要") : Joken.Add(PI_Joken.Tekiyou_Like)
            KeyNm.Add(ukeKey & "InpmanCd") : jokenTtl.Add("入力者") : Joken.Add(PI_Joken.InpmanCd)
            KeyNm.Add(ukeKey & "ChgYmdFr") : jokenTtl.Add("更新日From") : Joken.Add(PI_Joken.ChgYmdFr)
            KeyNm.Add(ukeKey & "ChgYmdTo") : jokenTtl.Add("更新日To") : Joken.Add(PI_Joken.ChgYmdTo)
            KeyNm.Add(ukeKey & "DenkuCd") : jokenTtl.Add("伝区") : Joken.Add(PI_Joken.DenkuCd)
            KeyNm.Add(ukeKey & "HinCdFr") : jokenTtl.Add("商品From") : Joken.Add(PI_Joken.HinCdFr)
            KeyNm.Add(ukeKey & "Hinmei_Like") : jokenTtl.Add("品名") : Joken.Add(PI_Joken.Hinmei_Like)
            KeyNm.Add(ukeKey & "HinNm2_Like") : jokenTtl.Add("規格・型番") : Joken.Add(PI_Joken.HinNm2_Like)
            KeyNm.Add(ukeKey & "JurFr") : jokenTtl.Add("重量From") : Joken.Add(PI_Joken.JurFr)
            KeyNm.Add(ukeKey & "JurTo") : jokenTtl.Add("重量To") : Joken.Add(PI_Joken.JurTo)
            KeyNm.Add(ukeKey & "SellByYmdFr") : jokenTtl.Add("賞味期限From") : Joken.Add(PI_Joken.SellByYmdFr)
            KeyNm.Add(ukeKey & "SellByYmdTo") : jokenTtl.Add("賞味期限To") : Joken.Add(PI_Joken.SellByYmdTo)
            KeyNm.Add(ukeKey & "IriSurFr") : jokenTtl.Add("入数From") : Joken.Add(PI_Joken.IriSurFr)
            KeyNm.Add(ukeKey & "IriSurTo") : jokenTtl.Add("入数To") : Joken.Add(PI_Joken.IriSurTo)
            KeyNm.Add(ukeKey & "CaseSurFr") : jokenTtl.Add("ケース数From") : Joken.Add(PI_Joken.CaseSurFr)
            KeyNm.Add(ukeKey & "CaseSurTo") : jokenTtl.Add("ケース数To") : Joken.Add(PI_Joken.CaseSurTo)
            KeyNm.Add(ukeKey & "HinSyuCd") : jokenTtl.Add("商品種別") : Joken.Add(PI_Joken.HinSyuCd)
            KeyNm.Add(ukeKey & "SurFr") : jokenTtl.Add("数量From") : Joken.Add(PI_Joken.SurFr)
            KeyNm.Add(ukeKey & "SurTo") : jokenTtl.Add("数量To") : Joken.Add(PI_Joken.SurTo)
            KeyNm.Add(ukeKey & "TankaFr") : jokenTtl.Add("単価From") : Joken.Add(PI_Joken.TankaFr)
            KeyNm.Add(ukeKey & "TankaTo") : jokenTtl.Add("単価To") : Joken.Add(PI_Joken.TankaTo)
            KeyNm.Add(ukeKey & "KinFr") : jokenTtl.Add("金額From") : Joken.Add(PI_Joken.KinFr)
            KeyNm.Add(ukeKey & "KinTo") : jokenTtl.Add("金額To") : Joken.Add(PI_Joken.KinTo)
            KeyNm.Add(ukeKey & "JyuNoFr") : jokenTtl.Add("受注NoFrom") : Joken.Add(PI_Joken.JyuNoFr)
            KeyNm.Add(ukeKey & "JyuNoTo") : jokenTtl.Add("受注NoTo") : Joken.Add(PI_Joken.JyuNoTo)
            KeyNm.Add(ukeKey & "LotNoFr") : jokenTtl.Add("LotNoFrom") : Joken.Add(PI_Joken.LotNoFr)
            KeyNm.Add(ukeKey & "LotNoTo") : jokenTtl.Add("LotNoTo") : Joken.Add(PI_Joken.LotNoTo)
            KeyNm.Add(ukeKey & "LotRenbanFr") : jokenTtl.Add("Lot連番From") : Joken.Add(PI_Joken.LotRenbanFr)
            KeyNm.Add(ukeKey & "LotRenbanTo") : jokenTtl.Add("Lot連番To") : Joken.Add(PI_Joken.LotRenbanTo)
            KeyNm.Add(ukeKey & "Bikou_Like") : jokenTtl.Add("備考") : Joken.Add(PI_Joken.Bikou_Like)
            KeyNm.Add(ukeKey & "Mark") : jokenTtl.Add("マーク") : Joken.Add(PI_Joken.Mark)

            KeyNm.Add(ukeKey & "HinKbn1") : jokenTtl.Add("商品区分１") : Joken.Add(PI_Joken.HinKbn1)
            KeyNm.Add(ukeKey & "HinKbn2") : jokenTtl.Add("商品区分２") : Joken.Add(PI_Joken.HinKbn2)
            KeyNm.Add(ukeKey & "HinKbn3") : jokenTtl.Add("商品区分３") : Joken.Add(PI_Joken.HinKbn3)
            KeyNm.Add(ukeKey & "HinKbn4") : jokenTtl.Add("商品区分４") : Joken.Add(PI_Joken.HinKbn4)
            KeyNm.Add(ukeKey & "HinKbn5") : jokenTtl.Add("商品区分５") : Joken.Add(PI_Joken.HinKbn5)


            KeyNm.Add(ukeKey & "HinBnrCd1") : jokenTtl.Add("商品分類１") : Joken.Add(PI_Joken.HinBnrCd1)
            KeyNm.Add(ukeKey & "HinBnrCd2") : jokenTtl.Add("商品分類２") : Joken.Add(PI_Joken.HinBnrCd2)
            KeyNm.Add(ukeKey & "HinBnrCd3") : jokenTtl.Add("商品分類３") : Joken.Add(PI_Joken.HinBnrCd3)
            KeyNm.Add(ukeKey & "HinBnrCd4") : jokenTtl.Add("商品分類４") : Joken.Add(PI_Joken.HinBnrCd4)
            KeyNm.Add(ukeKey & "HinBnrCd5") : jokenTtl.Add("商品分類５") : Joken.Add(PI_Joken.HinBnrCd5)
            KeyNm.Add(ukeKey & "HinBnrCd6") : jokenTtl.Add("商品分類６") : Joken.Add(PI_Joken.HinBnrCd6)


            KeyNm.Add(ukeKey & "KaiPage") : jokenTtl.Add("並べ替え1改ﾍﾟｰｼﾞ")
            If PI_Joken.KaiPage = True Then
                Joken.Add("1")
            Else
                Joken.Add("0")
            End If

            KeyNm.Add(ukeKey & "DesignSheetNm") : jokenTtl.Add("デザインシート名") : Joken.Add(PI_Joken.DesignSheetNm)
            KeyNm.Add(ukeKey & "PageRowCount") : jokenTtl.Add("１ﾍﾟｰｼﾞ行数") : Joken.Add(PI_Joken.PageRowCount.ToString)
            KeyNm.Add(ukeKey & "DataStartLine") : jokenTtl.Add("データ開始行") : Joken.Add(PI_Joken.DataStartLine.ToString)

            ' For each setting it runs an UPDATE first, incrementing CNTER and refreshing MNT_YMD.
            ' If the statement succeeds but does not change exactly one row, it INSERTs a row with
            ' the same values and GetSvrTime for both TRK_YMD and MNT_YMD. The first failure ends
            ' the loop with ret -255.
            For i As Integer = 0 To KeyNm.Count - 1
                sb.Length = 0
                sb.AppendLine("UPDATE C15_UNYO SET ")
                sb.AppendLine(" KEY_NM = '" & Com06_ForSql(jokenTtl(i), False) & "', ")
                sb.AppendLine(" UNYO_VAL = N'" & Com06_ForSql(Joken(i), False) & "', ")
                sb.AppendLine(" MNT_YMD ='" & gcnnMain.GetSvrTime(False) & "', ")
                sb.AppendLine(" INPMAN = '" & gstrInpMan & "', ")
                sb.AppendLine(" CNTER = CNTER+1 ")

                sb.AppendLine("WHERE ")
                sb.AppendLine(" UNYO_KEY = '" & KeyNm(i) & "' AND ")
                sb.AppendLine(" TAN_CD = '' AND ")
                sb.AppendLine(" PG_ID = 'LZ01' AND ")
                sb.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

                err = gcnnMain.RunSql(sb.ToString, RecUpdCnt)


                If err = Com01Def.Com01Err.Ok And RecUpdCnt <> 1 Then
                    sb.Length = 0
                    'データがINSERTされていない
                    sb.AppendLine("INSERT INTO C15_UNYO ")
                    sb.AppendLine("(")
                    sb.AppendLine(" KAISYA_CD, PG_ID, ")
                    sb.AppendLine(" UNYO_KEY, ")
                    sb.AppendLine(" KEY_NM, ")
                    sb.AppendLine(" UNYO_VAL, ")
                    sb.AppendLine(" TRK_YMD, ")
                    sb.AppendLine(" MNT_YMD, ")
                    sb.AppendLine(" INPMAN ")
                    sb.AppendLine(") VALUES ( ")
                    sb.AppendLine("'" & gstrKaiCd & "', 'LZ01', ")
                    sb.AppendLine("'" & Com06_ForSql(KeyNm(i), False) & "', ")
                    sb.AppendLine("'" & Com06_ForSql(jokenTtl(i), False) & "', ")
                    sb.AppendLine(" N'" & Com06_ForSql(Joken(i), False) & "', ")
                    sb.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ")
                    sb.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ")
                    sb.AppendLine("'" & gstrInpMan & "' ")
                    sb.AppendLine(")")

                    err = gcnnMain.RunSql(sb.ToString, 0)
                    If err <> Com01Def.Com01Err.Ok Then
                        PO_ErrMsg = "運用設定マスタの追加に失敗しました。"
                        Exit Try
                    End If

                ElseIf err <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "運用設定マスタの更新に失敗しました。"
                    Exit Try
                End If

            Next

            ret = 0

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame
            sf = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try
        Return ret

    End Function

    ''' <summary>
    ''' Loads a saved condition set by name into m_Joken. Returns 0 when loaded, and 15 when
    ''' ReadUserJoken finds no rows for the set's number; m_Joken is then reset to its defaults.
    ''' When GetJokenNo itself reports 15, the call returns -255 with the message that the condition
    ''' was deleted. Other failures also return -255.
    ''' </summary>
    Public Function SetUserJoken(ByVal PI_JokenNm As String, Optional ByRef PO_ErrMsg As String = "") As Integer
        Dim ret As Integer = -255
        Dim ds As DataSet = Nothing
        Dim dt As DataTable
        Dim dr As DataRow
        Dim jokenNo As Integer
        Dim ukeKey As String
        Dim err As Integer

        Try
            PO_ErrMsg = ""
            err = GetJokenNo(PI_JokenNm, jokenNo, PO_ErrMsg)
            If err < 0 Then
                Exit Try
            End If
            If err = 15 Then
                'あきらめる
                PO_ErrMsg = "指定した条件は削除されています"

                Exit Try
            End If
            ukeKey = "Joken" & jokenNo & "_"

            ds = New DataSet
            err = ReadUserJoken(ukeKey, ds, PO_ErrMsg)
            If err < 0 Then
                Exit Try
            End If
            If err = 15 Then
                'データが見つからない
                m_Joken.Initialize()

                ret = 15
                Exit Try
            End If

            dt = ds.Tables(0)
            ' UNYO_KEY is made the primary key so that Rows.Find can look settings up by their
            ' full key. Setting it throws if the table holds duplicate keys, and the Catch reports
            ' that.
            dt.PrimaryKey = New DataColumn() {dt.Columns("UNYO_KEY")}

            With m_Joken

                ' Starts from the defaults and overwrites only what is stored, so a setting with
                ' no row keeps its Initialize value. The display lists start empty before the
                ' saved IDs are added back.
                .Initialize()

                dr = dt.Rows.Find(ukeKey & "JokenNm")
                If Not dr Is Nothing Then
                    .JokenNm = CStr(dr("UNYO_VAL"))
                End If

                '出力する並べ替え順の設定
                For i As Integer = 1 To .Key.Length - 1
                    ' Loads Key(1) to Key(3) under the same names SaveUserJoken wrote.
                    dr = dt.Rows.Find(ukeKey & "Key" & i)
                    If Not dr Is Nothing Then
                        .Key(i) = CStr(dr("UNYO_VAL"))
                    End If
                Next
                For i As Integer = 0 To .GokeiOn.Length - 1
                    dr = dt.Rows.Find(ukeKey & "GokeiOn" & i)
                    If Not dr Is Nothing Then
                        If CStr(dr("UNYO_VAL")) = "1" Then
                            .GokeiOn(i) = True
                        Else
                            .GokeiOn(i) = False
                        End If
                    End If
                Next

                dr = dt.Rows.Find(ukeKey & "SyukeiGokei")
                If Not dr Is Nothing Then
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        .SyukeiGokei = True
                    Else
                        .SyukeiGokei = False
                    End If
                End If

                dr = dt.Rows.Find(ukeKey & "LineCount")
                If Not dr Is Nothing Then
                    ' CInt converts the stored text. A value that is not a number throws, ending
                    ' the load in the Catch with ret -255 and m_Joken partly loaded.
                    .LineCount = CInt(dr("UNYO_VAL"))
                End If

                dr = dt.Rows.Find(ukeKey & "Hyoji_1")
                If Not dr Is Nothing Then
                    ' Split keeps empty entries. The trailing comma written by SaveUserJoken
                    ' leaves a final empty entry, which is skipped; empty entries before it become
                    ' blank placeholder cells through MakeCellDef(""). '伝票No,,品名,' gives 伝票No, a
                    ' blank cell and 品名 at X 0, 1 and 2.
                    Dim hyoji1 As String() = (CStr(dr("UNYO_VAL"))).Split(New String() {","}, StringSplitOptions.None)
                    For i1 As Integer = 0 To hyoji1.Length - 1
                        If i1 = hyoji1.Length - 1 And hyoji1(i1) = "" Then
                            Exit For
                        End If
                        .AddDisplayColumn(1, MakeCellDef(hyoji1(i1)))
                    Next
                End If
                dr = dt.Rows.Find(ukeKey & "Hyoji_2")
                If Not dr Is Nothing Then
                    Dim hyoji2 As String() = (CStr(dr("UNYO_VAL"))).Split(New String() {","}, StringSplitOptions.None)
                    For i2 As Integer = 0 To hyoji2.Length - 1
                        If i2 = hyoji2.Length - 1 And hyoji2(i2) = "" Then
                            Exit For
                        End If
                        .AddDisplayColumn(2, MakeCellDef(hyoji2(i2)))
                    Next
                End If

                dr = dt.Rows.Find(ukeKey & "DenNoFr")
                If Not dr Is Nothing Then .DenNoFr = CStr(dr("UNYO_VAL")) '伝票No
                dr = dt.Rows.Find(ukeKey & "DenNoTo")
                If Not dr Is Nothing Then .DenNoTo = CStr(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "SyoriKbn")
                If Not dr Is Nothing Then .SyoriKbn = CStr(dr("UNYO_VAL")) '処理区分
                dr = dt.Rows.Find(ukeKey & "SyuSoukoCd")
                If Not dr Is Nothing Then .SyuSoukoCd = CStr(dr("UNYO_VAL")) '出庫倉庫
                dr = dt.Rows.Find(ukeKey & "NyuSoukoCd")
                If Not dr Is Nothing Then .NyuSoukoCd = CStr(dr("UNYO_VAL")) '入庫倉庫
                dr = dt.Rows.Find(ukeKey & "JigyouCd")
                If Not dr Is Nothing Then .JigyouCd = CStr(dr("UNYO_VAL")) '事業所
                dr = dt.Rows.Find(ukeKey & "BukaCd")
                If Not dr Is Nothing Then .BukaCd = CStr(dr("UNYO_VAL")) '部課
                dr = dt.Rows.Find(ukeKey & "TanCd")
                If Not dr Is Nothing Then .TanCd = CStr(dr("UNYO_VAL")) '担当者
                dr = dt.Rows.Find(ukeKey & "Tekiyou_Like")
                If Not dr Is Nothing Then .Tekiyou_Like = CStr(dr("UNYO_VAL")) '摘要
                dr = dt.Rows.Find(ukeKey & "InpmanCd")
                If Not dr Is Nothing Then .InpmanCd = CStr(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "ChgYmdFr") '更新日時
                If Not dr Is Nothing Then .ChgYmdFr = CStr(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "ChgYmdTo")
                If Not dr Is Nothing Then .ChgYmdTo = CStr(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "IdoSoukoCd") '移動中倉庫
                If Not dr Is Nothing Then .IdoSoukoCd = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(ukeKey & "DenkuCd") '伝区
                If Not dr Is Nothing Then .DenkuCd = CStr(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "HinCdFr") '商品
                If Not dr Is Nothing Then .HinCdFr = CStr(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "Hinmei_Like") '品名
                If Not dr Is Nothing Then .Hinmei_Like = CStr(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "HinNm2_Like") '規格・型番
                If Not dr Is Nothing Then .HinNm2_Like = CStr(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "SellByYmdFr") '賞味期限
                If Not dr Is Nothing Then .SellByYmdFr = CStr(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "SellByYmdTo")
                If Not dr Is Nothing Then .SellByYmdTo = CStr(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "IriSurFr") '入数
                If Not dr Is Nothing Then .IriSurFr = CStr(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "IriSurTo")
                If Not dr Is Nothing Then .IriSurTo = CStr(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "CaseSurFr") 'ケース
                If Not dr Is Nothing Then .CaseSurFr = CStr(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "CaseSurTo")
                If Not dr Is Nothing Then .CaseSurTo = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(ukeKey & "HinSyuCd") '品種
                If Not dr Is Nothing Then .HinSyuCd = CStr(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "JurFr") '重量
                If Not dr Is Nothing Then .JurFr = CStr(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "JurTo")
                If Not dr Is Nothing Then .JurTo = CStr(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "SurFr") '数量
                If Not dr Is Nothing Then .SurFr = CStr(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "SurTo")
                If Not dr Is Nothing Then .SurTo = CStr(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "TankaFr") '単価
                If Not dr Is Nothing Then .TankaFr = CStr(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "TankaTo")
                If Not dr Is Nothing Then .TankaTo = CStr(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "KinFr") '金額
                If Not dr Is Nothing Then .KinFr = CStr(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "KinTo")
                If Not dr Is Nothing Then .KinTo = CStr(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "JyuNoFr") '受注NO-行NO
                If Not dr Is Nothing Then .JyuNoFr = CStr(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "JyuNoTo")
                If Not dr Is Nothing Then .JyuNoTo = CStr(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "LotNoFr") 'LOT-NO
                If Not dr Is Nothing Then .LotNoFr = CStr(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "LotNoTo") 'LOT-NO
                If Not dr Is Nothing Then .LotNoTo = CStr(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "LotRenbanFr") 'LOT連番
                If Not dr Is Nothing Then .LotRenbanFr = CStr(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "LotRenbanTo") 'LOT連番
                If Not dr Is Nothing Then .LotRenbanTo = CStr(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "Bikou_Like") '備考
                If Not dr Is Nothing Then .Bikou_Like = CStr(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "Mark") 'マーク
                If Not dr Is Nothing Then .Mark = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(ukeKey & "HinKbn1") '商品区分１
                If Not dr Is Nothing Then .HinKbn1 = CStr(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "HinKbn2") '商品区分２
                If Not dr Is Nothing Then .HinKbn2 = CStr(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "HinKbn3") '商品区分３
                If Not dr Is Nothing Then .HinKbn3 = CStr(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "HinKbn4") '商品区分４
                If Not dr Is Nothing Then .HinKbn4 = CStr(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "HinKbn5") '商品区分５
                If Not dr Is Nothing Then .HinKbn5 = CStr(dr("UNYO_VAL"))


                dr = dt.Rows.Find(ukeKey & "HinBnrCd1") '商品分類１
                If Not dr Is Nothing Then .HinBnrCd1 = CStr(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "HinBnrCd2") '商品分類２
                If Not dr Is Nothing Then .HinBnrCd2 = CStr(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "HinBnrCd3") '商品分類３
                If Not dr Is Nothing Then .HinBnrCd3 = CStr(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "HinBnrCd4") '商品分類４
                If Not dr Is Nothing Then .HinBnrCd4 = CStr(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "HinBnrCd5") '商品分類５
                If Not dr Is Nothing Then .HinBnrCd5 = CStr(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "HinBnrCd6") '商品分類６
                If Not dr Is Nothing Then .HinBnrCd6 = CStr(dr("UNYO_VAL"))


                dr = dt.Rows.Find(ukeKey & "KaiPage")
                If Not dr Is Nothing Then
                    If CStr(dr("UNYO_VAL")) = "1" Then
                        .KaiPage = True
                    Else
                        .KaiPage = False
                    End If
                End If

                dr = dt.Rows.Find(ukeKey & "DesignSheetNm")
                If Not dr Is Nothing Then .DesignSheetNm = CStr(dr("UNYO_VAL"))

                dr = dt.Rows.Find(ukeKey & "PageRowCount")
                ' PageRowCount and DataStartLine also go through CInt and share LineCount's
                ' failure path.
                If Not dr Is Nothing Then .PageRowCount = CInt(dr("UNYO_VAL"))
                dr = dt.Rows.Find(ukeKey & "DataStartLine")
                If Not dr Is Nothing Then .DataStartLine = CInt(dr("UNYO_VAL"))
            End With
            ret = 0


        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame
            sf = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            ' Disposing the DataSet is wrapped in its own Try, so a failure there cannot replace
            ' the result or message already set.
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                End If
            Catch ex1 As Exception

            End Try
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Maps a display item ID to a CellDef. The ID is also the default heading, and each known ID
    ''' sets the result column from GetData's SELECT, the alignment or numeric kind, the width and
    ''' any date formatting. IDs are matched exactly as written, including half-width katakana forms
    ''' such as 商品ｺｰﾄﾞ.
    ''' </summary>
    Public Function MakeCellDef(ByVal PI_KoumokuID As String) As CellDef
        Dim ret As CellDef = New CellDef
        ret.Initialize()
        ret.ID = PI_KoumokuID
        ret.JapaneseName = PI_KoumokuID

        Select Case PI_KoumokuID
            Case "伝票No"
                ret.fieldNm = "DEN_NO"
                ret.cellType = enmCellType.RightTxt
                ret.cellWidth = 70

            Case "処理区分"
                ret.fieldNm = "SYORI_KBN_NM"
                ret.cellWidth = 90

            Case "伝票日付"
                ret.fieldNm = "DEN_YMD"
                ret.cellWidth = 84
                ret.format = enmOutFormat.day

            Case "入庫日"
                ret.fieldNm = "IN_YMD"
                ret.cellWidth = 84
                ret.format = enmOutFormat.day

            Case "出庫日"
                ret.fieldNm = "OUT_YMD"
                ret.cellWidth = 84
                ret.format = enmOutFormat.day

            Case "入庫倉庫ｺｰﾄﾞ"
                ret.fieldNm = "NYUSOUKO_CD"
                ret.cellWidth = 80

            Case "入庫倉庫"
                ret.fieldNm = "SOUKO_RM_NYU"
                ret.cellWidth = 100

            Case "出庫倉庫ｺｰﾄﾞ"
                ret.fieldNm = "SYUSOUKO_CD"
                ret.cellWidth = 80

            Case "出庫倉庫"
                ret.fieldNm = "SOUKO_RM_SYU"
                ret.cellWidth = 100

            ' Two IDs share one definition, and the heading keeps whichever ID was passed.
            Case "移動中倉庫ｺｰﾄﾞ", "移動倉庫ｺｰﾄﾞ"
                ret.fieldNm = "IDOSOUKO_CD"
                ret.cellWidth = 80

            Case "移動中倉庫"
                ret.fieldNm = "SOUKO_RM_IDO"
                ret.cellWidth = 100

            Case "担当者ｺｰﾄﾞ"
                ret.fieldNm = "TAN_CD"
                ret.cellWidth = 40
            Case "担当者名"
                ret.fieldNm = "TAN_RM"
                ret.cellWidth = 90
            Case "摘要１"
                ret.fieldNm = "TEKI_NM1"
                ret.cellWidth = 150

            Case "摘要２"
                ret.fieldNm = "TEKI_NM2"
                ret.cellWidth = 150

            Case "受注No-行No"
                ret.fieldNm = "JYU_NO_LINE_NO"
                ret.cellType = enmCellType.RightTxt
                ret.cellWidth = 100

            Case "行No"
                ret.fieldNm = "LINE_NO"
                ret.cellType = enmCellType.RightTxt
                ret.cellWidth = 54

            Case "伝区"
                ret.fieldNm = "DENKU_RM"
                ret.cellWidth = 54

            Case "商品ｺｰﾄﾞ"
                ret.fieldNm = "HIN_CD"
                ret.cellWidth = 110
            Case "品名"
                ret.fieldNm = "HIN_NM1"
                ret.cellWidth = 150
            Case "型番・規格"
                ' Some headings come from runtime settings instead of the ID: 型番・規格 uses
                ' gstrKIKAKU_TITLE, and the 商品分類 items use gstrHIN_BNR1 to gstrHIN_BNR6. The ID
                ' itself stays unchanged for saving.
                ret.JapaneseName = gstrKIKAKU_TITLE
                ret.fieldNm = "KIKAKU"
                ret.cellWidth = 84
            Case "賞味期限"
                ret.fieldNm = "SELL_BY_YMD"
                ret.cellWidth = 84
                ret.format = enmOutFormat.day
            Case "原区"
                ret.fieldNm = "G_TANKA_FL"
                ret.cellWidth = 54

            Case "入数"
                ret.fieldNm = "IRI_SUR"
                ret.cellType = enmCellType.Amount
                ret.cellWidth = 60
            Case "ケース"
                ret.fieldNm = "CASE_SUR"
                ret.cellType = enmCellType.Amount
                ret.cellWidth = 60

            Case "LotNo"
                ret.fieldNm = "LOT_NO"
                ret.cellWidth = 80
            Case "Lot連番"
                ret.fieldNm = "LOT_RENBAN"
                ret.cellType = enmCellType.RightTxt
                ret.cellWidth = 80

            Case "入庫重量"
                ret.fieldNm = "JUR_NYU"
                ret.cellType = enmCellType.Quantity
                ret.cellWidth = 85
            Case "出庫重量"
                ret.fieldNm = "JUR_SYU"
                ret.cellType = enmCellType.Quantity
                ret.cellWidth = 85

            Case "入庫数量"
                ret.fieldNm = "SUR_NYU"
                ret.cellType = enmCellType.Count
                ret.cellWidth = 85
            Case "出庫数量"
                ret.fieldNm = "SUR_SYU"
                ret.cellType = enmCellType.Count
                ret.cellWidth = 85

            Case "種別"
                ret.fieldNm = "HIN_SYU_RM"
                ret.cellWidth = 60
            Case "単位"
                ret.fieldNm = "TANI_NM"
                ret.cellWidth = 60
            Case "重量単位", "重単"
                ret.fieldNm = "JUR_TANI_NM"
                ret.cellWidth = 60

            Case "単価"
                ret.fieldNm = "TANKA"
                ret.cellType = enmCellType.UnitPrice
                ret.cellWidth = 85
            Case "金額"
                ret.fieldNm = "KIN"
                ret.cellType = enmCellType.Amount
                ret.cellWidth = 85

            Case "備考１"
                ret.fieldNm = "BIKOU"
                ret.cellWidth = 150
            Case "備考２"
                ret.fieldNm = "BIKOU2"
                ret.cellWidth = 150

            Case "ﾏｰｸ"
                ret.fieldNm = "CHECK_MK"
                ret.cellWidth = 60

            Case "更新日"
                ret.fieldNm = "CHG_YMD"
                ret.cellWidth = 84

            Case "商品分類１"
                ret.JapaneseName = gstrHIN_BNR1
                ret.fieldNm = "HIN_BNR_NM1"
                ret.cellWidth = 100

            Case "商品分類２"
                ret.JapaneseName = gstrHIN_BNR2
                ret.fieldNm = "HIN_BNR_NM2"
                ret.cellWidth = 100

            Case "商品分類３"
                ret.JapaneseName = gstrHIN_BNR3
                ret.fieldNm = "HIN_BNR_NM3"
                ret.cellWidth = 100

            Case "商品分類４"
                ret.JapaneseName = gstrHIN_BNR4
                ret.fieldNm = "HIN_BNR_NM4"
                ret.cellWidth = 100

            Case "商品分類５"
                ret.JapaneseName = gstrHIN_BNR5
                ret.fieldNm = "HIN_BNR_NM5"
                ret.cellWidth = 100

            Case "商品分類６"
                ret.JapaneseName = gstrHIN_BNR6
                ret.fieldNm = "HIN_BNR_NM6"
                ret.cellWidth = 100
            ' An empty ID is a layout placeholder. It gets a full-width space as its heading and
            ' no field, which keeps GetData's trimming, which tests for "", from removing it.
            Case ""
                ret.JapaneseName = "　"
            ' An unknown ID shows a message and still returns a cell with the ID as heading and no
            ' field, so loading carries on.
            Case Else
                MessageBox.Show(PI_KoumokuID & "は定義されていません")
        End Select
        Return ret
    End Function

    ''' <summary>
    ''' Loads one of the built-in presets into m_Joken by name. m_Joken is reset first, so anything
    ''' a preset does not set keeps its Initialize value. An unknown name returns -255 with a
    ''' message and leaves m_Joken in that reset state.
    ''' </summary>
    Public Function SetDefaultJoken(ByVal PI_JokenNm As String, ByRef PO_ErrMsg As String) As Integer
        Dim ret As Integer = -255
        Try
            PO_ErrMsg = ""
            m_Joken.Initialize()
            Select Case PI_JokenNm
                Case "処理別入出庫明細表"
                    With m_Joken
                        .JokenNm = "処理別入出庫明細表"
                        .DesignSheetNm = "処理別入出庫明細表"
                        .PageRowCount = 60
                        .DataStartLine = 8
                        .Key(1) = "処理区分"
                        .Key(2) = "入庫倉庫"
                        .Key(3) = "出庫倉庫"
                        .LineCount = 2
                        ' Every preset fills JigyouCd from gstrInpJigyou, but only when
                        ' gunyKNSK_INIT_JIGYOU is LoginJigyou.
                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            '事業所のデフォルトを設定する運用設定を行った場合
                            .JigyouCd = gstrInpJigyou '事業所
                        End If

                        ' Two-line layout: the calls alternate between row 1 and row 2, so each
                        ' pair lines up at the same X. That gives 13 pairs at X 0 to 12, or 14
                        ' with the optional 入数/ケース pair. MakeCellDef("") fills two row-1 slots
                        ' with placeholders so that 賞味期限 and 原区 in row 2 keep their columns.
                        .AddDisplayColumn(1, MakeCellDef("伝票No"))
                        .AddDisplayColumn(2, MakeCellDef("処理区分"))
                        .AddDisplayColumn(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddDisplayColumn(2, MakeCellDef("担当者名"))
                        .AddDisplayColumn(1, MakeCellDef("型番・規格"))
                        .AddDisplayColumn(2, MakeCellDef("品名"))
                        .AddDisplayColumn(1, MakeCellDef("LotNo"))
                        .AddDisplayColumn(2, MakeCellDef("Lot連番"))
                        .AddDisplayColumn(1, MakeCellDef(""))
                        .AddDisplayColumn(2, MakeCellDef("賞味期限"))
                        .AddDisplayColumn(1, MakeCellDef(""))
                        .AddDisplayColumn(2, MakeCellDef("原区"))
                        .AddDisplayColumn(1, MakeCellDef("出庫日"))
                        .AddDisplayColumn(2, MakeCellDef("出庫倉庫"))
                        .AddDisplayColumn(1, MakeCellDef("出庫数量"))
                        .AddDisplayColumn(2, MakeCellDef("出庫重量"))
                        .AddDisplayColumn(1, MakeCellDef("単位"))
                        .AddDisplayColumn(2, MakeCellDef("重単"))
                        .AddDisplayColumn(1, MakeCellDef("入庫日"))
                        .AddDisplayColumn(2, MakeCellDef("入庫倉庫"))
                        .AddDisplayColumn(1, MakeCellDef("入庫数量"))
                        .AddDisplayColumn(2, MakeCellDef("入庫重量"))
                        .AddDisplayColumn(1, MakeCellDef("移動中倉庫"))
                        .AddDisplayColumn(2, MakeCellDef("単価"))
                        .AddDisplayColumn(1, MakeCellDef("備考１"))
                        .AddDisplayColumn(2, MakeCellDef("金額"))

                        ' The 入数 and ケース columns are added only when gunyUSE_IRISU_CASE is Ari.
                        If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then
                            .AddDisplayColumn(1, MakeCellDef("入数"))
                            .AddDisplayColumn(2, MakeCellDef("ケース"))
                        End If

                    End With

                Case "商品別入出庫明細表"
                    With m_Joken
                        .JokenNm = "商品別入出庫明細表"
                        .DesignSheetNm = "商品別入出庫明細表"
                        .PageRowCount = 60
                        .DataStartLine = 8
                        .Key(1) = "商品"
                        .Key(2) = "出庫日"
                        .Key(3) = "入庫日"
                        ' One-line presets put every column in row 1, so GetData's trimming works
                        ' on the first row only.
                        .LineCount = 1
                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            '事業所のデフォルトを設定する運用設定を行った場合
                            .JigyouCd = gstrInpJigyou '事業所
                        End If

                        .AddDisplayColumn(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddDisplayColumn(1, MakeCellDef("品名"))
                        .AddDisplayColumn(1, MakeCellDef("型番・規格"))
                        .AddDisplayColumn(1, MakeCellDef("LotNo"))
                        .AddDisplayColumn(1, MakeCellDef("Lot連番"))
                        .AddDisplayColumn(1, MakeCellDef("出庫日"))
                        .AddDisplayColumn(1, MakeCellDef("出庫倉庫"))
                        .AddDisplayColumn(1, MakeCellDef("出庫数量"))
                        .AddDisplayColumn(1, MakeCellDef("入庫日"))
                        .AddDisplayColumn(1, MakeCellDef("入庫倉庫"))
                        .AddDisplayColumn(1, MakeCellDef("入庫数量"))
                        .AddDisplayColumn(1, MakeCellDef("伝票No"))
                        .AddDisplayColumn(1, MakeCellDef("処理区分"))


                    End With


                Case "商品別出庫明細表"
                    With m_Joken
                        .JokenNm = "商品別出庫明細表"
                        .DesignSheetNm = "商品別出庫明細表"
                        .PageRowCount = 60
                        .DataStartLine = 8
                        .Key(1) = "商品"
                        .Key(2) = "出庫倉庫"
                        .Key(3) = "出庫日"
                        .LineCount = 1
                        ' Fixing DenkuCd to '712' makes MakeJokenSQL add (B.DENKU_CD = '712' OR
                        ' H.DENKU_CD = '710'). The 入庫 preset below does the same with '711'.
                        .DenkuCd = "712"
                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            '事業所のデフォルトを設定する運用設定を行った場合
                            .JigyouCd = gstrInpJigyou '事業所
                        End If

                        .AddDisplayColumn(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddDisplayColumn(1, MakeCellDef("品名"))
                        .AddDisplayColumn(1, MakeCellDef("型番・規格"))
                        .AddDisplayColumn(1, MakeCellDef("LotNo"))
                        .AddDisplayColumn(1, MakeCellDef("Lot連番"))
                        .AddDisplayColumn(1, MakeCellDef("原区"))
                        .AddDisplayColumn(1, MakeCellDef("出庫倉庫"))
                        .AddDisplayColumn(1, MakeCellDef("出庫日"))
                        .AddDisplayColumn(1, MakeCellDef("出庫数量"))
                        .AddDisplayColumn(1, MakeCellDef("出庫重量"))
                        .AddDisplayColumn(1, MakeCellDef("単価"))
                        .AddDisplayColumn(1, MakeCellDef("金額"))
                        .AddDisplayColumn(1, MakeCellDef("入庫倉庫"))
                        .AddDisplayColumn(1, MakeCellDef("伝票No"))

                    End With

                Case "商品別入庫明細表"
                    With m_Joken
                        .JokenNm = "商品別入庫明細表"
                        .DesignSheetNm = "商品別入庫明細表"
                        .PageRowCount = 60
                        .DataStartLine = 8
                        .Key(1) = "商品"
                        .Key(2) = "入庫倉庫"
                        .Key(3) = "入庫日"
                        .LineCount = 1
                        .DenkuCd = "711"
                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            '事業所のデフォルトを設定する運用設定を行った場合
                            .JigyouCd = gstrInpJigyou '事業所
                        End If

                        .AddDisplayColumn(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddDisplayColumn(1, MakeCellDef("品名"))
                        .AddDisplayColumn(1, MakeCellDef("型番・規格"))
                        .AddDisplayColumn(1, MakeCellDef("LotNo"))
                        .AddDisplayColumn(1, MakeCellDef("Lot連番"))
                        .AddDisplayColumn(1, MakeCellDef("原区"))
                        .AddDisplayColumn(1, MakeCellDef("入庫倉庫"))
                        .AddDisplayColumn(1, MakeCellDef("入庫日"))
                        .AddDisplayColumn(1, MakeCellDef("入庫数量"))
                        .AddDisplayColumn(1, MakeCellDef("入庫重量"))
                        .AddDisplayColumn(1, MakeCellDef("単価"))
                        .AddDisplayColumn(1, MakeCellDef("金額"))
                        .AddDisplayColumn(1, MakeCellDef("出庫倉庫"))
                        .AddDisplayColumn(1, MakeCellDef("伝票No"))

                    End With
                Case "入出庫合計表"
                    With m_Joken
                        .JokenNm = "入出庫合計表"
                        .DesignSheetNm = "入出庫合計表"
                        ' This total preset sets no display columns and switches SyukeiGokei on.
                        ' With Key(2) set and Key(3) empty, SetOtherValue produces level-1
                        ' subtotals and a grand total but no level-2 rows.
                        .PageRowCount = 56
                        .DataStartLine = 8
                        .Key(1) = "出庫倉庫"
                        .Key(2) = "商品"
                        .Key(3) = ""
                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            '事業所のデフォルトを設定する運用設定を行った場合
                            .JigyouCd = gstrInpJigyou '事業所
                        End If
                        .SyukeiGokei = True
                    End With
                Case Else
                    '見つからない
                    PO_ErrMsg = "指定されたデフォルト条件はありません"
                    Exit Try
            End Select

            ret = 0


        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame
            sf = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Fills the three sort-key combos with the same choices. The texts become the values of
    ''' Key(1..3), so they must stay identical to the Case labels in GetData and MakeGoukeiSQL and
    ''' to the date labels tested in SetOtherValue. Errors are shown in a message box rather than
    ''' returned.
    ''' </summary>
    Public Sub SetSortCombo(ByRef PO_Combo1 As Ctl_GcColorCombo, ByRef PO_Combo2 As Ctl_GcColorCombo, ByRef PO_Combo3 As Ctl_GcColorCombo)
        'フォーム上のCtl_GcColorComboオブジェクト
        Dim combo As Ctl_GcColorCombo
        Dim ErrMsg As String = ""
        Try

            For i As Integer = 1 To 3
                Select Case i
                    Case 1
                        combo = PO_Combo1
                    Case 2
                        combo = PO_Combo2
                    Case Else
                        combo = PO_Combo3
                End Select
                With combo
                    .Items.Clear()
                    ' Levels 2 and 3 get a leading blank entry so they can be switched off. Level
                    ' 1 has none, so a first-level key is always chosen.
                    If i <> 1 Then
                        .AddList("", "")
                    End If

                    .AddList("出庫倉庫", "出庫倉庫")
                    .AddList("入庫倉庫", "入庫倉庫")
                    .AddList("商品", "商品")
                    .AddList("伝票日付", "伝票日付")
                    .AddList("出庫日", "出庫日")
                    .AddList("入庫日", "入庫日")
                    .AddList("伝票No", "伝票No")
                    .AddList("処理区分", "処理区分")
                    .AddList("伝区", "伝区")
                    .AddList("LotNo", "LotNo")
                    .AddList("Lot連番", "Lot連番")
                    .AddList("商品カナ名", "商品カナ名")
                    ' The product classification choices use the runtime labels gstrHIN_BNR1 to
                    ' gstrHIN_BNR6, which GetData and MakeGoukeiSQL also use as Case labels.
                    .AddList(gstrHIN_BNR1, gstrHIN_BNR1)
                    .AddList(gstrHIN_BNR2, gstrHIN_BNR2)
                    .AddList(gstrHIN_BNR3, gstrHIN_BNR3)
                    .AddList(gstrHIN_BNR4, gstrHIN_BNR4)
                    .AddList(gstrHIN_BNR5, gstrHIN_BNR5)
                    .AddList(gstrHIN_BNR6, gstrHIN_BNR6)
                End With

            Next

            ' Index 0 selects 出庫倉庫 for level 1 and the blank entry for levels 2 and 3.
            PO_Combo1.SelectedIndex = 0
            PO_Combo2.SelectedIndex = 0
            PO_Combo3.SelectedIndex = 0


        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame
            sf = New System.Diagnostics.StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "入出庫明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Loads export data with a caller-chosen column list and sort order. The columns come from
    ''' gusrFK12_ColSelect and the sort from gintFK12_SortCol and gstrFK12_SortType. The filters
    ''' come from MakeJokenSQL, so the export covers the same rows as GetData.
    ''' </summary>
    Public Function GetExportData(
                            ByRef PO_ds As DataSet,
                            ByRef PO_ErrMsg As String) As Integer
        Dim sb As StringBuilder = New StringBuilder
        Dim ColSql As String
        Dim ret As Integer = -255
        Try
            PO_ErrMsg = ""

            ColSql = ""
            ' Joins each SqlColNm with ', ' into one select list. The entries go into the SQL
            ' exactly as written, so each must be a valid expression over the aliases joined
            ' below.
            For i As Integer = 0 To UBound(gusrFK12_ColSelect)
                If ColSql <> "" Then
                    ColSql = ColSql & ", "
                End If
                ColSql = ColSql & gusrFK12_ColSelect(i).SqlColNm
            Next

            ' DISTINCT, with the line's DATA_NO and LINE_NO in the select list, keeps one row per
            ' detail line while dropping exact duplicates. The aliases B_DATA_NO and B_LINE_NO are
            ' what the ORDER BY uses, since with DISTINCT the sort items must appear in the select
            ' list.
            sb.AppendLine("SELECT DISTINCT ")
            sb.AppendLine(" B.DATA_NO AS B_DATA_NO, B.LINE_NO AS B_LINE_NO, ")
            sb.AppendLine(ColSql)
            sb.AppendLine("FROM ")

            sb.AppendLine("D41_NYUSYU_HD AS H ")

            sb.AppendLine("INNER JOIN D42_NYUSYU_BD AS B ON ")
            sb.AppendLine(" B.DATA_NO = H.DATA_NO " &
                           "AND B.KAISYA_CD = '" & gstrKaiCd & "' ")

            sb.AppendLine("LEFT JOIN M50_SOUKO AS SO_MEI ON " &
                           " SO_MEI.SOUKO_CD = B.SOUKO_CD " &
                           "AND SO_MEI.KAISYA_CD = '" & gstrKaiCd & "' ")

            sb.AppendLine("LEFT JOIN M50_SOUKO AS SO_SYU ON " &
                          " SO_SYU.SOUKO_CD = H.SYUSOUKO_CD " &
                          "AND SO_SYU.KAISYA_CD = '" & gstrKaiCd & "' ")

            sb.AppendLine(" LEFT JOIN M50_SOUKO AS SO_NYU ON " &
                   " SO_NYU.SOUKO_CD = H.NYUSOUKO_CD " &
                   "AND SO_NYU.KAISYA_CD = '" & gstrKaiCd & "' ")

            sb.AppendLine(" LEFT JOIN M50_SOUKO AS SO_IDO ON " &
                   " SO_IDO.SOUKO_CD = H.IDOSOUKO_CD " &
                   "AND SO_IDO.KAISYA_CD = '" & gstrKaiCd & "' ")

            sb.AppendLine("INNER JOIN C06_DENKU AS DN ON " &
                          " DN.DENKU_CD = B.DENKU_CD " &
                          "AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")

            sb.AppendLine("LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Besides the joins from MakeJoinTblSQL, the export joins M28_BUKA as BK and
            ' M20_JIGYOUSYO as JG on the header's BUKA_CD and JIGYOU_CD, so export columns can
            ' reference them.
            sb.AppendLine("LEFT JOIN M28_BUKA AS BK ON BK.BUKA_CD = H.BUKA_CD AND BK.KAISYA_CD = '" & gstrKaiCd & "' ")
            sb.AppendLine("LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = H.JIGYOU_CD AND JG.KAISYA_CD = '" & gstrKaiCd & "' ")

            sb.AppendLine("LEFT JOIN M62_HIN_SYU AS HNS ON " &
                          " HNS.HIN_SYU_CD = B.HIN_SYU_CD " &
                          "AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
            sb.AppendLine("LEFT JOIN M52_HIN AS HN ON " &
                          " HN.HIN_CD = B.HIN_CD " &
                          "AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            sb.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB1 ON " &
                          " HNB1.HIN_BNR_KBN = '1' AND " &
                          " HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 " &
                          "AND HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")
            sb.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB2 ON " &
                          " HNB2.HIN_BNR_KBN = '2' AND " &
                          " HNB2.HIN_BNR_CD = HN.HIN_BNR_CD2 " &
                          "AND HNB2.KAISYA_CD = '" & gstrKaiCd & "' ")
            sb.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB3 ON " &
                          " HNB3.HIN_BNR_KBN = '3' AND " &
                          " HNB3.HIN_BNR_CD = HN.HIN_BNR_CD3 " &
                          "AND HNB3.KAISYA_CD = '" & gstrKaiCd & "' ")
            sb.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB4 ON " &
                          " HNB4.HIN_BNR_KBN = '4' AND " &
                          " HNB4.HIN_BNR_CD = HN.HIN_BNR_CD4 " &
                          "AND HNB4.KAISYA_CD = '" & gstrKaiCd & "' ")
            sb.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB5 ON " &
                          " HNB5.HIN_BNR_KBN = '5' AND " &
                          " HNB5.HIN_BNR_CD = HN.HIN_BNR_CD5 " &
                          "AND HNB5.KAISYA_CD = '" & gstrKaiCd & "' ")
            sb.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB6 ON " &
                          " HNB6.HIN_BNR_KBN = '6' AND " &
                          " HNB6.HIN_BNR_CD = HN.HIN_BNR_CD6 " &
                          "AND HNB6.KAISYA_CD = '" & gstrKaiCd & "' ")
            sb.AppendLine("LEFT JOIN D07_JYU_BD AS JB ON " &
                           "JB.JDATA_NO = B.JDATA_NO " &
                           "AND JB.JMEI_SEQ = B.JMEI_SEQ " &
                          "AND JB.KAISYA_CD = '" & gstrKaiCd & "' ")




            ' Same filter body as GetData, closed by the company condition on the next line.
            sb.AppendLine("WHERE " + MakeJokenSQL)
            sb.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            sb.AppendLine("ORDER BY ")
            ' Up to three sort columns, each followed by its direction and a comma. The fixed
            ' tie-breakers after the loop end the list, so a slot left "" leaves no gap.
            For i As Integer = 0 To 2
                If gintFK12_SortCol(i) <> "" Then
                    sb.AppendLine(gintFK12_SortCol(i) & " " & gstrFK12_SortType(i) & ", ")
                End If
            Next

            ' Slip and line number close the sort, so rows with equal chosen keys keep a stable
            ' order.
            sb.AppendLine(" B_DATA_NO ASC, B_LINE_NO ASC ")

            ' A negative result from ExecuteAdapter counts as a failed read, and ret stays -255.
            If gcnnMain.ExecuteAdapter(sb.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "入出庫データの読み込みに失敗しました"
                Exit Try
            Else
                ret = 0
            End If

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame
            sf = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try
        Return ret
    End Function
End Module
