' Builds the data for a receipt (入金) report from the condition set held in the shared m_Joken:
' GetData returns detail lines, and GetGokeiData returns grouped sums that SetOtherValue extends
' with subtotal and grand-total rows. MakeJoinTblSQL supplies the FROM list with fixed aliases (H,
' B, TK, DN, TKB1-5, TN, KZ, SK, TokTN and, for 消込残合計表, KESI), and MakeJokenSQL supplies WHERE
' fragments that each end in AND, which every caller closes with the company filter. For 消込残合計表,
' MakeWkTbl_Kesi must fill the per-terminal work table WLU02_NYUKN_KESI before a query joins it.
' Condition sets are saved to and restored from C15_UNYO as one row per setting under a
' "Joken<n>_" key prefix, SetDefaultJoken loads fixed presets, and MakeCellDef turns a display
' item ID into its column definition.
Imports System.Text
Imports MiteRio.FK12_Joken
Imports System.Runtime.InteropServices.ComTypes
Imports GrapeCity.Win.Editors

''' <summary>
''' Every method here reads or writes m_Joken directly, so SetDefaultJoken or SetUserJoken has to
''' fill it before GetData, GetGokeiData or GetExportData build their SQL from it.
''' </summary>
Module MDL_LU02_001
    'グローバル変数の定義は、MDL_LU02_Main.vbに行っているので注意すること


    ''' <summary>
    '''  帳票上の行位置
    ''' </summary>
    ''' <remarks></remarks>
    Structure CellDef
        ''' <summary>
        ''' AddHyoji sets X to the item's 0-based position within its display line and Y to 0 for
        ''' the first line or 1 for the second; a value that has only been initialized stays at
        ''' (0,0).
        ''' </summary>
        Dim pt As Point 'セルの位置
        ''' <summary>
        ''' SaveUserJoken stores this ID as the item's saved form, and SetUserJoken passes it back
        ''' to MakeCellDef to rebuild the whole definition.
        ''' </summary>
        Dim ID As String '識別文字
        Dim JpnNm As String '日本語名称
        ''' <summary>
        ''' Column name the item reads from the result set; where fieldSQL is an expression, it
        ''' carries an AS alias so the result column has this same name.
        ''' </summary>
        Dim fieldNm As String 'SQLでSELECTするFIELD名
        ''' <summary>
        ''' GetData adds this expression to its SELECT list only when it is non-blank and not
        ''' already listed, so an empty value adds no column.
        ''' </summary>
        Dim fieldSQL As String 'SQLで使うSELECT文
        Dim cellType As enmCellType '帳票上の印刷出力タイプ（金額は右寄せとか）
        Dim cellWidth As Integer '帳票上のセル幅
        Dim format As enmOutFormat

        ''' <summary>
        ''' Defaults give a left-aligned, 50-wide cell with no special format; MakeCellDef calls
        ''' this first and then overrides only what each item needs.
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
    ''' ユーザ指定条件
    ''' </summary>
    ''' <remarks></remarks>
    Structure Joken
        '消込表用に追加
        Public DenYmdFr As String
        ''' <summary>
        ''' GetData fills ColNm_Key, ColNm_KeyRm and ColNm_KeyIsDate at indexes 1 to 3 to match
        ''' Key(1..3); Initialize sizes them to four entries, and index 0 is not set by this module.
        ''' </summary>
        Public DenYmdTo As String
        Public ColNm_Key() As String
        Public ColNm_KeyRm() As String
        Public ColNm_KeyIsDate() As Boolean

        'FK12No2向けはここから
        Dim JokenNm As String 'ユーザー設定に出力
        ''' <summary>
        ''' Sort key labels at indexes 1 to 3, matched as exact text by SetSortDef, MakeGoukeiSQL
        ''' and SetOtherValue; a blank entry means no key at that level, and index 0 is neither
        ''' saved nor loaded.
        ''' </summary>
        Public Key As String()
        ''' <summary>
        ''' Four flags saved and loaded by index 0 to 3 as "1" or "0"; Initialize sets them to True,
        ''' True, False, False.
        ''' </summary>
        Public GokeiOn As Boolean()
        Public SyukeiGokei As Boolean
        ''' <summary>
        ''' GetData uses this to decide whether trailing blank items are trimmed from the first line
        ''' alone (1) or from both lines in step (any other value).
        ''' </summary>
        Public LineCount As Integer  '改行表示 1-2
        Public Hyoji_1 As List(Of CellDef)
        Public Hyoji_2 As List(Of CellDef)

        '伝票絞込条件
        Public DenNoFr As String
        Public DenNoTo As String
        Public SimeYmd As String
        Public JigyouCd As String
        Public BukaCd As String
        Public TanCd As String
        Public SeqskCd As String
        ''' <summary>
        ''' All (-1) adds no NYUDEN_SYU_FL condition; any other value is compared as its number.
        ''' </summary>
        Public Torihiki As enmJokenTorihiki
        Public Tekiyou_Like As String
        Public TukaCd As String

        ''' <summary>
        ''' When both import flags are equal, MakeJokenSQL adds no IMPORT_FL condition; Initialize
        ''' turns both on.
        ''' </summary>
        Public ImportFl_None As Boolean '通常
        Public ImportFl_Fb As Boolean 'FBインポート
        Public InpmanCd As String 'FBインポート
        Public ChgYmdFr As String 'FBインポート
        Public ChgYmdTo As String 'FBインポート

        Public DenkuCd As String
        Public KozaCd As String
        Public TegNoFr As String
        Public TegNoTo As String

        Public TegYmdFr As String
        Public TegYmdTo As String
        Public KinFr As String
        Public KinTo As String
        Public Bikou_Like As String
        ''' <summary>
        ''' MakeJokenSQL passes this through Val and compares it as a number with B.CHECK_MK.
        ''' </summary>
        Public Mark As String 'From条件

        Public SirskCd As String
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
        ''' Kept as text; MakeJokenSQL turns both "0" and "00" into the condition '0' and compares
        ''' any other value as given.
        ''' </summary>
        Public TokskSime As String '日付型ではなく文字型
        Public NyukinGrpKbn As String
        Public TokJigyouCd As String
        Public TokBukaCd As String

        Public TokTanCd As String
        ''' <summary>
        ''' Only when exactly one of these flags is on does MakeJokenSQL add a GAIKOKU_FL condition;
        ''' both on or both off leave customers unfiltered.
        ''' </summary>
        Public GaikokuFl_Uti As Boolean
        Public GaikokuFl_Soto As Boolean

        ''' <summary>
        ''' KaiPage, DesignSheetNm, PageRowCount and DataStartLine play no part in the SQL built
        ''' here; they are only saved, loaded and set by the presets.
        ''' </summary>
        Public KaiPage As Boolean
        Public DesignSheetNm As String '開始シート名
        Public PageRowCount As Integer
        Public DataStartLine As Integer

        ''' <summary>
        ''' プロパティの初期化。呼び出し元任せにしているのは空白を意味づけるのと、
        ''' 二度ヒットした場合等一応初期化処理を動作させたいため
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()
            DenYmdFr = ""
            DenYmdTo = ""
            ' The arrays are replaced with new ones, so an earlier copy of the structure that
            ' shares the old arrays keeps its own values.
            ColNm_Key = {"", "", "", ""}
            ColNm_KeyRm = {"", "", "", ""}
            ' ReDim with upper bound 3 gives four False entries, lined up with the four entries of
            ' Key.
            ReDim ColNm_KeyIsDate(3)
            JokenNm = ""
            Key = {"", "", "", ""}
            ' Default subtotal flags, written back as "1","1","0","0" by SaveUserJoken unless
            ' changed.
            GokeiOn = {True, True, False, False}
            SyukeiGokei = False
            LineCount = 1
            ' New empty lists, so items rebuilt by SetUserJoken or the presets never mix with
            ' those of a previous condition set.
            Hyoji_1 = New List(Of CellDef)
            Hyoji_2 = New List(Of CellDef)
            DenNoFr = ""
            DenNoTo = ""
            SimeYmd = ""
            JigyouCd = ""
            BukaCd = ""
            TanCd = ""
            SeqskCd = ""
            Torihiki = enmJokenTorihiki.All
            Tekiyou_Like = ""
            TukaCd = ""
            ImportFl_None = True
            ImportFl_Fb = True
            InpmanCd = ""
            ChgYmdFr = ""
            ChgYmdTo = ""
            DenkuCd = ""
            KozaCd = ""
            TegNoFr = ""
            TegNoTo = ""
            TegYmdFr = ""
            TegYmdTo = ""
            KinFr = ""
            KinTo = ""
            Bikou_Like = ""
            Mark = ""
            SirskCd = ""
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
            NyukinGrpKbn = ""
            TokJigyouCd = ""
            TokBukaCd = ""
            TokTanCd = ""
            GaikokuFl_Uti = True
            GaikokuFl_Soto = True
            KaiPage = False
            DesignSheetNm = ""
            PageRowCount = 60
            DataStartLine = 8
        End Sub
        Public Sub AddHyoji(ByVal PI_hyojiNo As Integer, ByVal PI_cellDef As CellDef)
            If PI_hyojiNo = 2 Then
                ' PI_cellDef is a ByVal copy of the structure, so setting its position here
                ' changes only what is added to the list, not the caller's value.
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
    Enum enmCellType
        LeftTxt
        RightTxt
        CenterTxt
        Kin '金額型
        GaiTnk '外貨単価型
    End Enum
    ''' <summary>
    ''' MakeJokenSQL and MakeCellDef use these values as numbers inside the SQL text, so they have
    ''' to match the codes stored in H.NYUDEN_SYU_FL.
    ''' </summary>
    Enum enmJokenTorihiki
        All = -1
        Kake = 0
        Mae = 1
        Furi = 2
    End Enum
    Enum enmOutFormat
        none
        day
    End Enum

#Region "構造体定義"
    ''' <summary>
    ''' 帳票作成用情報
    ''' </summary>
    ''' <remarks></remarks>
    Structure MeisaiSortDef
        ''' <summary>
        ''' For one sort key: KeyCd_SQL and KeyNm_SQL are SELECT expressions that may carry an
        ''' alias, and Sort_SQL is the plain column for ORDER BY, which cannot use an alias such as
        ''' the one on NYUKIN_GRP_KBN.
        ''' </summary>
        Dim KeyCd_SQL As String
        Dim KeyNm_SQL As String
        Dim Sort_SQL As String

        'KeyCd_SQL等の項目名をどういう名前でユーザー変数から読み込むor書き込むか
        'このNm = "KEY2_CD" は「ユーザーC15_UNYOテーブルの項目名」で「_ds.Tables(0).Columns</br>のカラム名」である
        Dim KeyCd_FieldNm As String '読み込んだDataSetから値を呼び出すのに使う。この列がC15_UNYOの列名と統一される
        Dim KeyNm_FieldNm As String
        ''' <summary>
        ''' True only for the two date keys, 入金日 and 手形期日.
        ''' </summary>
        Dim isDate As Boolean

        Public Sub Initialize()
            KeyCd_SQL = ""
            KeyNm_SQL = ""
            Sort_SQL = ""
            KeyCd_FieldNm = ""
            KeyNm_FieldNm = ""
            isDate = False 'HasKeyNmかで判断してもいいが、依頼拡張を伴う場合の保険
        End Sub
    End Structure
    ''' <summary>
    ''' 合計行の情報を一行単位で受け渡すためのもの。項目のゼロ代入は後でまとめて行う
    ''' </summary>
    ''' <remarks></remarks>
    Structure GoukeiStruct
        ''' <summary>
        ''' Key values of one subtotal group; SetOtherValue compares these with each row to detect
        ''' where a group ends.
        ''' </summary>
        Dim Key1Cd As String
        Dim Key1Nm As String
        Dim Key2Cd As String
        Dim Key2Nm As String
        Dim Key3Cd As String
        Dim Key3Nm As String

        ''' <summary>
        ''' Running sum of TARGET_KIN for the group, reset to 0 each time Initialize is called.
        ''' </summary>
        Dim Kin As Decimal
        ''' <summary>
        ''' 値が確実に書き込まれる項目を初期化する条件は、
        ''' 1、初期化をあらかじめ行う必要があること
        ''' 2、ループの先頭(GoukeiData単位行)ではなく中身をスキップする場合があること
        ''' などだがKEY1_CDは1は必ず更新されるため対象
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize(Optional ByVal PI_Key1Cd As String = "", Optional ByVal PI_Key1Nm As String = "",
                                         Optional ByVal PI_Key2Cd As String = "", Optional ByVal PI_Key2Nm As String = "",
                                         Optional ByVal PI_Key3Cd As String = "", Optional ByVal PI_Key3Nm As String = "")
            ' All key fields default to an empty string, so a subtotal for level 1 carries only
            ' the KEY1 code and name and leaves the lower levels blank.
            Key1Cd = PI_Key1Cd : Key1Nm = PI_Key1Nm : Key2Cd = PI_Key2Cd : Key2Nm = PI_Key2Nm : Key3Cd = PI_Key3Cd : Key3Nm = PI_Key3Nm

            Kin = 0
        End Sub
        ''' <summary>
        ''' データ行の金額を加算する
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub SetValueFromDataRow(ByRef PI_DataRow As DataRow)
            ' Adds the row's TARGET_KIN to the running sum. CType to Decimal needs the column to
            ' hold a number, so a DBNull value here raises an exception that the caller's Catch
            ' reports.
            Kin += CType(PI_DataRow("TARGET_KIN"), Decimal)
        End Sub
        ''' <summary>
        ''' Fills a new row as a subtotal line: KEY_KEI_FL 1 marks it, while rows from the query
        ''' carry 0.
        ''' </summary>
        Public Sub SetDataRow(ByVal PI_KeyNo As Integer, ByRef PO_DataRow As DataRow)
            PO_DataRow("KEY_KEI_FL") = 1
            PO_DataRow("KEY1_CD") = Key1Cd
            PO_DataRow("KEY1_NM") = Key1Nm
            PO_DataRow("KEY2_CD") = Key2Cd
            PO_DataRow("KEY2_NM") = Key2Nm
            PO_DataRow("KEY3_CD") = Key3Cd
            PO_DataRow("KEY3_NM") = Key3Nm

            ' Overwrites the name at the group's own level with 計; for example level 2 with Key1Cd
            ' "A001" and Key2Cd "20240105" gives a row showing A001, its name, 20240105, 計.
            Select Case PI_KeyNo
                Case 1
                    PO_DataRow("KEY1_NM") = "計"
                Case 2
                    PO_DataRow("KEY2_NM") = "計"
                Case 3
                    PO_DataRow("KEY3_NM") = "計"
            End Select

            ' Stores the accumulated sum; the structure is then reset by the caller's Initialize
            ' for the next group.
            PO_DataRow("TARGET_KIN") = Kin

        End Sub
    End Structure
