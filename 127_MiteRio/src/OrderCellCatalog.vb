' Builds and runs one SELECT that loads order header and order line rows into a DataSet, driven by
' the shared condition object m_Joken. GetData decides whether remaining-quantity figures are
' needed and trims trailing blank display positions. When those figures are needed, it prepares
' the shipment work table first. It then gathers the columns from fixed items, the two display
' rows and the sort keys. SetSortDef turns the three chosen key names into SQL fragments and
' result field names, and GetData reads them by position. GetData also writes the resolved key
' field names back into m_Joken.
Option Explicit On

Partial Module OrderCellCatalog

    ''' <summary>
    ''' Returns 0 on success and -255 otherwise. Ret starts at -255 and is set to 0 only after the
    ''' query succeeds, so every GoTo PROC_EXIT and the Catch path return -255 with PO_ErrMsg
    ''' filled.
    ''' </summary>
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim sbSQL As New System.Text.StringBuilder
        Dim Ret As Integer = -255
        Dim alSortDef As New List(Of MeisaiSortDef)

        Dim alCol As New List(Of String)

        Try
            '開始処理
            PO_ErrMsg = ""
            ' The flag is reset on every call so an earlier run does not carry over. It becomes
            ' True when the delivery state is Zan, or when either display row holds an item whose
            ' ItemId is 受注残数 or 受注残額.
            m_Joken.NeedZanSyukei = False
            Dim lp As Integer
            If m_Joken.NouhinState = enmJokenNouhin.Zan Then
                m_Joken.NeedZanSyukei = True
            Else
                'フィールド設定1
                For lp = 0 To m_Joken.Hyoji_1.Count - 1
                    If m_Joken.Hyoji_1(lp).ItemId = "受注残数" OrElse m_Joken.Hyoji_1(lp).ItemId = "受注残額" Then
                        m_Joken.NeedZanSyukei = True
                        Exit For
                    End If
                Next
                'フィールド設定2
                If Not m_Joken.NeedZanSyukei Then
                    ' The second row is scanned only when the first row did not already set the
                    ' flag.
                    For lp = 0 To m_Joken.Hyoji_2.Count - 1
                        If m_Joken.Hyoji_2(lp).ItemId = "受注残数" OrElse m_Joken.Hyoji_2(lp).ItemId = "受注残額" Then
                            m_Joken.NeedZanSyukei = True
                            Exit For
                        End If
                    Next
                End If
            End If
            'フィールド設定を行数分繰り返し、空白の行をフィールド設定から削除
            With m_Joken
                ' Walks backward from the last position and removes trailing blank positions,
                ' stopping at the first non-blank one. Going backward keeps the remaining indexes
                ' valid after RemoveAt. For example, Hyoji_1 names "A","","" with LineCount 1 lose
                ' indexes 2 and 1, leaving "A". Blank positions in the middle stay.
                For lp = .Hyoji_1.Count - 1 To 0 Step -1
                    If .LineCount = 1 Then
                        'フィールド設定１行のとき
                        If .Hyoji_1(lp).JapaneseName <> "" Then Exit For
                        .Hyoji_1.RemoveAt(lp)
                        ' In one-line mode the whole second row is emptied as soon as any trailing
                        ' position is removed.
                        .Hyoji_2.Clear()
                    Else
                        '２行のとき
                        If .Hyoji_1(lp).JapaneseName <> "" Or .Hyoji_2(lp).JapaneseName <> "" Then Exit For
                        .Hyoji_1.RemoveAt(lp)
                        .Hyoji_2.RemoveAt(lp)
                    End If
                Next
            End With

            If m_Joken.NeedZanSyukei Then
                ' The shipment work table is built only when remaining figures are needed. A
                ' negative result skips the query and returns -255.
                If MakeWkTbl_Syukka(PO_ErrMsg) < 0 Then GoTo PROC_EXIT
            End If

            '明細データ取得
            SetSortDef(alSortDef)
            alCol.Add("B.JUR")
            alCol.Add("B.SUR")
            ' With ZeiKomi, KIN is the stored B.KIN when the header TAX_PROC_FL is 2, and
            ' ZEIOFF+IKKATUZEI otherwise. Without it, KIN is ZEIOFF. Both branches use the alias
            ' KIN, so the result column name never changes.
            If m_Joken.ZeiKomi Then
                alCol.Add("CASE H.TAX_PROC_FL WHEN 2 THEN B.KIN ELSE (B.ZEIOFF+B.IKKATUZEI) END AS KIN")
            Else
                alCol.Add("(B.ZEIOFF) AS KIN")
            End If
            alCol.Add("B.GEN_ZEIOFF")
            ' The margin always uses the tax-excluded amount, whatever ZeiKomi says. For example,
            ' ZEIOFF 1000 and GEN_ZEIOFF 700 give ARARI 300.
            alCol.Add("(B.ZEIOFF - B.GEN_ZEIOFF) AS ARARI")

            alCol.Add("B.GAI_KIN")
            ' Lines whose HIN_CD is 'ZEIKIN' return an empty string in place of the unit-price
            ' flags.
            alCol.Add("(CASE B.HIN_CD  WHEN 'ZEIKIN' THEN ''  ELSE   B.TANKA_FL END ) AS TANKA_FL")
            alCol.Add("(CASE B.HIN_CD  WHEN 'ZEIKIN' THEN ''  ELSE   B.G_TANKA_FL END ) AS G_TANKA_FL")
            If m_Joken.NeedZanSyukei Then
                ' ZAN_SUR is the ordered quantity minus the shipped URI_SUR, with a missing SYUKKA
                ' match counted as 0. For example, SUR 10 and URI_SUR 4 give 6, and ZAN_KIN is
                ' then 6 * TANKA. These columns read the SYUKKA alias, so they are added only on
                ' the path that ran MakeWkTbl_Syukka.
                alCol.Add("(B.SUR - ISNULL(SYUKKA.URI_SUR, 0)) AS ZAN_SUR")
                alCol.Add("((B.SUR - ISNULL(SYUKKA.URI_SUR, 0)) * B.TANKA) AS ZAN_KIN")
            End If
            'フィールド設定分
            Dim strCol As String
            ' Duplicates are found by exact string match after Trim. The same expression written
            ' with other spacing or another alias is added again.
            For lp = 0 To m_Joken.Hyoji_1.Count - 1
                strCol = m_Joken.Hyoji_1(lp).fieldSQL.Trim
                If strCol <> "" Then
                    If alCol.IndexOf(strCol) < 0 Then alCol.Add(strCol)
                End If
            Next
            For lp = 0 To m_Joken.Hyoji_2.Count - 1
                strCol = m_Joken.Hyoji_2(lp).fieldSQL.Trim
                If strCol <> "" Then
                    If alCol.IndexOf(strCol) < 0 Then alCol.Add(strCol)
                End If
            Next
            'キー項目分
            For lp = 0 To alSortDef.Count - 1
                strCol = alSortDef(lp).KeyCd_SQL.Trim
                If strCol.Trim = "" Then
                    'キー項目−空欄
                Else
                    If alCol.IndexOf(strCol) < 0 Then alCol.Add(strCol)
                End If
                strCol = alSortDef(lp).KeyNm_SQL.Trim
                If strCol = "" Then
                    'キー項目名−空欄
                Else
                    If alCol.IndexOf(strCol) < 0 Then alCol.Add(strCol)
                End If
            Next

            '明細データ抽出
            'SELECT句
            sbSQL.AppendLine("SELECT ")
            ' These two header columns always come first, so every later column can be written
            ' with a leading comma.
            sbSQL.AppendLine(" H.JDATA_NO, H.JYU_NO ")
            'フィールド設定及びキー項目分
            For lp = 0 To alCol.Count - 1
                sbSQL.AppendLine(" ," & alCol(lp))
            Next
            sbSQL.AppendLine("FROM ")
            sbSQL.Append(MakeJoinTblSQL)
            '条件句
            sbSQL.Append("WHERE " & MakeJokenSQL)
            ' Single quotes in the company code are doubled before it is placed inside the SQL
            ' literal.
            sbSQL.AppendLine(" H.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            'ソート順句
            sbSQL.Append("ORDER BY ")
            ' Key numbers 1 to 3 map to alSortDef entries 0 to 2. A blank key clears its stored
            ' field names and adds nothing to the ORDER BY.
            For lp = 1 To 3
                If m_Joken.Key(lp) = "" Then
                    m_Joken.ColNm_Key(lp) = ""
                    m_Joken.ColNm_KeyRm(lp) = ""
                Else
                    If lp <> 1 Then
                        sbSQL.Append(", ")
                    End If
                    sbSQL.Append(alSortDef(lp - 1).Sort_SQL & " ASC ")
                    ' These trimmed field names tell readers of m_Joken which result columns hold
                    ' each key's code and name.
                    m_Joken.ColNm_Key(lp) = alSortDef(lp - 1).KeyCd_FieldNm.Trim
                    m_Joken.ColNm_KeyRm(lp) = alSortDef(lp - 1).KeyNm_FieldNm.Trim
                    m_Joken.ColNm_KeyIsDate(lp) = alSortDef(lp - 1).isDate
                End If
            Next
            ' JDATA_NO and LINE_NO break ties, so rows with equal keys come back in a fixed order.
            sbSQL.AppendLine(", H.JDATA_NO ASC, B.LINE_NO ASC ")

            'データ抽出
            If FK01.gcnnMain.ExecuteAdapter(sbSQL.ToString, PO_ds, "") < 0 Then
                ' A negative result from ExecuteAdapter is reported with a fixed message, and -255
                ' is returned.
                PO_ErrMsg = "受注データの読み込みに失敗しました"
                GoTo PROC_EXIT
            End If

            '終了処理
            Ret = 0

        Catch ex As Exception
            '予期しないエラーが発生した時の処理
            Dim st As New StackTrace()
            ' The StackTrace is created inside GetData, so frame 0 is GetData itself. The message
            ' is the exception text, a blank line, then the declaring type and the method name.
            ' Ret stays -255.
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.CrLf _
                    + ControlChars.CrLf + sf.GetMethod.ReflectedType.ToString + ControlChars.CrLf + sf.GetMethod.Name
        End Try
PROC_EXIT:
        Return Ret
    End Function

    'ソート定義設定
    Public Sub SetSortDef(ByRef PO_sortDefList As List(Of MeisaiSortDef))
        For li As Integer = 1 To 3
            Dim wkDef As New MeisaiSortDef
            wkDef.Initialize()
            ' Matching is exact text, and Select Case takes the first matching case. The
            ' FK01.gstrHIN_BNR1 to 6 values are tested only after the fixed labels above them, so
            ' a value equal to an earlier label never reaches its own case.
            Select Case m_Joken.Key(li)
                Case "受注日"
                    wkDef.KeyCd_SQL = "H.DEN_YMD"
                    wkDef.KeyNm_SQL = ""
                    wkDef.Sort_SQL = "H.DEN_YMD"

                    wkDef.KeyCd_FieldNm = "DEN_YMD"
                    wkDef.KeyNm_FieldNm = "DEN_YMD"
                    wkDef.isDate = True
                Case "納期"
                    wkDef.KeyCd_SQL = "H.NOUKI_YMD"
                    wkDef.KeyNm_SQL = ""
                    wkDef.Sort_SQL = "H.NOUKI_YMD"

                    wkDef.KeyCd_FieldNm = "NOUKI_YMD"
                    wkDef.KeyNm_FieldNm = "NOUKI_YMD"
                    wkDef.isDate = True
                Case "明細納期"
                    ' The line-level delivery date is aliased MEI_NOUKI_YMD so it does not clash
                    ' with the header NOUKI_YMD.
                    wkDef.KeyCd_SQL = "B.NOUKI_YMD AS MEI_NOUKI_YMD"
                    wkDef.KeyNm_SQL = ""
                    wkDef.Sort_SQL = "B.NOUKI_YMD"

                    wkDef.KeyCd_FieldNm = "MEI_NOUKI_YMD"
                    wkDef.KeyNm_FieldNm = "MEI_NOUKI_YMD"
                    wkDef.isDate = True
                Case "得意先"
                    wkDef.KeyCd_SQL = "H.TOKSK_CD"
                    ' Names from master joins are wrapped in ISNULL with a single space, so a
                    ' missing master row gives ' ' and not NULL.
                    wkDef.KeyNm_SQL = "ISNULL(TK.TOKSK_RM, ' ') AS TOKSK_RM"
                    wkDef.Sort_SQL = "H.TOKSK_CD"

                    wkDef.KeyCd_FieldNm = "TOKSK_CD"
                    wkDef.KeyNm_FieldNm = "TOKSK_RM"
                Case "倉庫"
                    wkDef.KeyCd_SQL = "B.SOUKO_CD"
                    wkDef.KeyNm_SQL = "ISNULL(SO.SOUKO_RM, ' ') AS SOUKO_RM "
                    wkDef.Sort_SQL = "B.SOUKO_CD"

                    wkDef.KeyCd_FieldNm = "SOUKO_CD"
                    wkDef.KeyNm_FieldNm = "SOUKO_RM"
                Case "商品"
                    wkDef.KeyCd_SQL = "B.HIN_CD"
                    wkDef.KeyNm_SQL = "ISNULL(HN.HIN_RM, ' ') AS HIN_RM "
                    wkDef.Sort_SQL = "B.HIN_CD"

                    wkDef.KeyCd_FieldNm = "HIN_CD"
                    wkDef.KeyNm_FieldNm = "HIN_RM"
                Case "納入先"
                    wkDef.KeyCd_SQL = "H.NOUNYU_CD"
                    wkDef.KeyNm_SQL = "ISNULL(NN.NOUNYU_RM, ' ') AS NOUNYU_RM"
                    wkDef.Sort_SQL = "H.NOUNYU_CD"

                    wkDef.KeyCd_FieldNm = "NOUNYU_CD"
                    wkDef.KeyNm_FieldNm = "NOUNYU_RM"
                Case "受注No"
                    wkDef.KeyCd_SQL = "H.JYU_NO"
                    wkDef.KeyNm_SQL = ""
                    wkDef.Sort_SQL = "H.JYU_NO"

                    wkDef.KeyCd_FieldNm = "JYU_NO"
                    wkDef.KeyNm_FieldNm = "JYU_NO"
                Case "担当者"
                    wkDef.KeyCd_SQL = "H.TAN_CD"
                    wkDef.KeyNm_SQL = "ISNULL(TN.TAN_RM, ' ') AS TAN_RM"
                    wkDef.Sort_SQL = "H.TAN_CD"

                    wkDef.KeyCd_FieldNm = "TAN_CD"
                    wkDef.KeyNm_FieldNm = "TAN_RM"
                Case "国内/海外"
                    wkDef.KeyCd_SQL = "TK.GAIKOKU_FL"
                    ' A GAIKOKU_FL of 1 shows 海外. Any other value, NULL included, falls to the
                    ' ELSE branch and shows 国内.
                    wkDef.KeyNm_SQL = "(CASE TK.GAIKOKU_FL WHEN 1 THEN '海外' ELSE '国内' END) AS GAIKOKU_FL_NM"
                    wkDef.Sort_SQL = "TK.GAIKOKU_FL"

                    wkDef.KeyCd_FieldNm = "GAIKOKU_FL"
                    wkDef.KeyNm_FieldNm = "GAIKOKU_FL_NM"
                Case "通貨"
                    wkDef.KeyCd_SQL = "H.TUKA_CD"
                    wkDef.KeyNm_SQL = ""
                    wkDef.Sort_SQL = "H.TUKA_CD"

                    wkDef.KeyCd_FieldNm = "TUKA_CD"
                    wkDef.KeyNm_FieldNm = "TUKA_CD"
                Case "LotNo"
                    wkDef.KeyCd_SQL = "B.LOT_NO"
                    wkDef.KeyNm_SQL = ""
                    wkDef.Sort_SQL = "B.LOT_NO"

                    wkDef.KeyCd_FieldNm = "LOT_NO"
                    wkDef.KeyNm_FieldNm = "LOT_NO"
                Case "Lot連番"
                    wkDef.KeyCd_SQL = "B.LOT_RENBAN"
                    wkDef.KeyNm_SQL = ""
                    wkDef.Sort_SQL = "B.LOT_RENBAN"

                    wkDef.KeyCd_FieldNm = "LOT_RENBAN"
                    wkDef.KeyNm_FieldNm = "LOT_RENBAN"
                Case "商品カナ名"
                    ' The select list replaces NULL kana with ' ', but the sort uses the raw
                    ' HN.HIN_KM. Rows with no kana are therefore placed by the database's NULL
                    ' ordering.
                    wkDef.KeyCd_SQL = "ISNULL(HN.HIN_KM, ' ') AS HIN_KM"
                    wkDef.KeyNm_SQL = ""
                    wkDef.Sort_SQL = "HN.HIN_KM"

                    wkDef.KeyCd_FieldNm = "HIN_KM"
                    wkDef.KeyNm_FieldNm = "HIN_KM"
                Case FK01.gstrHIN_BNR1
                    wkDef.KeyCd_SQL = "ISNULL(HNB1.HIN_BNR_CD, ' ') AS HIN_BNR_CD1"
                    wkDef.KeyNm_SQL = "ISNULL(HNB1.HIN_BNR_NM, ' ') AS HIN_BNR_NM1"
                    wkDef.Sort_SQL = "HNB1.HIN_BNR_CD"

                    wkDef.KeyCd_FieldNm = "HIN_BNR_CD1"
                    wkDef.KeyNm_FieldNm = "HIN_BNR_NM1"
                Case FK01.gstrHIN_BNR2
                    wkDef.KeyCd_SQL = "ISNULL(HNB2.HIN_BNR_CD, ' ') AS HIN_BNR_CD2"
                    wkDef.KeyNm_SQL = "ISNULL(HNB2.HIN_BNR_NM, ' ') AS HIN_BNR_NM2"
                    wkDef.Sort_SQL = "HNB2.HIN_BNR_CD"

                    wkDef.KeyCd_FieldNm = "HIN_BNR_CD2"
                    wkDef.KeyNm_FieldNm = "HIN_BNR_NM2"
                Case FK01.gstrHIN_BNR3
                    wkDef.KeyCd_SQL = "ISNULL(HNB3.HIN_BNR_CD, ' ') AS HIN_BNR_CD3"
                    wkDef.KeyNm_SQL = "ISNULL(HNB3.HIN_BNR_NM, ' ') AS HIN_BNR_NM3"
                    wkDef.Sort_SQL = "HNB3.HIN_BNR_CD"

                    wkDef.KeyCd_FieldNm = "HIN_BNR_CD3"
                    wkDef.KeyNm_FieldNm = "HIN_BNR_NM3"
                Case FK01.gstrHIN_BNR4
                    wkDef.KeyCd_SQL = "ISNULL(HNB4.HIN_BNR_CD, ' ') AS HIN_BNR_CD4"
                    wkDef.KeyNm_SQL = "ISNULL(HNB4.HIN_BNR_NM, ' ') AS HIN_BNR_NM4"
                    wkDef.Sort_SQL = "HNB4.HIN_BNR_CD"

                    wkDef.KeyCd_FieldNm = "HIN_BNR_CD4"
                    wkDef.KeyNm_FieldNm = "HIN_BNR_NM4"
                Case FK01.gstrHIN_BNR5
                    wkDef.KeyCd_SQL = "ISNULL(HNB5.HIN_BNR_CD, ' ') AS HIN_BNR_CD5"
                    wkDef.KeyNm_SQL = "ISNULL(HNB5.HIN_BNR_NM, ' ') AS HIN_BNR_NM5"
                    wkDef.Sort_SQL = "HNB5.HIN_BNR_CD"

                    wkDef.KeyCd_FieldNm = "HIN_BNR_CD5"
                    wkDef.KeyNm_FieldNm = "HIN_BNR_NM5"
                Case FK01.gstrHIN_BNR6
                    wkDef.KeyCd_SQL = "ISNULL(HNB6.HIN_BNR_CD, ' ') AS HIN_BNR_CD6"
                    wkDef.KeyNm_SQL = "ISNULL(HNB6.HIN_BNR_NM, ' ') AS HIN_BNR_NM6"
                    wkDef.Sort_SQL = "HNB6.HIN_BNR_CD"

                    wkDef.KeyCd_FieldNm = "HIN_BNR_CD6"
                    wkDef.KeyNm_FieldNm = "HIN_BNR_NM6"
                Case "得意先分類１"
                    wkDef.KeyCd_SQL = "ISNULL(TKB1.TOKSK_BNR_CD, ' ') AS TOKSK_BNR_CD1"
                    wkDef.KeyNm_SQL = "ISNULL(TKB1.TOKSK_BNR_NM, ' ') AS TOKSK_BNR_NM1"
                    wkDef.Sort_SQL = "TKB1.TOKSK_BNR_CD"

                    wkDef.KeyCd_FieldNm = "TOKSK_BNR_CD1"
                    wkDef.KeyNm_FieldNm = "TOKSK_BNR_NM1"
                Case "得意先分類２"
                    wkDef.KeyCd_SQL = "ISNULL(TKB2.TOKSK_BNR_CD, ' ') AS TOKSK_BNR_CD2"
                    wkDef.KeyNm_SQL = "ISNULL(TKB2.TOKSK_BNR_NM, ' ') AS TOKSK_BNR_NM2"
                    wkDef.Sort_SQL = "TKB2.TOKSK_BNR_CD"

                    wkDef.KeyCd_FieldNm = "TOKSK_BNR_CD2"
                    wkDef.KeyNm_FieldNm = "TOKSK_BNR_NM2"
                Case "得意先分類３"
                    wkDef.KeyCd_SQL = "ISNULL(TKB3.TOKSK_BNR_CD, ' ') AS TOKSK_BNR_CD3"
                    wkDef.KeyNm_SQL = "ISNULL(TKB3.TOKSK_BNR_NM, ' ') AS TOKSK_BNR_NM3"
                    wkDef.Sort_SQL = "TKB3.TOKSK_BNR_CD"

                    wkDef.KeyCd_FieldNm = "TOKSK_BNR_CD3"
                    wkDef.KeyNm_FieldNm = "TOKSK_BNR_NM3"
                Case "得意先分類４"
                    wkDef.KeyCd_SQL = "ISNULL(TKB4.TOKSK_BNR_CD, ' ') AS TOKSK_BNR_CD4"
                    wkDef.KeyNm_SQL = "ISNULL(TKB4.TOKSK_BNR_NM, ' ') AS TOKSK_BNR_NM4"
                    wkDef.Sort_SQL = "TKB4.TOKSK_BNR_CD"

                    wkDef.KeyCd_FieldNm = "TOKSK_BNR_CD4"
                    wkDef.KeyNm_FieldNm = "TOKSK_BNR_NM4"
                Case "得意先分類５"
                    wkDef.KeyCd_SQL = "ISNULL(TKB5.TOKSK_BNR_CD, ' ') AS TOKSK_BNR_CD5"
                    wkDef.KeyNm_SQL = "ISNULL(TKB5.TOKSK_BNR_NM, ' ') AS TOKSK_BNR_NM5"
                    wkDef.Sort_SQL = "TKB5.TOKSK_BNR_CD"

                    wkDef.KeyCd_FieldNm = "TOKSK_BNR_CD5"
                    wkDef.KeyNm_FieldNm = "TOKSK_BNR_NM5"
                Case "税区分"
                    wkDef.KeyCd_SQL = "B.KAZEI_CD"
                    wkDef.KeyNm_SQL = "ISNULL(KZ.KAZEI_RM, ' ') AS KAZEI_RM "
                    wkDef.Sort_SQL = "B.KAZEI_CD"

                    wkDef.KeyCd_FieldNm = "KAZEI_CD"
                    wkDef.KeyNm_FieldNm = "KAZEI_RM"
                Case "税率"
                    wkDef.KeyCd_SQL = "B.ZEIRIT"
                    wkDef.KeyNm_SQL = ""
                    wkDef.Sort_SQL = "B.ZEIRIT"

                    wkDef.KeyCd_FieldNm = "ZEIRIT"
                    wkDef.KeyNm_FieldNm = "ZEIRIT"
            End Select

            ' The entry is added even when no case matched, so position li - 1 always belongs to
            ' key li.
            PO_sortDefList.Add(wkDef)
        Next
    End Sub


End Module
