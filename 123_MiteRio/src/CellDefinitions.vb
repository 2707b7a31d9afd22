' Builds and runs the SELECT that fills a DataSet, driven by the shared m_Joken condition object.
' GetData decides whether the 消込 work table is needed and trims trailing blank display columns. It
' then assembles the column list, the amount expression and the ORDER BY from m_Joken and from the
' three sort definitions that SetSortDef derives from m_Joken.Key(1..3). GetData also writes back
' into m_Joken (NeedKesiSyukei, the display cell lists, ColNm_Key, ColNm_KeyRm, ColNm_KeyIsDate),
' so anything reading those fields must run after it.
Partial Module CellDefinitions

#Region "Declare Const"
#End Region

#Region "Declare Enum"
#End Region

#Region "Declare Type"
#End Region

#Region "Declare Variable"
#End Region

#Region "ConstMethod"
#End Region

#Region "GetData"
    ''' <summary>
    ''' データの取得を行う
    ''' </summary>
    ''' <param name="PO_ds">データ取得先</param>
    ''' <param name="PO_ErrMsg">エラーが発生した時のメッセージ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' The result code starts at -255 and becomes 0 only after the query succeeds, so every
        ' early exit and the Catch path return -255.
        Dim sbSQL As New System.Text.StringBuilder
        Dim iRtn As Integer = -255

        ' Filled by SetSortDef with exactly three entries, one per sort key, so index n-1 matches
        ' m_Joken.Key(n).
        Dim sort As New List(Of MeisaiSortDef)
        ' Extra SELECT columns, kept free of exact duplicates so the same expression is never
        ' selected twice.
        Dim col As New List(Of String)
        Try
            PO_ErrMsg = ""

            '消込処理の集計が必要かを判定する
            m_Joken.NeedKesiSyukei = False
            ' The 消込 totals are needed unless both KesiAll and KesiZan are True. When both are
            ' True, they are still needed if any display cell in either row has the ID "未消込額".
            If m_Joken.KesiAll = False OrElse m_Joken.KesiZan = False Then
                '全て内か、全て外かが未選択の場合
                m_Joken.NeedKesiSyukei = True
            Else
                For i As Integer = 0 To m_Joken.Display1Cells.Count - 1
                    If m_Joken.Display1Cells(i).ID = "未消込額" Then
                        m_Joken.NeedKesiSyukei = True
                        Exit For
                    End If
                Next
                If m_Joken.NeedKesiSyukei = False Then
                    For i As Integer = 0 To m_Joken.Display2Cells.Count - 1
                        If m_Joken.Display2Cells(i).ID = "未消込額" Then
                            m_Joken.NeedKesiSyukei = True
                            Exit For
                        End If
                    Next
                End If
            End If

            '表示項目が空白の場合に削除する
            For i As Integer = m_Joken.Display1Cells.Count - 1 To 0 Step -1
                ' This walks from the last cell backwards and stops at the first non-blank one, so
                ' only trailing blanks are removed. For example, with five row-1 cells whose last
                ' two have empty JpnNm, indexes 4 and 3 are removed and the loop exits at index 2.
                If m_Joken.LineCount = 1 Then
                    If m_Joken.Display1Cells(i).JpnNm = "" Then
                        m_Joken.Display1Cells.RemoveAt(i)
                        ' With a single display line, row 2 is discarded entirely, but only once
                        ' at least one trailing blank cell has been removed.
                        m_Joken.Display2Cells.Clear()
                    Else
                        Exit For
                    End If
                Else
                    ' With two lines, a column is dropped only when both rows are blank at that
                    ' index. Display2Cells must therefore have at least as many entries as
                    ' Display1Cells.
                    If m_Joken.Display1Cells(i).JpnNm = "" And
                       m_Joken.Display2Cells(i).JpnNm = "" Then
                        m_Joken.Display1Cells.RemoveAt(i)
                        m_Joken.Display2Cells.RemoveAt(i)
                    Else
                        Exit For
                    End If
                End If
            Next

            ' This must run before the query, because the MIKESI_KIN column added below reads from
            ' the KESI source.
            If m_Joken.NeedKesiSyukei = True Then
                '消込が必要な場合は消込可能をインサートする
                If MakeWkTbl_Kesi(PO_ErrMsg) < 0 Then
                    ' MakeWkTbl_Kesi has already set PO_ErrMsg, so the function returns -255 with
                    ' that message.
                    GoTo proc_exit
                End If
            End If

            ' Sort definitions are built before the column list because their key and name
            ' expressions are appended to it further down.
            SetSortDef(sort)
            col.Add("B.JUR")
            col.Add("B.SUR")
            '金額
            If m_Joken.ZeiKomi = True Then
                ' The per-row method adds each line's own tax, ZEIOFF + ZEI.
                If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then
                    'それぞれの行で税を計算し合計する
                    col.Add("(B.ZEIOFF + B.ZEI) AS KIN")
                Else
                    'まとめて税を計算する場合
                    If m_Joken.Torihiki_Kake = True And m_Joken.Torihiki_Miha = False Then
                        ' Only the 掛 lump-sum tax is used. A header whose TAX_PROC_FL is 2 takes
                        ' B.KIN as it stands. Otherwise, for example, ZEIOFF 1000 and
                        ' KAIK_IKKATUZEI 100 give a KIN of 1100.
                        col.Add("CASE H.TAX_PROC_FL WHEN " & 2 & " THEN B.KIN ELSE (B.ZEIOFF+B.KAIK_IKKATUZEI) END AS KIN")     '掛のみ
                    ElseIf m_Joken.Torihiki_Kake = False And m_Joken.Torihiki_Miha = True Then
                        ' Same pattern as the 掛 case, using the 未払 lump-sum tax column.
                        col.Add("CASE H.TAX_PROC_FL WHEN " & 2 & " THEN B.KIN ELSE (B.ZEIOFF+B.MIHA_IKKATUZEI) END AS KIN")  '未払のみ
                    Else
                        ' Covers both flags on and both flags off, adding the combined lump-sum
                        ' tax column.
                        col.Add("CASE H.TAX_PROC_FL WHEN " & 2 & " THEN B.KIN ELSE (B.ZEIOFF+B.IKKATUZEI) END AS KIN")     '掛、未払両方
                    End If
                End If
            Else
                '抜いた金額
                col.Add("(B.ZEIOFF) AS KIN")
            End If

            If m_Joken.NeedKesiSyukei = True Then
                ' Rows with no match in KESI get 0 instead of NULL, so the column is always
                ' numeric.
                col.Add("ISNULL(KESI.MIKESI_KIN, 0) AS MIKESI_KIN")
            End If

            col.Add("B.GAI_KIN")           '外貨金額
            col.Add("B.HAIFU_KIN")         '配賦金額
            ' The foreign unit-price flag is blanked on rows whose HIN_CD is 'ZEIKIN'.
            col.Add("(CASE B.HIN_CD  WHEN 'ZEIKIN' THEN ''  ELSE   B.G_TANKA_FL END ) AS G_TANKA_FL")     '外貨単価
            col.Add("H.SIR_DEN_TYPE_FL")          '伝票タイプ

            '表示項目1
            Dim fld As String
            For i As Integer = 0 To m_Joken.Display1Cells.Count - 1
                ' fieldSQL is trimmed before the duplicate check because IndexOf compares whole
                ' strings exactly.
                fld = m_Joken.Display1Cells(i).fieldSQL.Trim
                If fld = "" Then Continue For
                ' A column already selected through an earlier entry is skipped. Matching is exact
                ' and case-sensitive, so the same column written differently would still be added
                ' twice.
                If col.IndexOf(fld) >= 0 Then Continue For
                col.Add(fld)
            Next
            '表示項目2
            For i As Integer = 0 To m_Joken.Display2Cells.Count - 1
                fld = m_Joken.Display2Cells(i).fieldSQL.Trim
                If fld = "" Then Continue For
                If col.IndexOf(fld) >= 0 Then Continue For
                col.Add(fld)
            Next
            '並び順の項目
            Dim s As String
            For i As Integer = 0 To sort.Count - 1
                ' The key expression and its name expression are added separately, because keys
                ' such as 仕入日 have an empty KeyNm_SQL and contribute only the code column.
                s = sort(i).KeyCd_SQL.Trim
                If s.Trim <> "" AndAlso col.IndexOf(s) < 0 Then
                    col.Add(s)
                End If
                '名称項目
                s = sort(i).KeyNm_SQL.Trim
                If s <> "" AndAlso col.IndexOf(s) < 0 Then
                    col.Add(s)
                End If
            Next

            ' H.DATA_NO and H.DEN_NO are always selected first, and every further column is
            ' written with a leading comma.
            sbSQL.AppendLine("SELECT ")
            sbSQL.AppendLine(" H.DATA_NO, H.DEN_NO ")
            For i As Integer = 0 To col.Count - 1
                sbSQL.AppendLine(" ," & col(i))
            Next
            sbSQL.AppendLine("FROM ")

            sbSQL.Append(MakeJoinTblSQL())
            ' The text returned by MakeJokenSQL(False) is followed directly by the company
            ' condition, so it has to end in a form that lets another condition follow it.
            sbSQL.Append("WHERE " & MakeJokenSQL(False))
            ' Single quotes in the company code are doubled before it is embedded in the SQL
            ' literal.
            sbSQL.AppendLine(" H.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            sbSQL.Append("ORDER BY ")

            ' Key and ColNm arrays are indexed from 1 to 3, while the sort list is indexed from 0,
            ' hence lngLoop - 1.
            For lngLoop As Integer = 1 To 3
                If m_Joken.Key(lngLoop) = "" Then
                    ' For an unused key, the column-name slots are cleared, but ColNm_KeyIsDate
                    ' keeps whatever value it already had.
                    m_Joken.ColNm_Key(lngLoop) = ""
                    m_Joken.ColNm_KeyRm(lngLoop) = ""
                Else
                    '項目名称は繰り返し使用する
                    If lngLoop <> 1 Then
                        ' Only slot 1 is written without a leading comma, so keys are expected to
                        ' be filled from slot 1 onward.
                        sbSQL.Append(", ")
                    End If
                    ' Sorting uses Sort_SQL, the raw column, rather than the aliased SELECT
                    ' expression. For 商品カナ名, this means it sorts on HN.HIN_KM itself rather than
                    ' on the ISNULL result.
                    sbSQL.Append(sort(lngLoop - 1).Sort_SQL & " ASC ")
                    ' These are the result column names callers use to read each key's code and
                    ' name. For keys without a name column, both point at the same field.
                    m_Joken.ColNm_Key(lngLoop) = sort(lngLoop - 1).KeyCd_FieldNm.Trim
                    m_Joken.ColNm_KeyRm(lngLoop) = sort(lngLoop - 1).KeyNm_FieldNm.Trim
                    m_Joken.ColNm_KeyIsDate(lngLoop) = sort(lngLoop - 1).isDate
                End If
            Next
            ' DATA_NO and then LINE_NO break ties, so rows sharing all sort-key values keep a
            ' stable header-then-line order.
            sbSQL.AppendLine(", H.DATA_NO ASC, B.LINE_NO ASC ")

            '検索処理
            If gcnnMain.ExecuteAdapter(sbSQL.ToString, PO_ds, "") < 0 Then
                ' A negative result from ExecuteAdapter is treated as failure. PO_ds then holds
                ' whatever the adapter left in it.
                PO_ErrMsg = "仕入データの読み込みに失敗しました"
                GoTo proc_exit
            End If

            iRtn = 0

        Catch ex As Exception
            ' GetFrame(0) of a fresh StackTrace is the current method, so the message names
            ' GetData and its declaring type after the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try
proc_exit:
        Return iRtn

    End Function

#End Region

#Region "Method"
    ''' <summary>
    ''' 並び順の名称設定
    ''' </summary>
    ''' <param name="PO_sortDefList">結果を設定する</param>
    ''' <remarks></remarks>
    Public Sub SetSortDef(ByRef PO_sortDefList As List(Of MeisaiSortDef))
        ' Exactly one definition is added for each of Key(1) to Key(3). This keeps list positions
        ' aligned with key numbers even when a key is empty.
        For i As Integer = 1 To 3
            Dim tmpDef As New MeisaiSortDef
            tmpDef.Initialize()

            ' A key matching no Case, including an empty one, adds the definition as Initialize
            ' left it. Select Case takes the first matching branch, so if a gstrHIN_BNR value
            ' equals an earlier literal, the earlier branch wins.
            Select Case m_Joken.Key(i)
                Case "仕入先"
                    tmpDef.KeyCd_SQL = "H.SIRSK_CD"
                    ' Missing names become a single space rather than NULL. The same ISNULL
                    ' pattern is used for every joined name below.
                    tmpDef.KeyNm_SQL = "ISNULL(SK.SIRSK_RM, ' ') AS SIRSK_RM"
                    tmpDef.Sort_SQL = "H.SIRSK_CD"
                    tmpDef.KeyCd_FieldNm = "SIRSK_CD"
                    tmpDef.KeyNm_FieldNm = "SIRSK_RM"
                Case "倉庫"
                    tmpDef.KeyCd_SQL = "B.SOUKO_CD"
                    tmpDef.KeyNm_SQL = "ISNULL(SO.SOUKO_RM, ' ') AS SOUKO_RM "
                    tmpDef.Sort_SQL = "B.SOUKO_CD"
                    tmpDef.KeyCd_FieldNm = "SOUKO_CD"
                    tmpDef.KeyNm_FieldNm = "SOUKO_RM"
                Case "商品"
                    tmpDef.KeyCd_SQL = "B.HIN_CD"
                    tmpDef.KeyNm_SQL = "ISNULL(HN.HIN_RM, ' ') AS HIN_RM "
                    tmpDef.Sort_SQL = "B.HIN_CD"
                    tmpDef.KeyCd_FieldNm = "HIN_CD"
                    tmpDef.KeyNm_FieldNm = "HIN_RM"
                Case "仕入日"
                    ' Date keys have no separate name column, so KeyNm_FieldNm repeats the code
                    ' field. isDate is passed on to ColNm_KeyIsDate.
                    tmpDef.KeyCd_SQL = "H.DEN_YMD"
                    tmpDef.KeyNm_SQL = ""
                    tmpDef.Sort_SQL = "H.DEN_YMD"
                    tmpDef.KeyCd_FieldNm = "DEN_YMD"
                    tmpDef.KeyNm_FieldNm = "DEN_YMD"
                    tmpDef.isDate = True
                Case "支払締日"
                    tmpDef.KeyCd_SQL = "H.SIME_YMD"
                    tmpDef.KeyNm_SQL = ""
                    tmpDef.Sort_SQL = "H.SIME_YMD"
                    tmpDef.KeyCd_FieldNm = "SIME_YMD"
                    tmpDef.KeyNm_FieldNm = "SIME_YMD"
                    tmpDef.isDate = True
                Case "直送先"
                    tmpDef.KeyCd_SQL = "H.CHOKUSO_CD"
                    tmpDef.KeyNm_SQL = "ISNULL(CS.CHOKUSO_RM, ' ') AS CHOKUSO_RM"
                    tmpDef.Sort_SQL = "H.CHOKUSO_CD"
                    tmpDef.KeyCd_FieldNm = "CHOKUSO_CD"
                    tmpDef.KeyNm_FieldNm = "CHOKUSO_RM"
                Case "伝票No"
                    tmpDef.KeyCd_SQL = "H.DEN_NO"
                    tmpDef.KeyNm_SQL = ""
                    tmpDef.Sort_SQL = "H.DEN_NO"
                    tmpDef.KeyCd_FieldNm = "DEN_NO"
                    tmpDef.KeyNm_FieldNm = "DEN_NO"
                Case "担当者"
                    tmpDef.KeyCd_SQL = "H.TAN_CD"
                    tmpDef.KeyNm_SQL = "ISNULL(TN.TAN_RM, ' ') AS TAN_RM"
                    tmpDef.Sort_SQL = "H.TAN_CD"
                    tmpDef.KeyCd_FieldNm = "TAN_CD"
                    tmpDef.KeyNm_FieldNm = "TAN_RM"
                Case "国内/海外"
                    tmpDef.KeyCd_SQL = "SK.GAIKOKU_FL"
                    ' GAIKOKU_FL is turned into a display label in SQL: 1 gives '海外' and every
                    ' other value, NULL included, gives '国内'.
                    tmpDef.KeyNm_SQL = "(CASE SK.GAIKOKU_FL WHEN " & 1 & " THEN '海外' ELSE '国内' END) AS GAIKOKU_FL_NM"
                    tmpDef.Sort_SQL = "SK.GAIKOKU_FL"
                    tmpDef.KeyCd_FieldNm = "GAIKOKU_FL"
                    tmpDef.KeyNm_FieldNm = "GAIKOKU_FL_NM"
                Case "通貨"
                    tmpDef.KeyCd_SQL = "H.TUKA_CD"
                    tmpDef.KeyNm_SQL = ""
                    tmpDef.Sort_SQL = "H.TUKA_CD"
                    tmpDef.KeyCd_FieldNm = "TUKA_CD"
                    tmpDef.KeyNm_FieldNm = "TUKA_CD"
                Case "LotNo"
                    tmpDef.KeyCd_SQL = "B.LOT_NO"
                    tmpDef.KeyNm_SQL = ""
                    tmpDef.Sort_SQL = "B.LOT_NO"
                    tmpDef.KeyCd_FieldNm = "LOT_NO"
                    tmpDef.KeyNm_FieldNm = "LOT_NO"
                Case "Lot連番"
                    tmpDef.KeyCd_SQL = "B.LOT_RENBAN"
                    tmpDef.KeyNm_SQL = ""
                    tmpDef.Sort_SQL = "B.LOT_RENBAN"
                    tmpDef.KeyCd_FieldNm = "LOT_RENBAN"
                    tmpDef.KeyNm_FieldNm = "LOT_RENBAN"
                Case "商品カナ名"
                    ' Here the code column itself is an aliased ISNULL expression, and Sort_SQL
                    ' keeps the bare HN.HIN_KM.
                    tmpDef.KeyCd_SQL = "ISNULL(HN.HIN_KM, ' ') AS HIN_KM"
                    tmpDef.KeyNm_SQL = ""
                    tmpDef.Sort_SQL = "HN.HIN_KM"
                    tmpDef.KeyCd_FieldNm = "HIN_KM"
                    tmpDef.KeyNm_FieldNm = "HIN_KM"
                ' These Case values are variables compared at run time, so the item-category
                ' labels come from gstrHIN_BNR1 to gstrHIN_BNR6 rather than from fixed text.
                Case gstrHIN_BNR1
                    ' Each category level has its own join alias (HNB1 to HNB6) and numbered
                    ' result aliases, so several levels can be selected together without name
                    ' clashes.
                    tmpDef.KeyCd_SQL = "ISNULL(HNB1.HIN_BNR_CD, ' ') AS HIN_BNR_CD1"
                    tmpDef.KeyNm_SQL = "ISNULL(HNB1.HIN_BNR_NM, ' ') AS HIN_BNR_NM1"
                    tmpDef.Sort_SQL = "HNB1.HIN_BNR_CD"
                    tmpDef.KeyCd_FieldNm = "HIN_BNR_CD1"
                    tmpDef.KeyNm_FieldNm = "HIN_BNR_NM1"
                Case gstrHIN_BNR2
                    tmpDef.KeyCd_SQL = "ISNULL(HNB2.HIN_BNR_CD, ' ') AS HIN_BNR_CD2"
                    tmpDef.KeyNm_SQL = "ISNULL(HNB2.HIN_BNR_NM, ' ') AS HIN_BNR_NM2"
                    tmpDef.Sort_SQL = "HNB2.HIN_BNR_CD"
                    tmpDef.KeyCd_FieldNm = "HIN_BNR_CD2"
                    tmpDef.KeyNm_FieldNm = "HIN_BNR_NM2"
                Case gstrHIN_BNR3
                    tmpDef.KeyCd_SQL = "ISNULL(HNB3.HIN_BNR_CD, ' ') AS HIN_BNR_CD3"
                    tmpDef.KeyNm_SQL = "ISNULL(HNB3.HIN_BNR_NM, ' ') AS HIN_BNR_NM3"
                    tmpDef.Sort_SQL = "HNB3.HIN_BNR_CD"
                    tmpDef.KeyCd_FieldNm = "HIN_BNR_CD3"
                    tmpDef.KeyNm_FieldNm = "HIN_BNR_NM3"
                Case gstrHIN_BNR4
                    tmpDef.KeyCd_SQL = "ISNULL(HNB4.HIN_BNR_CD, ' ') AS HIN_BNR_CD4"
                    tmpDef.KeyNm_SQL = "ISNULL(HNB4.HIN_BNR_NM, ' ') AS HIN_BNR_NM4"
                    tmpDef.Sort_SQL = "HNB4.HIN_BNR_CD"
                    tmpDef.KeyCd_FieldNm = "HIN_BNR_CD4"
                    tmpDef.KeyNm_FieldNm = "HIN_BNR_NM4"
                Case gstrHIN_BNR5
                    tmpDef.KeyCd_SQL = "ISNULL(HNB5.HIN_BNR_CD, ' ') AS HIN_BNR_CD5"
                    tmpDef.KeyNm_SQL = "ISNULL(HNB5.HIN_BNR_NM, ' ') AS HIN_BNR_NM5"
                    tmpDef.Sort_SQL = "HNB5.HIN_BNR_CD"
                    tmpDef.KeyCd_FieldNm = "HIN_BNR_CD5"
                    tmpDef.KeyNm_FieldNm = "HIN_BNR_NM5"
                Case gstrHIN_BNR6
                    tmpDef.KeyCd_SQL = "ISNULL(HNB6.HIN_BNR_CD, ' ') AS HIN_BNR_CD6"
                    tmpDef.KeyNm_SQL = "ISNULL(HNB6.HIN_BNR_NM, ' ') AS HIN_BNR_NM6"
                    tmpDef.Sort_SQL = "HNB6.HIN_BNR_CD"
                    tmpDef.KeyCd_FieldNm = "HIN_BNR_CD6"
                    tmpDef.KeyNm_FieldNm = "HIN_BNR_NM6"
                Case "仕入先分類１"
                    tmpDef.KeyCd_SQL = "ISNULL(SKB1.SIRSK_BNR_CD, ' ') AS SIRSK_BNR_CD1"
                    tmpDef.KeyNm_SQL = "ISNULL(SKB1.SIRSK_BNR_NM, ' ') AS SIRSK_BNR_NM1"
                    tmpDef.Sort_SQL = "SKB1.SIRSK_BNR_CD"
                    tmpDef.KeyCd_FieldNm = "SIRSK_BNR_CD1"
                    tmpDef.KeyNm_FieldNm = "SIRSK_BNR_NM1"
                Case "仕入先分類２"
                    tmpDef.KeyCd_SQL = "ISNULL(SKB2.SIRSK_BNR_CD, ' ') AS SIRSK_BNR_CD2"
                    tmpDef.KeyNm_SQL = "ISNULL(SKB2.SIRSK_BNR_NM, ' ') AS SIRSK_BNR_NM2"
                    tmpDef.Sort_SQL = "SKB2.SIRSK_BNR_CD"
                    tmpDef.KeyCd_FieldNm = "SIRSK_BNR_CD2"
                    tmpDef.KeyNm_FieldNm = "SIRSK_BNR_NM2"
                Case "仕入先分類３"
                    tmpDef.KeyCd_SQL = "ISNULL(SKB3.SIRSK_BNR_CD, ' ') AS SIRSK_BNR_CD3"
                    tmpDef.KeyNm_SQL = "ISNULL(SKB3.SIRSK_BNR_NM, ' ') AS SIRSK_BNR_NM3"
                    tmpDef.Sort_SQL = "SKB3.SIRSK_BNR_CD"
                    tmpDef.KeyCd_FieldNm = "SIRSK_BNR_CD3"
                    tmpDef.KeyNm_FieldNm = "SIRSK_BNR_NM3"
                Case "仕入先分類４"
                    tmpDef.KeyCd_SQL = "ISNULL(SKB4.SIRSK_BNR_CD, ' ') AS SIRSK_BNR_CD4"
                    tmpDef.KeyNm_SQL = "ISNULL(SKB4.SIRSK_BNR_NM, ' ') AS SIRSK_BNR_NM4"
                    tmpDef.Sort_SQL = "SKB4.SIRSK_BNR_CD"
                    tmpDef.KeyCd_FieldNm = "SIRSK_BNR_CD4"
                    tmpDef.KeyNm_FieldNm = "SIRSK_BNR_NM4"
                Case "仕入先分類５"
                    tmpDef.KeyCd_SQL = "ISNULL(SKB5.SIRSK_BNR_CD, ' ') AS SIRSK_BNR_CD5"
                    tmpDef.KeyNm_SQL = "ISNULL(SKB5.SIRSK_BNR_NM, ' ') AS SIRSK_BNR_NM5"
                    tmpDef.Sort_SQL = "SKB5.SIRSK_BNR_CD"
                    tmpDef.KeyCd_FieldNm = "SIRSK_BNR_CD5"
                    tmpDef.KeyNm_FieldNm = "SIRSK_BNR_NM5"
                Case "伝票タイプ"
                    tmpDef.KeyCd_SQL = "H.SIR_DEN_TYPE_FL"
                    ' Type 1 maps to '輸入経費', type 2 maps to '輸出経費', and any other value maps to
                    ' '通常仕入'.
                    tmpDef.KeyNm_SQL = "(CASE H.SIR_DEN_TYPE_FL WHEN " & 1 & " THEN '輸入経費'" &
                                        " WHEN " & 2 & " THEN '輸出経費'" &
                                        " ELSE '通常仕入' END) AS SIR_DEN_TYPE_FL_NM"
                    tmpDef.Sort_SQL = "H.SIR_DEN_TYPE_FL"
                    tmpDef.KeyCd_FieldNm = "SIR_DEN_TYPE_FL"
                    tmpDef.KeyNm_FieldNm = "SIR_DEN_TYPE_FL_NM"
                Case "税区分"
                    tmpDef.KeyCd_SQL = "B.KAZEI_CD"
                    tmpDef.KeyNm_SQL = "ISNULL(KZ.KAZEI_RM, ' ') AS KAZEI_RM"
                    tmpDef.Sort_SQL = "B.KAZEI_CD"
                    tmpDef.KeyCd_FieldNm = "KAZEI_CD"
                    tmpDef.KeyNm_FieldNm = "KAZEI_RM"
                Case "税率"
                    tmpDef.KeyCd_SQL = "B.ZEIRIT"
                    tmpDef.KeyNm_SQL = ""
                    tmpDef.Sort_SQL = "B.ZEIRIT"
                    tmpDef.KeyCd_FieldNm = "ZEIRIT"
                    tmpDef.KeyNm_FieldNm = "ZEIRIT"
            End Select

            ' The definition is added even when no Case matched, which keeps exactly three entries
            ' in the list.
            PO_sortDefList.Add(tmpDef)
        Next

    End Sub

#End Region

#Region "Event"
#End Region

End Module
