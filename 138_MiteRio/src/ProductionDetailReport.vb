' Builds, runs and post-processes the SQL for a production detail report and its totals variant,
' and saves and restores the report's conditions. The conditions live in m_Joken. SetDefaultJoken
' or SetUserJoken fills it through Joken.Initialize, AddHyoji and MakeCellDef. GetData,
' GetGokeiData and GetExportData then read it, with MakeJoinTblSQL supplying the FROM body and
' MakeJokenSQL the WHERE body; both branch on GokeiType the same way. MakeJokenSQL ends every
' condition with "AND ", so each caller must append a closing company predicate. SaveUserJoken
' writes C15_UNYO rows keyed "Joken<n>_<field>", and SetUserJoken reads back exactly those keys.
Option Strict Off
Option Explicit On

Imports System.Text
Imports GrapeCity.Win.Editors
''' <summary>
''' All members are module-level, so every method shares the one m_Joken condition set and the
''' gcnnMain connection rather than receiving them as arguments.
''' </summary>
Module ProductionDetailReport

#Region "列挙体"
    ''' <summary>
    ''' Alignment or numeric kind of a report cell. CellDef.Initialize defaults to LeftTxt.
    ''' MakeCellDef assigns RightTxt to number-like text columns and Jur, Sur, Tnk or Kin to the 重量,
    ''' 数量, 単価 and 金額 style columns respectively.
    ''' </summary>
    Public Enum enmCellType As Integer
        LeftTxt
        RightTxt
        CenterTxt
        Jur
        Sur
        Tnk
        Kin
    End Enum

    ''' <summary>
    ''' Selects the report shape. Kansei makes MakeJoinTblSQL and MakeJokenSQL drop the B table and
    ''' everything that refers to it. Buhin makes MakeGokeiSQL sum B.SUR and B.KIN instead of H.SUR
    ''' and H.KIN. The implicit values none=0, Kansei=1, Buhin=2 are what SaveUserJoken stores and
    ''' SetUserJoken casts back, so reordering members changes the meaning of saved conditions.
    ''' </summary>
    Public Enum enmGokeiType As Integer
        none
        Kansei
        Buhin
    End Enum

    ''' <summary>
    ''' Output format of a cell. MakeCellDef sets day only on date columns; every other cell keeps
    ''' none from CellDef.Initialize.
    ''' </summary>
    Public Enum enmOutFormat As Integer
        none = 0
        day = 1
    End Enum
#End Region

#Region "構造体"

    ''' <summary>
    ''' レポートに渡す際の合計行データの構造体
    ''' </summary>
    Public Structure GoukeiStruct
        ''' <summary>
        ''' Running totals for one grouping level in SetOtherValue. The three code/name pairs mirror
        ''' the KEY1_CD … KEY3_NM columns produced by MakeGokeiSQL. Sur and Kin accumulate that
        ''' query's SUR and TARGET_KIN for every data row of the current group.
        ''' </summary>
        Public Key1Cd As String
        Public Key1Nm As String
        Public Key2Cd As String
        Public Key2Nm As String
        Public Key3Cd As String
        Public Key3Nm As String
        Public Sur As Decimal
        Public Kin As Decimal

        ''' <summary>
        ''' Starts a new group. It stores the given key values and zeroes both totals. Every
        ''' parameter is optional, so Initialize("", "") in SetOtherValue clears all six keys. It is
        ''' called only when a key changes, so totals restart at zero exactly at a group boundary.
        ''' </summary>
        Public Sub Initialize(Optional ByVal PI_Key1Cd As String = "", _
                            Optional ByVal PI_Key1Nm As String = "", _
                            Optional ByVal PI_Key2Cd As String = "", _
                            Optional ByVal PI_Key2Nm As String = "", _
                            Optional ByVal PI_Key3Cd As String = "", _
                            Optional ByVal PI_Key3Nm As String = "")
            Key1Cd = PI_Key1Cd
            Key1Nm = PI_Key1Nm
            Key2Cd = PI_Key2Cd
            Key2Nm = PI_Key2Nm
            Key3Cd = PI_Key3Cd
            Key3Nm = PI_Key3Nm
            Sur = 0
            Kin = 0
        End Sub

        ''' <summary>
        ''' Adds one data row into the group, for example Sur 10 plus a row SUR of 5 gives 15. The
        ''' row must carry SUR and TARGET_KIN columns, which are the aliases MakeGokeiSQL gives. A
        ''' DBNull in either makes CDec throw, and SetOtherValue's Catch reports it.
        ''' </summary>
        Public Sub SetValueFromDataRow(ByRef PI_DataRow As DataRow)
            Sur += CDec(PI_DataRow.Item("SUR"))
            Kin += CDec(PI_DataRow.Item("TARGET_KIN"))
        End Sub

        ''' <summary>
        ''' Writes the group as a subtotal row into a row created by the caller. KEY_KEI_FL = 1
        ''' separates it from the data rows, which MakeGokeiSQL selects with 0. PI_KeyNo names the
        ''' level being totalled, and that level's name column becomes "計". For example, PI_KeyNo 2
        ''' on keys A/B gives KEY1 A with its name, KEY2_CD B, KEY2_NM "計".
        ''' </summary>
        Public Sub SetDataRow(ByVal PI_KeyNo As Integer, ByRef PO_DataRow As DataRow)
            PO_DataRow.Item("KEY_KEI_FL") = 1
            PO_DataRow.Item("KEY1_CD") = Key1Cd
            PO_DataRow.Item("KEY1_NM") = Key1Nm
            PO_DataRow.Item("KEY2_CD") = Key2Cd
            PO_DataRow.Item("KEY2_NM") = Key2Nm
            PO_DataRow.Item("KEY3_CD") = Key3Cd
            PO_DataRow.Item("KEY3_NM") = Key3Nm
            ' Any PI_KeyNo other than 1 to 3 leaves every stored name in place and writes only the
            ' flag, keys and totals.
            Select Case PI_KeyNo
                Case 1
                    PO_DataRow.Item("KEY1_NM") = "計"
                Case 2
                    PO_DataRow.Item("KEY2_NM") = "計"
                Case 3
                    PO_DataRow.Item("KEY3_NM") = "計"
            End Select
            PO_DataRow.Item("SUR") = Sur
            PO_DataRow.Item("TARGET_KIN") = Kin
        End Sub
    End Structure

    ''' <summary>
    ''' 1セルの設定
    ''' </summary>
    Public Structure CellDef
        ''' <summary>
        ''' One column of the report layout. Location.X is the cell's position in its row list and
        ''' Location.Y is 0 for the first row or 1 for the second, both assigned by AddHyoji.
        ''' fieldSQL is the select expression GetData adds. fieldNm is the result column name, which
        ''' matches the alias or bare column name of fieldSQL.
        ''' </summary>
        Public Location As System.Drawing.Point
        Public ID As String                 'セル内容（コントロール・フィールドの特定に使われる）
        Public JpnNm As String
        Public fieldNm As String            '出力時のフィールド名称
        Public fieldSQL As String           'SQL文
        Public cellType As enmCellType     '出力時のPrlItemKindListに対応
        Public cellWidth As Integer         '幅
        Public format As enmOutFormat       '書式指定

        ''' <summary>
        ''' Gives every field a usable default so a cell built for an unknown ID still has a width
        ''' of 50, left text and no SQL. The single-space JpnNm is not an empty string, so GetData's
        ''' blank-column trim, which tests JpnNm = "", does not remove such a cell.
        ''' </summary>
        Public Sub Initialize()
            Location = New Point(0, 0)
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
    ''' 条件設定
    ''' </summary>
    Public Structure Joken
        ''' <summary>
        ''' The whole report condition set held in m_Joken. String filter fields mean "no filter"
        ''' when empty, because MakeJokenSQL tests each against "". Key, ColNm_Key, ColNm_KeyRm and
        ''' ColNm_KeyIsDate are used from index 1 to 3 with index 0 left unused. GokeiOn is used
        ''' from 0 to 3. Initialize must run before use, because the arrays and lists are Nothing in
        ''' a fresh structure and AddHyoji would throw.
        ''' </summary>
        Public DenYmdFr As String                       '伝票日付From
        Public DenYmdTo As String                       '伝票日付To
        Public StartYmdFr As String                     '出庫日付From
        Public StartYmdTo As String                     '出庫日付To
        Public EndYmdFr As String                       '入庫日付From
        Public EndYmdTo As String                       '入庫日付To

        ''' <summary>
        ''' Result column names for sort levels 1 to 3. GetData fills them from the MeisaiSortDef of
        ''' each level that has a key, and clears the code and name entries when that level's Key is
        ''' empty.
        ''' </summary>
        Public ColNm_Key() As String
        Public ColNm_KeyRm() As String
        Public ColNm_KeyIsDate() As Boolean

        Public JokenNm As String                        '条件名称
        ''' <summary>
        ''' Sort key labels. Each must match a Case label in SetSortDef and MakeGokeiSQL and an item
        ''' offered by SetSortCombo. An unmatched label yields an empty sort definition in GetData
        ''' and ' ' key columns in MakeGokeiSQL.
        ''' </summary>
        Public Key() As String                          '並べ替え順1～3
        Public GokeiOn() As Boolean                     '合計行設定
        Public SyukeiGokei As Boolean                   '集計タイプ
        Public GokeiType As enmGokeiType                '合計タイプ
        ''' <summary>
        ''' Layout mode read by GetData's blank-column trim. With 1, only Hyoji_1 is inspected. With
        ''' any other value, Hyoji_1 and Hyoji_2 are read at the same index, so the two lists are
        ''' expected to be the same length.
        ''' </summary>
        Public LineCount As Integer                     '行数（1：1行／2：2行）
        Public MeisaiMemo As Boolean                    '明細行にメモを出力
        ''' <summary>
        ''' The two display rows. SetDefaultJoken fills them by alternating AddHyoji(1) and
        ''' AddHyoji(2) calls, so the Nth cell of each row shares X = N-1 and the rows stay
        ''' column-aligned.
        ''' </summary>
        Public Hyoji_1 As List(Of CellDef)              '表示項目１行目
        Public Hyoji_2 As List(Of CellDef)              '表示項目２行目
        Public DenNoFr As String                        '伝票NoFrom
        Public DenNoTo As String                        '伝票NoTo
        Public KanseiHinCd As String                    '完成品コード
        Public KanseiHinmei_Like As String              '完成品品名
        Public KanseiHinNm2_Like As String              '完成品品名
        Public LotNo As String                          '完成品LotNo
        Public LotRenbanFr As String                    '完成品Lot連番From
        Public LotRenbanTo As String                    '完成品Lot連番To
        Public SellByYmdFr As String                    '完成品賞味期限From
        Public SellByYmdTo As String                    '完成品賞味期限To
        Public JigyouCd As String                       '事業所
        Public BukaCd As String                         '部課
        Public TanCd As String                          '担当者
        Public KanseiSoukoCd As String                  '完成品倉庫
        Public Memo_Like As String                      'メモLike
        Public KanseiSurFr As String                    '生産数量From
        Public KanseiSurTo As String                    '生産数量To
        Public UkeTankaFr As String                     '受入単価From
        Public UkeTankaTo As String                     '受入単価To
        Public UkeKinFr As String                       '受入金額From
        Public UkeKinTo As String                       '受入金額To
        Public InpmanCd As String                       '入力者
        Public ChgYmdFr As String                       '更新日From
        Public ChgYmdTo As String                       '更新日To

        Public DenkuCd As String                        '伝区
        Public SoukoCd As String                        '部品倉庫
        Public HinCd As String                          '部品コード
        Public Hinmei_Like As String                    '部品名
        Public HinNm2_Like As String                    '部品名2
        Public LotNo_FM As String                       '構成品LotNo
        Public LotRenbanFr_FM As String                 '構成品Lot連番From
        Public LotRenbanTo_FM As String                 '構成品Lot連番To
        Public SellByYmdFr_FM As String                 '構成品賞味期限From
        Public SellByYmdTo_FM As String                 '構成品賞味期限To
        Public HinSyuCd As String                       '商品種別
        Public KouseiSurFr As String                    '構成数量From
        Public KouseiSurTo As String                    '構成数量To 
        Public SurFr As String                          '所要数量From
        Public SurTo As String                          '所要数量To
        Public TankaFr As String                        '単価From
        Public TankaTo As String                        '単価To
        Public KinFr As String                          '金額From
        Public KinTo As String                          '金額To
        Public Bikou_Like As String                     '備考
        Public Mark As String                           'マーク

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

        Public KaiPage As Boolean                       '並べ替え1改ﾍﾟｰｼﾞ
        Public DesignSheetNm As String                  'デザインシート名
        Public PageRowCount As Integer                  '1ﾍﾟｰｼﾞ行数
        Public DataStartLine As Integer                 'データ開始行（物理）

        ''' <summary>
        ''' Resets every field to its unset state. SetUserJoken and SetDefaultJoken call this first,
        ''' so fields absent from a saved set, or not touched by a preset, fall back to these
        ''' defaults.
        ''' </summary>
        Public Sub Initialize()
            DenYmdFr = ""
            DenYmdTo = ""
            StartYmdFr = ""
            StartYmdTo = ""
            EndYmdFr = ""
            EndYmdTo = ""

            ' ReDim with an upper bound of 3 creates four elements, indices 0 to 3, matching the
            ' 1-to-3 sort levels plus an unused slot 0.
            ReDim ColNm_Key(3)
            ReDim ColNm_KeyRm(3)
            ReDim ColNm_KeyIsDate(3)
            ColNm_Key(0) = ""
            ColNm_Key(1) = ""
            ColNm_Key(2) = ""
            ColNm_Key(3) = ""
            ColNm_KeyRm(0) = ""
            ColNm_KeyRm(1) = ""
            ColNm_KeyRm(2) = ""
            ColNm_KeyRm(3) = ""
            ColNm_KeyIsDate(0) = False
            ColNm_KeyIsDate(1) = False
            ColNm_KeyIsDate(2) = False
            ColNm_KeyIsDate(3) = False

            JokenNm = ""

            ReDim Key(3)
            Key(0) = ""
            Key(1) = ""
            Key(2) = ""
            Key(3) = ""

            ' GokeiOn is the only array where slot 0 is meaningful; SaveUserJoken writes all four
            ' entries as GokeiOn0 to GokeiOn3.
            ReDim GokeiOn(3)
            GokeiOn(0) = True
            GokeiOn(1) = True
            GokeiOn(2) = False
            GokeiOn(3) = False

            SyukeiGokei = False             '加工（false）,集計（true）＝暫定的に加工のみとする
            GokeiType = enmGokeiType.none   '集計タイプ
            LineCount = 2                   '行数
            MeisaiMemo = False              '明細メモ行に出す場合true
            Hyoji_1 = New List(Of CellDef)
            Hyoji_2 = New List(Of CellDef)
            DenNoFr = ""
            DenNoTo = ""
            KanseiHinCd = ""
            KanseiHinmei_Like = ""
            KanseiHinNm2_Like = ""
            LotNo = ""
            LotRenbanFr = ""
            LotRenbanTo = ""
            SellByYmdFr = ""
            SellByYmdTo = ""
            JigyouCd = ""
            BukaCd = ""
            TanCd = ""
            KanseiSoukoCd = ""
            Memo_Like = ""
            KanseiSurFr = ""
            KanseiSurTo = ""
            UkeTankaFr = ""
            UkeTankaTo = ""
            UkeKinFr = ""
            UkeKinTo = ""
            InpmanCd = ""
            ChgYmdFr = ""
            ChgYmdTo = ""
            DenkuCd = ""
            SoukoCd = ""
            HinCd = ""
            Hinmei_Like = ""
            HinNm2_Like = ""
            LotNo_FM = ""
            LotRenbanFr_FM = ""
            LotRenbanTo_FM = ""
            SellByYmdFr_FM = ""
            SellByYmdTo_FM = ""
            HinSyuCd = ""
            KouseiSurFr = ""
            KouseiSurTo = ""
            SurFr = ""
            SurTo = ""
            TankaFr = ""
            TankaTo = ""
            KinFr = ""
            KinTo = ""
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

            KaiPage = False
            DesignSheetNm = ""
            PageRowCount = 60
            DataStartLine = 8
        End Sub

        ''' <summary>
        ''' Appends a cell to row 2 when PI_hyojiNo is 2 and to row 1 for any other number. X is the
        ''' current count of the target list, so cells number 0, 1, 2 in the order they are added;
        ''' the third cell added to row 2 gets X = 2, Y = 1. CellDef is a structure passed ByVal, so
        ''' the Location set here exists only in the copy stored in the list.
        ''' </summary>
        Public Sub AddHyoji(ByVal PI_hyojiNo As Integer, ByVal PI_cellDef As CellDef)
            If PI_hyojiNo = 2 Then
                PI_cellDef.Location.X = Hyoji_2.Count
                PI_cellDef.Location.Y = 1     '配置位置は２行目
                Hyoji_2.Add(PI_cellDef)
            Else
                PI_cellDef.Location.X = Hyoji_1.Count
                PI_cellDef.Location.Y = 0     '配置位置は１行目
                Hyoji_1.Add(PI_cellDef)
            End If
        End Sub
    End Structure

#End Region

#Region "構造体"
    ''' <summary>
    ''' One sort level for GetData. KeyCd_SQL and KeyNm_SQL are select-list expressions that may
    ''' carry an AS alias. Sort_SQL is the bare column used in ORDER BY. The two FieldNm values are
    ''' the names those expressions appear under in the result, and they equal each other when a key
    ''' has no separate name column.
    ''' </summary>
    Public Structure MeisaiSortDef
        Public KeyCd_SQL As String
        Public KeyNm_SQL As String
        Public Sort_SQL As String
        Public KeyCd_FieldNm As String
        Public KeyNm_FieldNm As String
        Public isDate As Boolean

        ''' <summary>
        ''' Leaves every field empty, so a level whose key label matches no Case contributes no
        ''' select columns; GetData skips empty expressions.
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

