' Holds the value types behind one report run: a condition set (Joken) with its filter fields, key
' settings and two ordered column lists, a subtotal accumulator, a column definition, a sort-key
' definition, and the enums they use. Joken.Initialize must run before the column lists or key
' arrays are touched, because as a structure its arrays and lists start as Nothing. Columns reach
' the lists through AddHyoji, which numbers each one and may restore a saved width from the
' program's INI file. GoukeiStruct reads the summary mode from the module-level m_Joken, so that
' mode decides whether tax is summed and written.
Option Explicit On

Imports JPSprd.cSpdCom
Imports JPSprd.cSpdData
Imports JPSprd.cSpd
Imports GrapeCity.Win.Editors

'************************************************************************************************
'　機能：汎用･定数宣言モジュール
'　説明：
''************************************************************************************************
Partial Module CellDefinitions

    ''' <summary>
    ''' Report condition set: date and key settings, display options, the two column lists, and many
    ''' range (Fr/To), match (_Like) and on/off filter fields. Members declared with Dim are Public
    ''' in a Structure, so callers can reach every field. Assigning the structure copies its fields,
    ''' but the arrays and lists inside are still shared between the copies.
    ''' </summary>
    Public Structure Joken

        Dim DenYmdFr As String                  '伝票日付(始)
        Dim DenYmdTo As String                  '伝票日付(終)

        ''' <summary>
        ''' Initialize sizes these key arrays, and Key and GokeiOn, to four entries each, indexes 0
        ''' to 3, one per key level.
        ''' </summary>
        Dim ColNm_Key() As String                 ' キー１列名称

        Dim ColNm_KeyRm() As String               ' キー１列名称

        Dim ColNm_KeyIsDate() As Boolean            ' キー１が日付？

        Dim NeedKesiSyukei As Boolean           '相殺集計
        Dim JokenNm As String                   '表の名称

        Public Key() As String               ' キー
        ''' <summary>
        ''' Initialize turns subtotals on for the first two key levels and off for the last two.
        ''' </summary>
        Public GokeiOn() As Boolean          ' 小計表示？
        Public SyukeiGokei As SummaryMode       '集計方法
        Public LineCount As Integer           ' 表示行数（1 or 2）
        Public MeisaiMemo As Boolean           '明細メモを表示

        Public KesiAll As Boolean  '消し伝込む？
        Public KesiZan As Boolean  '消し伝残す？
        Public ZeiKomi As Boolean  '税込み？
        Public ZeiSyutuHou As FKDef.genmZeiSansyutu '消費税計算方法

        '列順
        Public Display1Cells As List(Of CellDef)
        ''' <summary>
        ''' These lists give the column order of the first and second display line. AddHyoji sets
        ''' each cell's Position so that X equals its index in its list.
        ''' </summary>
        Public Display2Cells As List(Of CellDef)


        '帳票によって可変項目（抽出設定用）
        Dim DenNoFr As String                      '伝票番号(始)
        Dim DenNoTo As String                      '伝票番号(終)
        Dim Torihiki_Kake As Boolean               '取引区分 掛売上？
        Dim Torihiki_Miha As Boolean               '取引区分 未払(売掛前払）？
        Dim Torihiki_Gen As Boolean               '取引区分 現金？
        Dim Torihiki_Mae As Boolean               '取引区分 前金？　【仕入】未払現金 【売上】売掛前払金
        Dim KeijoOn As Boolean                 ' 計上済み？
        Dim KeijoOff As Boolean                ' 未計上？


        Dim JigyouCd As String
        Dim BukaCd As String                             '部課コード
        Dim TanCd As String
        Dim SirskCd As String
        Dim ChokusoCd As String
        Dim SimeYmd As String
        Dim ShipVia_Like As String
        Dim TukaCd As String                    '通貨コード
        Dim RateFr As String                    'レートFr
        Dim RateTo As String                    'レートTo
        Dim Haifu_Sumi As Boolean
        Dim Haifu_Mi As Boolean

        'FKF10
        Dim SirDenType_Sir As Boolean
        Dim SirDenType_ImportCost  As Boolean        ' 仕入伝票の区分「仕入」
        Dim SirDenType_ExportCost As Boolean        ' 仕入伝票の区分「輸入」

        Dim Gotantou_Like As String                             '御担当
        Dim TikuCd As String                    '地区コード
        Dim Kenmei_Like As String
        Dim Tekiyou_Like As String
        Dim Memo_Like As String
        Dim InpmanCd As String                  '動作コード

        Dim ChgYmdFr As String
        Dim ChgYmdTo As String
        Dim DenkuCd As String
        Dim SoukoCd As String
        Dim HtuNoFr As String
        Dim HtuNoTo As String
        Dim JyuNoFr As String
        Dim JyuNoTo As String
        Dim HinCdFr As String
        Dim HinCdTo As String
        Dim Hinmei_Like As String
        Dim HinNm2_Like As String
        Dim SellByYmdFr As String
        Dim SellByYmdTo As String
        Dim IriSurFr As String
        Dim IriSurTo As String
        Dim CaseSurFr As String
        Dim CaseSurTo As String
        Dim HinSyuCd As String
        Dim KazeiCd As String
        Dim JurFr As String
        Dim JurTo As String
        Dim SurFr As String
        Dim SurTo As String
        Dim TankaFr As String
        Dim TankaTo As String
        Dim KinFr As String
        Dim KinTo As String
        Dim GaiTankaFr As String
        Dim GaiTankaTo As String
        Dim GaiKinFr As String
        Dim GaiKinTo As String
        Dim LotNoFr As String
        Dim LotNoTo As String
        Dim LotRenbanFr As String
        Dim LotRenbanTo As String
        Dim Bikou_Like As String
        Dim Mark As String
        Dim SirskKbn1 As String
        Dim SirskKbn2 As String
        Dim SirskKbn3 As String
        Dim SirskKbn4 As String
        Dim SirskKbn5 As String
        Dim SirskBnrCd1 As String
        Dim SirskBnrCd2 As String
        Dim SirskBnrCd3 As String
        Dim SirskBnrCd4 As String
        Dim SirskBnrCd5 As String
        Dim SirskSime As String
        Dim SirJigyouCd As String
        Dim SirBukaCd As String
        Dim SirTanCd As String
        Dim GaikokuFl_Uti As Boolean
        Dim GaikokuFl_Soto As Boolean
        Dim HinKbn1 As String
        Dim HinKbn2 As String
        Dim HinKbn3 As String
        Dim HinKbn4 As String
        Dim HinKbn5 As String
        Dim HinBnrCd1 As String
        Dim HinBnrCd2 As String
        Dim HinBnrCd3 As String
        Dim HinBnrCd4 As String
        Dim HinBnrCd5 As String
        Dim HinBnrCd6 As String

        Dim KaiPage As Boolean          '改ページ

        Dim DesignSheetNm As String         ' cellReportデザインシート名
        Dim PageRowCount As Integer         ' 合計行の含む行数
        Dim DataStartLine As Integer        ' データの開始行


        ''' <summary>
        ''' Resets the conditions to their defaults. Text filters become empty and the paired
        ''' include flags (Torihiki_*, Keijo*, Haifu_*, SirDenType_*, GaikokuFl_*) become True. It
        ''' also creates fresh, empty column lists. Call it before AddHyoji or any use of the
        ''' arrays.
        ''' </summary>
        Public Sub Initialize()

            Me.DenYmdFr = ""
            Me.DenYmdTo = ""

            Me.ColNm_Key = {"", "", "", ""}
            Me.ColNm_KeyRm = {"", "", "", ""}
            ' ReDim with upper bound 4 - 1 gives four elements, 0 to 3, all False.
            ReDim Me.ColNm_KeyIsDate(4 - 1)
            Me.NeedKesiSyukei = False

            Me.JokenNm = ""

            Me.Key = {"", "", "", ""}
            Me.GokeiOn = {True, True, False, False}
            ' Starts as meisai. GoukeiStruct sums and writes tax only when this is gokei_zei.
            Me.SyukeiGokei = SummaryMode.meisai
            Me.LineCount = 2

            Me.MeisaiMemo = False

            '消し伝表示？
            Me.KesiAll = True
            '消し伝残し表示？
            Me.KesiZan = True


            Me.ZeiKomi = True
            Me.ZeiSyutuHou = FKDef.genmZeiSansyutu.Denpyo


            ' New lists mean that a repeated Initialize drops any columns added before it.
            Me.Display1Cells = New List(Of CellDef)
            Me.Display2Cells = New List(Of CellDef)


            Me.DenNoFr = ""      '売上№(始)
            Me.DenNoTo = ""      '売上№(終)

            Me.Torihiki_Kake = True                 '取引区分 掛売上？
            Me.Torihiki_Miha = True                 '取引区分 未締払(売掛前払）？
            Me.Torihiki_Gen = True               '取引区分 現金？
            Me.Torihiki_Mae = True               '取引区分 前金？

            Me.KeijoOn = True                 ' 計上済み？
            Me.KeijoOff = True                ' 未計上？

            Me.JigyouCd = ""
            Me.BukaCd = ""
            Me.TanCd = ""
            Me.SirskCd = ""
            Me.ChokusoCd = ""
            Me.SimeYmd = ""
            Me.ShipVia_Like = ""
            Me.TukaCd = ""
            Me.RateFr = ""
            Me.RateTo = ""

            Me.Haifu_Sumi = True
            Me.Haifu_Mi = True

            Me.SirDenType_Sir = True
            Me.SirDenType_ImportCost = True
            Me.SirDenType_ExportCost = True

            Me.Gotantou_Like = ""
            Me.TikuCd = ""
            Me.Kenmei_Like = ""
            Me.Tekiyou_Like = ""
            Me.Memo_Like = ""
            Me.InpmanCd = ""

            Me.ChgYmdFr = ""
            Me.ChgYmdTo = ""
            Me.DenkuCd = ""
            Me.SoukoCd = ""
            Me.HtuNoFr = ""
            Me.HtuNoTo = ""
            Me.JyuNoFr = ""
            Me.JyuNoTo = ""
            Me.HinCdFr = ""
            Me.HinCdTo = ""
            Me.Hinmei_Like = ""
            Me.HinNm2_Like = ""
            Me.SellByYmdFr = ""
            Me.SellByYmdTo = ""
            Me.IriSurFr = ""
            Me.IriSurTo = ""
            Me.CaseSurFr = ""
            Me.CaseSurTo = ""
            Me.HinSyuCd = ""
            Me.KazeiCd = ""
            Me.SurFr = ""
            Me.SurTo = ""
            Me.TankaFr = ""
            Me.TankaTo = ""
            Me.KinFr = ""
            Me.KinTo = ""
            Me.GaiTankaFr = ""
            Me.GaiTankaTo = ""
            Me.GaiKinFr = ""
            Me.GaiKinTo = ""
            Me.LotNoFr = ""
            Me.LotNoTo = ""
            Me.LotRenbanFr = ""
            Me.LotRenbanTo = ""
            Me.Bikou_Like = ""
            Me.Mark = ""
            Me.SirskKbn1 = ""
            Me.SirskKbn2 = ""
            Me.SirskKbn3 = ""
            Me.SirskKbn4 = ""
            Me.SirskKbn5 = ""
            Me.SirskBnrCd1 = ""
            Me.SirskBnrCd2 = ""
            Me.SirskBnrCd3 = ""
            Me.SirskBnrCd4 = ""
            Me.SirskBnrCd5 = ""
            Me.SirskSime = ""
            Me.SirJigyouCd = ""
            Me.SirBukaCd = ""
            Me.SirTanCd = ""
            Me.GaikokuFl_Uti = True
            Me.GaikokuFl_Soto = True
            Me.HinKbn1 = ""
            Me.HinKbn2 = ""
            Me.HinKbn3 = ""
            Me.HinKbn4 = ""
            Me.HinKbn5 = ""
            Me.HinBnrCd1 = ""
            Me.HinBnrCd2 = ""
            Me.HinBnrCd3 = ""
            Me.HinBnrCd4 = ""
            Me.HinBnrCd5 = ""
            Me.HinBnrCd6 = ""

            Me.KaiPage = False

            Me.DesignSheetNm = ""
            ' These are the same numbers as MC_DSN_HYO_PAGEROW (60) and MC_DSN_HYO_START_ROW (8)
            ' in MDL_LS03_Main.
            Me.PageRowCount = 60
            Me.DataStartLine = 8

        End Sub

        Public Sub AddHyoji(ByVal PI_hyojiNo As Integer, ByVal PI_cellDef As CellDef)

            If PI_hyojiNo = 2 Then

                PI_cellDef.Position.X = Me.Display2Cells.Count
                PI_cellDef.Position.Y = 1
                Me.Display2Cells.Add(PI_cellDef)

            Else

                PI_cellDef.Position.X = Me.Display1Cells.Count
                PI_cellDef.Position.Y = 0

                '前回のサイズを取得
                If Me.Display1Cells.Count > 0 Then

                    ' Saved widths are looked up only when the list already holds a cell, so the
                    ' first line-1 column always keeps the width it arrived with. The key uses the
                    ' condition name of MDL_LS03_Main.m_Joken rather than this instance's JokenNm.
                    Dim strKey As String = "仕入明細表" & "_" & MDL_LS03_Main.m_Joken.JokenNm & "_" & "幅"

                    Dim buf As String = ""
                    ' The item looked up is the new column's index, for example 3 for the fourth
                    ' column. The check below treats an empty buf as no saved width.
                    Com05_IniGet(FK01.gstrMyPgIniFullPath, strKey, Me.Display1Cells.Count, buf)
                    If buf <> "" Then
                        Dim size As Integer = 0
                        Try
                            size = 0
                            ' This is an implicit text-to-Integer conversion. Text that is not a
                            ' number throws, the exception is swallowed, and size stays 0.
                            size = buf
                        Catch ex As Exception
                        End Try
                        ' A zero or negative result leaves the cell's incoming width unchanged.
                        If size > 0 Then
                            PI_cellDef.cellWidth = size
                        End If
                    End If
                End If

                ' The cell is added after the width lookup, so the Count used above still equals
                ' this cell's index.
                Me.Display1Cells.Add(PI_cellDef)

            End If

        End Sub

    End Structure

    ''' <summary>
    ''' Running totals for one subtotal row, identified by up to three key code/name pairs.
    ''' Initialize sets the keys and zeroes the totals. SetValueFromDataRow adds one detail row at a
    ''' time, and SetDataRow writes the totals out.
    ''' </summary>
    Public Structure GoukeiStruct

        Dim Key1Cd As String
        Dim Key1Nm As String
        Dim Key2Cd As String
        Dim Key2Nm As String
        Dim Key3Cd As String
        Dim Key3Nm As String
        Dim Sur As Decimal
        Dim Kin As Decimal
        Dim Zei As Decimal

        Public Sub Initialize(Optional PI_Key1Cd As String = "", Optional PI_Key1Nm As String = "", Optional PI_Key2Cd As String = "", Optional PI_Key2Nm As String = "",
                              Optional PI_Key3Cd As String = "", Optional PI_Key3Nm As String = "")

            Me.Key1Cd = PI_Key1Cd
            Me.Key1Nm = PI_Key1Nm
            Me.Key2Cd = PI_Key2Cd
            Me.Key2Nm = PI_Key2Nm
            Me.Key3Cd = PI_Key3Cd
            Me.Key3Nm = PI_Key3Nm

            Me.Sur = 0
            Me.Kin = 0
            Me.Zei = 0

        End Sub

        ''' <summary>
        ''' Adds the row's SUR and TARGET_KIN to the totals; a DBNull or non-numeric value makes
        ''' CDec throw. Example: rows with SUR 2 and 3 leave Sur at 5.
        ''' </summary>
        Public Sub SetValueFromDataRow(ByRef PI_DataRow As DataRow)

            Me.Sur += CDec(PI_DataRow("SUR"))
            Me.Kin += CDec(PI_DataRow("TARGET_KIN"))

            ' Tax is summed only when the module-level m_Joken is in gokei_zei mode. In any other
            ' mode, Zei keeps the 0 set by Initialize.
            If m_Joken.SyukeiGokei = CellDefinitions.SummaryMode.gokei_zei Then
                Me.Zei += CDec(PI_DataRow("TARGET_ZEI"))
            End If

        End Sub

        ''' <summary>
        ''' Fills PO_DataRow as a subtotal row. It sets KEY_KEI_FL to 1, copies all three key pairs,
        ''' then overwrites the name at level PI_KeyNo with 計. Example: PI_KeyNo 2 with names (A, B,
        ''' C) writes A, 計, C. A PI_KeyNo outside 1 to 3 leaves all three names as stored.
        ''' </summary>
        Public Sub SetDataRow(ByVal PI_KeyNo As Integer, ByRef PO_DataRow As DataRow)

            PO_DataRow("KEY_KEI_FL") = 1        ' 小計フラグを立てる

            PO_DataRow("KEY1_CD") = Me.Key1Cd
            PO_DataRow("KEY1_NM") = Me.Key1Nm

            PO_DataRow("KEY2_CD") = Me.Key2Cd
            PO_DataRow("KEY2_NM") = Me.Key2Nm

            PO_DataRow("KEY3_CD") = Me.Key3Cd
            PO_DataRow("KEY3_NM") = Me.Key3Nm

            If PI_KeyNo = 1 Then
                PO_DataRow("KEY1_NM") = "計"
            ElseIf PI_KeyNo = 2 Then
                PO_DataRow("KEY2_NM") = "計"
            ElseIf PI_KeyNo = 3 Then
                PO_DataRow("KEY3_NM") = "計"
            End If

            PO_DataRow("SUR") = Me.Sur
            PO_DataRow("TARGET_KIN") = Me.Kin

            ' TARGET_ZEI is written only in gokei_zei mode, matching SetValueFromDataRow.
            ' Otherwise the row's existing value is left untouched.
            If m_Joken.SyukeiGokei = CellDefinitions.SummaryMode.gokei_zei Then
                PO_DataRow("TARGET_ZEI") = Me.Zei
            End If

        End Sub

    End Structure

    ''' <summary>
    ''' One report column, holding its position, text fields, cell type, width and output format.
    ''' </summary>
    Public Structure CellDef
        Dim Position As Point
        Dim ID As String
        Dim JpnNm As String
        Dim fieldNm As String
        Dim fieldSQL As String

        ' 出力設定ウィンドウ用
        Dim cellType As enmCellType
        Dim cellWidth As Integer
        Dim format As enmOutFormat

        Public Sub Initialize()
            Me.Position = New Point(0, 0)
            Me.ID = ""
            ' The default heading is a single space, not empty text.
            Me.JpnNm = " "
            Me.fieldNm = ""
            Me.fieldSQL = ""
            Me.cellType = enmCellType.LeftTxt
            ' The default width is 50. AddHyoji replaces it only with a positive saved width.
            Me.cellWidth = 50
            Me.format = enmOutFormat.none
        End Sub
    End Structure

    ''' <summary>
    ''' Holds the SQL fragments and result field names for one key's code and name, plus its sort
    ''' expression and whether the key is a date.
    ''' </summary>
    Public Structure MeisaiSortDef
        Dim KeyCd_SQL As String               '取得項目(SQL文)
        Dim KeyNm_SQL As String               '取得項目(SQL文)
        Dim Sort_SQL As String                'ソート項目(SQL文)
        Dim KeyCd_FieldNm As String           'フィールド名(ヘッダー項目)
        Dim KeyNm_FieldNm As String           'フィールド名(ヘッダー項目)
        ' 出力設定ウィンドウ用

        Dim isDate As Boolean

        Public Sub Initialize()
            Me.KeyCd_SQL = ""
            Me.KeyNm_SQL = ""
            Me.Sort_SQL = ""
            Me.KeyCd_FieldNm = ""
            Me.KeyNm_FieldNm = ""

            Me.isDate = False
        End Sub

    End Structure

    ''' <summary>
    ''' Stored in Joken.SyukeiGokei. Of these three values, only gokei_zei changes what GoukeiStruct
    ''' does.
    ''' </summary>
    Public Enum SummaryMode
        meisai = 0
        gokei = 1
        gokei_zei = 2
    End Enum

    ''' <summary>
    ''' Values run from 0 to 8 in declaration order; LeftTxt (0) is the default set by
    ''' CellDef.Initialize.
    ''' </summary>
    Public Enum enmCellType
        LeftTxt
        RightTxt
        CenterTxt

        Jur
        Sur
        Tnk
        Kin
        GaiTnk
        GaiKin
    End Enum

    ''' <summary>
    ''' none (0) is the format set by CellDef.Initialize.
    ''' </summary>
    Public Enum enmOutFormat
        none = 0
        day = 1


    End Enum

End Module