#End Region


    ''' <summary>
    ''' 帳票印字用データ取得
    ''' </summary>
    ''' <param name="PO_ds">印刷データ返却用DataSet</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=正常 -=異常</returns>
    ''' <remarks></remarks>
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' The SELECT list, FROM list, WHERE clause and ORDER BY are all built into this one
        ' builder and run as a single query.
        Dim strSQL As New StringBuilder
        ' Stays -255 unless every step succeeds, so any Exit Try or exception returns a negative
        ' status along with PO_ErrMsg.
        Dim intSt As Integer = -255
        Dim meisaiSortDef As New List(Of MeisaiSortDef)
        Dim colSelectList As New List(Of String)
        Const NAME__TARGET_KIN As String = "B.KIN"
        Const NAME__KESI_ZAN As String = "IsNull(KESI.NYUKN_KIN - KESI.KESI_KIN, 0) AS KESI_ZAN"
        Try
            'ｴﾗ-ﾒｯｾｰｼﾞｸﾘｱ
            PO_ErrMsg = ""
            '  ListBox条件で指定されている項目が空白であればListBoxから削除する
            If m_Joken.Hyoji_1.Count > 0 Then
                ' Walks backward from the last item and stops at the first item whose JpnNm is not
                ' the empty string, so only trailing blank items are removed and blanks between
                ' real items stay in place.
                For i As Integer = m_Joken.Hyoji_1.Count - 1 To 0 Step -1
                    If m_Joken.LineCount = 1 Then
                        If Not m_Joken.Hyoji_1(i).JpnNm = "" Then
                            Exit For 'ループを一回で抜ける
                        End If
                        m_Joken.Hyoji_1.RemoveAt(i)
                        m_Joken.Hyoji_2.Clear()
                    Else
                        ' With two lines, a position is removed only when the items on both lines
                        ' at that index are blank, and both are removed together so the two lines
                        ' keep the same length.
                        If Not (m_Joken.Hyoji_1(i).JpnNm = "" And m_Joken.Hyoji_2(i).JpnNm = "") Then
                            Exit For 'ループを一回で抜ける
                        End If
                        m_Joken.Hyoji_1.RemoveAt(i)
                        m_Joken.Hyoji_2.RemoveAt(i)
                    End If
                Next
            End If
            ' グローバル変数に排他チェック情報が格納されているので
            SetSortDef(meisaiSortDef)
            ' B.KIN is always selected first; the 金額 item has an empty fieldSQL and relies on this
            ' column, which the result names KIN.
            colSelectList.Add(NAME__TARGET_KIN)
            ' The balance column reads the KESI work table, which GetData does not rebuild itself,
            ' so it shows whatever MakeWkTbl_Kesi last wrote for this terminal.
            If m_Joken.JokenNm = "消込残合計表" Then colSelectList.Add(NAME__KESI_ZAN)
            ' Duplicates are checked by exact text after Trim, so "H.DEN_NO" requested by an item
            ' and again by a sort key is selected once, while differently written expressions for
            ' the same column would both be added.
            For i As Integer = 0 To m_Joken.Hyoji_1.Count - 1
                Dim _ColStr As String = m_Joken.Hyoji_1(i).fieldSQL.Trim
                If _ColStr = "" Then Continue For
                If colSelectList.IndexOf(_ColStr) < 0 Then colSelectList.Add(_ColStr)
            Next
            For i As Integer = 0 To m_Joken.Hyoji_2.Count - 1
                Dim _ColStr As String = m_Joken.Hyoji_2(i).fieldSQL.Trim
                If _ColStr = "" Then Continue For
                If colSelectList.IndexOf(_ColStr) < 0 Then colSelectList.Add(_ColStr)
            Next
            ' Sort key code and name expressions are added the same way, so the key columns are
            ' present in the result even when no display item asks for them.
            For _i As Integer = 0 To meisaiSortDef.Count - 1
                Dim _ColStr As String = meisaiSortDef(_i).KeyCd_SQL.Trim
                If Not _ColStr.Trim = "" AndAlso colSelectList.IndexOf(_ColStr) < 0 Then colSelectList.Add(_ColStr)
                _ColStr = meisaiSortDef(_i).KeyNm_SQL.Trim
                If Not _ColStr = "" AndAlso colSelectList.IndexOf(_ColStr) < 0 Then colSelectList.Add(_ColStr)
            Next

            strSQL.AppendLine("SELECT ")
            ' DATA_NO and DEN_NO come first in every result, ahead of the collected list, each
            ' item of which is added with a leading comma.
            strSQL.AppendLine(" H.DATA_NO, H.DEN_NO ")
            For i As Integer = 0 To colSelectList.Count - 1
                strSQL.AppendLine(" ," & colSelectList(i))
            Next

            strSQL.AppendLine("FROM ")
            ' MakeJoinTblSQL supplies every alias that the collected expressions and MakeJokenSQL
            ' refer to.
            strSQL.AppendLine(MakeJoinTblSQL)
            ' MakeJokenSQL ends with AND, so the company filter on the next line completes the
            ' WHERE clause.
            strSQL.AppendLine("WHERE " & MakeJokenSQL())
            strSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("ORDER BY ")
            '[KeysCd_SQL]不要だが、なんかフェイルセーフな感じ
            For i As Integer = 1 To 3
                ' The list from SetSortDef has one entry per level, so entry i-1 belongs to
                ' Key(i). A blank level clears its column names so later code sees no key there.
                If m_Joken.Key(i) = "" Then
                    m_Joken.ColNm_Key(i) = ""
                    m_Joken.ColNm_KeyRm(i) = ""
                Else
                    ' The comma is left out only before the first level, so this relies on Key(1)
                    ' being set; SetSortCombo gives the first combo no blank entry.
                    If i <> 1 Then strSQL.Append(", ")
                    strSQL.Append(meisaiSortDef(i - 1).Sort_SQL & " ASC ")
                    m_Joken.ColNm_Key(i) = meisaiSortDef(i - 1).KeyCd_FieldNm.Trim
                    m_Joken.ColNm_KeyRm(i) = meisaiSortDef(i - 1).KeyNm_FieldNm.Trim
                    ' Key levels that are left blank keep their previous ColNm_KeyIsDate value,
                    ' since only ColNm_Key and ColNm_KeyRm are cleared above.
                    m_Joken.ColNm_KeyIsDate(i) = meisaiSortDef(i - 1).isDate
                End If
            Next
            ' DATA_NO and LINE_NO break ties, so lines with equal keys keep receipt and line
            ' order.
            strSQL.AppendLine(", H.DATA_NO ASC, B.LINE_NO ASC ")


            ' A negative result from ExecuteAdapter is treated as failure; the filled PO_ds is
            ' otherwise the caller's result.
            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "入金データの読み込みに失敗しました"
                Exit Try
            End If

            intSt = 0

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method itself, so the message names the
            ' declaring type and method next to the exception text.
            Dim stMethod As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stMethod.GetMethod().ReflectedType.ToString() & vbCrLf & stMethod.GetMethod().Name
        End Try
        Return intSt
    End Function
    Public Sub SetSortDef(ByRef PO_sortDefList As List(Of MeisaiSortDef))
        ' Adds exactly one entry for each of levels 1 to 3, including blank ones, so that index
        ' i-1 lines up with Key(i); the caller must pass an empty list for this to hold.
        For _i As Integer = 1 To 3

            Dim msd As New MeisaiSortDef
            msd.Initialize()

            ' Matched against the exact labels that SetSortCombo puts in the combos, including
            ' half-width katakana in 入金ｸﾞﾙｰﾌﾟ.
            Select Case m_Joken.Key(_i)
                Case "請求先"
                    msd.KeyCd_SQL = "H.TOKSK_CD" : msd.KeyNm_SQL = "ISNULL(TK.TOKSK_RM, ' ') AS TOKSK_RM" : msd.Sort_SQL = "H.TOKSK_CD" : msd.KeyCd_FieldNm = "TOKSK_CD" : msd.KeyNm_FieldNm = "TOKSK_RM"
                Case "入金日"
                    ' Dates have no separate name, so the name field points at the same DEN_YMD
                    ' column as the code.
                    msd.KeyCd_SQL = "H.DEN_YMD" : msd.KeyNm_SQL = "" : msd.Sort_SQL = "H.DEN_YMD" : msd.KeyCd_FieldNm = "DEN_YMD" : msd.KeyNm_FieldNm = "DEN_YMD" : msd.isDate = True
                Case "手形期日"
                    msd.KeyCd_SQL = "B.TEG_YMD" : msd.KeyNm_SQL = "" : msd.Sort_SQL = "B.TEG_YMD" : msd.KeyCd_FieldNm = "TEG_YMD" : msd.KeyNm_FieldNm = "TEG_YMD" : msd.isDate = True
                Case "口座"
                    msd.KeyCd_SQL = "B.KOZA_CD" : msd.KeyNm_SQL = "ISNULL(KZ.KOZA_NM, ' ') AS KOZA_NM" : msd.Sort_SQL = "B.KOZA_CD" : msd.KeyCd_FieldNm = "KOZA_CD" : msd.KeyNm_FieldNm = "KOZA_NM"
                Case "担当者"
                    msd.KeyCd_SQL = "H.TAN_CD" : msd.KeyNm_SQL = "ISNULL(TN.TAN_RM, ' ') AS TAN_RM" : msd.Sort_SQL = "H.TAN_CD" : msd.KeyCd_FieldNm = "TAN_CD" : msd.KeyNm_FieldNm = "TAN_RM"
                Case "入金ｸﾞﾙｰﾌﾟ"
                    ' The code expression carries an alias, so Sort_SQL uses the bare
                    ' TK.NYUKIN_GRP_KBN column for ORDER BY instead.
                    msd.KeyCd_SQL = "ISNULL(TK.NYUKIN_GRP_KBN, ' ') AS NYUKIN_GRP_KBN" : msd.KeyNm_SQL = "" : msd.Sort_SQL = "TK.NYUKIN_GRP_KBN" : msd.KeyCd_FieldNm = "NYUKIN_GRP_KBN" : msd.KeyNm_FieldNm = "NYUKIN_GRP_KBN"
                Case "伝区"
                    msd.KeyCd_SQL = "B.DENKU_CD" : msd.KeyNm_SQL = "ISNULL(DN.DENKU_RM, ' ') AS DENKU_RM" : msd.Sort_SQL = "B.DENKU_CD" : msd.KeyCd_FieldNm = "DENKU_CD" : msd.KeyNm_FieldNm = "DENKU_RM"
                Case "伝票No"
                    msd.KeyCd_SQL = "H.DEN_NO" : msd.KeyNm_SQL = "" : msd.Sort_SQL = "H.DEN_NO" : msd.KeyCd_FieldNm = "DEN_NO" : msd.KeyNm_FieldNm = "DEN_NO"
                Case "国内/海外"
                    ' The name column turns GAIKOKU_FL 1 into 海外 and every other value into 国内,
                    ' while sorting stays on the numeric flag.
                    msd.KeyCd_SQL = "TK.GAIKOKU_FL" : msd.KeyNm_SQL = "(CASE TK.GAIKOKU_FL WHEN " & 1 & " THEN '海外' ELSE '国内' END) AS GAIKOKU_FL_NM" : msd.Sort_SQL = "TK.GAIKOKU_FL"
                    msd.KeyCd_FieldNm = "GAIKOKU_FL" : msd.KeyNm_FieldNm = "GAIKOKU_FL_NM"
                Case "通貨"
                    msd.KeyCd_SQL = "H.TUKA_CD" : msd.KeyNm_SQL = "" : msd.Sort_SQL = "H.TUKA_CD" : msd.KeyCd_FieldNm = "TUKA_CD" : msd.KeyNm_FieldNm = "TUKA_CD" '通貨は配列に入れる出口だけで必要だが
                ' An unlisted label, including a blank one, leaves the entry as Initialize set it,
                ' with all strings empty and isDate False.
                Case Else
            End Select
            PO_sortDefList.Add(msd)
        Next
    End Sub


    ''' <summary>
    ''' FROM～WHEREの中間にはる条件文を返す
    ''' </summary>
    ''' <returns></returns>
    Public Function MakeJokenSQL() As String
        ' Every fragment ends with "AND " so that any subset of conditions can be joined; the
        ' caller has to append one more condition to close the clause.
        Dim JokenSQL As New StringBuilder

        With m_Joken
            ' This condition is always present, so the clause is never empty even when the user
            ' sets no filters.
            JokenSQL.AppendLine("B.DENKU_CD <> '590' AND ") '振込手数料は除外
            ' From/To pairs give inclusive bounds, and either side may be given alone; values are
            ' compared as text after Com06_ForSql.
            If Not .DenYmdFr = "" Then JokenSQL.AppendLine("H.DEN_YMD >= '" & Com06_ForSql(.DenYmdFr, False) & "' AND ")
            If Not .DenYmdTo = "" Then JokenSQL.AppendLine("H.DEN_YMD <= '" & Com06_ForSql(.DenYmdTo, False) & "' AND ")
            If Not .DenNoFr = "" Then JokenSQL.AppendLine("H.DEN_NO >= '" & Com06_ForSql(.DenNoFr, False) & "' AND ")
            If Not .DenNoTo = "" Then JokenSQL.AppendLine("H.DEN_NO <= '" & Com06_ForSql(.DenNoTo, False) & "' AND ")
            ' The close date is passed through Com06_DDto99 before the equality test, unlike the
            ' other date fields in this method.
            If Not .SimeYmd = "" Then JokenSQL.AppendLine("H.SIME_YMD = '" & Com06_ForSql(Com06_DDto99(.SimeYmd), False) & "' AND ")
            If Not .JigyouCd = "" Then JokenSQL.AppendLine("H.JIGYOU_CD = '" & Com06_ForSql(.JigyouCd, False) & "' AND ")
            If Not .BukaCd = "" Then JokenSQL.AppendLine("H.BUKA_CD = '" & Com06_ForSql(.BukaCd, False) & "' AND ")
            If Not .TanCd = "" Then JokenSQL.AppendLine("H.TAN_CD = '" & Com06_ForSql(.TanCd, False) & "' AND ")
            If Not .SeqskCd = "" Then JokenSQL.AppendLine("H.SEQSK_CD = '" & Com06_ForSql(.SeqskCd, False) & "' AND ")
            ' The enum is written as its number, so Mae gives "H.NYUDEN_SYU_FL = 1 AND ".
            If Not .Torihiki = enmJokenTorihiki.All Then JokenSQL.AppendLine("H.NYUDEN_SYU_FL = " & .Torihiki & " AND ")
            ' Matches the text anywhere in either memo field, for example "abc" becomes LIKE
            ' '%abc%' on TEKI_NM1 or TEKI_NM2.
            If Not .Tekiyou_Like = "" Then JokenSQL.AppendLine("(H.TEKI_NM1 LIKE '%" & Com06_ForSql(.Tekiyou_Like, False) & "%' OR H.TEKI_NM2 LIKE '%" & Com06_ForSql(.Tekiyou_Like, False) & "%') AND ")
            If Not .TukaCd = "" Then JokenSQL.AppendLine("H.TUKA_CD = '" & Com06_ForSql(.TukaCd, False) & "' AND ")

            ' This block runs only when exactly one import flag is on. IMPORT_FL 0 is normal entry and 2
            ' is FB import, matching the インポート label in MakeCellDef.
            If .ImportFl_None <> .ImportFl_Fb Then
                Dim _SQL As New StringBuilder
                _SQL.Length = 0
                If .ImportFl_None Then _SQL.AppendLine("H.IMPORT_FL = " & 0 & "  ")
                If .ImportFl_Fb Then
                    If Not _SQL.ToString = "" Then _SQL.Append(" OR ")
                    _SQL.AppendLine("H.IMPORT_FL = " & 2 & " ")
                End If
                ' The parentheses keep the import condition together even if it ever holds an OR.
                JokenSQL.AppendLine("(" & _SQL.ToString & ") AND ")
            End If
            If Not .InpmanCd = "" Then JokenSQL.AppendLine("H.INPMAN = '" & Com06_ForSql(.InpmanCd, False) & "' AND ")

            ' A date-only value is widened to the whole day, from 00:00:00 on the From day to
            ' 23:59:59 on the To day.
            If Not .ChgYmdFr = "" Then JokenSQL.AppendLine("H.CHG_YMD >= '" & Com06_ForSql(Com06_DayFmt(.ChgYmdFr), False) & " 00:00:00' AND ")
            If Not .ChgYmdTo = "" Then JokenSQL.AppendLine("H.CHG_YMD <= '" & Com06_ForSql(Com06_DayFmt(.ChgYmdTo), False) & " 23:59:59' AND ")

            If Not .DenkuCd = "" Then JokenSQL.AppendLine("B.DENKU_CD = '" & Com06_ForSql(.DenkuCd, False) & "' AND ")
            If Not .KozaCd = "" Then JokenSQL.AppendLine("B.KOZA_CD = '" & Com06_ForSql(.KozaCd, False) & "' AND ")
            If Not .TegNoFr = "" Then JokenSQL.AppendLine("B.TEG_NO >= '" & Com06_ForSql(.TegNoFr, False) & "' AND ")
            If Not .TegNoTo = "" Then JokenSQL.AppendLine("B.TEG_NO <= '" & Com06_ForSql(.TegNoTo, False) & "' AND ")
            If Not .TegYmdFr = "" Then JokenSQL.AppendLine("B.TEG_YMD >= '" & Com06_ForSql(.TegYmdFr, False) & "' AND ")
            If Not .TegYmdTo = "" Then JokenSQL.AppendLine("B.TEG_YMD <= '" & Com06_ForSql(.TegYmdTo, False) & "' AND ")
            ' Val reads the leading number and gives 0 for text without one, so "1500" becomes
            ' B.KIN >= 1500 and "abc" becomes B.KIN >= 0.
            If Not .KinFr = "" Then JokenSQL.AppendLine("B.KIN >= " & Val(.KinFr) & " AND ")
            If Not .KinTo = "" Then JokenSQL.AppendLine("B.KIN <= " & Val(.KinTo) & " AND ")
            If Not .Bikou_Like = "" Then JokenSQL.AppendLine("B.BIKOU LIKE '%" & Com06_ForSql(.Bikou_Like, False) & "%' AND ")
            If Not .Mark = "" Then JokenSQL.AppendLine("B.CHECK_MK = " & Val(.Mark) & " AND ")
            If Not .SirskCd = "" Then JokenSQL.AppendLine("B.SIRSK_CD = '" & Com06_ForSql(.SirskCd, False) & "' AND ")
            ' The customer class and classification filters test TK columns, so they rely on the
            ' M32_TOKSK join in the FROM list.
            If Not .TokskKbn1 = "" Then JokenSQL.AppendLine("TK.TOKSK_KBN1 = '" & Com06_ForSql(.TokskKbn1, False) & "' AND ")
            If Not .TokskKbn2 = "" Then JokenSQL.AppendLine("TK.TOKSK_KBN2 = '" & Com06_ForSql(.TokskKbn2, False) & "' AND ")
            If Not .TokskKbn3 = "" Then JokenSQL.AppendLine("TK.TOKSK_KBN3 = '" & Com06_ForSql(.TokskKbn3, False) & "' AND ")
            If Not .TokskKbn4 = "" Then JokenSQL.AppendLine("TK.TOKSK_KBN4 = '" & Com06_ForSql(.TokskKbn4, False) & "' AND ")
            If Not .TokskKbn5 = "" Then JokenSQL.AppendLine("TK.TOKSK_KBN5 = '" & Com06_ForSql(.TokskKbn5, False) & "' AND ")
            If Not .TokskBnrCd1 = "" Then JokenSQL.AppendLine("TK.TOKSK_BNR_CD1 = '" & Com06_ForSql(.TokskBnrCd1, False) & "' AND ")
            If Not .TokskBnrCd2 = "" Then JokenSQL.AppendLine("TK.TOKSK_BNR_CD2 = '" & Com06_ForSql(.TokskBnrCd2, False) & "' AND ")
            If Not .TokskBnrCd3 = "" Then JokenSQL.AppendLine("TK.TOKSK_BNR_CD3 = '" & Com06_ForSql(.TokskBnrCd3, False) & "' AND ")
            If Not .TokskBnrCd4 = "" Then JokenSQL.AppendLine("TK.TOKSK_BNR_CD4 = '" & Com06_ForSql(.TokskBnrCd4, False) & "' AND ")
            If Not .TokskBnrCd5 = "" Then JokenSQL.AppendLine("TK.TOKSK_BNR_CD5 = '" & Com06_ForSql(.TokskBnrCd5, False) & "' AND ")
            If Not .TokskSime = "" Then
                ' "0" and "00" both become '0', so a one-digit or two-digit entry finds the same
                ' customers.
                If .TokskSime = "0" Or .TokskSime = "00" Then
                    JokenSQL.AppendLine("TK.SIME_YMD1 = '0' AND ")
                Else
                    JokenSQL.AppendLine("TK.SIME_YMD1 = '" & Com06_ForSql(.TokskSime, False) & "' AND ")
                End If
            End If
            If Not .NyukinGrpKbn = "" Then JokenSQL.AppendLine("TK.NYUKIN_GRP_KBN = '" & Com06_ForSql(.NyukinGrpKbn, False) & "' AND ")
            If Not .TokJigyouCd = "" Then JokenSQL.AppendLine("TK.JIGYOU_CD = '" & Com06_ForSql(.TokJigyouCd, False) & "' AND ")
            ' TokTN is the second join of M29_TANTO, made through the customer's sales person
            ' (TK.EIG_TNT_CD), so this filters by that person's department rather than the
            ' receipt's.
            If Not .TokBukaCd = "" Then JokenSQL.AppendLine("TokTN.BUKA_CD = '" & Com06_ForSql(.TokBukaCd, False) & "' AND ")
            If Not .TokTanCd = "" Then JokenSQL.AppendLine("TK.EIG_TNT_CD = '" & Com06_ForSql(.TokTanCd, False) & "' AND ")
            '国内海外区分が両方入っている場合は条件を設定しない
            If Not (.GaikokuFl_Uti And .GaikokuFl_Soto) Then
                If .GaikokuFl_Uti Then
                    JokenSQL.AppendLine("TK.GAIKOKU_FL = " & 0 & " AND ")
                ElseIf .GaikokuFl_Soto Then
                    JokenSQL.AppendLine("TK.GAIKOKU_FL = " & 1 & " AND ")
                End If
            End If
            ' Keeps only receipts whose received and cleared totals differ. Because KESI is a LEFT
            ' JOIN, a receipt with no work row has NULLs here and the comparison is not true, so
            ' that receipt is left out.
            If m_Joken.JokenNm = "消込残合計表" Then JokenSQL.AppendLine("KESI.NYUKN_KIN <> KESI.KESI_KIN AND ")
        End With

        Return JokenSQL.ToString
    End Function

    ''' <summary>
    ''' データ読み込み用テーブル結合句の取得
    ''' </summary>
    ''' <returns></returns>
    Public Function MakeJoinTblSQL() As String
        ' Builds only the FROM list; every joined table is also matched on KAISYA_CD = gstrKaiCd
        ' so rows of other companies never join.
        Dim strRtn As New StringBuilder

        ' Header H and body B are joined on DATA_NO, so each body line of a receipt yields one
        ' row.
        strRtn.AppendLine("D71_NYUKN_HD AS H ")
        strRtn.AppendLine("INNER JOIN D72_NYUKN_BD AS B ON " &
                          " B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' The work table is joined by this terminal's ID as well, matching the rows MakeWkTbl_Kesi
        ' writes for gstrTanmatu.
        If m_Joken.JokenNm = "消込残合計表" Then
            strRtn.AppendLine("LEFT JOIN WLU02_NYUKN_KESI AS KESI ON ")
            strRtn.AppendLine(" KESI.NYUKN_DATA_NO = B.DATA_NO AND ")
            strRtn.AppendLine(" KESI.TANID = '" & gstrTanmatu & "' AND KESI.KAISYA_CD = '" & gstrKaiCd & "' ")
        End If
        'LU02では必須結合
        strRtn.AppendLine("INNER JOIN M32_TOKSK AS TK ON " &
                          " TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' TK and DN are inner joins, so a receipt whose customer or voucher class has no master
        ' row drops out of every result.
        strRtn.AppendLine("INNER JOIN C06_DENKU AS DN ON " &
                          " DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' Five LEFT JOINs to the same classification master, one per class number; for i = 3 the
        ' alias TKB3 matches TOKSK_BNR_KBN '3' with TK.TOKSK_BNR_CD3.
        For i As Integer = 1 To 5 '得意先分類
            strRtn.AppendLine("LEFT JOIN M31_TOKSK_BNR AS TKB" & i & " ON " &
                              " TKB" & i & ".TOKSK_BNR_KBN = '" & i & "' AND " &
                              " TKB" & i & ".TOKSK_BNR_CD = TK.TOKSK_BNR_CD" & i & " AND TKB" & i & ".KAISYA_CD = '" & gstrKaiCd & "' ")
        Next
        ' TN, KZ and SK are LEFT JOINs so missing masters only leave names empty, which the ISNULL
        ' expressions in SetSortDef and MakeCellDef turn into a space.
        strRtn.AppendLine("LEFT JOIN M29_TANTO AS TN ON" &
                          " TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
        strRtn.AppendLine("LEFT JOIN M24_KOZA AS KZ ON " &
                          " KZ.KOZA_CD = B.KOZA_CD AND KZ.KAISYA_CD = '" & gstrKaiCd & "' ")
        strRtn.AppendLine("LEFT JOIN M42_SIRSK AS SK ON " &
                          " SK.SIRSK_CD = B.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' Joined through TK, so it has to come after the M32_TOKSK join.
        strRtn.AppendLine("LEFT JOIN M29_TANTO AS TokTN ON" &
                          " TokTN.TAN_CD = TK.EIG_TNT_CD AND TokTN.KAISYA_CD = '" & gstrKaiCd & "' ")
        Return strRtn.ToString
    End Function

    ''' <summary>
    ''' 消込額更新処理　D72_NYUKN_BD、D16_URI_KESIから、入金毎の入金額と消込額を
    ''' WLU02_NYUKN_KESIに登録する
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー時設定エラーメッセージ</param>
    ''' <returns>0 = 正常 その他エラー</returns>
    ''' <remarks></remarks>
    Public Function MakeWkTbl_Kesi(ByRef PO_ErrMsg As String) As Integer
        ' Rebuilds this terminal's rows in WLU02_NYUKN_KESI with, for each receipt, its total
        ' received amount and its total cleared amount.
        Dim strSQL As New StringBuilder
        Dim intSt As Integer = -255

        Try
            PO_ErrMsg = ""

            ' Removes only this terminal's and company's rows first, so other terminals keep their
            ' own work data and the INSERT below cannot create duplicates for this one.
            strSQL.AppendLine("DELETE FROM WLU02_NYUKN_KESI WHERE")
            strSQL.AppendLine(" TANID = '" & gstrTanmatu & "' AND ")
            strSQL.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(strSQL.ToString, 0) < 0 Then
                PO_ErrMsg = "入金消込ワークの削除に失敗しました"
                Exit Try
            End If

            ' Clears the builder so the INSERT does not carry the DELETE text along with it.
            strSQL.Length = 0
            strSQL.AppendLine("INSERT INTO WLU02_NYUKN_KESI (")
            strSQL.AppendLine(" TANID, KAISYA_CD, ")
            strSQL.AppendLine(" NYUKN_DATA_NO, ")
            strSQL.AppendLine(" NYUKN_KIN, ")
            strSQL.AppendLine(" KESI_KIN ")
            strSQL.AppendLine(" ) ")
            strSQL.AppendLine(" SELECT ")
            strSQL.AppendLine(" '" & gstrTanmatu & "', ")
            strSQL.AppendLine(" '" & gstrKaiCd & "', ")
            strSQL.AppendLine(" NYK.NYUKN_DATA_NO, ")
            strSQL.AppendLine(" NYK.KIN, ")
            ' A receipt with no clearing rows gets 0 instead of NULL, so its whole amount counts
            ' as open.
            strSQL.AppendLine(" IsNull(KESI.KESI_KIN, 0) ")
            strSQL.AppendLine("FROM")
            ' Sums every body line per DATA_NO for the company, with none of the report filters,
            ' so a receipt with lines of 10000 and 5000 gets NYUKN_KIN 15000.
            strSQL.AppendLine("(SELECT DATA_NO AS NYUKN_DATA_NO, SUM(KIN) AS KIN FROM D72_NYUKN_BD")
            strSQL.AppendLine("WHERE KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("GROUP BY DATA_NO ")
            strSQL.AppendLine(") AS NYK ")
            strSQL.AppendLine("LEFT JOIN ")
            ' Clearing amounts summed per receipt from D16_URI_KESI; with 12000 cleared against
            ' the receipt above, the balance later reads 15000 - 12000 = 3000.
            strSQL.AppendLine("(SELECT NYUKN_DATA_NO, SUM(KESI_KIN) AS KESI_KIN FROM D16_URI_KESI")
            strSQL.AppendLine("WHERE KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("GROUP BY NYUKN_DATA_NO ")
            strSQL.AppendLine(") AS KESI ON ")
            strSQL.AppendLine("KESI.NYUKN_DATA_NO = NYK.NYUKN_DATA_NO ")

            ' The DELETE and the INSERT run as two separate statements, so if the INSERT fails the
            ' terminal's rows are already gone.
            If gcnnMain.RunSql(strSQL.ToString, 0) < 0 Then
                PO_ErrMsg = "入金消込ワークの更新に失敗しました"
                Exit Try
            End If


            intSt = 0

        Catch ex As Exception
            Dim stMethod As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stMethod.GetMethod().ReflectedType.ToString() & vbCrLf & stMethod.GetMethod().Name
        End Try
        Return intSt
    End Function

    ''' <summary>
    ''' 合計行と請求先合計行を取得する
    ''' </summary>
    ''' <param name="PO_ds">請求データセット</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ格納エリア</param>
    ''' <returns>0 = 正常 他 = 異常</returns>
    ''' <remarks></remarks>
    Public Function GetGokeiData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 only after the work table (when needed), the grouped query and the subtotal
        ' pass have all succeeded.
        Dim IntSt As Integer = -255

        Try
            PO_ErrMsg = ""

            ' Must run before the query, since MakeGoukeiSQL joins and reads the work table for
            ' this report.
            If m_Joken.JokenNm = "消込残合計表" Then
                If MakeWkTbl_Kesi(PO_ErrMsg) < 0 Then
                    Exit Try
                End If
            End If
            'データベースから該当データを読込む
            If gcnnMain.ExecuteAdapter(MakeGoukeiSQL, PO_ds, "") < 0 Then
                PO_ErrMsg = "入金データの読み込みに失敗しました"
                Exit Try
            End If
            Dim dt As DataTable
            ' An empty result skips SetOtherValue, so it comes back without subtotal or
            ' grand-total rows.
            If PO_ds.Tables(0).Rows.Count > 0 Then
                dt = PO_ds.Tables(0)
                If SetOtherValue(dt, PO_ErrMsg) < 0 Then
                    Exit Try
                End If
            End If
            IntSt = 0

        Catch ex As Exception
            Dim stMethod As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stMethod.GetMethod().ReflectedType.ToString() & vbCrLf & stMethod.GetMethod().Name
        End Try
        Return IntSt
        ' * FARPOINT起動時data初期表示用
    End Function
    ''' <summary>
    ''' An inner query gives each selected line its three key codes and names and an amount; the
    ''' outer query sums the amount per key combination.
    ''' </summary>
    Public Function MakeGoukeiSQL() As String
        Dim strw As New StringBuilder
        ' Every grouped row is flagged 0; SetDataRow flags the inserted subtotals with 1.
        strw.AppendLine("SELECT 0 AS KEY_KEI_FL, ")
        strw.AppendLine(" A.KEY1_CD, A.KEY1_NM, A.KEY2_CD, A.KEY2_NM, A.KEY3_CD, A.KEY3_NM, ")
        strw.AppendLine(" SUM(A.TARGET_KIN) AS TARGET_KIN ")
        strw.AppendLine("FROM ")
        strw.AppendLine("(SELECT ")

        ' Same labels as SetSortDef, but here each key goes under the fixed names KEY1..3_CD and
        ' KEY1..3_NM so the outer GROUP BY does not depend on which keys were chosen.
        For _i As Integer = 1 To 3
            Dim KeyName As String = ""
            Dim KeyCd As String = ""
            Dim KeyNm As String = ""

            KeyName = m_Joken.Key(_i)
            Select Case KeyName
                Case "請求先"
                    KeyCd = "H.TOKSK_CD" : KeyNm = "IsNull(TK.TOKSK_RM, ' ')"
                Case "入金日"
                    KeyCd = "H.DEN_YMD" : KeyNm = ""
                Case "手形期日"
                    KeyCd = "B.TEG_YMD" : KeyNm = ""
                Case "口座"
                    KeyCd = "B.KOZA_CD" : KeyNm = "IsNull(KZ.KOZA_NM, ' ')"
                Case "担当者"
                    KeyCd = "H.TAN_CD" : KeyNm = "IsNull(TN.TAN_RM, ' ')"
                Case "入金ｸﾞﾙｰﾌﾟ"
                    KeyCd = "IsNull(TK.NYUKIN_GRP_KBN, ' ')" : KeyNm = "IsNull(TK.NYUKIN_GRP_KBN, ' ')"
                Case "伝区"
                    KeyCd = "B.DENKU_CD" : KeyNm = "IsNull(DN.DENKU_RM, ' ')"
                Case "伝票No"
                    ' Right-aligns the number in nine characters so text order follows number
                    ' order, for example 123 becomes "      123" and sorts before "     1000".
                    KeyCd = "RIGHT('         ' + CAST(H.DEN_NO AS varchar), 9)" : KeyNm = ""
                Case "国内/海外"
                    ' The code column holds the 海外/国内 label itself, so the group key and the shown
                    ' text are the same.
                    KeyCd = "(CASE TK.GAIKOKU_FL WHEN " & 1 & " THEN '海外' ELSE '国内' END)" : KeyNm = ""
                Case "通貨"
                    KeyCd = "H.TUKA_CD" : KeyNm = ""
                ' An unknown or blank label produces no key expression, which the next step turns
                ' into a constant.
                Case Else
                    KeyCd = "" : KeyNm = ""
            End Select

            ' A key with no expression becomes the constant ' ', so all six key columns always
            ' exist and an unused level groups everything together.
            If KeyCd = "" Then
                strw.AppendLine(" ' ' AS KEY" & _i & "_CD, ")
            Else
                strw.AppendLine(" " & KeyCd & " AS KEY" & _i & "_CD, ")
            End If
            If KeyNm = "" Then
                strw.AppendLine(" ' ' AS KEY" & _i & "_NM, ")
            Else
                strw.AppendLine(" " & KeyNm & " AS KEY" & _i & "_NM, ")
            End If
        Next
        ' The balance is NYUKN_KIN minus KESI_KIN, or 0 when the receipt has no work row.
        ' It is counted on the first selected line of each receipt only; other lines give 0.
        If m_Joken.JokenNm = "消込残合計表" Then
            ' The inner rows are grouped by key, so each receipt's balance falls into the group of
            ' its lowest-numbered selected line.
            strw.AppendLine(" (CASE WHEN ROW_NUMBER() OVER (PARTITION BY H.DATA_NO ORDER BY B.LINE_NO) = 1 THEN IsNull(KESI.NYUKN_KIN - KESI.KESI_KIN, 0) ELSE 0 END) AS TARGET_KIN ")
        Else
            ' In all other reports each line contributes its own amount, so the sum is the total
            ' received per key combination.
            strw.AppendLine(" (B.KIN) AS TARGET_KIN ")
        End If
        strw.AppendLine("FROM ")
        ' The same FROM list and conditions as GetData, so totals and details cover the same
        ' lines.
        strw.AppendLine(MakeJoinTblSQL)
        strw.AppendLine("WHERE " & MakeJokenSQL)
        strw.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
        strw.AppendLine(") AS A ")
        ' Grouping on names as well as codes means one code with two different names produces two
        ' rows.
        strw.AppendLine("GROUP BY KEY1_CD, KEY1_NM, KEY2_CD, KEY2_NM, KEY3_CD, KEY3_NM ")
        strw.AppendLine("ORDER BY KEY1_CD ASC, KEY2_CD ASC, KEY3_CD ASC ")
        Return strw.ToString

    End Function
    ''' <summary>
    ''' Walks the grouped rows in key order and inserts a subtotal row whenever a level-2 or level-1
    ''' group ends, then appends the final subtotals and a grand total.
    ''' </summary>
    Private Function SetOtherValue(ByRef PO_dt As DataTable, ByRef PO_ErrMsg As String) As Integer
        Dim RowGKEI As DataRow
        Dim IntSt As Integer = -255

        Try
            Dim iRow As Integer = 0
            Dim group1_GK As New GoukeiStruct
            Dim group2_GK As New GoukeiStruct
            Dim total_gk As New GoukeiStruct
            '初期化処理を小分け
            total_gk.Initialize()
            group1_GK.Initialize(PI_Key3Nm:="")
            group2_GK.Initialize(PI_Key3Nm:="")
            ' A While loop over a live row count, because inserting subtotal rows makes the table
            ' grow during the walk.
            Do While iRow < PO_dt.Rows.Count
                RowGKEI = PO_dt.Rows(iRow)

                ' Date keys are rewritten before the group checks, so comparisons use the
                ' displayed form; a blank date becomes a single space.
                For _i As Integer = 1 To 3
                    Select Case m_Joken.Key(_i)
                        Case "入金日", "手形期日"
                            If RowGKEI("KEY" & _i & "_CD").ToString.Trim = "" Then
                                RowGKEI("KEY" & _i & "_CD") = " "
                            Else
                                RowGKEI("KEY" & _i & "_CD") = Com06_DayFmt(Com06_99toDD(RowGKEI("KEY" & _i & "_CD").ToString))
                            End If
                    End Select
                Next

                ' The level-2 group is checked before level 1, so when KEY1 changes the inner
                ' subtotal is inserted ahead of the outer one.
                If (Not (m_Joken.Key(3) = "")) Then
                    If (CStr(RowGKEI("KEY1_CD")) <> group2_GK.Key1Cd) _
                        Or (CStr(RowGKEI("KEY2_CD")) <> group2_GK.Key2Cd) Then
                        ' At iRow 0 there is no finished group yet, so only the accumulator is
                        ' reset.
                        If Not iRow = 0 Then
                            Dim goukeiAdd As DataRow = PO_dt.NewRow
                            group2_GK.SetDataRow(2, goukeiAdd)
                            ' The subtotal goes in at the current position, which pushes the
                            ' current row down by one; the increment keeps iRow and RowGKEI on the
                            ' same data row.
                            PO_dt.Rows.InsertAt(goukeiAdd, iRow)
                            iRow += 1
                        End If
                        ' The new group takes its KEY1 and KEY2 values from the current row, so
                        ' its subtotal shows the keys of the lines it covers.
                        group2_GK.Initialize(CStr(RowGKEI("KEY1_CD")), CStr(RowGKEI("KEY1_NM")), CStr(RowGKEI("KEY2_CD")), CStr(RowGKEI("KEY2_NM")))
                    End If
                    group2_GK.SetValueFromDataRow(RowGKEI)
                End If
                ' Trace with Key(2) set and Key(3) blank, rows A/x, A/y, B/x: rows 0 and 1 add to
                ' group A; at row 2, B differs, so the A subtotal goes in at position 2 and B/x
                ' moves to 3; after the loop the B subtotal and the grand total are added.
                If Not m_Joken.Key(2) = "" Then
                    If CStr(RowGKEI("KEY1_CD")) <> group1_GK.Key1Cd Then
                        If Not iRow = 0 Then
                            Dim goukeiAdd As DataRow = PO_dt.NewRow
                            group1_GK.SetDataRow(1, goukeiAdd)
                            PO_dt.Rows.InsertAt(goukeiAdd, iRow)
                            iRow += 1
                        End If
                        group1_GK.Initialize(CStr(RowGKEI("KEY1_CD")), CStr(RowGKEI("KEY1_NM")))
                    End If
                    group1_GK.SetValueFromDataRow(RowGKEI)
                End If

                ' The grand total counts every data row; the inserted subtotal rows are skipped by
                ' the index steps above.
                total_gk.SetValueFromDataRow(RowGKEI)
                iRow += 1
                ' The total count passed here grows as subtotal rows are inserted, so the bar's
                ' maximum can rise during the run.
                m_frmSyori.SetBarValue(PO_dt.Rows.Count, 0, iRow)
                ' DoEvents lets the form handle a press of its cancel button before CancelClicked
                ' is checked.
                Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Loop
            ' The last groups never meet a change of key inside the loop, so their subtotals are
            ' added after it. The eight values follow the column order of MakeGoukeiSQL: flag,
            ' three code/name pairs, then TARGET_KIN.
            If Not (m_Joken.Key(3) = "") Then
                PO_dt.Rows.Add(1, group2_GK.Key1Cd, group2_GK.Key1Nm, group2_GK.Key2Cd, "計", "", "",
                            group2_GK.Kin)
            End If
            If Not m_Joken.Key(2) = "" Then
                PO_dt.Rows.Add(1, group1_GK.Key1Cd, "計", "", "", "", "",
                            group1_GK.Kin)
            End If
            ' The grand total is flagged 0 like the grouped rows and puts its label in KEY1_CD.
            PO_dt.Rows.Add(0, "＊" & gstrKaiRyk & "計＊", "", "", "", "", "",
                        total_gk.Kin)

            IntSt = 0
        Catch ex As Exception
            Dim stMethod As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stMethod.GetMethod().ReflectedType.ToString() & vbCrLf & stMethod.GetMethod().Name

            Exit Try
        Finally
            ' The message, including the one for a cancel, is shown here and is also returned to
            ' the caller in PO_ErrMsg.
            If Not PO_ErrMsg = "" Then
                MessageBox.Show(PO_ErrMsg, "入金明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return IntSt
    End Function
    ''' <summary>
    ''' ユーザ指定条件に指定されている全てのUNYOをテーブルに保存する
    ''' </summary>
    ''' <param name="PI_JokenNm"></param>
    ''' <param name="PI_Joken"></param>
    ''' <param name="PO_ErrMsg">エラーメッセージ格納領域</param>
    ''' <returns>0 = 正常 他 = 異常</returns>
    ''' <remarks></remarks>
    Public Function SaveUserJoken(ByRef PI_JokenNm As String, ByRef PI_Joken As Joken, ByRef PO_ErrMsg As String) As Integer
        ' Writes every setting of PI_Joken as one C15_UNYO row keyed "Joken<n>_<name>", updating
        ' rows that exist and inserting the rest.
        Dim intRowCnt As Integer
        Dim intSt As Integer = -255

        Dim intMode As Integer 'C15_UNYOからは皆無の場合新規作成
        Dim strSQL As New StringBuilder
        Dim rt As Com01Def.Com01Err
        Dim ds As DataSet = Nothing
        Dim ColNm As New List(Of String)
        Dim ColVal As New List(Of String)
        Dim ColRM As New List(Of String)
        Dim intCntr As Integer = 0

        Try
            ' A negative result stops the save, and 15 is treated as "no slot for this name", in
            ' which case GetNewJokenNo picks the number instead.
            intMode = GetJokenNo(PI_JokenNm, intCntr, PO_ErrMsg)
            If intMode < 0 Then
                Exit Try
            ElseIf intMode = 15 Then
                intMode = GetNewJokenNo(intCntr, PO_ErrMsg)
                If intMode < 0 Then
                    Exit Try
                End If
            End If
            ' The number left in intCntr by the calls above becomes the key prefix, for example 3
            ' gives "Joken3_".
            Dim JokenHead As String = "Joken" & intCntr & "_"

            ' The company's LU02 rows are read WITH (UPDLOCK) before the writes; the rows that
            ' come back are not used.
            strSQL.AppendLine("SELECT * FROM C15_UNYO WITH (UPDLOCK) WHERE ")
            strSQL.AppendLine(" TAN_CD = '' AND ")
            strSQL.AppendLine(" PG_ID = 'LU02' AND ")
            strSQL.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            ds = New DataSet
            rt = gcnnMain.ExecuteAdapter(strSQL.ToString, ds, "")
            If rt < 0 Then
                PO_ErrMsg = "運用設定マスタのロックに失敗しました。"
                Exit Try
            End If

            '排他用変数を破棄(コレをしないと次の使用でエラー)
            ds.Dispose()
            ds = Nothing

            ' ColNm, ColRM and ColVal are parallel lists, so each setting must add exactly one
            ' entry to all three, in the same order, or keys and values are paired wrongly.
            ColNm.Add(JokenHead & "JokenNm") : ColRM.Add("条件名") : ColVal.Add(PI_Joken.JokenNm)
            ' Starts at 1, matching the key levels used everywhere else; Key(0) is not stored.
            For _i As Integer = 1 To PI_Joken.Key.Length - 1
                ColNm.Add(JokenHead & "Key" & _i) : ColRM.Add("並べ替え順" & _i) : ColVal.Add(PI_Joken.Key(_i))
            Next
            ' Flags are stored as "1" or "0", the form SetUserJoken reads back.
            For _i As Integer = 0 To PI_Joken.GokeiOn.Length - 1
                ColNm.Add(JokenHead & "GokeiOn" & _i) : ColRM.Add("合計行表示" & _i)
                If PI_Joken.GokeiOn(_i) Then
                    ColVal.Add("1")
                Else
                    ColVal.Add("0")
                End If
            Next
            ColNm.Add(JokenHead & "SyukeiGokei") : ColRM.Add("集計タイプ")
            If PI_Joken.SyukeiGokei Then
                ColVal.Add("1")
            Else
                ColVal.Add("0")
            End If
            ColNm.Add(JokenHead & "LineCount") : ColRM.Add("出力形式") : ColVal.Add(PI_Joken.LineCount.ToString)

            ColNm.Add(JokenHead & "Hyoji_1") : ColRM.Add("表示項目１行目")
            Dim hyoujiNm As String = ""
            For _i As Integer = 0 To PI_Joken.Hyoji_1.Count - 1
                ' IDs are joined with a comma after each one, so two items give "伝票No,入金日,";
                ' SetUserJoken drops the empty piece after the last comma.
                hyoujiNm &= PI_Joken.Hyoji_1(_i).ID & ","
            Next
            ColVal.Add(hyoujiNm)
            ColNm.Add(JokenHead & "Hyoji_2") : ColRM.Add("表示項目２行目")
            Dim hyoujiNm2 As String = ""
            For _i As Integer = 0 To PI_Joken.Hyoji_2.Count - 1
                hyoujiNm2 &= PI_Joken.Hyoji_2(_i).ID & ","
            Next
            ColVal.Add(hyoujiNm2)
            ColNm.Add(JokenHead & "DenNoFr") : ColRM.Add("伝票NoFrom") : ColVal.Add(PI_Joken.DenNoFr)
            ColNm.Add(JokenHead & "DenNoTo") : ColRM.Add("伝票NoTo") : ColVal.Add(PI_Joken.DenNoTo)

            ' CStr on the enum gives its number, for example "-1" for All, which SetUserJoken
            ' converts back with CType.
            ColNm.Add(JokenHead & "Torihiki") : ColRM.Add("取引対象") : ColVal.Add(CStr(PI_Joken.Torihiki))
            ColNm.Add(JokenHead & "JigyouCd") : ColRM.Add("事業所") : ColVal.Add(PI_Joken.JigyouCd)
            ColNm.Add(JokenHead & "BukaCd") : ColRM.Add("部課") : ColVal.Add(PI_Joken.BukaCd)
            ColNm.Add(JokenHead & "TanCd") : ColRM.Add("担当者") : ColVal.Add(PI_Joken.TanCd)
            ColNm.Add(JokenHead & "SeqskCd") : ColRM.Add("請求先") : ColVal.Add(PI_Joken.SeqskCd)
            ColNm.Add(JokenHead & "SimeYmd") : ColRM.Add("請求締日") : ColVal.Add(PI_Joken.SimeYmd)
            ColNm.Add(JokenHead & "Tekiyou_Like") : ColRM.Add("摘要") : ColVal.Add(PI_Joken.Tekiyou_Like)
            ColNm.Add(JokenHead & "TukaCd") : ColRM.Add("通貨") : ColVal.Add(PI_Joken.TukaCd)

            ColNm.Add(JokenHead & "ImportFl_None") : ColRM.Add("ｲﾝﾎﾟｰﾄﾌﾗｸﾞ（通常）")
            ' Import flags are stored as "1" or "0"; SetUserJoken also reads a blank value as on.
            ColVal.Add(If(PI_Joken.ImportFl_None, "1", "0"))
            ColNm.Add(JokenHead & "ImportFl_Fb") : ColRM.Add("ｲﾝﾎﾟｰﾄﾌﾗｸﾞ（FB入金）")
            ColVal.Add(If(PI_Joken.ImportFl_Fb, "1", "0"))
            ColNm.Add(JokenHead & "InpmanCd") : ColRM.Add("入力者") : ColVal.Add(PI_Joken.InpmanCd)
            ColNm.Add(JokenHead & "ChgYmdFr") : ColRM.Add("更新日From") : ColVal.Add(PI_Joken.ChgYmdFr)
            ColNm.Add(JokenHead & "ChgYmdTo") : ColRM.Add("更新日To") : ColVal.Add(PI_Joken.ChgYmdTo)

            ColNm.Add(JokenHead & "DenkuCd") : ColRM.Add("伝区") : ColVal.Add(PI_Joken.DenkuCd)
            ColNm.Add(JokenHead & "KozaCd") : ColRM.Add("口座") : ColVal.Add(PI_Joken.KozaCd)
            ColNm.Add(JokenHead & "TegNoFr") : ColRM.Add("手形NoFrom") : ColVal.Add(PI_Joken.TegNoFr)
            ColNm.Add(JokenHead & "TegNoTo") : ColRM.Add("手形NoTo") : ColVal.Add(PI_Joken.TegNoTo)
            ColNm.Add(JokenHead & "TegYmdFr") : ColRM.Add("手形期日From") : ColVal.Add(PI_Joken.TegYmdFr)
            ColNm.Add(JokenHead & "TegYmdTo") : ColRM.Add("手形期日To") : ColVal.Add(PI_Joken.TegYmdTo)
            ColNm.Add(JokenHead & "KinFr") : ColRM.Add("金額From") : ColVal.Add(PI_Joken.KinFr)
            ColNm.Add(JokenHead & "KinTo") : ColRM.Add("金額To") : ColVal.Add(PI_Joken.KinTo)
            ColNm.Add(JokenHead & "Bikou_Like") : ColRM.Add("備考") : ColVal.Add(PI_Joken.Bikou_Like)
            ColNm.Add(JokenHead & "Mark") : ColRM.Add("マーク") : ColVal.Add(PI_Joken.Mark)
            ColNm.Add(JokenHead & "SirskCd") : ColRM.Add("相殺仕入先コード") : ColVal.Add(PI_Joken.SirskCd)
            ColNm.Add(JokenHead & "TokskKbn1") : ColRM.Add("得意先区分１") : ColVal.Add(PI_Joken.TokskKbn1)
            ColNm.Add(JokenHead & "TokskKbn2") : ColRM.Add("得意先区分２") : ColVal.Add(PI_Joken.TokskKbn2)
            ColNm.Add(JokenHead & "TokskKbn3") : ColRM.Add("得意先区分３") : ColVal.Add(PI_Joken.TokskKbn3)
            ColNm.Add(JokenHead & "TokskKbn4") : ColRM.Add("得意先区分４") : ColVal.Add(PI_Joken.TokskKbn4)
            ColNm.Add(JokenHead & "TokskKbn5") : ColRM.Add("得意先区分５") : ColVal.Add(PI_Joken.TokskKbn5)

            ColNm.Add(JokenHead & "TokskBnrCd1") : ColRM.Add("得意先分類１") : ColVal.Add(PI_Joken.TokskBnrCd1)
            ColNm.Add(JokenHead & "TokskBnrCd2") : ColRM.Add("得意先分類２") : ColVal.Add(PI_Joken.TokskBnrCd2)
            ColNm.Add(JokenHead & "TokskBnrCd3") : ColRM.Add("得意先分類３") : ColVal.Add(PI_Joken.TokskBnrCd3)
            ColNm.Add(JokenHead & "TokskBnrCd4") : ColRM.Add("得意先分類４") : ColVal.Add(PI_Joken.TokskBnrCd4)
            ColNm.Add(JokenHead & "TokskBnrCd5") : ColRM.Add("得意先分類５") : ColVal.Add(PI_Joken.TokskBnrCd5)

            ColNm.Add(JokenHead & "TokskSime") : ColRM.Add("得意先締日") : ColVal.Add(PI_Joken.TokskSime)
            ColNm.Add(JokenHead & "NyukinGrpKbn") : ColRM.Add("入金グループ") : ColVal.Add(PI_Joken.NyukinGrpKbn)

            ColNm.Add(JokenHead & "TokJigyouCd") : ColRM.Add("得意先事業所") : ColVal.Add(PI_Joken.TokJigyouCd)
            ColNm.Add(JokenHead & "TokBukaCd") : ColRM.Add("得意先部課") : ColVal.Add(PI_Joken.TokBukaCd)
            ColNm.Add(JokenHead & "TokTanCd") : ColRM.Add("得意先担当者") : ColVal.Add(PI_Joken.TokTanCd)

            ColNm.Add(JokenHead & "GaikokuFl_Uti") : ColRM.Add("国内/海外区分（国内）")
            If PI_Joken.GaikokuFl_Uti Then
                ColVal.Add("1")
            Else
                ColVal.Add("0")
            End If
            ColNm.Add(JokenHead & "GaikokuFl_Soto") : ColRM.Add("国内/海外区分（国内）")
            If PI_Joken.GaikokuFl_Soto Then
                ColVal.Add("1")
            Else
                ColVal.Add("0")
            End If
            ColNm.Add(JokenHead & "KaiPage") : ColRM.Add("並べ替え1改ﾍﾟｰｼﾞ")
            If PI_Joken.KaiPage Then
                ColVal.Add("1")
            Else
                ColVal.Add("0")
            End If
            ColNm.Add(JokenHead & "DesignSheetNm") : ColRM.Add("デザインシート名") : ColVal.Add(PI_Joken.DesignSheetNm)
            ColNm.Add(JokenHead & "PageRowCount") : ColRM.Add("１ﾍﾟｰｼﾞ行数") : ColVal.Add(PI_Joken.PageRowCount.ToString)
            ColNm.Add(JokenHead & "DataStartLine") : ColRM.Add("データ開始行") : ColVal.Add(PI_Joken.DataStartLine.ToString)
            '行の数だけ保管する（項目数ではない）
            For lp As Integer = 0 To ColNm.Count - 1
                ' One UPDATE per setting row, each touching only its own UNYO_KEY within the
                ' company's LU02 rows.
                strSQL.Length = 0
                strSQL.AppendLine("UPDATE C15_UNYO SET ")
                strSQL.AppendLine(" KEY_NM = '" & Com06_ForSql(ColRM(lp), False) & "', ")
                strSQL.AppendLine(" UNYO_VAL = '" & Com06_ForSql(ColVal(lp), False) & "', ")
                strSQL.AppendLine(" MNT_YMD ='" & gcnnMain.GetSvrTime(False) & "', ")
                strSQL.AppendLine(" INPMAN = '" & gstrInpMan & "', ")
                ' CNTER goes up by one on every update of the row.
                strSQL.AppendLine(" CNTER = CNTER+1 ")
                strSQL.AppendLine("WHERE ")
                strSQL.AppendLine(" UNYO_KEY = '" & Com06_ForSql(ColNm(lp), False) & "' AND ")
                strSQL.AppendLine(" TAN_CD = '' AND ")
                strSQL.AppendLine(" PG_ID = 'LU02' AND ")
                strSQL.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

                rt = gcnnMain.RunSql(strSQL.ToString, intRowCnt)
                ' An UPDATE that succeeds but changes a count of rows other than one is taken to
                ' mean the key is new, and the row is inserted.
                If rt = Com01Def.Com01Err.Ok And Not intRowCnt = 1 Then
                    strSQL.Length = 0
                    strSQL.AppendLine("INSERT INTO C15_UNYO ")
                    strSQL.AppendLine("(")
                    strSQL.AppendLine(" KAISYA_CD, PG_ID, ")
                    strSQL.AppendLine(" UNYO_KEY, ")
                    strSQL.AppendLine(" KEY_NM, ")
                    strSQL.AppendLine(" UNYO_VAL, ")
                    strSQL.AppendLine(" TRK_YMD, ")
                    strSQL.AppendLine(" MNT_YMD, ")
                    strSQL.AppendLine(" INPMAN ")
                    strSQL.AppendLine(") VALUES ( ")
                    strSQL.AppendLine("'" & gstrKaiCd & "', 'LU02', ")
                    strSQL.AppendLine("'" & Com06_ForSql((ColNm(lp)), False) & "', ")
                    strSQL.AppendLine("'" & Com06_ForSql(ColRM(lp), False) & "', ")
                    strSQL.AppendLine("'" & Com06_ForSql(ColVal(lp), False) & "', ")
                    strSQL.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ")
                    strSQL.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ")
                    strSQL.AppendLine("'" & gstrInpMan & "' ")
                    strSQL.AppendLine(")")
                    rt = gcnnMain.RunSql(strSQL.ToString, 0)
                    If rt <> 0 Then
                        PO_ErrMsg = "運用設定マスタの追加に失敗しました。"
                        Exit Try
                    End If
                ElseIf rt <> 0 Then
                    ' A failed UPDATE stops the loop at once, so the rows already written stay
                    ' changed and the rest keep their old values.
                    PO_ErrMsg = "運用設定マスタの更新に失敗しました。" : Exit Try
                End If
            Next


            intSt = 0

        Catch ex As Exception
            Dim stMethod As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stMethod.GetMethod().ReflectedType.ToString() & vbCrLf & stMethod.GetMethod().Name
        End Try

        Return intSt
    End Function

    ''' <summary>
    ''' C15_UNYOから指定された条件をグローバル変数に反映する
    ''' </summary>
    ''' <param name="PI_JokenNm">条件名</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>正常0 異常-255</returns>
    ''' <remarks></remarks>
    Public Function SetUserJoken(ByVal PI_JokenNm As String, ByRef PO_ErrMsg As String) As Integer

        ' Restores a saved condition set into m_Joken, reading each setting by its full UNYO_KEY.
        Dim intCntr As Integer
        Dim intMode As Integer
        Dim JokenDs As DataSet = Nothing
        Dim JokenDt As DataTable
        Dim row As DataRow
        Dim KeyHead As String
        Dim intSt As Integer = -255

        Try
            PO_ErrMsg = ""
            '条件番号を取得
            intMode = GetJokenNo(PI_JokenNm, intCntr, PO_ErrMsg)
            ' A negative result stops here with the message GetJokenNo gave.
            If intMode < 0 Then Exit Try
            ' Here 15 means the name has no stored number, reported as a deleted condition.
            If intMode = 15 Then
                PO_ErrMsg = "指定した条件は削除されています"
                Exit Try
            End If
            ' The prefix has to match the one SaveUserJoken built from the same number, or no row
            ' is found.
            KeyHead = "Joken" & intCntr & "_"

            JokenDs = New DataSet
            ' ReadUserJoken fills JokenDs; a negative result stops the load before m_Joken is
            ' touched.
            intMode = ReadUserJoken(KeyHead, JokenDs, PO_ErrMsg)
            If intMode < 0 Then
                Exit Try
            End If
            JokenDt = JokenDs.Tables(0)

            ' Rows.Find needs a primary key. Setting one needs unique UNYO_KEY values, and
            ' duplicates would raise an exception that ends the load.
            JokenDt.PrimaryKey = {JokenDt.Columns("UNYO_KEY")}

            ' The reset comes only after the read has succeeded, so a failed read leaves the
            ' previous m_Joken as it was.
            m_Joken.Initialize()

            row = JokenDt.Rows.Find(KeyHead & "JokenNm")
            If Not row Is Nothing Then
                m_Joken.JokenNm = CStr(row("UNYO_VAL"))
            End If

            ' The loop runs over the array Initialize just made, so it reads Key1 to Key3.
            For _i As Integer = 1 To m_Joken.Key.Length - 1
                row = JokenDt.Rows.Find(KeyHead & "Key" & _i)
                If Not row Is Nothing Then
                    m_Joken.Key(_i) = CStr(row("UNYO_VAL"))
                End If
            Next
            For _i As Integer = 0 To m_Joken.GokeiOn.Length - 1
                row = JokenDt.Rows.Find(KeyHead & "GokeiOn" & _i)
                If Not row Is Nothing Then
                    If CStr(row("UNYO_VAL")) = "1" Then
                        m_Joken.GokeiOn(_i) = True
                    Else
                        m_Joken.GokeiOn(_i) = False
                    End If
                End If
            Next
            row = JokenDt.Rows.Find(KeyHead & "SyukeiGokei")
            If Not row Is Nothing Then
                If CStr(row("UNYO_VAL")) = "1" Then
                    m_Joken.SyukeiGokei = True
                Else
                    m_Joken.SyukeiGokei = False
                End If
            End If
            row = JokenDt.Rows.Find(KeyHead & "LineCount")
            If Not row Is Nothing Then
                ' CInt raises an exception for a value that is not a number; the Catch then
                ' returns -255 with the message, and m_Joken stays partly filled.
                m_Joken.LineCount = CInt(row("UNYO_VAL"))
            End If


            row = JokenDt.Rows.Find(KeyHead & "Hyoji_1")
            If Not row Is Nothing Then
                ' Splitting "伝票No,入金日," gives three pieces, and the empty last one is skipped
                ' below.
                Dim Buffer() As String = CStr(row("UNYO_VAL")).Split(","c)
                For e As Integer = 0 To Buffer.Length - 1
                    ' Only an empty last piece is skipped; an empty piece in the middle still goes
                    ' to MakeCellDef.
                    If e = Buffer.Length - 1 And Buffer(e) = "" Then
                        Exit For
                    End If
                    ' AddHyoji numbers the items in stored order, so positions are rebuilt rather
                    ' than read back.
                    m_Joken.AddHyoji(1, MakeCellDef(Buffer(e)))
                Next
            End If
            row = JokenDt.Rows.Find(KeyHead & "Hyoji_2")
            If Not row Is Nothing Then
                Dim Buffer() As String = CStr(row("UNYO_VAL")).Split(","c)
                For e As Integer = 0 To Buffer.Length - 1
                    If e = Buffer.Length - 1 And Buffer(e) = "" Then
                        Exit For
                    End If
                    m_Joken.AddHyoji(2, MakeCellDef(Buffer(e)))
                Next
            End If
            row = JokenDt.Rows.Find(KeyHead & "DenNoFr")
            If Not row Is Nothing Then
                m_Joken.DenNoFr = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "DenNoTo")
            If Not row Is Nothing Then
                m_Joken.DenNoTo = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "Torihiki")
            If Not row Is Nothing Then
                ' The stored number is converted back to the enum, for example "1" gives Mae.
                m_Joken.Torihiki = CType(row("UNYO_VAL"), enmJokenTorihiki)
            End If
            row = JokenDt.Rows.Find(KeyHead & "JigyouCd")
            If Not row Is Nothing Then
                m_Joken.JigyouCd = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "BukaCd")
            If Not row Is Nothing Then
                m_Joken.BukaCd = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "TanCd")
            If Not row Is Nothing Then
                m_Joken.TanCd = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "SeqskCd")
            If Not row Is Nothing Then
                m_Joken.SeqskCd = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "SimeYmd")
            If Not row Is Nothing Then
                m_Joken.SimeYmd = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "Tekiyou_Like")
            If Not row Is Nothing Then
                m_Joken.Tekiyou_Like = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "TukaCd")
            If Not row Is Nothing Then
                m_Joken.TukaCd = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "ImportFl_None")
            If Not row Is Nothing Then
                ' A blank value counts as on; otherwise any non-zero number is on and "0" is off.
                ' CInt raises an exception on text that is not a number.
                m_Joken.ImportFl_None = CStr(row("UNYO_VAL")).Trim = "" OrElse CInt(row("UNYO_VAL")) <> 0
            End If
            row = JokenDt.Rows.Find(KeyHead & "ImportFl_Fb")
            If Not row Is Nothing Then
                m_Joken.ImportFl_Fb = CStr(row("UNYO_VAL")).Trim = "" OrElse CInt(row("UNYO_VAL")) <> 0
            End If
            row = JokenDt.Rows.Find(KeyHead & "InpmanCd")
            If Not row Is Nothing Then
                m_Joken.InpmanCd = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "ChgYmdFr")
            If Not row Is Nothing Then
                m_Joken.ChgYmdFr = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "ChgYmdTo")
            If Not row Is Nothing Then
                m_Joken.ChgYmdTo = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "DenkuCd")
            If Not row Is Nothing Then
                m_Joken.DenkuCd = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "KozaCd")
            If Not row Is Nothing Then
                m_Joken.KozaCd = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "TegNoFr")
            If Not row Is Nothing Then
                m_Joken.TegNoFr = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "TegNoTo")
            If Not row Is Nothing Then
                m_Joken.TegNoTo = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "TegYmdFr")
            If Not row Is Nothing Then
                m_Joken.TegYmdFr = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "TegYmdTo")
            If Not row Is Nothing Then
                m_Joken.TegYmdTo = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "KinFr")
            If Not row Is Nothing Then
                m_Joken.KinFr = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "KinTo")
            If Not row Is Nothing Then
                m_Joken.KinTo = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "Bikou_Like")
            If Not row Is Nothing Then
                m_Joken.Bikou_Like = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "Mark")
            If Not row Is Nothing Then
                m_Joken.Mark = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "SirskCd")
            If Not row Is Nothing Then
                m_Joken.SirskCd = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "TokskKbn1")
            If Not row Is Nothing Then
                m_Joken.TokskKbn1 = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "TokskKbn2")
            If Not row Is Nothing Then
                m_Joken.TokskKbn2 = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "TokskKbn3")
            If Not row Is Nothing Then
                m_Joken.TokskKbn3 = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "TokskKbn4")
            If Not row Is Nothing Then
                m_Joken.TokskKbn4 = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "TokskKbn5")
            If Not row Is Nothing Then
                m_Joken.TokskKbn5 = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "TokskBnrCd1")
            If Not row Is Nothing Then
                m_Joken.TokskBnrCd1 = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "TokskBnrCd2")
            If Not row Is Nothing Then
                m_Joken.TokskBnrCd2 = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "TokskBnrCd3")
            If Not row Is Nothing Then
                m_Joken.TokskBnrCd3 = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "TokskBnrCd4")
            If Not row Is Nothing Then
                m_Joken.TokskBnrCd4 = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "TokskBnrCd5")
            If Not row Is Nothing Then
                m_Joken.TokskBnrCd5 = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "TokskSime")
            If Not row Is Nothing Then
                m_Joken.TokskSime = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "NyukinGrpKbn")
            If Not row Is Nothing Then
                m_Joken.NyukinGrpKbn = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "TokJigyouCd")
            If Not row Is Nothing Then
                m_Joken.TokJigyouCd = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "TokBukaCd")
            If Not row Is Nothing Then
                m_Joken.TokBukaCd = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "TokTanCd")
            If Not row Is Nothing Then
                m_Joken.TokTanCd = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "GaikokuFl_Uti")
            If Not row Is Nothing Then
                ' For these flags only "1" means on; any other value, blank included, turns the
                ' flag off.
                If CStr(row("UNYO_VAL")) = "1" Then
                    m_Joken.GaikokuFl_Uti = True
                Else
                    m_Joken.GaikokuFl_Uti = False
                End If
            End If
            row = JokenDt.Rows.Find(KeyHead & "GaikokuFl_Soto")
            If Not row Is Nothing Then
                If CStr(row("UNYO_VAL")) = "1" Then
                    m_Joken.GaikokuFl_Soto = True
                Else
                    m_Joken.GaikokuFl_Soto = False
                End If
            End If
            row = JokenDt.Rows.Find(KeyHead & "KaiPage")
            If Not row Is Nothing Then
                If CStr(row("UNYO_VAL")) = "1" Then
                    m_Joken.KaiPage = True
                Else
                    m_Joken.KaiPage = False
                End If
            End If
            row = JokenDt.Rows.Find(KeyHead & "DesignSheetNm")
            If Not row Is Nothing Then
                m_Joken.DesignSheetNm = CStr(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "PageRowCount")
            If Not row Is Nothing Then
                ' A stored value that is not a number raises an exception, handled like LineCount
                ' above.
                m_Joken.PageRowCount = CInt(row("UNYO_VAL"))
            End If
            row = JokenDt.Rows.Find(KeyHead & "DataStartLine")
            If Not row Is Nothing Then
                m_Joken.DataStartLine = CInt(row("UNYO_VAL"))
            End If

            intSt = 0

        Catch ex As Exception
            Dim stMethod As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stMethod.GetMethod().ReflectedType.ToString() & vbCrLf & stMethod.GetMethod().Name

        Finally
            Try
                ' Runs whether or not the load succeeded; an exception from Dispose is swallowed
                ' so it cannot replace the method's result.
                If JokenDs IsNot Nothing Then
                    JokenDs.Dispose()
                End If

            Catch ex As Exception
            End Try
        End Try
        Return intSt
    End Function

    ''' <summary>
    ''' Turns a display item ID into a CellDef with its result column, SELECT expression, alignment,
    ''' width and format; the ID is kept so the item can be saved and rebuilt.
    ''' </summary>
    Public Function MakeCellDef(ByVal PI_KoumokuID As String) As CellDef
        Dim _Cdef As New CellDef
        _Cdef.Initialize()
        _Cdef.ID = PI_KoumokuID
        ' The heading text defaults to the ID; only 口座種別 and 金額 change it.
        _Cdef.JpnNm = PI_KoumokuID

        Select Case PI_KoumokuID
            Case "伝票No"
                _Cdef.fieldNm = "DEN_NO"
                _Cdef.fieldSQL = "H.DEN_NO"
                _Cdef.cellType = enmCellType.RightTxt
                _Cdef.cellWidth = 70
            Case "入金伝区"
                _Cdef.fieldNm = "NYUDEN_SYU_FL"
                ' The enum values appear in the SQL as numbers, giving WHEN 1 THEN '前受' WHEN 2
                ' THEN '振替', with every other code shown as 通常.
                _Cdef.fieldSQL = "(CASE H.NYUDEN_SYU_FL WHEN " & enmJokenTorihiki.Mae & " THEN '前受' "
                _Cdef.fieldSQL &= "WHEN " & enmJokenTorihiki.Furi & " THEN '振替' ELSE '通常' END) AS NYUDEN_SYU_FL"
                _Cdef.cellWidth = 54
            Case "入金日"
                _Cdef.fieldNm = "DEN_YMD"
                _Cdef.fieldSQL = "H.DEN_YMD"
                _Cdef.cellWidth = 84
                _Cdef.format = enmOutFormat.day
            Case "請求締日"
                _Cdef.fieldNm = "SIME_YMD"
                _Cdef.fieldSQL = "H.SIME_YMD"
                _Cdef.cellWidth = 84
                _Cdef.format = enmOutFormat.day
            Case "請求先ｺｰﾄﾞ"
                _Cdef.fieldNm = "TOKSK_CD"
                _Cdef.fieldSQL = "H.TOKSK_CD"
                _Cdef.cellWidth = 110
            Case "請求先略名"
                _Cdef.fieldNm = "TOKSK_RM"
                _Cdef.fieldSQL = "TK.TOKSK_RM"
                _Cdef.cellWidth = 150
            Case "請求先名１"
                _Cdef.fieldNm = "TOKSK_NM1"
                _Cdef.fieldSQL = "TK.TOKSK_NM1"
                _Cdef.cellWidth = 180
            Case "請求先名２"
                _Cdef.fieldNm = "TOKSK_NM2"
                _Cdef.fieldSQL = "TK.TOKSK_NM2"
                _Cdef.cellWidth = 100
            Case "担当者ｺｰﾄﾞ"
                _Cdef.fieldNm = "TAN_CD"
                _Cdef.fieldSQL = "H.TAN_CD"
                _Cdef.cellWidth = 40
            Case "担当者名"
                _Cdef.fieldNm = "TAN_RM"
                _Cdef.fieldSQL = "ISNULL(TN.TAN_RM, ' ') AS TAN_RM"
                _Cdef.cellWidth = 90
            Case "摘要１"
                _Cdef.fieldNm = "TEKI_NM1"
                _Cdef.fieldSQL = "H.TEKI_NM1"
                _Cdef.cellWidth = 150
            Case "摘要２"
                _Cdef.fieldNm = "TEKI_NM2"
                _Cdef.fieldSQL = "H.TEKI_NM2"
                _Cdef.cellWidth = 150
            Case "インポート"
                _Cdef.fieldNm = "IMPORT_FL"
                ' Only IMPORT_FL 2 gets a label; all other values show as an empty string.
                _Cdef.fieldSQL = "(CASE H.IMPORT_FL WHEN " & 2 & " THEN 'FBｲﾝﾎﾟｰﾄ' ELSE '' END) AS IMPORT_FL"
                _Cdef.cellWidth = 90
            Case "行No"
                _Cdef.fieldNm = "LINE_NO"
                _Cdef.fieldSQL = "B.LINE_NO"
                _Cdef.cellType = enmCellType.RightTxt
                _Cdef.cellWidth = 54
            Case "伝区"
                _Cdef.fieldNm = "DENKU_RM"
                _Cdef.fieldSQL = "DN.DENKU_RM"
                _Cdef.cellWidth = 54
            Case "手形No"
                _Cdef.fieldNm = "TEG_NO"
                _Cdef.fieldSQL = "B.TEG_NO"
                _Cdef.cellWidth = 84
            Case "振出日"
                _Cdef.fieldNm = "FUR_YMD"
                _Cdef.fieldSQL = "B.FUR_YMD"
                _Cdef.format = enmOutFormat.day
                _Cdef.cellWidth = 84
            Case "手形期日"
                _Cdef.fieldNm = "TEG_YMD"
                _Cdef.fieldSQL = "B.TEG_YMD"
                _Cdef.format = enmOutFormat.day
                _Cdef.cellWidth = 84
            Case "取引口座"
                _Cdef.fieldNm = "KOZA_NM"
                _Cdef.fieldSQL = "ISNULL(KZ.KOZA_NM, ' ') AS KOZA_NM"
                _Cdef.cellWidth = 150
            Case "口座種別"
                _Cdef.JpnNm = "種別"
                _Cdef.fieldNm = "KOZA_SYU_NM"
                ' A line with a blank KOZA_CD shows nothing; otherwise KOZA_SYU 1 shows 普通 and any
                ' other value 当座.
                _Cdef.fieldSQL = "CASE B.KOZA_CD WHEN '' THEN '' ELSE "
                _Cdef.fieldSQL &= "(CASE KZ.KOZA_SYU WHEN " & 1 & " THEN '普通' ELSE '当座' END) END AS KOZA_SYU_NM"
                _Cdef.cellWidth = 60
            Case "金額"
                _Cdef.JpnNm = "入金額"
                _Cdef.fieldNm = "KIN"
                ' Left blank because GetData always selects B.KIN, whose result column is KIN; the
                ' Kin cell type marks it for amount output.
                _Cdef.fieldSQL = ""
                _Cdef.cellType = enmCellType.Kin
                _Cdef.cellWidth = 85
            Case "相殺仕入先"
                _Cdef.fieldNm = "SIRSK_RM"
                _Cdef.fieldSQL = "ISNULL(SK.SIRSK_RM, ' ') AS SIRSK_RM"
                _Cdef.cellWidth = 150
            Case "備考"
                _Cdef.fieldNm = "BIKOU"
                _Cdef.fieldSQL = "B.BIKOU"
                _Cdef.cellWidth = 150
            Case "ﾏｰｸ"
                _Cdef.fieldNm = "CHECK_MK"
                _Cdef.fieldSQL = "B.CHECK_MK"
                _Cdef.cellWidth = 60

            Case "更新日"
                _Cdef.fieldNm = "CHG_YMD"
                ' Style 111 in CONVERT gives a yyyy/mm/dd string, so this column comes back as
                ' text, not as a date value.
                _Cdef.fieldSQL = "CONVERT(VARCHAR,B.CHG_YMD,111) AS CHG_YMD"
                _Cdef.cellWidth = 84

            Case "通貨"
                _Cdef.fieldNm = "TUKA_CD"
                _Cdef.fieldSQL = "H.TUKA_CD"
                _Cdef.cellWidth = 60
            Case "レート"
                _Cdef.fieldNm = "RATE"
                _Cdef.fieldSQL = "H.RATE"
                _Cdef.cellType = enmCellType.GaiTnk
                _Cdef.cellWidth = 100
            Case "国内/海外"
                _Cdef.fieldNm = "GAIKOKU_FL_NM"
                _Cdef.fieldSQL = "(CASE TK.GAIKOKU_FL WHEN " & 1 & " THEN '海外' ELSE '国内' END) AS GAIKOKU_FL_NM"
                _Cdef.cellWidth = 95
            Case "入金ｸﾞﾙｰﾌﾟ"
                _Cdef.fieldNm = "NYUKIN_GRP_KBN"
                _Cdef.fieldSQL = "ISNULL(TK.NYUKIN_GRP_KBN, ' ') AS NYUKIN_GRP_KBN"
                _Cdef.cellWidth = 150
            ' A blank ID gives a cell with a full-width space as its heading and no column.
            Case ""
                'これ以外の部分に空欄が生じる事は想定されないが
                _Cdef.JpnNm = "　"
            Case Else

                ' An unknown ID shows a message and still returns a cell with that ID and an empty
                ' fieldSQL, which GetData leaves out of the SELECT.
                MessageBox.Show(PI_KoumokuID & "は定義されていません")
        End Select
        Return _Cdef
    End Function
    ''' <summary>
    ''' デフォルト条件設定用コンボの選択内容に従い条件を初期化しグローバル変数へ格納
    ''' </summary>
    ''' <param name="PI_JokenNm">条件名</param>
    ''' <returns>正常0 異常-255</returns>
    ''' <remarks></remarks>
    Public Function SetDefaultJoken(ByVal PI_JokenNm As String, ByRef PO_ErrMsg As String) As Integer
        ' Fills m_Joken from one of four fixed presets chosen by name; any other name returns
        ' -255.
        Dim intSt As Integer = -255

        Try
            PO_ErrMsg = ""
            '条件をグローバル変数に格納する前に必ず初期化しておく。
            m_Joken.Initialize()

            ' m_Joken has already been reset, so an unknown name leaves it at the Initialize
            ' defaults along with the error.
            Select Case PI_JokenNm
                Case "請求先別入金明細表"
                    With m_Joken
                        .JokenNm = "請求先別入金明細表"
                        .DesignSheetNm = "請求先別入金明細表"
                        .PageRowCount = 60
                        .DataStartLine = 8
                        .Key(1) = "請求先"
                        .Key(2) = "入金日"

                        .Key(3) = ""

                        .LineCount = 1
                        ' Filters by the login office only when the system setting asks for it;
                        ' otherwise JigyouCd stays blank.
                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If

                        .AddHyoji(1, MakeCellDef("請求先ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("請求先略名"))
                        .AddHyoji(1, MakeCellDef("担当者名"))

                        .AddHyoji(1, MakeCellDef("入金日"))
                        .AddHyoji(1, MakeCellDef("伝票No"))
                        .AddHyoji(1, MakeCellDef("行No"))
                        .AddHyoji(1, MakeCellDef("伝区"))

                        .AddHyoji(1, MakeCellDef("取引口座"))
                        .AddHyoji(1, MakeCellDef("口座種別"))
                        .AddHyoji(1, MakeCellDef("手形No"))
                        .AddHyoji(1, MakeCellDef("振出日"))
                        .AddHyoji(1, MakeCellDef("手形期日"))

                        .AddHyoji(1, MakeCellDef("金額"))
                        .AddHyoji(1, MakeCellDef("備考"))

                    End With
                Case "担当者別入金明細表"
                    With m_Joken
                        .JokenNm = "担当者別入金明細表"
                        .DesignSheetNm = "担当者別入金明細表"
                        .PageRowCount = 60
                        .DataStartLine = 8
                        .Key(1) = "担当者"
                        .Key(2) = "請求先"
                        .Key(3) = "入金日"

                        .LineCount = 1
                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If

                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(1, MakeCellDef("請求先ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("請求先略名"))

                        .AddHyoji(1, MakeCellDef("入金日"))
                        .AddHyoji(1, MakeCellDef("伝票No")) : .AddHyoji(1, MakeCellDef("行No")) : .AddHyoji(1, MakeCellDef("伝区"))
                        .AddHyoji(1, MakeCellDef("取引口座")) : .AddHyoji(1, MakeCellDef("口座種別"))
                        .AddHyoji(1, MakeCellDef("手形No")) : .AddHyoji(1, MakeCellDef("振出日")) : .AddHyoji(1, MakeCellDef("手形期日"))

                        .AddHyoji(1, MakeCellDef("金額"))
                        .AddHyoji(1, MakeCellDef("備考"))

                    End With
                ' The summary presets set keys and SyukeiGokei but no display items, so their
                ' Hyoji lists stay empty.
                Case "消込残合計表"
                    With m_Joken
                        .JokenNm = "消込残合計表"
                        .DesignSheetNm = "消込残合計表"
                        .PageRowCount = 56
                        .DataStartLine = 8
                        .Key(1) = "請求先"
                        .Key(2) = "伝票No"
                        ' Two key levels here, so SetOtherValue inserts a subtotal for each
                        ' customer after its voucher-number rows.
                        .Key(3) = ""

                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        .SyukeiGokei = True
                    End With
                Case "入金合計表"
                    With m_Joken
                        .JokenNm = "入金合計表"
                        .DesignSheetNm = "入金合計表"
                        .PageRowCount = 56
                        .DataStartLine = 8
                        .Key(1) = "請求先"
                        .Key(2) = "入金日"
                        .Key(3) = ""

                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        .SyukeiGokei = True
                    End With
                ' The message is returned with -255, and no preset values are applied.
                Case Else
                    PO_ErrMsg = "指定されたデフォルト条件はありません"
                    Exit Try
            End Select

            intSt = 0
        Catch ex As Exception
            Dim stMethod As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stMethod.GetMethod().ReflectedType.ToString() & vbCrLf & stMethod.GetMethod().Name()

        End Try
        Return intSt
    End Function
    ''' <summary>
    ''' 並び替えコンボの項目を設定する
    ''' </summary>
    ''' <param name="PO_Combo1"></param>
    ''' <param name="PO_Combo2"></param>
    ''' <param name="PO_Combo3"></param>
    ''' <remarks></remarks>
    Public Sub SetSortCombo(ByRef PO_Combo1 As Ctl_GcColorCombo, ByRef PO_Combo2 As Ctl_GcColorCombo, ByRef PO_Combo3 As Ctl_GcColorCombo)
        ' Fills the three sort combos with the same labels that SetSortDef and MakeGoukeiSQL match
        ' on.
        Dim _Combo As Ctl_GcColorCombo
        Dim PO_ErrMsg As String = ""

        Try
            For _i As Integer = 1 To 3
                Select Case _i
                    Case 1
                        _Combo = PO_Combo1
                    Case 2
                        _Combo = PO_Combo2
                    Case Else
                        _Combo = PO_Combo3
                End Select
                With _Combo
                    _Combo.Items.Clear()
                    ' Only combos 2 and 3 get a blank entry, so the first sort level can never be
                    ' left empty from this screen.
                    If _i <> 1 Then _Combo.AddList("", "")
                    _Combo.AddList("請求先", "請求先")
                    _Combo.AddList("入金日", "入金日")
                    _Combo.AddList("手形期日", "手形期日")
                    _Combo.AddList("口座", "口座")
                    _Combo.AddList("担当者", "担当者")
                    _Combo.AddList("入金ｸﾞﾙｰﾌﾟ", "入金ｸﾞﾙｰﾌﾟ")
                    _Combo.AddList("伝区", "伝区")
                    _Combo.AddList("伝票No", "伝票No")
                    ' 国内/海外 and 通貨 are offered only when the foreign-currency option is enabled.
                    If gunyGAIKOKU_RIYO = genmKyokaKbn.Ari Then
                        _Combo.AddList("国内/海外", "国内/海外")
                        _Combo.AddList("通貨", "通貨")
                    End If
                End With
            Next
            ' Index 0 selects 請求先 in the first combo and the blank entry in the other two.
            PO_Combo1.SelectedIndex = 0
            PO_Combo2.SelectedIndex = 0
            PO_Combo3.SelectedIndex = 0

        Catch ex As Exception
            Dim stMethod As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stMethod.GetMethod().ReflectedType.ToString() & vbCrLf & stMethod.GetMethod().Name()
        Finally
            ' Errors are shown here, since this Sub has no way to return them.
            If Not PO_ErrMsg = "" Then
                MessageBox.Show(PO_ErrMsg, "入金明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub

    ''' <summary>
    ''' エクスポート用データ取得
    ''' </summary>
    ''' <param name="PO_ds">印刷データ返却用DataSet</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=正常 -=異常</returns>
    ''' <remarks></remarks>
    Public Function GetExportData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' Builds its own export query from the column and sort settings in gusrFK12_ColSelect,
        ' gintFK12_SortCol and gstrFK12_SortType, and reuses MakeJokenSQL for the filters.
        Dim strSQL As New StringBuilder
        Dim strColSel As String
        Dim intSt As Integer = -255
        Dim i As Integer

        Try
            'ｴﾗ-ﾒｯｾｰｼﾞｸﾘｱ
            PO_ErrMsg = ""
            ' 消込残合計表は中間テーブル作成必要
            If m_Joken.JokenNm = "消込残合計表" Then
                ' Run before the query, since the FROM list below joins the work table for this
                ' report.
                If MakeWkTbl_Kesi(PO_ErrMsg) < 0 Then
                    Exit Try
                End If
            End If

            'SELECT項目設定
            strColSel = ""
            ' Joins every SqlColNm entry with ", " in array order to make the export's SELECT
            ' list.
            For i = 0 To UBound(gusrFK12_ColSelect)
                If strColSel <> "" Then strColSel = strColSel & ", "
                strColSel = strColSel & gusrFK12_ColSelect(i).SqlColNm
            Next

            strSQL.AppendLine("SELECT DISTINCT ")
            ' DATA_NO and LINE_NO are selected so that DISTINCT keeps each body line as its own
            ' row even when all exported columns are equal.
            strSQL.AppendLine(" B.DATA_NO, B.LINE_NO, ")  '明細番号は外さないと成らない。
            strSQL.AppendLine(strColSel)
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine("D71_NYUKN_HD AS H ")
            strSQL.AppendLine("INNER JOIN D72_NYUKN_BD AS B ON ")
            strSQL.AppendLine(" B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("INNER JOIN M32_TOKSK AS TK ON ")
            strSQL.AppendLine(" TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("INNER JOIN C06_DENKU AS DN ON ")
            strSQL.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' The FROM list is written out here rather than taken from MakeJoinTblSQL, and it adds
            ' the department (BK) and office (JG) joins that the export columns may need.
            If m_Joken.JokenNm = "消込残合計表" Then
                strSQL.AppendLine("LEFT JOIN WLU02_NYUKN_KESI AS KESI ON ")
                strSQL.AppendLine(" KESI.NYUKN_DATA_NO = B.DATA_NO AND ")
                strSQL.AppendLine(" KESI.TANID = '" & gstrTanmatu & "' AND KESI.KAISYA_CD = '" & gstrKaiCd & "' ")
            End If
            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON")
            strSQL.AppendLine(" TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M28_BUKA AS BK ON")
            strSQL.AppendLine(" BK.BUKA_CD = H.BUKA_CD AND BK.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON")
            strSQL.AppendLine(" JG.JIGYOU_CD = H.JIGYOU_CD AND JG.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M24_KOZA AS KZ ON ")
            strSQL.AppendLine(" KZ.KOZA_CD = B.KOZA_CD AND KZ.KAISYA_CD = '" & gstrKaiCd & "' ")
            For i = 1 To 5
                strSQL.AppendLine("LEFT JOIN M31_TOKSK_BNR AS TKB" & i & " ON " &
                                  " TKB" & i & ".TOKSK_BNR_KBN = '" & i & "' AND " &
                                  " TKB" & i & ".TOKSK_BNR_CD = TK.TOKSK_BNR_CD" & i & " AND TKB" & i & ".KAISYA_CD = '" & gstrKaiCd & "' ")
            Next i
            strSQL.AppendLine("LEFT JOIN M42_SIRSK AS SK ON " &
                              " SK.SIRSK_CD = B.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TokTN ON ")
            strSQL.AppendLine(" TokTN.TAN_CD = TK.EIG_TNT_CD AND TokTN.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Uses the same filters as the report queries, so every alias MakeJokenSQL refers to
            ' (H, B, TK, KESI, TokTN) must be joined above.
            strSQL.AppendLine("WHERE " & MakeJokenSQL())
            strSQL.AppendLine("H.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("ORDER BY ")
            '並び順項目数分ループ（最後にORDER BY データNo, 行No）
            For i = 0 To 2
                ' Each sort column that is set is written with its own direction and a trailing
                ' comma, which B.DATA_NO ASC then closes.
                If gintFK12_SortCol(i) <> "" Then
                    strSQL.AppendLine(gintFK12_SortCol(i) & " " & gstrFK12_SortType(i) & ", ")
                End If
            Next i
            strSQL.AppendLine(" B.DATA_NO ASC ")
            ' B.LINE_NO is added only when no sort column already uses it, so the same column is
            ' not listed twice in ORDER BY, which SQL Server rejects.
            If Not Trim(gintFK12_SortCol(0)) = "B.LINE_NO" And _
               Not Trim(gintFK12_SortCol(1)) = "B.LINE_NO" And _
               Not Trim(gintFK12_SortCol(2)) = "B.LINE_NO" Then
                strSQL.AppendLine(" , B.LINE_NO ASC")
            End If
            ' A negative result is reported as a read failure, and the method returns -255.
            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "入金データの読み込みに失敗しました"
                Exit Try
            End If

            intSt = 0

        Catch ex As Exception
            Dim stMethod As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stMethod.GetMethod().ReflectedType.ToString() & vbCrLf & stMethod.GetMethod().Name
        End Try
        Return intSt
    End Function


End Module