#End Region

#Region "ＳＥＬＥＣＴ文 編集・取得"
    ''' <summary>
    ''' SELECT文の編集・実行・返却
    ''' </summary>
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' Builds and runs the detail SELECT into PO_ds, returning 0 on success and -255 with
        ' PO_ErrMsg set otherwise. Along the way it alters shared state: it removes trailing blank
        ' display columns from m_Joken and rewrites ColNm_Key, ColNm_KeyRm and ColNm_KeyIsDate for
        ' the report to read. The select list starts with H.DATA_NO, then carries fixed columns,
        ' display columns and sort key columns without duplicates. FROM and WHERE come from
        ' MakeJoinTblSQL and MakeJokenSQL.
        Dim sbSelect As New StringBuilder
        ' Stays -255 unless execution reaches the end of the Try, so every Exit Try and every
        ' caught exception returns failure.
        Dim RtnCode As Integer = -255                'リターンコード

        ' Deduplication compares exact trimmed strings. The display cell 完成品略名 and the 完成品 sort
        ' name both produce "ISNULL(KanHN.HIN_RM, ' ') AS KANSEI_HIN_RM" and are selected once.
        ' Differently written expressions with the same alias would both be added.
        Dim sortDefList As New List(Of MeisaiSortDef)

        'ユーザー追加列のSELECT文リスト（重複防止）
        Dim AddColsListSQL As New List(Of String)

        Try
            '戻り変数を初期化
            PO_ErrMsg = ""

            '表示項目の最後の項目で、項目名と項目SQLが両方空の項目を削除する
            If m_Joken.Hyoji_1.Count > 0 Then
                ' Walks backwards from the last cell and stops at the first non-blank one, so only
                ' trailing blank columns are removed and interior blanks stay as spacers. Walking
                ' backwards keeps the remaining indices valid after each RemoveAt.
                For intCh As Integer = m_Joken.Hyoji_1.Count - 1 To 0 Step -1
                    ' In one-line form, removing a blank trailing cell from Hyoji_1 also empties
                    ' Hyoji_2 entirely, since that row is not printed in this layout.
                    If m_Joken.LineCount = 1 Then   '1行形式
                        '日本語名と項目が空の場合
                        If m_Joken.Hyoji_1.Item(intCh).JpnNm = "" Then
                            '空白を削除
                            m_Joken.Hyoji_1.RemoveAt(intCh)
                            m_Joken.Hyoji_2.Clear()
                        Else
                            Exit For
                        End If
                    Else    '2行形式
                        '日本語名と２行目項目／１行目も同様に空の場合削除（2行共空の場合）
                        If m_Joken.Hyoji_1.Item(intCh).JpnNm = "" And _
                            m_Joken.Hyoji_2.Item(intCh).JpnNm = "" Then
                            ' In two-line form, a column goes only when both rows are blank at
                            ' that index, and it is removed from both lists together so the rows
                            ' stay aligned.
                            m_Joken.Hyoji_1.RemoveAt(intCh)
                            m_Joken.Hyoji_2.RemoveAt(intCh)
                        Else
                            Exit For
                        End If
                    End If
                Next
            End If

            ' SetSortDef appends exactly three definitions in Key(1), Key(2), Key(3) order, which
            ' is why the ORDER BY loop below can read level ix from sortDefList(ix - 1).
            SetSortDef(sortDefList)

            ' Selected whatever the layout shows. The CASE blanks G_TANKA_FL for HIN_CD 'ZEIKIN'.
            ' The 原区 cell from MakeCellDef has an empty fieldSQL and depends on this fixed column
            ' for its G_TANKA_FL value.
            AddColsListSQL.Add("B.KIN")
            AddColsListSQL.Add("B.SUR")
            AddColsListSQL.Add("B.JUR")
            AddColsListSQL.Add("(CASE B.HIN_CD  WHEN 'ZEIKIN' THEN ''  ELSE   B.G_TANKA_FL END ) AS G_TANKA_FL")

            'めんどいので２回ループする
            For intCh As Integer = 0 To m_Joken.Hyoji_1.Count - 1
                ' Cells with an empty fieldSQL, such as blank spacer cells and 原区, add nothing
                ' here.
                Dim strHyouji As String = m_Joken.Hyoji_1(intCh).fieldSQL.Trim
                If strHyouji <> "" AndAlso AddColsListSQL.IndexOf(strHyouji) < 0 Then
                    AddColsListSQL.Add(strHyouji)
                End If
            Next
            For intCh As Integer = 0 To m_Joken.Hyoji_2.Count - 1
                Dim strHyouji As String = m_Joken.Hyoji_2(intCh).fieldSQL.Trim
                If strHyouji <> "" AndAlso AddColsListSQL.IndexOf(strHyouji) < 0 Then
                    AddColsListSQL.Add(strHyouji)
                End If
            Next
            ' Both the code and name expressions of each sort level are selected so the report can
            ' print the group heading. Sort_SQL is not added, because ORDER BY can name any column
            ' of the joined tables when the query has no DISTINCT.
            For intCh As Integer = 0 To sortDefList.Count - 1
                Dim PK_SQL As String = sortDefList(intCh).KeyCd_SQL.Trim
                If PK_SQL.Trim <> "" Then
                    If AddColsListSQL.IndexOf(PK_SQL) < 0 Then
                        AddColsListSQL.Add(PK_SQL)
                    End If
                End If

                Dim FK_SQL As String = sortDefList(intCh).KeyNm_SQL.Trim
                If FK_SQL <> "" Then
                    If AddColsListSQL.IndexOf(FK_SQL) < 0 Then
                        AddColsListSQL.Add(FK_SQL)
                    End If
                End If
            Next

            'SELECT文の設定
            sbSelect.AppendLine("SELECT ")
            ' Leads the column list, which is why every later column below is written with a
            ' leading comma.
            sbSelect.AppendLine(" H.DATA_NO")  'キーとなる、時間がかかる、DISTINCTはかけれないので
            For intCh As Integer = 0 To AddColsListSQL.Count - 1
                sbSelect.AppendLine(" ," & AddColsListSQL(intCh))
            Next

            sbSelect.AppendLine("FROM ")
            ' The join body always includes KanHN, TN, KanSO, the six KanHNB classification joins
            ' and JB, so display expressions referring to those aliases resolve in every report
            ' type.
            sbSelect.Append(MakeJoinTblSQL)

            ' MakeJokenSQL returns zero or more lines each ending in "AND ", so the company
            ' predicate on the next line closes the chain. With no conditions set, the WHERE holds
            ' only that predicate.
            sbSelect.Append("WHERE " & MakeJokenSQL)

            '運用上の抑止条件編集
            sbSelect.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            'ORDER BY編集
            sbSelect.Append("ORDER BY ")
            ' Key(1) is expected to be set: SetSortCombo offers no blank item for the first combo.
            ' If it were empty, ORDER BY would start with the comma appended after this loop.
            For ix As Integer = 1 To 3
                If m_Joken.Key(ix) = "" Then
                    'キー項目名が無い場合は、SQLと名称をクリア
                    m_Joken.ColNm_Key(ix) = ""
                    m_Joken.ColNm_KeyRm(ix) = ""
                Else
                    ' Levels are separated by commas only from the second one on. Keys 完成品 and 入庫日
                    ' give "ORDER BY H.KANSEIHIN_CD ASC , H.END_YMD ASC ".
                    If ix <> 1 Then sbSelect.Append(", ")
                    sbSelect.Append(sortDefList(ix - 1).Sort_SQL & " ASC ")
                    m_Joken.ColNm_Key(ix) = sortDefList(ix - 1).KeyCd_FieldNm.Trim
                    m_Joken.ColNm_KeyRm(ix) = sortDefList(ix - 1).KeyNm_FieldNm.Trim
                    m_Joken.ColNm_KeyIsDate(ix) = sortDefList(ix - 1).isDate
                End If
            Next

            ' Adds the tie-breakers so lines sharing all sort keys keep DATA_NO order and then
            ' LINE_NO order. The string search decides whether DATA_NO still needs adding. The
            ' select list writes " H.DATA_NO" without ASC, so only an ORDER BY entry can match.
            If sbSelect.ToString().IndexOf("H.DATA_NO ASC") < 0 Then
                sbSelect.AppendLine(", H.DATA_NO ASC, B.LINE_NO ASC ")
            Else
                sbSelect.AppendLine(", B.LINE_NO ASC ")
            End If

            ' A negative adapter result is the only failure signal checked. On success the rows
            ' are in PO_ds for the caller.
            If gcnnMain.ExecuteAdapter(sbSelect.ToString(), PO_ds, "") < 0 Then
                PO_ErrMsg = "生産データの読み込みに失敗しました"
                Exit Try
            End If

            RtnCode = 0

        Catch ex As Exception
            ' StackFrame(0) is the current method, so the message ends with this module's type
            ' name and the failing method's name after the exception text. The same pattern
            ' repeats in every Catch of this module.
            Dim sf As New StackFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RtnCode
    End Function

    ''' <summary>
    ''' Appends exactly three MeisaiSortDef entries, one per Key(1..3), to the list it is given
    ''' without clearing it, so the caller must pass a fresh list; GetData does. An empty or unknown
    ''' label still appends an initialized, empty entry to keep positions aligned with key levels.
    ''' </summary>
    Public Sub SetSortDef(ByRef PO_sortDefList As List(Of MeisaiSortDef))

        '並べ替え定義を作成
        For intCh As Integer = 1 To 3
            Dim sortDef As New MeisaiSortDef
            sortDef.Initialize()
            Select Case m_Joken.Key(intCh)
                Case "完成品"
                    sortDef.KeyCd_SQL = "H.KANSEIHIN_CD"
                    sortDef.KeyNm_SQL = "ISNULL(KanHN.HIN_RM, ' ') AS KANSEI_HIN_RM"
                    sortDef.Sort_SQL = "H.KANSEIHIN_CD"
                    sortDef.KeyCd_FieldNm = "KANSEIHIN_CD"
                    sortDef.KeyNm_FieldNm = "KANSEI_HIN_RM"

                Case "完成品LotNo"
                    ' The code expression carries an alias while Sort_SQL stays bare, and both
                    ' field names are KANSEI_LOT_NO because this key has no separate name column.
                    sortDef.KeyCd_SQL = "H.LOT_NO AS KANSEI_LOT_NO"
                    sortDef.KeyNm_SQL = ""
                    sortDef.Sort_SQL = "H.LOT_NO"
                    sortDef.KeyCd_FieldNm = "KANSEI_LOT_NO"
                    sortDef.KeyNm_FieldNm = "KANSEI_LOT_NO"

                Case "伝票No"
                    sortDef.KeyCd_SQL = "H.DEN_NO"
                    sortDef.KeyNm_SQL = ""
                    sortDef.Sort_SQL = "H.DEN_NO"
                    sortDef.KeyCd_FieldNm = "DEN_NO"
                    sortDef.KeyNm_FieldNm = "DEN_NO"


                ' The three date keys set isDate, which GetData copies into ColNm_KeyIsDate for
                ' the report.
                Case "伝票日付"
                    sortDef.KeyCd_SQL = "H.DEN_YMD"
                    sortDef.KeyNm_SQL = ""
                    sortDef.Sort_SQL = "H.DEN_YMD"
                    sortDef.KeyCd_FieldNm = "DEN_YMD"
                    sortDef.KeyNm_FieldNm = "DEN_YMD"
                    sortDef.isDate = True

                Case "出庫日"
                    sortDef.KeyCd_SQL = "H.START_YMD"
                    sortDef.KeyNm_SQL = ""
                    sortDef.Sort_SQL = "H.START_YMD"
                    sortDef.KeyCd_FieldNm = "START_YMD"
                    sortDef.KeyNm_FieldNm = "START_YMD"
                    sortDef.isDate = True

                Case "入庫日"
                    sortDef.KeyCd_SQL = "H.END_YMD"
                    sortDef.KeyNm_SQL = ""
                    sortDef.Sort_SQL = "H.END_YMD"
                    sortDef.KeyCd_FieldNm = "END_YMD"
                    sortDef.KeyNm_FieldNm = "END_YMD"
                    sortDef.isDate = True

                Case "担当者"
                    sortDef.KeyCd_SQL = "H.TAN_CD"
                    sortDef.KeyNm_SQL = "ISNULL(TN.TAN_RM, ' ') AS TAN_RM"
                    sortDef.Sort_SQL = "H.TAN_CD"
                    sortDef.KeyCd_FieldNm = "TAN_CD"
                    sortDef.KeyNm_FieldNm = "TAN_RM"

                Case "材料"
                    sortDef.KeyCd_SQL = "B.HIN_CD"
                    sortDef.KeyNm_SQL = "ISNULL(HN.HIN_RM, ' ') AS HIN_RM"
                    sortDef.Sort_SQL = "B.HIN_CD"
                    sortDef.KeyCd_FieldNm = "HIN_CD"
                    sortDef.KeyNm_FieldNm = "HIN_RM"

                Case "材料LotNo"
                    sortDef.KeyCd_SQL = "B.LOT_NO"
                    sortDef.KeyNm_SQL = ""
                    sortDef.Sort_SQL = "B.LOT_NO"
                    sortDef.KeyCd_FieldNm = "LOT_NO"
                    sortDef.KeyNm_FieldNm = "LOT_NO"

            End Select
            PO_sortDefList.Add(sortDef)
        Next

    End Sub

    ''' <summary>
    ''' SQLの文字列リテラル用に引用符をエスケープする
    ''' </summary>
    Private Function SqlStr(ByVal PI_Value As String) As String
        ' Doubles every single quote so the value can sit inside a '...' SQL literal, for example
        ' ab'c becomes ab''c. Nothing yields an empty string.
        If PI_Value Is Nothing Then Return ""
        Return PI_Value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' SQLの数値リテラル用に数値として整形する
    ''' </summary>
    Private Function SqlNum(ByVal PI_Value As String) As String
        ' Parses the text as a Decimal and writes it back with the invariant culture, so the SQL
        ' always gets '.' as the decimal separator and keeps the scale, for example "12.50" stays
        ' 12.50. Text that is not a number makes CDec throw. Every caller runs inside a Try that
        ' turns that into PO_ErrMsg.
        Return CDec(PI_Value).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' メニューから渡される条件をWhere句の形式に編集する
    ''' </summary>
    Public Function MakeJokenSQL() As String
        ' Turns each non-empty condition field of m_Joken into one line ending in "AND " and
        ' returns them with no leading WHERE. Plain text values are quoted through SqlStr, numeric
        ' ranges go unquoted through SqlNum, and _Like fields become case-insensitive contains
        ' searches via LOWER on both sides with N'%…%'. Conditions on B columns, and the DENKU_CD
        ' exclusions, are skipped for GokeiType Kansei because MakeJoinTblSQL then has no B join.
        Dim sbJoken As New StringBuilder

        With m_Joken
            '条件編集前処理
            If m_Joken.GokeiType <> enmGokeiType.Kansei Then
                ' Outside the Kansei type, B rows with DENKU_CD 'A90' are always excluded. Rows
                ' with 'A91' are excluded as well unless MeisaiMemo is set.
                sbJoken.AppendLine("B.DENKU_CD <> 'A90' AND ")
                If .MeisaiMemo = False Then
                    '明細出力しないとき、明細メモは出力しない
                    sbJoken.AppendLine(" B.DENKU_CD <> 'A91' AND ")
                End If
            End If

            ' Date bounds are compared as strings, so ordering is correct only when the stored
            ' column and the condition value use the same fixed-width format.
            If .DenYmdFr <> "" Then sbJoken.AppendLine("H.DEN_YMD >= '" & SqlStr(.DenYmdFr) & "' AND ")
            If .DenYmdTo <> "" Then sbJoken.AppendLine("H.DEN_YMD <= '" & SqlStr(.DenYmdTo) & "' AND ")
            If .StartYmdFr <> "" Then sbJoken.AppendLine("H.START_YMD >= '" & SqlStr(.StartYmdFr) & "' AND ")
            If .StartYmdTo <> "" Then sbJoken.AppendLine("H.START_YMD <= '" & SqlStr(.StartYmdTo) & "' AND ")
            If .EndYmdFr <> "" Then sbJoken.AppendLine("H.END_YMD >= '" & SqlStr(.EndYmdFr) & "' AND ")
            If .EndYmdTo <> "" Then sbJoken.AppendLine("H.END_YMD <= '" & SqlStr(.EndYmdTo) & "' AND ")
            ' The slip-number range is compared with H.DEN_NO as a number. Trim lets a value of
            ' only spaces count as unset, which the other fields do not do.
            If Trim(.DenNoFr) <> "" Then sbJoken.AppendLine("H.DEN_NO >= " & SqlNum(.DenNoFr) & " AND ")
            If Trim(.DenNoTo) <> "" Then sbJoken.AppendLine("H.DEN_NO <= " & SqlNum(.DenNoTo) & " AND ")
            If .KanseiHinCd <> "" Then sbJoken.AppendLine("H.KANSEIHIN_CD = '" & SqlStr(.KanseiHinCd) & "' AND ")
            If .KanseiHinmei_Like <> "" Then sbJoken.AppendLine("(LOWER(KanHN.HIN_NM) LIKE LOWER( N'%" & Com06_ForSql(.KanseiHinmei_Like, False) & "%')) AND ")
            If .KanseiHinNm2_Like <> "" Then sbJoken.AppendLine("(LOWER(H.KIKAKU) LIKE LOWER( N'%" & Com06_ForSql(.KanseiHinNm2_Like, False) & "%')) AND ")
            If .LotNo <> "" Then sbJoken.AppendLine("H.LOT_NO = '" & SqlStr(.LotNo) & "' AND ")
            ' Lot sequence bounds are numeric and go through SqlNum unquoted, unlike the quoted
            ' LotNo equality above.
            If .LotRenbanFr <> "" Then sbJoken.AppendLine("H.LOT_RENBAN >= " & SqlNum(.LotRenbanFr) & " AND ")
            If .LotRenbanTo <> "" Then sbJoken.AppendLine("H.LOT_RENBAN <= " & SqlNum(.LotRenbanTo) & " AND ")

            If .SellByYmdFr <> "" Then sbJoken.AppendLine("H.SELL_BY_YMD >= '" & SqlStr(.SellByYmdFr) & "' AND ")
            If .SellByYmdTo <> "" Then sbJoken.AppendLine("H.SELL_BY_YMD <= '" & SqlStr(.SellByYmdTo) & "' AND ")
            If .JigyouCd <> "" Then sbJoken.AppendLine("H.JIGYOU_CD = '" & SqlStr(.JigyouCd) & "' AND ")
            If .BukaCd <> "" Then sbJoken.AppendLine("H.BUKA_CD = '" & SqlStr(.BukaCd) & "' AND ")
            If .TanCd <> "" Then sbJoken.AppendLine("H.TAN_CD = '" & SqlStr(.TanCd) & "' AND ")

            If .KanseiSoukoCd <> "" Then sbJoken.AppendLine("H.SOUKO_CD = '" & SqlStr(.KanseiSoukoCd) & "' AND ")
            If .Memo_Like <> "" Then sbJoken.AppendLine("(LOWER(H.MEMO) LIKE LOWER( N'%" & Com06_ForSql(.Memo_Like, False) & "%')) AND ")

            ' Quantity, unit price and amount ranges on H are numeric comparisons; a non-numeric
            ' value makes SqlNum throw while the SQL is still being built.
            If .KanseiSurFr <> "" Then sbJoken.AppendLine("H.SUR >= " & SqlNum(.KanseiSurFr) & " AND ")
            If .KanseiSurTo <> "" Then sbJoken.AppendLine("H.SUR <= " & SqlNum(.KanseiSurTo) & " AND ")
            If .UkeTankaFr <> "" Then sbJoken.AppendLine("H.TANKA >= " & SqlNum(.UkeTankaFr) & " AND ")
            If .UkeTankaTo <> "" Then sbJoken.AppendLine("H.TANKA <= " & SqlNum(.UkeTankaTo) & " AND ")
            If .UkeKinFr <> "" Then sbJoken.AppendLine("H.KIN >= " & SqlNum(.UkeKinFr) & " AND ")
            If .UkeKinTo <> "" Then sbJoken.AppendLine("H.KIN <= " & SqlNum(.UkeKinTo) & " AND ")

            If .InpmanCd <> "" Then sbJoken.AppendLine("H.INPMAN = '" & SqlStr(.InpmanCd) & "' AND ")
            ' The date text from Com06_DayFmt is extended with " 00:00:00" for From and "
            ' 23:59:59" for To, so the To bound covers every change time up to the end of that
            ' day.
            If .ChgYmdFr <> "" Then sbJoken.AppendLine("H.CHG_YMD >= '" & SqlStr(Com06_DayFmt(.ChgYmdFr)) & " 00:00:00' AND ")
            If .ChgYmdTo <> "" Then sbJoken.AppendLine("H.CHG_YMD <= '" & SqlStr(Com06_DayFmt(.ChgYmdTo)) & " 23:59:59' AND ")

            ' Every condition on B columns sits inside this guard, because in Kansei mode the FROM
            ' has no B alias and any such reference would fail.
            If m_Joken.GokeiType <> enmGokeiType.Kansei Then
                If .DenkuCd <> "" Then sbJoken.AppendLine("B.DENKU_CD = '" & SqlStr(.DenkuCd) & "' AND ")
                If .SoukoCd <> "" Then sbJoken.AppendLine("B.SOUKO_CD = '" & SqlStr(.SoukoCd) & "' AND ")
                If .HinCd <> "" Then sbJoken.AppendLine("B.HIN_CD = '" & SqlStr(.HinCd) & "' AND ")

                ' Like fields pass through Com06_ForSql with False rather than SqlStr before being
                ' embedded in the N'%…%' literal.
                If .Hinmei_Like <> "" Then sbJoken.AppendLine("(LOWER(B.HIN_NM1) LIKE LOWER( N'%" & Com06_ForSql(.Hinmei_Like, False) & "%')) AND ")
                If .HinNm2_Like <> "" Then sbJoken.AppendLine("(LOWER(B.KIKAKU) LIKE LOWER( N'%" & Com06_ForSql(.HinNm2_Like, False) & "%')) AND ")

                If .KouseiSurFr <> "" Then sbJoken.AppendLine("B.KOUSEI_SUR >= " & SqlNum(.KouseiSurFr) & " AND ")
                If .KouseiSurTo <> "" Then sbJoken.AppendLine("B.KOUSEI_SUR <= " & SqlNum(.KouseiSurTo) & " AND ")

                If .SurFr <> "" Then sbJoken.AppendLine("B.SUR >= " & SqlNum(.SurFr) & " AND ")
                If .SurTo <> "" Then sbJoken.AppendLine("B.SUR <= " & SqlNum(.SurTo) & " AND ")

                If .HinSyuCd <> "" Then sbJoken.AppendLine("B.HIN_SYU_CD = '" & SqlStr(.HinSyuCd) & "' AND ")
                If .TankaFr <> "" Then sbJoken.AppendLine("B.TANKA >= " & SqlNum(.TankaFr) & " AND ")
                If .TankaTo <> "" Then sbJoken.AppendLine("B.TANKA <= " & SqlNum(.TankaTo) & " AND ")
                If .KinFr <> "" Then sbJoken.AppendLine("B.KIN >= " & SqlNum(.KinFr) & " AND ")
                If .KinTo <> "" Then sbJoken.AppendLine("B.KIN <= " & SqlNum(.KinTo) & " AND ")
                If .LotNo_FM <> "" Then sbJoken.AppendLine("B.LOT_NO = '" & SqlStr(.LotNo_FM) & "' AND ")
                If .LotRenbanFr_FM <> "" Then sbJoken.AppendLine("B.LOT_RENBAN >= " & SqlNum(.LotRenbanFr_FM) & " AND ")
                If .LotRenbanTo_FM <> "" Then sbJoken.AppendLine("B.LOT_RENBAN <= " & SqlNum(.LotRenbanTo_FM) & " AND ")
                If .SellByYmdFr_FM <> "" Then sbJoken.AppendLine("B.SELL_BY_YMD >= '" & SqlStr(.SellByYmdFr_FM) & "' AND ")
                If .SellByYmdTo_FM <> "" Then sbJoken.AppendLine("B.SELL_BY_YMD <= '" & SqlStr(.SellByYmdTo_FM) & "' AND ")
                ' One value is searched in either BIKOU or BIKOU2, wrapped in parentheses so the
                ' OR stays inside its own term of the AND chain.
                If .Bikou_Like <> "" Then
                    sbJoken.AppendLine(" (LOWER(B.BIKOU) LIKE LOWER( N'%" & Com06_ForSql(.Bikou_Like, False) & "%') OR ")
                    sbJoken.AppendLine("  LOWER(B.BIKOU2) LIKE LOWER( N'%" & Com06_ForSql(.Bikou_Like, False) & "%')) AND ")
                End If
                ' The mark condition compares CHECK_MK numerically, so Mark must hold a number.
                If .Mark <> "" Then sbJoken.AppendLine("B.CHECK_MK = " & SqlNum(.Mark) & " AND ")
            End If

            ' These conditions filter on KanHN, which is joined in every report type, so they
            ' apply in Kansei mode too. HinKbn values go through Com06_ForSql inside plain quotes.
            If .HinKbn1 <> "" Then sbJoken.AppendLine("KanHN.HIN_KBN1 = '" & Com06_ForSql(.HinKbn1, False) & "' AND ")
            If .HinKbn2 <> "" Then sbJoken.AppendLine("KanHN.HIN_KBN2 = '" & Com06_ForSql(.HinKbn2, False) & "' AND ")
            If .HinKbn3 <> "" Then sbJoken.AppendLine("KanHN.HIN_KBN3 = '" & Com06_ForSql(.HinKbn3, False) & "' AND ")
            If .HinKbn4 <> "" Then sbJoken.AppendLine("KanHN.HIN_KBN4 = '" & Com06_ForSql(.HinKbn4, False) & "' AND ")
            If .HinKbn5 <> "" Then sbJoken.AppendLine("KanHN.HIN_KBN5 = '" & Com06_ForSql(.HinKbn5, False) & "' AND ")

            ' Classification codes are escaped with SqlStr and compared with equality on the
            ' completed item's master row.
            If .HinBnrCd1 <> "" Then sbJoken.AppendLine("KanHN.HIN_BNR_CD1 = '" & SqlStr(.HinBnrCd1) & "' AND ")
            If .HinBnrCd2 <> "" Then sbJoken.AppendLine("KanHN.HIN_BNR_CD2 = '" & SqlStr(.HinBnrCd2) & "' AND ")
            If .HinBnrCd3 <> "" Then sbJoken.AppendLine("KanHN.HIN_BNR_CD3 = '" & SqlStr(.HinBnrCd3) & "' AND ")
            If .HinBnrCd4 <> "" Then sbJoken.AppendLine("KanHN.HIN_BNR_CD4 = '" & SqlStr(.HinBnrCd4) & "' AND ")
            If .HinBnrCd5 <> "" Then sbJoken.AppendLine("KanHN.HIN_BNR_CD5 = '" & SqlStr(.HinBnrCd5) & "' AND ")
            If .HinBnrCd6 <> "" Then sbJoken.AppendLine("KanHN.HIN_BNR_CD6 = '" & SqlStr(.HinBnrCd6) & "' AND ")

        End With

        ' An empty string is returned when no condition applies, in which case the caller's "WHERE
        ' " is followed directly by its company predicate.
        Return sbJoken.ToString
    End Function

    ''' <summary>
    ''' JOIN対象のテーブル群を作成する関数
    ''' </summary>
    Public Function MakeJoinTblSQL() As String
        ' Returns the FROM body, starting with D61_PRD_HD aliased H, with one line per join. Each
        ' join repeats the KAISYA_CD = gstrKaiCd predicate on its own table. The B table and the
        ' masters that refer to B are included only outside Kansei mode. The INNER joins to KanHN,
        ' and outside Kansei to B and DN, drop rows that have no matching master row for the
        ' company.
        Dim sbJoin As New StringBuilder
        '結合処理
        sbJoin.AppendLine("D61_PRD_HD AS H ")

        ' Joining B on DATA_NO yields one result row per matching B row, which is what gives the
        ' detail report its line level.
        If m_Joken.GokeiType <> enmGokeiType.Kansei Then
            sbJoin.AppendLine("INNER JOIN D62_PRD_BD AS B ON " & _
                              " B.DATA_NO = H.DATA_NO AND " & _
                              "B.KAISYA_CD = '" & gstrKaiCd & "' ")
        End If

        '完成品商品マスタ
        sbJoin.AppendLine("INNER JOIN M52_HIN AS KanHN ON " & _
                          " H.KANSEIHIN_CD = KanHN.HIN_CD AND " & _
                          "KanHN.KAISYA_CD = '" & gstrKaiCd & "' ")

        '倉庫マスタ
        sbJoin.AppendLine("LEFT JOIN M50_SOUKO AS KanSO ON " & _
                          " KanSO.SOUKO_CD = H.SOUKO_CD AND " & _
                          "KanSO.KAISYA_CD = '" & gstrKaiCd & "' ")

        '担当者マスタ
        sbJoin.AppendLine("LEFT JOIN M29_TANTO AS TN ON " & _
                          "TN.TAN_CD = H.TAN_CD AND " & _
                          "TN.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' DN, HNS, SO and HN all refer to B columns in their ON clauses, so they must follow the B
        ' join and share its Kansei guard.
        If m_Joken.GokeiType <> enmGokeiType.Kansei Then
            '伝区マスタ
            sbJoin.AppendLine("INNER JOIN C06_DENKU AS DN ON " & _
                              " DN.DENKU_CD = B.DENKU_CD AND " & _
                              "DN.KAISYA_CD = '" & gstrKaiCd & "' ")

            '品種名マスタ
            sbJoin.AppendLine("LEFT JOIN M62_HIN_SYU AS HNS ON " & _
                              " HNS.HIN_SYU_CD = B.HIN_SYU_CD AND " & _
                              "HNS.KAISYA_CD = '" & gstrKaiCd & "' ")

            '倉庫マスタ
            sbJoin.AppendLine("LEFT JOIN M50_SOUKO AS SO ON " & _
                              " SO.SOUKO_CD = B.SOUKO_CD AND " & _
                              "SO.KAISYA_CD = '" & gstrKaiCd & "' ")

            '材料商品マスタ
            sbJoin.AppendLine("LEFT JOIN M52_HIN AS HN ON " & _
                              " HN.HIN_CD = B.HIN_CD AND " & _
                              "HN.KAISYA_CD = '" & gstrKaiCd & "' ")

        End If


        '完成品商品マスタ分類マスタ（区分１）
        sbJoin.AppendLine("LEFT JOIN M51_HIN_BNR AS KanHNB1 ON " & _
                          " KanHNB1.HIN_BNR_KBN = '1' AND " & _
                          " KanHNB1.HIN_BNR_CD = KanHN.HIN_BNR_CD1 AND " & _
                          "KanHNB1.KAISYA_CD = '" & gstrKaiCd & "' ")

        '完成品商品マスタ分類マスタ（区分２）
        sbJoin.AppendLine("LEFT JOIN M51_HIN_BNR AS KanHNB2 ON " & _
                          " KanHNB2.HIN_BNR_KBN = '2' AND " & _
                          " KanHNB2.HIN_BNR_CD = KanHN.HIN_BNR_CD2 AND " & _
                          "KanHNB2.KAISYA_CD = '" & gstrKaiCd & "' ")

        '完成品商品マスタ分類マスタ（区分３）
        sbJoin.AppendLine("LEFT JOIN M51_HIN_BNR AS KanHNB3 ON " & _
                          " KanHNB3.HIN_BNR_KBN = '3' AND " & _
                          " KanHNB3.HIN_BNR_CD = KanHN.HIN_BNR_CD3 AND " & _
                          "KanHNB3.KAISYA_CD = '" & gstrKaiCd & "' ")

        '完成品商品マスタ分類マスタ（区分４）
        sbJoin.AppendLine("LEFT JOIN M51_HIN_BNR AS KanHNB4 ON " & _
                          " KanHNB4.HIN_BNR_KBN = '4' AND " & _
                          " KanHNB4.HIN_BNR_CD = KanHN.HIN_BNR_CD4 AND " & _
                          "KanHNB4.KAISYA_CD = '" & gstrKaiCd & "' ")

        '完成品商品マスタ分類マスタ（区分５）
        sbJoin.AppendLine("LEFT JOIN M51_HIN_BNR AS KanHNB5 ON " & _
                          " KanHNB5.HIN_BNR_KBN = '5' AND " & _
                          " KanHNB5.HIN_BNR_CD = KanHN.HIN_BNR_CD5 AND " & _
                          "KanHNB5.KAISYA_CD = '" & gstrKaiCd & "' ")

        '完成品商品マスタ分類マスタ（区分６）
        sbJoin.AppendLine("LEFT JOIN M51_HIN_BNR AS KanHNB6 ON " & _
                          " KanHNB6.HIN_BNR_KBN = '6' AND " & _
                          " KanHNB6.HIN_BNR_CD = KanHN.HIN_BNR_CD6 AND " & _
                          "KanHNB6.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' JB is joined in both modes but through different key columns: B's JDATA_NO/JMEI_SEQ when
        ' B is present, H's in Kansei mode. This keeps the 受注 cells from MakeCellDef working for
        ' every report type.
        If m_Joken.GokeiType <> enmGokeiType.Kansei Then
            '受注データ
            sbJoin.AppendLine("LEFT JOIN D07_JYU_BD AS JB ON " & _
                              "JB.JDATA_NO = B.JDATA_NO AND " & _
                              "JB.JMEI_SEQ = B.JMEI_SEQ AND " & _
                              "JB.KAISYA_CD = '" & gstrKaiCd & "' ")
        Else
            '受注データ
            sbJoin.AppendLine("LEFT JOIN D07_JYU_BD AS JB ON " & _
                              "JB.JDATA_NO = H.JDATA_NO AND " & _
                              "JB.JMEI_SEQ = H.JMEI_SEQ AND " & _
                              "JB.KAISYA_CD = '" & gstrKaiCd & "' ")
        End If

        ' The caller appends "WHERE " right after this text, so the string must end with a
        ' complete join clause.
        Return sbJoin.ToString

    End Function

    ''' <summary>
    ''' Runs the totals query into PO_ds and then, if any rows came back, lets SetOtherValue insert
    ''' subtotal rows and append the grand total. An empty result returns 0 with no total rows. A
    ''' failure or a cancel inside SetOtherValue returns -255 with its message.
    ''' </summary>
    Public Function GetGokeiData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim RtnCode As Integer = -255                'リターンコード

        Try
            '戻り変数を初期化
            PO_ErrMsg = ""

            If gcnnMain.ExecuteAdapter(MakeGokeiSQL(), PO_ds, "") < 0 Then
                PO_ErrMsg = "生産データの読み込みに失敗しました"
                Exit Try
            End If

            ' Only the first table of PO_ds is used; SetOtherValue edits it in place.
            If PO_ds.Tables(0).Rows.Count > 0 Then
                If SetOtherValue(PO_ds.Tables(0), PO_ErrMsg) < 0 Then Exit Try
            End If

            RtnCode = 0

        Catch ex As Exception
            Dim sf As New StackFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RtnCode
    End Function

    ''' <summary>
    ''' Builds a two-level query. The inner SELECT maps each row to KEY1..KEY3 code and name columns
    ''' plus SUR and TARGET_KIN. The outer SELECT groups by the six key columns and sums the values.
    ''' The column order KEY_KEI_FL, KEY1_CD, KEY1_NM, KEY2_CD, KEY2_NM, KEY3_CD, KEY3_NM, SUR,
    ''' TARGET_KIN is relied on by the positional Rows.Add arrays in SetOtherValue.
    ''' </summary>
    Public Function MakeGokeiSQL() As String
        Dim sbSelect As New StringBuilder
        Dim strMoto As String = ""
        Dim strCd As String = ""
        Dim strNm As String = ""

        ' The constant 0 marks grouped data rows; subtotal rows from GoukeiStruct.SetDataRow carry
        ' 1.
        sbSelect.AppendLine("SELECT 0 AS KEY_KEI_FL, ")

        'key
        sbSelect.AppendLine(" A.KEY1_CD, A.KEY1_NM, A.KEY2_CD, A.KEY2_NM, A.KEY3_CD, A.KEY3_NM, ")
        'value
        sbSelect.AppendLine(" SUM(A.SUR) AS SUR, SUM(A.TARGET_KIN) AS TARGET_KIN ")
        sbSelect.AppendLine("FROM ")
        sbSelect.AppendLine("(SELECT ")
        ' Each level translates its key label into a code and a name expression with the same
        ' labels SetSortDef uses; an unused or unknown level falls to Case Else.
        For intCh As Integer = 1 To 3
            strMoto = ""
            strCd = ""
            strNm = ""
            strMoto = m_Joken.Key(intCh)
            Select Case strMoto
                Case "完成品"
                    strCd = "H.KANSEIHIN_CD"
                    strNm = "IsNull(KanHN.HIN_RM, ' ')"
                Case "完成品LotNo"
                    strCd = "H.LOT_NO"
                    strNm = ""

                Case "伝票No"
                    ' Pads DEN_NO to 9 characters on the left so text order follows numeric order.
                    ' 5 becomes eight spaces and "5", and 12 becomes seven spaces and "12"; a
                    ' space sorts before "1", so 5 comes first.
                    strCd = "RIGHT('         ' + CAST(H.DEN_NO AS varchar), 9)"
                    strNm = ""

                Case "伝票日付"
                    strCd = "H.DEN_YMD"
                    strNm = ""

                Case "出庫日"
                    strCd = "H.START_YMD"
                    strNm = ""

                Case "入庫日"
                    strCd = "H.END_YMD"
                    strNm = ""

                Case "担当者"
                    strCd = "H.TAN_CD"
                    strNm = "IsNull(TN.TAN_RM, ' ')"

                Case "材料"
                    strCd = "B.HIN_CD"
                    strNm = "IsNull(HN.HIN_RM, ' ')"

                Case "材料LotNo"
                    strCd = "B.LOT_NO"
                    strNm = ""

                Case Else
                    strCd = ""
                    strNm = ""
            End Select
            ' An empty expression becomes the constant ' ', so all six KEY columns exist whatever
            ' keys are set and the outer GROUP BY and ORDER BY can name them.
            If strCd = "" Then
                sbSelect.AppendLine(" ' ' AS KEY" & intCh & "_CD, ")
            Else
                sbSelect.AppendLine(" " & strCd & " AS KEY" & intCh & "_CD, ")
            End If

            If strNm = "" Then
                sbSelect.AppendLine(" ' ' AS KEY" & intCh & "_NM, ")
            Else
                sbSelect.AppendLine(" " & strNm & " AS KEY" & intCh & "_NM, ")
            End If
        Next

        ' Buhin sums the B values. Every other type sums the H values, which is the only option
        ' for Kansei since B is not joined then.
        If m_Joken.GokeiType = enmGokeiType.Buhin Then
            sbSelect.AppendLine(" (B.SUR) AS SUR, ")
            sbSelect.AppendLine(" (B.KIN) AS TARGET_KIN ")
        Else
            sbSelect.AppendLine(" (H.SUR) AS SUR, ")
            sbSelect.AppendLine(" (H.KIN) AS TARGET_KIN ")
        End If
        sbSelect.AppendLine("FROM ")
        sbSelect.Append(MakeJoinTblSQL)
        ' Uses the same joins and conditions as the detail query, so totals cover the same rows
        ' GetData would return.
        sbSelect.Append("WHERE " & MakeJokenSQL)

        '運用上の抑止条件編集
        sbSelect.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' The derived table A is what the outer query groups; the unqualified column names in
        ' GROUP BY and ORDER BY refer to its aliases.
        sbSelect.AppendLine(") AS A ")
        sbSelect.AppendLine("GROUP BY KEY1_CD, KEY1_NM, KEY2_CD, KEY2_NM, KEY3_CD, KEY3_NM ")

        ' Sorting by the codes makes equal KEY1_CD values, and within them equal KEY2_CD values,
        ' adjacent. SetOtherValue's change detection needs that, since it compares each row only
        ' with the previous group.
        sbSelect.AppendLine("ORDER BY KEY1_CD ASC, KEY2_CD ASC, KEY3_CD ASC ")


        Return sbSelect.ToString
    End Function

    ''' <summary>
    ''' データテーブル内のデータ編集・追加行処理関数
    ''' </summary>
    ''' <param name="PO_dt">データテーブル</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>エラーコード</returns>
    Private Function SetOtherValue(ByRef PO_dt As DataTable, ByRef PO_ErrMsg As String) As Integer
        ' Walks the sorted totals rows in place, reformatting date keys and inserting a subtotal
        ' row before the first row of each new group. It finally appends the open subtotals and a
        ' grand total. Trace with Key(1)=完成品, Key(2)=入庫日 and rows (A,d1,10), (A,d2,5), (B,d1,7):
        ' at the B row it inserts "A 計 15", and at the end it adds "B 計 7" and a grand total of
        ' 22. It returns 0 or -255 and shows any error or cancel message itself in Finally.
        Dim RtnCode As Integer = -255                'リターンコード
        Dim row As DataRow                          'データ行オブジェクト

        Try
            ' holdKEY2 totals the KEY1+KEY2 group, holdKEY1 the KEY1 group, and holdKEY3 every
            ' data row for the grand total.
            Dim holdKEY1 As New GoukeiStruct
            Dim holdKEY2 As New GoukeiStruct
            Dim holdKEY3 As New GoukeiStruct
            holdKEY3.Initialize("", "")
            holdKEY1.Initialize("", "")
            holdKEY2.Initialize("", "")

            Dim intNows As Integer = 0
            ' Rows.Count is re-read on each pass because inserted subtotal rows grow the table.
            ' intNows is moved past each inserted row so it still points at the data row being
            ' handled.
            Do While intNows < PO_dt.Rows.Count
                row = PO_dt.Rows(intNows)

                For intCh As Integer = 1 To 3
                    Select Case m_Joken.Key(intCh)
                        Case "伝票日付", "完成予定日", "出庫日", "入庫日"
                            ' An empty date key becomes a single space. Otherwise the value is
                            ' passed through Com06_99toDD and then Com06_DayFmt, before the key
                            ' comparisons below, so the stored group keys hold the reformatted
                            ' text.
                            If row.Item("KEY" & intCh & "_CD").ToString.Trim = "" Then
                                row.Item("KEY" & intCh & "_CD") = " "
                            Else
                                row.Item("KEY" & intCh & "_CD") = Com06_DayFmt( _
                                                                    Com06_99toDD( _
                                                                        row.Item("KEY" & intCh & "_CD").ToString))
                            End If

                    End Select

                Next

                '３つ目のキーを利用している場合は２行を出して合計する
                If m_Joken.Key(3) <> "" Then
                    ' The level-2 group closes when either KEY1 or KEY2 changes, so a new KEY1
                    ' with a repeated KEY2 value still starts a new level-2 group. This test runs
                    ' before the level-1 test, so when both change the KEY2 subtotal is inserted
                    ' above the KEY1 subtotal.
                    If CStr(row.Item("KEY1_CD")) <> holdKEY2.Key1Cd Or _
                        CStr(row.Item("KEY2_CD")) <> holdKEY2.Key2Cd Then
                        '１回目でないときは小計を挿入
                        If intNows <> 0 Then
                            ' The intNows <> 0 check skips this for the first row, because nothing
                            ' has been accumulated yet.
                            Dim rowGoukei2 As DataRow = PO_dt.NewRow
                            holdKEY2.SetDataRow(2, rowGoukei2)
                            ' InsertAt at the current position pushes the current data row down by
                            ' one; the row variable still refers to that data row.
                            PO_dt.Rows.InsertAt(rowGoukei2, intNows)

                            intNows += 1
                        End If

                        ' Option Strict Off lets the Object values from row.Item pass as String
                        ' parameters. KEY3 is left at its default empty value for this level.
                        holdKEY2.Initialize(row.Item("KEY1_CD"), _
                                            row.Item("KEY1_NM"), _
                                            row.Item("KEY2_CD"), _
                                            row.Item("KEY2_NM"))
                    End If
                    ' Runs for every data row of the group, including the one that opened it, so
                    ' the new group starts with that row's values.
                    holdKEY2.SetValueFromDataRow(row)
                End If
                ' Level-1 subtotals appear only when a second key exists. The totals presets set
                ' only Key(1) and therefore get the grand total alone.
                If m_Joken.Key(2) <> "" Then
                    If CStr(row.Item("KEY1_CD")) <> holdKEY1.Key1Cd Then
                        '１回目でないときは小計を挿入
                        If intNows <> 0 Then
                            Dim rowGoukei1 As DataRow = PO_dt.NewRow
                            holdKEY1.SetDataRow(1, rowGoukei1)
                            PO_dt.Rows.InsertAt(rowGoukei1, intNows)

                            intNows += 1
                        End If

                        ' Only KEY1 is kept, so the subtotal row written by SetDataRow(1) has
                        ' empty KEY2 and KEY3 columns.
                        holdKEY1.Initialize(row.Item("KEY1_CD"), _
                                            row.Item("KEY1_NM"), _
                                            "", "", "", "")
                    End If
                    holdKEY1.SetValueFromDataRow(row)
                End If
                ' Inserted subtotal rows are never visited as data rows, so the grand total adds
                ' each data row exactly once.
                holdKEY3.SetValueFromDataRow(row)


                ' Counts the data row just handled, after any inserted subtotals.
                intNows += 1

                'プログレスバー関連処理
                m_frmSyori.SetBarValue(PO_dt.Rows.Count, 0, intNows)

                'プログレスバー表示処理についてはここで処理を行う
                Application.DoEvents()
                ' DoEvents lets the progress form process a click. When CancelClicked is True the
                ' loop stops with a message and -255, and the subtotal rows already inserted stay
                ' in the table.
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Loop

            '最後に小計行を追加
            If m_Joken.Key(3) <> "" Then
                ' The array follows MakeGokeiSQL's column order. "計" lands in KEY2_NM and KEY3 is
                ' blank, the same shape SetDataRow(2) produces. Rows.Add appends because all data
                ' rows have been handled.
                PO_dt.Rows.Add(New Object() {1, holdKEY2.Key1Cd, _
                                                holdKEY2.Key1Nm, _
                                                holdKEY2.Key2Cd, _
                                                "計", "", "", _
                                                holdKEY2.Sur, holdKEY2.Kin})

            End If
            '最後に小計行を追加
            If m_Joken.Key(2) <> "" Then
                ' Added after the level-2 row, so the last group closes in the same order used
                ' inside the loop: KEY2 subtotal, then KEY1 subtotal.
                PO_dt.Rows.Add(New Object() {1, holdKEY1.Key1Cd, _
                                                "計", "", _
                                                "", "", "", _
                                                holdKEY1.Sur, holdKEY1.Kin})
            End If

            ' The grand total row carries KEY_KEI_FL 0 and a label built from gstrKaiRyk between
            ' "＊" marks in KEY1_CD, with holdKEY3's sums.
            PO_dt.Rows.Add(New Object() {0, "＊" & gstrKaiRyk & "計＊", "", "", "", "", "", holdKEY3.Sur, holdKEY3.Kin})


            RtnCode = 0

        Catch ex As Exception
            Dim sf As New StackFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            ' Runs on success as well, but shows a box only when PO_ErrMsg was set by a cancel or
            ' an exception.
            If PO_ErrMsg <> "" Then MessageBox.Show(PO_ErrMsg, "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End Try

        Return RtnCode
    End Function




#End Region

#Region "ユーザー条件編集－最終保存関連"
    ''' <summary>
    ''' ユーザー条件を保存する関数
    ''' </summary>
    Public Function SaveUserJoken(ByRef PI_JokenNm As String, ByRef PI_Joken As Joken, ByRef PO_ErrMsg As String) As Integer
        ' Saves every field of PI_Joken under the condition name PI_JokenNm. It finds that name's
        ' number, or gets a new one, then runs a SELECT WITH (UPDLOCK) on the LZ62 rows of
        ' C15_UNYO. For each setting it tries an UPDATE and falls back to an INSERT. Keys take the
        ' form "Joken<n>_<field>", matching what SetUserJoken looks up. Booleans are stored as
        ' "1"/"0" and numbers as text. It returns 0 or -255 with PO_ErrMsg.
        Dim intUpdateCount As Integer
        Dim RtnCode As Integer = -255                'リターンコード
        Dim RtnSts As Integer
        Dim sb As New StringBuilder
        Dim cmErr As Com01Def.Com01Err
        Dim ds As DataSet = Nothing

        Dim strKey As New List(Of String)
        Dim strKeyNames As New List(Of String)
        Dim strData As New List(Of String)

        Dim JokenNo As Integer = 0

        Try
            ' A negative status aborts. Status 15 makes the next step request a new number. Any
            ' other non-negative status keeps the number found for the existing name.
            RtnSts = GetJokenNo(PI_JokenNm, JokenNo, PO_ErrMsg)
            If RtnSts < 0 Then Exit Try

            ' With a new number every key is written for the first time, so each UPDATE below
            ' affects no row and falls through to its INSERT.
            If RtnSts = 15 Then
                'レコードがない場合は新規作成
                RtnSts = GetNewJokenNo(JokenNo, PO_ErrMsg)
                If RtnSts < 0 Then Exit Try
            End If

            '以降のキー編集用共通ヘッダ
            Dim JokenHead As String = "Joken" & JokenNo & "_"


            '２ UNYO_KEY ロック
            sb.AppendLine("SELECT * FROM C15_UNYO WITH (UPDLOCK) WHERE ")
            ' The lock, UPDATE and SELECT all filter on an empty TAN_CD and PG_ID 'LZ62', so the
            ' rows selected here are the same set the UPDATEs touch.
            sb.AppendLine(" TAN_CD = '' AND ")
            sb.AppendLine(" PG_ID = 'LZ62' AND ")
            sb.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            ds = New System.Data.DataSet

            ' The locking query is run through the adapter only for its lock; the fetched rows are
            ' disposed of right after without being read.
            cmErr = gcnnMain.ExecuteAdapter(sb.ToString(), ds, "")
            If cmErr < 0 Then
                PO_ErrMsg = "運用設定マスタのロックに失敗しました。"
                Exit Try
            End If

            ds.Dispose()
            ds = Nothing

            '以降、DB保存用に、列名と値を準備
            '条件名
            strKey.Add(JokenHead & "JokenNm")
            ' strKey, strKeyNames and strData are parallel lists written together at each setting.
            ' Any new setting must add to all three, or the UPDATE loop will pair keys with the
            ' wrong names and values.
            strKeyNames.Add("条件名")
            strData.Add(PI_Joken.JokenNm)

            'キー関連
            For ix As Integer = 1 To PI_Joken.Key.Length - 1
                ' Saves Key1 to Key3. Key(0) is skipped because the loop starts at 1.
                strKey.Add(JokenHead & "Key" & ix)
                strKeyNames.Add("並べ替え順" & ix)
                strData.Add(PI_Joken.Key(ix))
            Next
            'ボタン関連
            For ix As Integer = 0 To PI_Joken.GokeiOn.Length - 1
                ' All four GokeiOn slots are saved, GokeiOn0 to GokeiOn3, as "1" or "0".
                strKey.Add(JokenHead & "GokeiOn" & ix)
                strKeyNames.Add("合計行表示" & ix)
                If PI_Joken.GokeiOn(ix) = True Then
                    strData.Add("1")
                Else
                    strData.Add("0")
                End If
            Next

            strKey.Add(JokenHead & "SyukeiGokei")
            strKeyNames.Add("集計タイプ")
            If PI_Joken.SyukeiGokei = True Then
                strData.Add("1")
            Else
                strData.Add("0")
            End If
            strKey.Add(JokenHead & "GokeiType")
            strKeyNames.Add("合計表タイプ")
            ' The enum is stored as its integer text, for example Buhin becomes "2"; SetUserJoken
            ' casts it back.
            strData.Add(CStr(CInt(PI_Joken.GokeiType)))

            strKey.Add(JokenHead & "LineCount")
            strKeyNames.Add("出力形式")
            strData.Add(PI_Joken.LineCount.ToString)

            strKey.Add(JokenHead & "MeisaiMemo")
            strKeyNames.Add("メモ行表示")
            If PI_Joken.MeisaiMemo = True Then
                strData.Add("1")
            Else
                strData.Add("0")
            End If
            ' Cell IDs are stored each followed by a comma, for example 伝票No and 担当者名 become
            ' "伝票No,担当者名,". A blank spacer cell leaves an empty piece between commas that reloads
            ' as a blank cell.
            strKey.Add(JokenHead & "Hyoji_1")
            strKeyNames.Add("表示項目１行目")
            Dim strHyoji1 As String = ""
            For ix As Integer = 0 To PI_Joken.Hyoji_1.Count - 1
                strHyoji1 &= PI_Joken.Hyoji_1(ix).ID & ","
            Next
            strData.Add(strHyoji1)

            strKey.Add(JokenHead & "Hyoji_2")
            strKeyNames.Add("表示項目２行目")
            Dim strHyoji2 As String = ""
            For ix As Integer = 0 To PI_Joken.Hyoji_2.Count - 1
                strHyoji2 &= PI_Joken.Hyoji_2(ix).ID & ","
            Next
            strData.Add(strHyoji2)

            'パラメータ関連
            strKey.Add(JokenHead & "DenNoFr")
            strKeyNames.Add("伝票NoFrom")
            strData.Add(PI_Joken.DenNoFr)

            strKey.Add(JokenHead & "DenNoTo")
            strKeyNames.Add("伝票NoTo")
            strData.Add(PI_Joken.DenNoTo)

            strKey.Add(JokenHead & "KanseiHinCd")
            strKeyNames.Add("完成品From")
            strData.Add(PI_Joken.KanseiHinCd)

            strKey.Add(JokenHead & "KanseiHinmei_Like")
            strKeyNames.Add("完成品品名")
            strData.Add(PI_Joken.KanseiHinmei_Like)

            strKey.Add(JokenHead & "KanseiHinNm2_Like")
            strKeyNames.Add("完成品規格・型番")
            strData.Add(PI_Joken.KanseiHinNm2_Like)

            strKey.Add(JokenHead & "LotNo")
            strKeyNames.Add("完成品LotNo")
            strData.Add(PI_Joken.LotNo)

            strKey.Add(JokenHead & "LotRenbanFr")
            strKeyNames.Add("完成品Lot連番From")
            strData.Add(PI_Joken.LotRenbanFr)

            strKey.Add(JokenHead & "LotRenbanTo")
            strKeyNames.Add("完成品Lot連番To")
            strData.Add(PI_Joken.LotRenbanTo)

            strKey.Add(JokenHead & "SellByYmdFr")
            strKeyNames.Add("完成品賞味期限From")
            strData.Add(PI_Joken.SellByYmdFr)

            strKey.Add(JokenHead & "SellByYmdTo")
            strKeyNames.Add("完成品賞味期限To")
            strData.Add(PI_Joken.SellByYmdTo)

            strKey.Add(JokenHead & "JigyouCd")
            strKeyNames.Add("事業所")
            strData.Add(PI_Joken.JigyouCd)

            strKey.Add(JokenHead & "BukaCd")
            strKeyNames.Add("部課")
            strData.Add(PI_Joken.BukaCd)

            strKey.Add(JokenHead & "TanCd")
            strKeyNames.Add("担当者")
            strData.Add(PI_Joken.TanCd)

            strKey.Add(JokenHead & "KanseiSoukoCd")
            strKeyNames.Add("完成品倉庫")
            strData.Add(PI_Joken.KanseiSoukoCd)

            strKey.Add(JokenHead & "Memo_Like")
            strKeyNames.Add("メモ")
            strData.Add(PI_Joken.Memo_Like)

            strKey.Add(JokenHead & "KanseiSurFr")
            strKeyNames.Add("生産数量From")
            strData.Add(PI_Joken.KanseiSurFr)

            strKey.Add(JokenHead & "KanseiSurTo")
            strKeyNames.Add("生産数量To")
            strData.Add(PI_Joken.KanseiSurTo)

            strKey.Add(JokenHead & "UkeTankaFr")
            strKeyNames.Add("受入単価From")
            strData.Add(PI_Joken.UkeTankaFr)

            strKey.Add(JokenHead & "UkeTankaTo")
            strKeyNames.Add("受入単価To")
            strData.Add(PI_Joken.UkeTankaTo)

            strKey.Add(JokenHead & "UkeKinFr")
            strKeyNames.Add("受入金額From")
            strData.Add(PI_Joken.UkeKinFr)

            strKey.Add(JokenHead & "UkeKinTo")
            strKeyNames.Add("受入金額To")
            strData.Add(PI_Joken.UkeKinTo)

            strKey.Add(JokenHead & "InpmanCd")
            strKeyNames.Add("入力者")
            strData.Add(PI_Joken.InpmanCd)

            strKey.Add(JokenHead & "ChgYmdFr")
            strKeyNames.Add("更新日From")
            strData.Add(PI_Joken.ChgYmdFr)

            strKey.Add(JokenHead & "ChgYmdTo")
            strKeyNames.Add("更新日To")
            strData.Add(PI_Joken.ChgYmdTo)

            strKey.Add(JokenHead & "DenkuCd")
            strKeyNames.Add("伝区")
            strData.Add(PI_Joken.DenkuCd)

            strKey.Add(JokenHead & "SoukoCd")
            strKeyNames.Add("部品倉庫")
            strData.Add(PI_Joken.SoukoCd)

            strKey.Add(JokenHead & "HinCd")
            strKeyNames.Add("部品コード")
            strData.Add(PI_Joken.HinCd)

            strKey.Add(JokenHead & "Hinmei_Like")
            strKeyNames.Add("部品名")
            strData.Add(PI_Joken.Hinmei_Like)

            strKey.Add(JokenHead & "HinNm2_Like")
            strKeyNames.Add("部品規格・型番")
            strData.Add(PI_Joken.HinNm2_Like)

            strKey.Add(JokenHead & "LotNo_FM")
            strKeyNames.Add("構成品LotNo")
            strData.Add(PI_Joken.LotNo_FM)

            strKey.Add(JokenHead & "LotRenbanFr_FM")
            strKeyNames.Add("構成品Lot連番From")
            strData.Add(PI_Joken.LotRenbanFr_FM)

            strKey.Add(JokenHead & "LotRenbanTo_FM")
            strKeyNames.Add("構成品Lot連番To")
            strData.Add(PI_Joken.LotRenbanTo_FM)

            strKey.Add(JokenHead & "SellByYmdFr_FM")
            strKeyNames.Add("構成品賞味期限From")
            strData.Add(PI_Joken.SellByYmdFr_FM)

            strKey.Add(JokenHead & "SellByYmdTo_FM")
            strKeyNames.Add("構成品賞味期限To")
            strData.Add(PI_Joken.SellByYmdTo_FM)

            strKey.Add(JokenHead & "HinSyuCd")
            strKeyNames.Add("商品種別")
            strData.Add(PI_Joken.HinSyuCd)

            strKey.Add(JokenHead & "KouseiSurFr")
            strKeyNames.Add("構成数量From")
            strData.Add(PI_Joken.KouseiSurFr)

            strKey.Add(JokenHead & "KouseiSurTo")
            strKeyNames.Add("構成数量To")
            strData.Add(PI_Joken.KouseiSurTo)

            strKey.Add(JokenHead & "SurFr")
            strKeyNames.Add("所要数量From")
            strData.Add(PI_Joken.SurFr)

            strKey.Add(JokenHead & "SurTo")
            strKeyNames.Add("所要数量To")
            strData.Add(PI_Joken.SurTo)

            strKey.Add(JokenHead & "TankaFr")
            strKeyNames.Add("単価From")
            strData.Add(PI_Joken.TankaFr)

            strKey.Add(JokenHead & "TankaTo")
            strKeyNames.Add("単価To")
            strData.Add(PI_Joken.TankaTo)

            strKey.Add(JokenHead & "KinFr")
            strKeyNames.Add("金額From")
            strData.Add(PI_Joken.KinFr)

            strKey.Add(JokenHead & "KinTo")
            strKeyNames.Add("金額To")
            strData.Add(PI_Joken.KinTo)

            strKey.Add(JokenHead & "Bikou_Like")
            strKeyNames.Add("備考")
            strData.Add(PI_Joken.Bikou_Like)

            strKey.Add(JokenHead & "Mark")
            strKeyNames.Add("マーク")
            strData.Add(PI_Joken.Mark)

            strKey.Add(JokenHead & "HinKbn1")
            strKeyNames.Add("商品区分１")
            strData.Add(PI_Joken.HinKbn1)
            strKey.Add(JokenHead & "HinKbn2")
            strKeyNames.Add("商品区分２")
            strData.Add(PI_Joken.HinKbn2)
            strKey.Add(JokenHead & "HinKbn3")
            strKeyNames.Add("商品区分３")
            strData.Add(PI_Joken.HinKbn3)
            strKey.Add(JokenHead & "HinKbn4")
            strKeyNames.Add("商品区分４")
            strData.Add(PI_Joken.HinKbn4)
            strKey.Add(JokenHead & "HinKbn5")
            strKeyNames.Add("商品区分５")
            strData.Add(PI_Joken.HinKbn5)

            strKey.Add(JokenHead & "HinBnrCd1")
            strKeyNames.Add("商品分類１")
            strData.Add(PI_Joken.HinBnrCd1)
            strKey.Add(JokenHead & "HinBnrCd2")
            strKeyNames.Add("商品分類２")
            strData.Add(PI_Joken.HinBnrCd2)
            strKey.Add(JokenHead & "HinBnrCd3")
            strKeyNames.Add("商品分類３")
            strData.Add(PI_Joken.HinBnrCd3)
            strKey.Add(JokenHead & "HinBnrCd4")
            strKeyNames.Add("商品分類４")
            strData.Add(PI_Joken.HinBnrCd4)
            strKey.Add(JokenHead & "HinBnrCd5")
            strKeyNames.Add("商品分類５")
            strData.Add(PI_Joken.HinBnrCd5)
            strKey.Add(JokenHead & "HinBnrCd6")
            strKeyNames.Add("商品分類６")
            strData.Add(PI_Joken.HinBnrCd6)

            strKey.Add(JokenHead & "KaiPage")
            strKeyNames.Add("並べ替え1改ﾍﾟｰｼﾞ")
            If PI_Joken.KaiPage = True Then
                strData.Add("1")
            Else
                strData.Add("0")
            End If

            strKey.Add(JokenHead & "DesignSheetNm")
            strKeyNames.Add("デザインシート名")
            strData.Add(PI_Joken.DesignSheetNm)
            strKey.Add(JokenHead & "PageRowCount")
            strKeyNames.Add("１ﾍﾟｰｼﾞ行数")
            strData.Add(PI_Joken.PageRowCount.ToString)
            strKey.Add(JokenHead & "DataStartLine")
            strKeyNames.Add("データ開始行")
            strData.Add(PI_Joken.DataStartLine.ToString)



            ' One UPDATE per setting. It overwrites the label and value, stamps MNT_YMD with the
            ' server time and gstrInpMan, and increments CNTER. Key, label and value each pass
            ' through Com06_ForSql before being embedded.
            For ix As Integer = 0 To strKey.Count - 1
                '次に更新
                sb.Length = 0
                sb.AppendLine("UPDATE C15_UNYO SET ")
                sb.AppendLine(" KEY_NM = '" & Com06_ForSql(strKeyNames(ix), False) & "', ")
                sb.AppendLine(" UNYO_VAL = N'" & Com06_ForSql(strData(ix), False) & "', ")
                sb.AppendLine(" MNT_YMD ='" & gcnnMain.GetSvrTime(False) & "', ")
                sb.AppendLine(" INPMAN = '" & gstrInpMan & "', ")
                sb.AppendLine(" CNTER = CNTER+1 ")
                sb.AppendLine("WHERE ")
                sb.AppendLine(" UNYO_KEY = '" & Com06_ForSql(strKey(ix), False) & "' AND ")
                sb.AppendLine(" TAN_CD = '' AND ")
                sb.AppendLine(" PG_ID = 'LZ62' AND ")
                sb.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

                cmErr = gcnnMain.RunSql(sb.ToString, intUpdateCount)
                ' An INSERT follows only when the UPDATE ran without error but did not change
                ' exactly one row, which is the case for a key not yet stored.
                If cmErr = Com01Def.Com01Err.Ok And Not intUpdateCount = 1 Then
                    '更新件数が1件でなければ追加
                    sb.Length = 0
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
                    sb.AppendLine("'" & gstrKaiCd & "', 'LZ62', ")
                    sb.AppendLine("'" & Com06_ForSql(strKey(ix), False) & "', ")
                    sb.AppendLine("'" & Com06_ForSql(strKeyNames(ix), False) & "', ")
                    sb.AppendLine(" N'" & Com06_ForSql(strData(ix), False) & "', ")
                    sb.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ")
                    sb.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ")
                    sb.AppendLine("'" & gstrInpMan & "' ")
                    sb.AppendLine(")")

                    ' A successful INSERT resets cmErr to Ok, so the shared check below passes.
                    cmErr = gcnnMain.RunSql(sb.ToString, 0)
                    If cmErr <> 0 Then
                        PO_ErrMsg = "運用設定マスタの追加に失敗しました。"
                        Exit Try
                    End If
                End If
                ' A failed UPDATE ends the loop here. Settings written in earlier passes remain
                ' written.
                If cmErr <> 0 Then
                    PO_ErrMsg = "運用設定マスタの更新に失敗しました。"
                    Exit Try
                End If
            Next

            RtnCode = 0
        Catch ex As Exception
            Dim sf As New StackFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RtnCode
    End Function
#End Region

#Region "条件をフォームに反映"
    ''' <summary>
    ''' Loads the named saved condition into m_Joken. A missing name gives an error. If the number
    ''' exists but no settings are read (status 15), m_Joken is reset to defaults and 15 is
    ''' returned. Otherwise m_Joken is reinitialized and each key is looked up in turn; a key not
    ''' found leaves that field at its Initialize default, so a partial set still loads.
    ''' </summary>
    Public Function SetUserJoken(ByVal PI_JokenNm As String, ByRef PO_ErrMsg As String) As Integer

        Dim RtnSts As Integer
        Dim JokenNo As Integer = 0
        Dim dataSet As DataSet = Nothing
        Dim dataTable As DataTable
        Dim dataRow As DataRow

        Dim JokenHead As String

        Dim RtnCode As Integer = -255                'リターンコード
        Try
            PO_ErrMsg = ""

            ' Status 15 here means the name has no number; this method reports it as a deleted
            ' condition and returns -255.
            RtnSts = GetJokenNo(PI_JokenNm, JokenNo, PO_ErrMsg)
            If RtnSts < 0 Then Exit Try
            If RtnSts = 15 Then
                PO_ErrMsg = "指定した条件は削除されています"

                Exit Try
            End If
            '以降のキー編集用共通ヘッダ
            JokenHead = "Joken" & JokenNo & "_"

            '条件の読み込み
            dataSet = New DataSet
            ' The settings are read into a DataSet disposed of in the Finally at the end of the
            ' method.
            RtnSts = ReadUserJoken(JokenHead, dataSet, PO_ErrMsg)
            If RtnSts < 0 Then Exit Try

            If RtnSts = 15 Then
                m_Joken.Initialize()
                RtnCode = 15
                Exit Try
            End If

            dataTable = dataSet.Tables(0)
            ' Rows.Find requires a primary key, so UNYO_KEY is made the key here; every lookup
            ' below depends on it.
            dataTable.PrimaryKey = New DataColumn() {dataTable.Columns("UNYO_KEY")}

            '初期化
            With m_Joken
                Dim key As String

                ' Reinitializing first empties Hyoji_1 and Hyoji_2 before AddHyoji repopulates
                ' them, and gives every absent setting its default.
                .Initialize()

                dataRow = dataTable.Rows.Find(JokenHead & "JokenNm")
                If dataRow IsNot Nothing Then
                    .JokenNm = dataRow.Item("UNYO_VAL")
                End If

                ' Reads Key1 to Key3 into Key(1..3), the counterpart of the save loop; Option
                ' Strict Off lets the Object value assign to String.
                For ix As Integer = 1 To .Key.Length - 1
                    key = JokenHead & "Key" & ix
                    dataRow = dataTable.Rows.Find(key)
                    If dataRow IsNot Nothing Then
                        .Key(ix) = dataRow.Item("UNYO_VAL")
                    End If
                Next

                ' Any stored value other than "1" becomes False; a missing key keeps Initialize's
                ' default of True for slots 0 and 1.
                For ix As Integer = 0 To .GokeiOn.Length - 1
                    key = JokenHead & "GokeiOn" & ix
                    dataRow = dataTable.Rows.Find(key)
                    If dataRow IsNot Nothing Then
                        If CStr(dataRow.Item("UNYO_VAL")) = "1" Then
                            .GokeiOn(ix) = True
                        Else
                            .GokeiOn(ix) = False
                        End If
                    End If
                Next

                dataRow = dataTable.Rows.Find(JokenHead & "SyukeiGokei")
                If dataRow IsNot Nothing Then
                    If CStr(dataRow.Item("UNYO_VAL")) = "1" Then
                        .SyukeiGokei = True
                    Else
                        .SyukeiGokei = False
                    End If
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "GokeiType")
                If dataRow IsNot Nothing Then
                    ' The stored text is converted to an integer and then to the enum, so "2"
                    ' becomes Buhin; text that is not a number throws into the Catch.
                    .GokeiType = CType(CStr(dataRow.Item("UNYO_VAL")), enmGokeiType)
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "LineCount")
                If dataRow IsNot Nothing Then
                    ' Option Strict Off converts the stored text to Integer implicitly, as it does
                    ' for PageRowCount and DataStartLine further down.
                    .LineCount = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "MeisaiMemo")
                If dataRow IsNot Nothing Then
                    If CStr(dataRow.Item("UNYO_VAL")) = "1" Then
                        .MeisaiMemo = True
                    Else
                        .MeisaiMemo = False
                    End If
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "Hyoji_1")
                If dataRow IsNot Nothing Then
                    ' Splitting with StringSplitOptions.None keeps empty pieces. "A,,B," gives A,
                    ' "", B, "", so the inner blank column survives as a blank cell.
                    Dim strHyoji() As String = CStr(dataRow.Item("UNYO_VAL")).Split(New String() {","}, StringSplitOptions.None)
                    For ix As Integer = 0 To strHyoji.Length - 1
                        ' Skips only the last piece when it is empty, which is the piece left by
                        ' the trailing comma that SaveUserJoken writes.
                        If ix = strHyoji.Length - 1 And strHyoji(ix) = "" Then Exit For
                        ' AddHyoji assigns X in the order of the pieces, so reloaded columns keep
                        ' their saved order; an unknown ID makes MakeCellDef show a message but
                        ' still yields a cell.
                        .AddHyoji(1, MakeCellDef(strHyoji(ix)))
                    Next
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "Hyoji_2")
                If dataRow IsNot Nothing Then
                    Dim strHyoji() As String = CStr(dataRow.Item("UNYO_VAL")).Split(New String() {","}, StringSplitOptions.None)
                    For ix As Integer = 0 To strHyoji.Length - 1
                        If ix = strHyoji.Length - 1 And strHyoji(ix) = "" Then Exit For
                        .AddHyoji(2, MakeCellDef(strHyoji(ix)))
                    Next
                End If


                ' The remaining settings are plain strings copied as stored; each keeps its empty
                ' default when its key is absent.
                dataRow = dataTable.Rows.Find(JokenHead & "DenNoFr")
                If dataRow IsNot Nothing Then
                    .DenNoFr = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "DenNoTo")
                If dataRow IsNot Nothing Then
                    .DenNoTo = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "KanseiHinCd")
                If dataRow IsNot Nothing Then
                    .KanseiHinCd = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "KanseiHinmei_Like")
                If dataRow IsNot Nothing Then
                    .KanseiHinmei_Like = dataRow.Item("UNYO_VAL")
                End If
                dataRow = dataTable.Rows.Find(JokenHead & "KanseiHinNm2_Like")
                If dataRow IsNot Nothing Then
                    .KanseiHinNm2_Like = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "LotNo")
                If dataRow IsNot Nothing Then
                    .LotNo = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "LotRenbanFr")
                If dataRow IsNot Nothing Then
                    .LotRenbanFr = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "LotRenbanTo")
                If dataRow IsNot Nothing Then
                    .LotRenbanTo = dataRow.Item("UNYO_VAL")
                End If


                dataRow = dataTable.Rows.Find(JokenHead & "SellByYmdFr")
                If dataRow IsNot Nothing Then
                    .SellByYmdFr = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "SellByYmdTo")
                If dataRow IsNot Nothing Then
                    .SellByYmdTo = dataRow.Item("UNYO_VAL")
                End If


                dataRow = dataTable.Rows.Find(JokenHead & "JigyouCd")
                If dataRow IsNot Nothing Then
                    .JigyouCd = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "BukaCd")
                If dataRow IsNot Nothing Then
                    .BukaCd = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "TanCd")
                If dataRow IsNot Nothing Then
                    .TanCd = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "KanseiSoukoCd")
                If dataRow IsNot Nothing Then
                    .KanseiSoukoCd = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "Memo_Like")
                If dataRow IsNot Nothing Then
                    .Memo_Like = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "KanseiSurFr")
                If dataRow IsNot Nothing Then
                    .KanseiSurFr = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "KanseiSurTo")
                If dataRow IsNot Nothing Then
                    .KanseiSurTo = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "UkeTankaFr")
                If dataRow IsNot Nothing Then
                    .UkeTankaFr = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "UkeTankaTo")
                If dataRow IsNot Nothing Then
                    .UkeTankaTo = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "UkeKinFr")
                If dataRow IsNot Nothing Then
                    .UkeKinFr = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "UkeKinTo")
                If dataRow IsNot Nothing Then
                    .UkeKinTo = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "InpmanCd")
                If dataRow IsNot Nothing Then
                    .InpmanCd = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "ChgYmdFr")
                If dataRow IsNot Nothing Then
                    .ChgYmdFr = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "ChgYmdTo")
                If dataRow IsNot Nothing Then
                    .ChgYmdTo = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "DenkuCd")
                If dataRow IsNot Nothing Then
                    .DenkuCd = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "SoukoCd")
                If dataRow IsNot Nothing Then
                    .SoukoCd = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "HinCd")
                If dataRow IsNot Nothing Then
                    .HinCd = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "Hinmei_Like")
                If dataRow IsNot Nothing Then
                    .Hinmei_Like = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "HinNm2_Like")
                If dataRow IsNot Nothing Then
                    .HinNm2_Like = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "LotNo_FM")
                If dataRow IsNot Nothing Then
                    .LotNo_FM = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "LotRenbanFr_FM")
                If dataRow IsNot Nothing Then
                    .LotRenbanFr_FM = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "LotRenbanTo_FM")
                If dataRow IsNot Nothing Then
                    .LotRenbanTo_FM = dataRow.Item("UNYO_VAL")
                End If


                dataRow = dataTable.Rows.Find(JokenHead & "SellByYmdFr_FM")
                If dataRow IsNot Nothing Then
                    .SellByYmdFr_FM = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "SellByYmdTo_FM")
                If dataRow IsNot Nothing Then
                    .SellByYmdTo_FM = dataRow.Item("UNYO_VAL")
                End If



                dataRow = dataTable.Rows.Find(JokenHead & "HinSyuCd")
                If dataRow IsNot Nothing Then
                    .HinSyuCd = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "KouseiSurFr")
                If dataRow IsNot Nothing Then
                    .KouseiSurFr = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "KouseiSurTo")
                If dataRow IsNot Nothing Then
                    .KouseiSurTo = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "SurFr")
                If dataRow IsNot Nothing Then
                    .SurFr = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "SurTo")
                If dataRow IsNot Nothing Then
                    .SurTo = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "TankaFr")
                If dataRow IsNot Nothing Then
                    .TankaFr = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "TankaTo")
                If dataRow IsNot Nothing Then
                    .TankaTo = dataRow.Item("UNYO_VAL")
                End If
                dataRow = dataTable.Rows.Find(JokenHead & "KinFr")
                If dataRow IsNot Nothing Then
                    .KinFr = dataRow.Item("UNYO_VAL")
                End If
                dataRow = dataTable.Rows.Find(JokenHead & "KinTo")
                If dataRow IsNot Nothing Then
                    .KinTo = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "Bikou_Like")
                If dataRow IsNot Nothing Then
                    .Bikou_Like = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "Mark")
                If dataRow IsNot Nothing Then
                    .Mark = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "HinKbn1")
                If dataRow IsNot Nothing Then
                    .HinKbn1 = dataRow.Item("UNYO_VAL")
                End If
                dataRow = dataTable.Rows.Find(JokenHead & "HinKbn2")
                If dataRow IsNot Nothing Then
                    .HinKbn2 = dataRow.Item("UNYO_VAL")
                End If
                dataRow = dataTable.Rows.Find(JokenHead & "HinKbn3")
                If dataRow IsNot Nothing Then
                    .HinKbn3 = dataRow.Item("UNYO_VAL")
                End If
                dataRow = dataTable.Rows.Find(JokenHead & "HinKbn4")
                If dataRow IsNot Nothing Then
                    .HinKbn4 = dataRow.Item("UNYO_VAL")
                End If
                dataRow = dataTable.Rows.Find(JokenHead & "HinKbn5")
                If dataRow IsNot Nothing Then
                    .HinKbn5 = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "HinBnrCd1")
                If dataRow IsNot Nothing Then
                    .HinBnrCd1 = dataRow.Item("UNYO_VAL")
                End If
                dataRow = dataTable.Rows.Find(JokenHead & "HinBnrCd2")
                If dataRow IsNot Nothing Then
                    .HinBnrCd2 = dataRow.Item("UNYO_VAL")
                End If
                dataRow = dataTable.Rows.Find(JokenHead & "HinBnrCd3")
                If dataRow IsNot Nothing Then
                    .HinBnrCd3 = dataRow.Item("UNYO_VAL")
                End If
                dataRow = dataTable.Rows.Find(JokenHead & "HinBnrCd4")
                If dataRow IsNot Nothing Then
                    .HinBnrCd4 = dataRow.Item("UNYO_VAL")
                End If
                dataRow = dataTable.Rows.Find(JokenHead & "HinBnrCd5")
                If dataRow IsNot Nothing Then
                    .HinBnrCd5 = dataRow.Item("UNYO_VAL")
                End If
                dataRow = dataTable.Rows.Find(JokenHead & "HinBnrCd6")
                If dataRow IsNot Nothing Then
                    .HinBnrCd6 = dataRow.Item("UNYO_VAL")
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "KaiPage")
                If dataRow IsNot Nothing Then
                    If CStr(dataRow.Item("UNYO_VAL")) = "1" Then
                        .KaiPage = True
                    Else
                        .KaiPage = False
                    End If
                End If

                dataRow = dataTable.Rows.Find(JokenHead & "DesignSheetNm")
                If dataRow IsNot Nothing Then
                    .DesignSheetNm = dataRow.Item("UNYO_VAL")
                End If
                dataRow = dataTable.Rows.Find(JokenHead & "PageRowCount")
                If dataRow IsNot Nothing Then
                    .PageRowCount = dataRow.Item("UNYO_VAL")
                End If
                dataRow = dataTable.Rows.Find(JokenHead & "DataStartLine")
                If dataRow IsNot Nothing Then
                    .DataStartLine = dataRow.Item("UNYO_VAL")
                End If
            End With

            RtnCode = 0

        Catch ex As Exception
            Dim sf As New StackFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Disposal errors are swallowed so they cannot replace the return code or message set
            ' above.
            Try
                If dataSet IsNot Nothing Then
                    dataSet.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try
        Return RtnCode
    End Function

    ''' <summary>
    ''' Builds the layout cell for a column ID. It chooses the result field name, the SQL expression
    ''' GetData selects, the alignment or numeric kind, the width and the date format. JpnNm starts
    ''' as the ID itself and is replaced for the 規格 and 商品分類 columns by their global titles. Each
    ''' aliased expression uses fieldNm as its alias, for example "ISNULL(JB.SUR, 0) AS JYU_SUR"
    ''' with fieldNm JYU_SUR.
    ''' </summary>
    Public Function MakeCellDef(ByVal PI_KoumokuID As String) As CellDef

        Dim RtnCellDef As CellDef
        ' The structure is declared without New, but Initialize assigns every field, so the
        ' defaults are set before any Case overrides them.
        RtnCellDef.Initialize()

        RtnCellDef.ID = PI_KoumokuID
        RtnCellDef.JpnNm = PI_KoumokuID

        ' Several Case labels reuse one result column, for example 完成品倉庫 and 倉庫 both give
        ' KANSEI_SOUKO_RM; GetData's exact-string deduplication selects such a column once.
        Select Case PI_KoumokuID
            Case "伝票No"
                RtnCellDef.fieldNm = "DEN_NO"
                RtnCellDef.fieldSQL = "H.DEN_NO"
                RtnCellDef.cellType = enmCellType.RightTxt
                RtnCellDef.cellWidth = 70

            Case "受注No"
                RtnCellDef.fieldNm = "JYU_NO"
                RtnCellDef.fieldSQL = "H.JYU_NO"
                RtnCellDef.cellType = enmCellType.RightTxt
                RtnCellDef.cellWidth = 70

            Case "伝票日付"
                RtnCellDef.fieldNm = "DEN_YMD"
                RtnCellDef.fieldSQL = "H.DEN_YMD"
                RtnCellDef.cellWidth = 84
                RtnCellDef.format = enmOutFormat.day

            Case "出庫日"
                RtnCellDef.fieldNm = "START_YMD"
                RtnCellDef.fieldSQL = "H.START_YMD"
                RtnCellDef.cellWidth = 84
                RtnCellDef.format = enmOutFormat.day

            Case "入庫日"
                RtnCellDef.fieldNm = "END_YMD"
                RtnCellDef.fieldSQL = "H.END_YMD"
                RtnCellDef.cellWidth = 84
                RtnCellDef.format = enmOutFormat.day

            Case "受注No-行No"
                RtnCellDef.fieldNm = "JYU_NO_LINE_NO"
                ' Joins JYU_NO and the JB line number padded to three digits, and outputs '' when
                ' JYU_NO is empty. JYU_NO "1234" with LINE_NO 7 gives "1234-007". A NULL line
                ' number becomes '' and pads to "000".
                RtnCellDef.fieldSQL = "(CASE WHEN H.JYU_NO <> '' THEN "
                RtnCellDef.fieldSQL &= "H.JYU_NO + '-' + RIGHT('000' + IsNull(CONVERT(VARCHAR(3), JB.LINE_NO), '') , 3) " _
                                    & "ELSE '' END) "
                RtnCellDef.fieldSQL &= "AS JYU_NO_LINE_NO"
                RtnCellDef.cellType = enmCellType.RightTxt
                RtnCellDef.cellWidth = 100

            Case "受注数量"
                RtnCellDef.fieldNm = "JYU_SUR"
                ' ISNULL turns a missing JB match from the LEFT JOIN into 0, so numeric cells
                ' never receive NULL.
                RtnCellDef.fieldSQL = "ISNULL(JB.SUR, 0) AS JYU_SUR"
                RtnCellDef.cellType = enmCellType.Sur
                RtnCellDef.cellWidth = 85

            Case "受注単価"
                RtnCellDef.fieldNm = "JYU_TANKA"
                RtnCellDef.fieldSQL = "ISNULL(JB.TANKA, 0) AS JYU_TANKA"
                RtnCellDef.cellType = enmCellType.Tnk
                RtnCellDef.cellWidth = 85

            Case "受注金額"
                RtnCellDef.fieldNm = "JYU_KIN"
                RtnCellDef.fieldSQL = "ISNULL(JB.KIN, 0) AS JYU_KIN"
                RtnCellDef.cellType = enmCellType.Kin
                RtnCellDef.cellWidth = 85

            Case "受注納期"
                RtnCellDef.fieldNm = "JYU_NOUKI_YMD"
                RtnCellDef.fieldSQL = "ISNULL(JB.NOUKI_YMD, '') AS JYU_NOUKI_YMD"
                RtnCellDef.cellWidth = 84
                RtnCellDef.format = enmOutFormat.day

            Case "完成品ｺｰﾄﾞ"
                RtnCellDef.fieldNm = "KANSEIHIN_CD"
                RtnCellDef.fieldSQL = "H.KANSEIHIN_CD"
                RtnCellDef.cellWidth = 110

            Case "完成品品名"
                RtnCellDef.fieldNm = "KANSEI_HIN_NM"
                RtnCellDef.fieldSQL = "ISNULL(KanHN.HIN_NM, ' ') AS KANSEI_HIN_NM"
                RtnCellDef.cellWidth = 150

            Case "完成品規格"
                ' The title combines "完成品" with gstrKIKAKU_TITLE, while the ID stays "完成品規格";
                ' SaveUserJoken stores the ID, not this title.
                RtnCellDef.JpnNm = "完成品" & gstrKIKAKU_TITLE
                RtnCellDef.fieldNm = "KANSEI_KIKAKU"
                RtnCellDef.fieldSQL = "ISNULL(H.KIKAKU, ' ') AS KANSEI_KIKAKU"
                RtnCellDef.cellWidth = 110

            Case "完成品略名"
                RtnCellDef.fieldNm = "KANSEI_HIN_RM"
                RtnCellDef.fieldSQL = "ISNULL(KanHN.HIN_RM, ' ') AS KANSEI_HIN_RM"
                RtnCellDef.cellWidth = 84

            Case "担当者ｺｰﾄﾞ"
                RtnCellDef.fieldNm = "TAN_CD"
                RtnCellDef.fieldSQL = "H.TAN_CD"
                RtnCellDef.cellWidth = 40

            Case "担当者名"
                RtnCellDef.fieldNm = "TAN_RM"
                RtnCellDef.fieldSQL = "ISNULL(TN.TAN_RM, ' ') AS TAN_RM"
                RtnCellDef.cellWidth = 90

            Case "完成品倉庫", "倉庫"
                RtnCellDef.fieldNm = "KANSEI_SOUKO_RM"
                RtnCellDef.fieldSQL = "ISNULL(KanSO.SOUKO_RM, ' ') AS KANSEI_SOUKO_RM"
                RtnCellDef.cellWidth = 80

            Case "重量"
                RtnCellDef.fieldNm = "KANSEI_JUR"
                RtnCellDef.fieldSQL = "H.JUR AS KANSEI_JUR"
                RtnCellDef.cellType = enmCellType.Jur
                RtnCellDef.cellWidth = 85

            Case "数量"
                RtnCellDef.fieldNm = "KANSEI_SUR"
                RtnCellDef.fieldSQL = "H.SUR AS KANSEI_SUR"
                RtnCellDef.cellType = enmCellType.Sur
                RtnCellDef.cellWidth = 85

            Case "完成品LotNo"
                RtnCellDef.fieldNm = "KANSEI_LOT_NO"
                RtnCellDef.fieldSQL = "H.LOT_NO AS KANSEI_LOT_NO"
                RtnCellDef.cellWidth = 100

            Case "完成品Lot連番"
                RtnCellDef.fieldNm = "KANSEI_LOT_RENBAN"
                RtnCellDef.fieldSQL = "H.LOT_RENBAN AS KANSEI_LOT_RENBAN"
                RtnCellDef.cellType = enmCellType.RightTxt
                RtnCellDef.cellWidth = 100

            Case "完成品賞味期限"
                RtnCellDef.fieldNm = "SELL_BY_YMD_FS"
                RtnCellDef.fieldSQL = "H.SELL_BY_YMD AS SELL_BY_YMD_FS"
                RtnCellDef.cellWidth = 110
                RtnCellDef.format = enmOutFormat.day

            Case "受入単価"
                RtnCellDef.fieldNm = "UKE_TANKA"
                RtnCellDef.fieldSQL = "H.TANKA AS UKE_TANKA"
                RtnCellDef.cellType = enmCellType.Tnk
                RtnCellDef.cellWidth = 85

            Case "受入金額"
                RtnCellDef.fieldNm = "UKE_KIN"
                RtnCellDef.fieldSQL = "H.KIN AS UKE_KIN"
                RtnCellDef.cellType = enmCellType.Kin
                RtnCellDef.cellWidth = 85

            Case "備考"
                RtnCellDef.fieldNm = "KANSEI_BIKOU"
                RtnCellDef.fieldSQL = "H.BIKOU AS KANSEI_BIKOU"
                RtnCellDef.cellWidth = 150

            Case "メモ"
                RtnCellDef.fieldNm = "MEMO"
                RtnCellDef.fieldSQL = "H.MEMO"
                RtnCellDef.cellWidth = 150

            Case "行No"
                RtnCellDef.fieldNm = "LINE_NO"
                RtnCellDef.fieldSQL = "B.LINE_NO"
                RtnCellDef.cellType = enmCellType.RightTxt
                RtnCellDef.cellWidth = 54

            Case "伝区"
                RtnCellDef.fieldNm = "DENKU_RM"
                RtnCellDef.fieldSQL = "DN.DENKU_RM"
                RtnCellDef.cellWidth = 54

            Case "材料ｺｰﾄﾞ"
                RtnCellDef.fieldNm = "HIN_CD"
                RtnCellDef.fieldSQL = "B.HIN_CD"
                RtnCellDef.cellWidth = 110

            Case "材料品名"
                RtnCellDef.fieldNm = "HIN_NM1"
                RtnCellDef.fieldSQL = "B.HIN_NM1"
                RtnCellDef.cellWidth = 150

            Case "材料略名"
                RtnCellDef.fieldNm = "HIN_RM"
                RtnCellDef.fieldSQL = "ISNULL(HN.HIN_RM, ' ') AS HIN_RM"
                RtnCellDef.cellWidth = 150

            Case "材料規格"
                RtnCellDef.JpnNm = gstrKIKAKU_TITLE
                RtnCellDef.fieldNm = "KIKAKU"
                RtnCellDef.fieldSQL = "B.KIKAKU"
                RtnCellDef.cellWidth = 110

            Case "材料倉庫"
                RtnCellDef.fieldNm = "SOUKO_RM"
                RtnCellDef.fieldSQL = "ISNULL(SO.SOUKO_RM, ' ') AS SOUKO_RM"
                RtnCellDef.cellWidth = 80

            Case "構成数量"
                RtnCellDef.fieldNm = "KOUSEI_SUR"
                RtnCellDef.fieldSQL = "B.KOUSEI_SUR"
                RtnCellDef.cellType = enmCellType.Sur
                RtnCellDef.cellWidth = 85

            Case "材料LotNo"
                RtnCellDef.fieldNm = "LOT_NO"
                RtnCellDef.fieldSQL = "B.LOT_NO"
                RtnCellDef.cellWidth = 100

            Case "材料Lot連番"
                RtnCellDef.fieldNm = "LOT_RENBAN"
                RtnCellDef.fieldSQL = "B.LOT_RENBAN"
                RtnCellDef.cellType = enmCellType.RightTxt
                RtnCellDef.cellWidth = 100

            Case "材料賞味期限"
                RtnCellDef.fieldNm = "SELL_BY_YMD"
                RtnCellDef.fieldSQL = "B.SELL_BY_YMD"
                RtnCellDef.cellWidth = 110
                RtnCellDef.format = enmOutFormat.day

            ' fieldSQL is empty on purpose: GetData always selects G_TANKA_FL as a fixed column,
            ' and this cell reads that column by fieldNm.
            Case "原区"
                RtnCellDef.fieldNm = "G_TANKA_FL"
                RtnCellDef.fieldSQL = ""
                RtnCellDef.cellWidth = 54

            Case "所要数量"
                RtnCellDef.fieldNm = "SUR"
                RtnCellDef.fieldSQL = "B.SUR"
                RtnCellDef.cellType = enmCellType.Sur
                RtnCellDef.cellWidth = 85

            Case "所要重量"
                RtnCellDef.fieldNm = "JUR"
                RtnCellDef.fieldSQL = "B.JUR"
                RtnCellDef.cellType = enmCellType.Jur
                RtnCellDef.cellWidth = 85

            Case "単位"
                RtnCellDef.fieldNm = "TANI_NM"
                RtnCellDef.fieldSQL = "B.TANI_NM"
                RtnCellDef.cellWidth = 60

            Case "重量単位", "重単"
                RtnCellDef.fieldNm = "JUR_TANI_NM"
                RtnCellDef.fieldSQL = "ISNULL(HN.JUR_TANI_NM, ' ') AS JUR_TANI_NM"
                RtnCellDef.cellWidth = 60

            Case "払出単価"
                RtnCellDef.fieldNm = "TANKA"
                RtnCellDef.fieldSQL = "B.TANKA"
                RtnCellDef.cellType = enmCellType.Tnk
                RtnCellDef.cellWidth = 85

            Case "種別"
                RtnCellDef.fieldNm = "HIN_SYU_RM"
                RtnCellDef.fieldSQL = "ISNULL(HNS.HIN_SYU_RM, ' ') AS HIN_SYU_RM"
                RtnCellDef.cellWidth = 60

            Case "払出金額"
                RtnCellDef.fieldNm = "KIN"
                RtnCellDef.fieldSQL = "B.KIN"
                RtnCellDef.cellType = enmCellType.Kin
                RtnCellDef.cellWidth = 85

            Case "材料備考１"
                RtnCellDef.fieldNm = "BIKOU"
                RtnCellDef.fieldSQL = "B.BIKOU"
                RtnCellDef.cellWidth = 150

            Case "材料備考２"
                RtnCellDef.fieldNm = "BIKOU2"
                RtnCellDef.fieldSQL = "B.BIKOU2"
                RtnCellDef.cellWidth = 150

            Case "ﾏｰｸ"
                RtnCellDef.fieldNm = "CHECK_MK"
                RtnCellDef.fieldSQL = "B.CHECK_MK"
                RtnCellDef.cellWidth = 60

            Case "更新日"
                RtnCellDef.fieldNm = "CHG_YMD"
                ' SQL Server style 111 renders the B change date as yyyy/mm/dd text under the
                ' alias CHG_YMD.
                RtnCellDef.fieldSQL = "CONVERT(VARCHAR,B.CHG_YMD,111) AS CHG_YMD"
                RtnCellDef.cellWidth = 84

            Case "商品分類１"
                ' Each classification cell reads the KanHNB join of the same number from
                ' MakeJoinTblSQL, and its title comes from the matching gstrHIN_BNR global.
                RtnCellDef.JpnNm = gstrHIN_BNR1
                RtnCellDef.fieldNm = "HIN_BNR_NM1"
                RtnCellDef.fieldSQL = "ISNULL(KanHNB1.HIN_BNR_NM, ' ') AS HIN_BNR_NM1"
                RtnCellDef.cellWidth = 100

            Case "商品分類２"
                RtnCellDef.JpnNm = gstrHIN_BNR2
                RtnCellDef.fieldNm = "HIN_BNR_NM2"
                RtnCellDef.fieldSQL = "ISNULL(KanHNB2.HIN_BNR_NM, ' ') AS HIN_BNR_NM2"
                RtnCellDef.cellWidth = 100

            Case "商品分類３"
                RtnCellDef.JpnNm = gstrHIN_BNR3
                RtnCellDef.fieldNm = "HIN_BNR_NM3"
                RtnCellDef.fieldSQL = "ISNULL(KanHNB3.HIN_BNR_NM, ' ') AS HIN_BNR_NM3"
                RtnCellDef.cellWidth = 100

            Case "商品分類４"
                RtnCellDef.JpnNm = gstrHIN_BNR4
                RtnCellDef.fieldNm = "HIN_BNR_NM4"
                RtnCellDef.fieldSQL = "ISNULL(KanHNB4.HIN_BNR_NM, ' ') AS HIN_BNR_NM4"
                RtnCellDef.cellWidth = 100

            Case "商品分類５"
                RtnCellDef.JpnNm = gstrHIN_BNR5
                RtnCellDef.fieldNm = "HIN_BNR_NM5"
                RtnCellDef.fieldSQL = "ISNULL(KanHNB5.HIN_BNR_NM, ' ') AS HIN_BNR_NM5"
                RtnCellDef.cellWidth = 100

            Case "商品分類６"
                RtnCellDef.JpnNm = gstrHIN_BNR6
                RtnCellDef.fieldNm = "HIN_BNR_NM6"
                RtnCellDef.fieldSQL = "ISNULL(KanHNB6.HIN_BNR_NM, ' ') AS HIN_BNR_NM6"
                RtnCellDef.cellWidth = 100

            ' An empty ID marks a spacer column. Its JpnNm becomes a full-width space and it has
            ' no SQL, so GetData adds no column for it.
            Case ""
                RtnCellDef.JpnNm = "　"

            Case Else
                ' Unknown IDs still return the initialized cell, with the ID as its name and no
                ' SQL, so they contribute no column to the query.
                MessageBox.Show(PI_KoumokuID & "は定義されていません")
        End Select

        Return RtnCellDef
    End Function

#End Region

#Region "初期起動条件の設定"
    ''' <summary>
    ''' Resets m_Joken and fills it with one of six preset layouts chosen by name, returning 0. An
    ''' unknown name returns -255 with a message, leaving m_Joken freshly initialized.
    ''' </summary>
    Public Function SetDefaultJoken(ByVal PI_JokenNm As String, ByRef PO_ErrMsg As String) As Integer
        Dim RtnCode As Integer = -255                'リターンコード

        Try
            '戻り変数を初期化
            PO_ErrMsg = ""

            With m_Joken
                .Initialize()
                ' The Case labels must match PI_JokenNm exactly; each preset also sets JokenNm to
                ' that same text.
                Select Case PI_JokenNm
                    Case "完成品別生産明細表(２行形式)"
                        .JokenNm = "完成品別生産明細表(２行形式)"
                        .DesignSheetNm = "完成品別生産明細表２"
                        .PageRowCount = 60
                        .DataStartLine = 8
                        .Key(1) = "完成品"
                        .Key(2) = "入庫日"
                        .Key(3) = ""
                        .LineCount = 2
                        ' The office condition is preset to the login office only when the
                        ' gunyKNSK_INIT_JIGYOU setting equals LoginJigyou; otherwise it stays
                        ' empty and does not filter.
                        If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        ' Calls alternate between row 1 and row 2, so each pair fills the same X
                        ' in both rows: 伝票No and 担当者名 both get X = 0. That alignment is what
                        ' GetData's two-line trim expects.
                        .AddHyoji(1, MakeCellDef("伝票No"))
                        .AddHyoji(2, MakeCellDef("担当者名"))
                        .AddHyoji(1, MakeCellDef("完成品ｺｰﾄﾞ"))
                        .AddHyoji(2, MakeCellDef("入庫日"))
                        .AddHyoji(1, MakeCellDef("完成品品名"))
                        .AddHyoji(2, MakeCellDef("完成品規格"))
                        .AddHyoji(1, MakeCellDef("完成品LotNo"))
                        .AddHyoji(2, MakeCellDef("完成品賞味期限"))
                        .AddHyoji(1, MakeCellDef("重量"))
                        .AddHyoji(2, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("受入単価"))
                        .AddHyoji(2, MakeCellDef("受入金額"))
                        .AddHyoji(1, MakeCellDef("倉庫"))
                        .AddHyoji(2, MakeCellDef("備考"))
                        .AddHyoji(1, MakeCellDef("材料ｺｰﾄﾞ"))
                        .AddHyoji(2, MakeCellDef("出庫日"))
                        .AddHyoji(1, MakeCellDef("材料品名"))
                        .AddHyoji(2, MakeCellDef("材料規格"))
                        .AddHyoji(1, MakeCellDef("材料LotNo"))
                        .AddHyoji(2, MakeCellDef("材料賞味期限"))
                        .AddHyoji(1, MakeCellDef("所要重量"))
                        .AddHyoji(2, MakeCellDef("所要数量"))
                        .AddHyoji(1, MakeCellDef("材料倉庫"))
                        .AddHyoji(2, MakeCellDef("材料備考１"))

                    Case "材料別生産明細表(２行形式)"
                        .JokenNm = "材料別生産明細表(２行形式)"
                        .DesignSheetNm = "材料別生産明細表２"
                        .PageRowCount = 60
                        .DataStartLine = 8
                        .Key(1) = "材料"
                        .Key(2) = "出庫日"
                        .Key(3) = ""
                        .LineCount = 2
                        If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        .AddHyoji(1, MakeCellDef("伝票No"))
                        .AddHyoji(2, MakeCellDef("担当者名"))
                        .AddHyoji(1, MakeCellDef("材料ｺｰﾄﾞ"))
                        .AddHyoji(2, MakeCellDef("出庫日"))
                        .AddHyoji(1, MakeCellDef("材料品名"))
                        .AddHyoji(2, MakeCellDef("材料規格"))
                        .AddHyoji(1, MakeCellDef("材料LotNo"))
                        .AddHyoji(2, MakeCellDef("材料賞味期限"))
                        .AddHyoji(1, MakeCellDef("所要重量"))
                        .AddHyoji(2, MakeCellDef("所要数量"))
                        .AddHyoji(1, MakeCellDef("材料倉庫"))
                        .AddHyoji(2, MakeCellDef("材料備考１"))
                        .AddHyoji(1, MakeCellDef("完成品ｺｰﾄﾞ"))
                        .AddHyoji(2, MakeCellDef("入庫日"))
                        .AddHyoji(1, MakeCellDef("完成品品名"))
                        .AddHyoji(2, MakeCellDef("完成品規格"))
                        .AddHyoji(1, MakeCellDef("完成品LotNo"))
                        .AddHyoji(2, MakeCellDef("完成品賞味期限"))
                        .AddHyoji(1, MakeCellDef("重量"))
                        .AddHyoji(2, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("受入単価"))
                        .AddHyoji(2, MakeCellDef("受入金額"))
                        .AddHyoji(1, MakeCellDef("倉庫"))
                        .AddHyoji(2, MakeCellDef("備考"))

                    Case "完成品別生産明細表(１行形式)"
                        .JokenNm = "完成品別生産明細表(１行形式)"
                        .DesignSheetNm = "完成品別生産明細表１"
                        .PageRowCount = 60
                        .DataStartLine = 8
                        .Key(1) = "完成品"
                        .Key(2) = "入庫日"
                        .Key(3) = ""
                        .LineCount = 1
                        If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        ' The one-line presets add to row 1 only and leave Hyoji_2 empty, which
                        ' matches LineCount 1.
                        .AddHyoji(1, MakeCellDef("伝票No"))
                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(1, MakeCellDef("完成品ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("完成品品名"))
                        .AddHyoji(1, MakeCellDef("完成品規格"))
                        .AddHyoji(1, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("入庫日"))
                        .AddHyoji(1, MakeCellDef("材料ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("材料品名"))
                        .AddHyoji(1, MakeCellDef("材料規格"))
                        .AddHyoji(1, MakeCellDef("所要数量"))
                        .AddHyoji(1, MakeCellDef("出庫日"))

                    Case "材料別生産明細表(１行形式)"
                        .JokenNm = "材料別生産明細表(１行形式)"
                        .DesignSheetNm = "材料別生産明細表１"
                        .PageRowCount = 60
                        .DataStartLine = 8
                        .Key(1) = "材料"
                        .Key(2) = "出庫日"
                        .Key(3) = ""
                        .LineCount = 1
                        If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        .AddHyoji(1, MakeCellDef("伝票No"))
                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(1, MakeCellDef("材料ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("材料品名"))
                        .AddHyoji(1, MakeCellDef("材料規格"))
                        .AddHyoji(1, MakeCellDef("所要数量"))
                        .AddHyoji(1, MakeCellDef("出庫日"))
                        .AddHyoji(1, MakeCellDef("完成品ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("完成品品名"))
                        .AddHyoji(1, MakeCellDef("完成品規格"))
                        .AddHyoji(1, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("入庫日"))

                    Case "完成品合計表"
                        .JokenNm = "完成品合計表"
                        .DesignSheetNm = "生産合計表"
                        .PageRowCount = 56
                        .DataStartLine = 8
                        .Key(1) = "完成品"
                        .Key(2) = ""
                        .Key(3) = ""
                        If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        ' Only Key(1) is set, so SetOtherValue emits no subtotals and only the
                        ' grand total. GokeiType selects the joins and which values MakeGokeiSQL
                        ' sums. No display cells are added for these presets.
                        .SyukeiGokei = True
                        .GokeiType = enmGokeiType.Kansei

                    Case "材料合計表"
                        .JokenNm = "材料合計表"
                        .DesignSheetNm = "生産合計表"
                        .PageRowCount = 56
                        .DataStartLine = 8
                        .Key(1) = "材料"
                        .Key(2) = ""
                        .Key(3) = ""
                        If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        .SyukeiGokei = True
                        .GokeiType = enmGokeiType.Buhin

                    Case Else
                        ' Exit Try skips RtnCode = 0, so the unknown name returns -255.
                        PO_ErrMsg = "指定されたデフォルト条件はありません"
                        Exit Try
                End Select

            End With

            RtnCode = 0

        Catch ex As Exception
            Dim sf As New StackFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RtnCode


    End Function
#End Region

#Region "コンボボックスへのアイテム設定"
    ''' <summary>
    ''' Fills the three sort combos with the key labels used by SetSortDef and MakeGokeiSQL. Only
    ''' combos 2 and 3 get a leading blank item, so the first sort level cannot be left unset.
    ''' Errors are shown in a message box instead of being returned.
    ''' </summary>
    Public Sub SetSortCombo(ByRef PO_Combo1 As Ctl_GcColorCombo, _
                            ByRef PO_Combo2 As Ctl_GcColorCombo, _
                            ByRef PO_Combo3 As Ctl_GcColorCombo)
        Dim strErrMsg As String = ""
        Dim crCombo As Ctl_GcColorCombo

        Try
            ' The loop picks the combo for each level, so all three receive the same label list
            ' from one block.
            For intCh As Integer = 1 To 3
                Select Case intCh
                    Case 1
                        crCombo = PO_Combo1
                    Case 2
                        crCombo = PO_Combo2
                    Case Else
                        crCombo = PO_Combo3
                End Select

                With crCombo
                    .Items.Clear()
                    ' The blank item is the empty value that GetData, MakeGokeiSQL and
                    ' SetOtherValue treat as an unused level.
                    If intCh <> 1 Then
                        .AddList("", "")
                    End If
                    .AddList("完成品", "完成品")
                    .AddList("完成品LotNo", "完成品LotNo")
                    .AddList("伝票No", "伝票No")
                    .AddList("伝票日付", "伝票日付")
                    .AddList("出庫日", "出庫日")
                    .AddList("入庫日", "入庫日")
                    .AddList("担当者", "担当者")
                    .AddList("材料", "材料")
                    .AddList("材料LotNo", "材料LotNo")

                End With

            Next

            ' Index 0 selects 完成品 in the first combo and the blank item in the other two.
            PO_Combo1.SelectedIndex = 0
            PO_Combo2.SelectedIndex = 0
            PO_Combo3.SelectedIndex = 0

        Catch ex As Exception
            Dim sf As New StackFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                '処理ｴﾗｰ時のメッセージボックス処理
                MessageBox.Show(strErrMsg, "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub


#End Region

    ''' <summary>
    ''' Builds and runs a separate export query. Its columns come from gusrFK12_ColSelect and its
    ''' first three sort entries from gintFK12_SortCol and gstrFK12_SortType. Its joins are fixed: B
    ''' is always joined, plus the BK and JG masters that the report query lacks. Its WHERE still
    ''' comes from MakeJokenSQL and therefore follows GokeiType. It returns 0 or -255 with
    ''' PO_ErrMsg.
    ''' </summary>
    Public Function GetExportData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim sbSelect As New System.Text.StringBuilder
        Dim strSelect As String                 'SELECT分
        Dim ix As Integer
        Dim RtnCode As Integer = -255

        Try
            '戻り変数を初期化
            PO_ErrMsg = ""

            'ユーザー追加列関連
            strSelect = ""
            ' Joins each SqlColNm with ", " only between items, and the result follows the fixed
            ' B.DATA_NO, B.LINE_NO columns.
            For ix = 0 To UBound(gusrFK12_ColSelect)
                If strSelect <> "" Then strSelect &= ", "
                strSelect &= gusrFK12_ColSelect(ix).SqlColNm
            Next

            '***TOPメニューでコンボボックスに条件をセットするとき、同じ列項目をセットをすると、条件の列枠が重畳
            'するため、DISTINCTを追加

            'SELECT ～ FROM 編集
            sbSelect.AppendLine("SELECT DISTINCT ")

            ' With DATA_NO and LINE_NO in the select list, DISTINCT merges only result rows that
            ' repeat the same B line with identical values in every chosen column.
            sbSelect.AppendLine(" B.DATA_NO, B.LINE_NO, ")
            sbSelect.AppendLine(strSelect)

            'FROM編集
            sbSelect.AppendLine("FROM ")
            '基本データテーブル
            sbSelect.AppendLine("D61_PRD_HD AS H ")

            ' Unlike MakeJoinTblSQL, B is joined here regardless of GokeiType.
            sbSelect.AppendLine("INNER JOIN D62_PRD_BD AS B ON " & _
                                " B.DATA_NO = H.DATA_NO AND " & _
                                "B.KAISYA_CD = '" & gstrKaiCd & "' ")

            '完成品商品マスタ
            sbSelect.AppendLine("INNER JOIN M52_HIN AS KanHN ON " & _
                                " KanHN.HIN_CD = H.KANSEIHIN_CD AND " & _
                                "KanHN.KAISYA_CD = '" & gstrKaiCd & "' ")

            '倉庫マスタ
            sbSelect.AppendLine("LEFT JOIN M50_SOUKO AS KanSO ON " & _
                                " KanSO.SOUKO_CD = H.SOUKO_CD AND " & _
                                "KanSO.KAISYA_CD = '" & gstrKaiCd & "' ")

            '伝区マスタ
            sbSelect.AppendLine("INNER JOIN C06_DENKU AS DN ON " & _
                                " DN.DENKU_CD = B.DENKU_CD AND " & _
                                "DN.KAISYA_CD = '" & gstrKaiCd & "' ")

            '担当者マスタ
            sbSelect.AppendLine("LEFT JOIN M29_TANTO AS TN ON " & _
                                "TN.TAN_CD = H.TAN_CD AND " & _
                                "TN.KAISYA_CD = '" & gstrKaiCd & "' ")

            '部課マスタ
            sbSelect.AppendLine("LEFT JOIN M28_BUKA AS BK ON " & _
                                "BK.BUKA_CD = H.BUKA_CD AND " & _
                                "BK.KAISYA_CD = '" & gstrKaiCd & "' ")

            '事業所マスタ
            sbSelect.AppendLine("LEFT JOIN M20_JIGYOUSYO AS JG ON " & _
                                "JG.JIGYOU_CD = H.JIGYOU_CD AND " & _
                                "JG.KAISYA_CD = '" & gstrKaiCd & "' ")

            '品種名マスタ
            sbSelect.AppendLine("LEFT JOIN M62_HIN_SYU AS HNS ON " & _
                                " HNS.HIN_SYU_CD = B.HIN_SYU_CD AND " & _
                                "HNS.KAISYA_CD = '" & gstrKaiCd & "' ")

            '倉庫マスタ
            sbSelect.AppendLine("LEFT JOIN M50_SOUKO AS SO ON " & _
                                " SO.SOUKO_CD = B.SOUKO_CD AND " & _
                                "SO.KAISYA_CD = '" & gstrKaiCd & "' ")

            '材料商品マスタ
            sbSelect.AppendLine("LEFT JOIN M52_HIN AS HN ON " & _
                                "HN.HIN_CD = B.HIN_CD AND " & _
                                "HN.KAISYA_CD = '" & gstrKaiCd & "' ")

            '完成品商品マスタ分類マスタ（区分１）
            sbSelect.AppendLine("LEFT JOIN M51_HIN_BNR AS KanHNB1 ON " & _
                                " KanHNB1.HIN_BNR_KBN = '1' AND " & _
                                " KanHNB1.HIN_BNR_CD = KanHN.HIN_BNR_CD1 AND " & _
                                "KanHNB1.KAISYA_CD = '" & gstrKaiCd & "' ")

            '完成品商品マスタ分類マスタ（区分２）
            sbSelect.AppendLine("LEFT JOIN M51_HIN_BNR AS KanHNB2 ON " & _
                                " KanHNB2.HIN_BNR_KBN = '2' AND " & _
                                " KanHNB2.HIN_BNR_CD = KanHN.HIN_BNR_CD2 AND " & _
                                "KanHNB2.KAISYA_CD = '" & gstrKaiCd & "' ")

            '完成品商品マスタ分類マスタ（区分３）
            sbSelect.AppendLine("LEFT JOIN M51_HIN_BNR AS KanHNB3 ON " & _
                                " KanHNB3.HIN_BNR_KBN = '3' AND " & _
                                " KanHNB3.HIN_BNR_CD = KanHN.HIN_BNR_CD3 AND " & _
                                "KanHNB3.KAISYA_CD = '" & gstrKaiCd & "' ")

            '完成品商品マスタ分類マスタ（区分４）
            sbSelect.AppendLine("LEFT JOIN M51_HIN_BNR AS KanHNB4 ON " & _
                                " KanHNB4.HIN_BNR_KBN = '4' AND " & _
                                " KanHNB4.HIN_BNR_CD = KanHN.HIN_BNR_CD4 AND " & _
                                "KanHNB4.KAISYA_CD = '" & gstrKaiCd & "' ")

            '完成品商品マスタ分類マスタ（区分５）
            sbSelect.AppendLine("LEFT JOIN M51_HIN_BNR AS KanHNB5 ON " & _
                                " KanHNB5.HIN_BNR_KBN = '5' AND " & _
                                " KanHNB5.HIN_BNR_CD = KanHN.HIN_BNR_CD5 AND " & _
                                "KanHNB5.KAISYA_CD = '" & gstrKaiCd & "' ")

            '完成品商品マスタ分類マスタ（区分６）
            sbSelect.AppendLine("LEFT JOIN M51_HIN_BNR AS KanHNB6 ON " & _
                                " KanHNB6.HIN_BNR_KBN = '6' AND " & _
                                " KanHNB6.HIN_BNR_CD = KanHN.HIN_BNR_CD6 AND " & _
                                "KanHNB6.KAISYA_CD = '" & gstrKaiCd & "' ")

            'WHERE文編集
            sbSelect.AppendLine("WHERE " & MakeJokenSQL)
            ' Closes the "AND " chain from MakeJokenSQL in the same way GetData does.
            sbSelect.AppendLine("H.KAISYA_CD = '" & gstrKaiCd & "' ")

            'ORDER BY編集
            sbSelect.AppendLine("ORDER BY ")

            'ユーザー指定関連
            For ix = 0 To 2
                ' Each configured sort column is written with its direction and a trailing comma,
                ' which B.DATA_NO ASC then closes. With DISTINCT, SQL Server requires ORDER BY
                ' items to be in the select list, so these columns are expected to be among the
                ' selected ones.
                If gintFK12_SortCol(ix) <> "" Then
                    sbSelect.AppendLine(gintFK12_SortCol(ix) & " " & gstrFK12_SortType(ix) & ", ")
                End If
            Next

            ' B.DATA_NO always follows the user sort entries, so lines of one DATA_NO stay
            ' together when the user keys tie.
            sbSelect.AppendLine(" B.DATA_NO ASC ")
            ' LINE_NO is appended unless one of the three sort slots already holds exactly
            ' "B.LINE_NO" after trimming. The comparison is against this exact text, so another
            ' spelling of that column would still get LINE_NO appended.
            If Trim(gintFK12_SortCol(0)) <> "B.LINE_NO" And Trim(gintFK12_SortCol(1)) <> "B.LINE_NO" And Trim(gintFK12_SortCol(2)) <> "B.LINE_NO" Then
                sbSelect.AppendLine(" , B.LINE_NO ASC")
            End If

            ' As in GetData, only a negative adapter result counts as failure.
            If gcnnMain.ExecuteAdapter(sbSelect.ToString(), PO_ds, "") < 0 Then
                PO_ErrMsg = "生産データの読み込みに失敗しました"
                Exit Try
            End If

            RtnCode = 0

        Catch ex As Exception
            Dim sf As New StackFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RtnCode
    End Function



End Module
