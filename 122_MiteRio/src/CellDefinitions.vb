' Builds and runs the single SELECT that loads order header and detail rows into a DataSet, driven
' by the shared condition object m_Joken. GetData first decides from m_Joken whether outstanding
' quantities are needed. If they are, it prepares the receipt work table through MakeWkTbl_Nyuuka
' before building the query that reads it. SetSortDef turns the three sort-key labels in
' m_Joken.Key into SQL fragments and result column names, which GetData uses for both the SELECT
' list and the ORDER BY. GetData also writes back into m_Joken the trimmed display lists and the
' per-key column names and date flags.
Option Strict Off
Option Explicit On

Imports VBReport.Viewer
Imports VBReport.CellReport
Imports System.Text
Imports VBReport.Engine
Imports VBReport.Printing
Imports System.Collections.Generic

Partial Module CellDefinitions
    ''' <summary>データ取得</summary>
    ''' <returns>0:成功,-255:失敗,</returns>
    Public Function GetData(ByRef PO_ds As System.Data.DataSet, _
                            ByRef PO_ErrMsg As String) As Integer
        Dim SQL As New StringBuilder()

        ' Stays -255 on every early exit and on any exception; only the last statement of the Try
        ' sets 0.
        Dim RtnVal As Integer = -255
        Dim i As Integer
        Dim j As Integer
        Dim sortDefs As New List(Of MeisaiSortDef)
        Dim SelectColumnList As New List(Of String)

        Try
            PO_ErrMsg = ""


            ' -----------------------------------------------------------------
            ' 残が必要かどうかの設定
            ' -----------------------------------------------------------------
            m_Joken.NeedZanSyukei = False

            ' 調達済を含まない場合は、必ず残が必要
            If m_Joken.NouhinState = enmJokenNouhin.Zan Then
                m_Joken.NeedZanSyukei = True
            Else
                ' 項目指定に「発注残」が１つでもある場合には、残が必要
                For i = 0 To m_Joken.Hyoji_1.Count - 1
                    ' Matching is on ID, not on the displayed name, and the first hit ends the
                    ' scan; Hyoji_2 is scanned only when Hyoji_1 had no match.
                    If m_Joken.Hyoji_1(i).ID = "発注残" Then
                        m_Joken.NeedZanSyukei = True
                        Exit For
                    End If
                Next i

                If Not m_Joken.NeedZanSyukei Then
                    For i = 0 To m_Joken.Hyoji_2.Count - 1
                        If m_Joken.Hyoji_2(i).ID = "発注残" Then
                            m_Joken.NeedZanSyukei = True
                            Exit For
                        End If
                    Next i
                End If
            End If

            ' -----------------------------------------------------------------
            ' 項目指定が空の場合の対応
            ' -----------------------------------------------------------------
            ' 項目指定が空の場合、行数で何行目が空かをチェックして、それぞれも空だったらその行を削除する
            If m_Joken.Hyoji_1.Count > 0 Then
                ' Trailing blank items are removed from the end until the first filled one, so
                ' blanks between filled items are kept. Example with two lines: Hyoji_1 names
                ' A,"",B,"" and Hyoji_2 names X,"","","". Index 3 is blank in both and is removed;
                ' index 2 has B, so the loop stops with three items left.
                For i = m_Joken.Hyoji_1.Count - 1 To 0 Step -1
                    ' In one-line mode only Hyoji_1 names decide, and each removal clears Hyoji_2
                    ' entirely, so after any trim in this mode the second list is empty.
                    If m_Joken.LineCount = 1 Then
                        '１行の場合、ID_1が空の場合、その項目を削除する
                        If m_Joken.Hyoji_1(i).JpnNm = "" Then
                            m_Joken.Hyoji_1.RemoveAt(i)
                            m_Joken.Hyoji_2.Clear()
                        Else
                            Exit For
                        End If
                    Else
                        'それぞれが空の場合のみ、その項目を削除しループする
                        If m_Joken.Hyoji_1(i).JpnNm = "" _
                        And m_Joken.Hyoji_2(i).JpnNm = "" Then
                            m_Joken.Hyoji_1.RemoveAt(i)
                            m_Joken.Hyoji_2.RemoveAt(i)
                            'ループ継続
                        Else
                            Exit For
                        End If
                    End If
                Next i
            End If

            ' -----------------------------------------------------------------
            ' 残の算出のために、入荷のワークテーブルを生成する
            ' -----------------------------------------------------------------
            If m_Joken.NeedZanSyukei Then
                ' Must run before the query, because the ZAN_ columns below read NYUUKA.SIR_SUR. A
                ' negative return skips the query and leaves RtnVal at -255.
                If MakeWkTbl_Nyuuka(PO_ErrMsg) < 0 Then
                    Exit Try
                End If
            End If


            ' -----------------------------------------------------------------
            ' ソートに必要な項目一覧を生成する
            ' -----------------------------------------------------------------
            SetSortDef(sortDefs)

            ' -----------------------------------------------------------------
            ' Selectする列一覧を生成する
            ' -----------------------------------------------------------------
            ' 固定必須項目
            SelectColumnList.Add("B.JUR")
            SelectColumnList.Add("B.SUR")

            If m_Joken.ZeiKomi Then
                ' Tax-inclusive amount: rows whose header TAX_PROC_FL is 2 use B.KIN as stored.
                ' Other rows add the bulk tax to the tax-exclusive amount, e.g. ZEIOFF 1000 +
                ' IKKATUZEI 100 gives KIN 1100. Without the inclusive option only ZEIOFF is used.
                SelectColumnList.Add("CASE H.TAX_PROC_FL WHEN " & 2 & " THEN B.KIN ELSE (B.ZEIOFF+B.IKKATUZEI) END AS KIN")
            Else
                SelectColumnList.Add("(B.ZEIOFF) AS KIN")
            End If
            SelectColumnList.Add("B.GAI_KIN")
            ' 税金行の明細の単価は非表示にする
            SelectColumnList.Add("(CASE B.HIN_CD " & _
                   " WHEN 'ZEIKIN' THEN '' " & _
                   " ELSE   B.G_TANKA_FL END ) AS G_TANKA_FL")
            If m_Joken.NeedZanSyukei Then
                ' Outstanding quantity is ordered minus received, with no receipt counting as 0.
                ' Example: SUR 10, SIR_SUR 4 gives ZAN_SUR 6, and with TANKA 250, ZAN_KIN 1500.
                SelectColumnList.Add("(B.SUR - ISNULL(NYUUKA.SIR_SUR, 0)) AS ZAN_SUR")
                SelectColumnList.Add("((B.SUR - ISNULL(NYUUKA.SIR_SUR, 0)) * B.TANKA) AS ZAN_KIN")
            End If

            '印字欄項目
            For i = 0 To m_Joken.Hyoji_1.Count - 1
                ' Each display item adds its trimmed SQL once; blank entries add nothing.
                ' Duplicates are found by exact text, so the same expression written two ways
                ' would be selected twice.
                Dim fld As String = m_Joken.Hyoji_1(i).fieldSQL.Trim
                If fld <> "" Then
                    If SelectColumnList.IndexOf(fld) < 0 Then
                        SelectColumnList.Add(fld)
                    End If
                End If
            Next

            For i = 0 To m_Joken.Hyoji_2.Count - 1
                Dim fld As String = m_Joken.Hyoji_2(i).fieldSQL.Trim
                If fld <> "" Then
                    If SelectColumnList.IndexOf(fld) < 0 Then
                        SelectColumnList.Add(fld)
                    End If
                End If
            Next

            ' Sort keys add their code and name expressions, aliased where needed, so the result
            ' contains the columns named by KeyCd_FieldNm and KeyNm_FieldNm. Text already present
            ' from the fixed or display columns is not repeated.
            For i = 0 To sortDefs.Count - 1
                ' key項目
                Dim fld As String = sortDefs(i).KeyCd_SQL.Trim
                If fld.Trim <> "" Then
                    If SelectColumnList.IndexOf(fld) < 0 Then
                        SelectColumnList.Add(fld)
                    End If
                End If

                fld = sortDefs(i).KeyNm_SQL.Trim
                If fld <> "" Then
                    If SelectColumnList.IndexOf(fld) < 0 Then
                        SelectColumnList.Add(fld)
                    End If
                End If
            Next

            ' -----------------------------------------------------------------
            ' メインSQL生成
            ' -----------------------------------------------------------------
            SQL.AppendLine("SELECT ")
            SQL.AppendLine(" H.HDATA_NO, H.HTU_NO ")
            '項目部分
            For i = 0 To SelectColumnList.Count - 1
                ' H.HDATA_NO and H.HTU_NO open the list, so every collected column is written with
                ' a leading comma.
                SQL.AppendLine(" ," & SelectColumnList(i))
            Next i
            'FROM部分
            SQL.AppendLine("FROM ")
            ' The join text must define every alias the column expressions use, such as H, B, SK,
            ' HN and, when outstanding amounts are selected, NYUUKA.
            SQL.Append(MakeJoinTblSQL())
            'Where部分
            SQL.Append("WHERE " & MakeJokenSQL())
            ' The company predicate is appended straight after MakeJokenSQL's text with no
            ' connector, so that text must be empty or end with one such as AND. Single quotes in
            ' the company code are doubled to keep the literal intact.
            SQL.AppendLine(" H.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            'ORDER部分
            SQL.Append("ORDER BY ")
            ' Key(j) pairs with sortDefs(j - 1) because SetSortDef appends exactly one entry per
            ' key, in order 1 to 3. Example: keys 仕入先, "", 商品 give ORDER BY H.SIRSK_CD ASC ,
            ' B.HIN_CD ASC followed by the fixed tie-breakers.
            For j = 1 To 3
                If m_Joken.Key(j) = "" Then
                    ' Unused keys get empty column names, so names left in the shared m_Joken by
                    ' an earlier call are not reused.
                    m_Joken.ColNm_Key(j) = ""   'セルに入れるデータを格納する配列
                    m_Joken.ColNm_KeyRm(j) = ""   'セルに入れるデータを格納する配列
                Else
                    If j <> 1 Then SQL.Append(", ")
                    ' Sort_SQL is the bare expression without the AS alias used in the SELECT
                    ' list.
                    SQL.Append(sortDefs(j - 1).Sort_SQL & " ASC ")
                    ' These are the DataSet column names that hold each key's code and name, and
                    ' whether the key is a date.
                    m_Joken.ColNm_Key(j) = sortDefs(j - 1).KeyCd_FieldNm.Trim
                    m_Joken.ColNm_KeyRm(j) = sortDefs(j - 1).KeyNm_FieldNm.Trim
                    m_Joken.ColNm_KeyIsDate(j) = sortDefs(j - 1).isDate
                End If
            Next j
            ' Header number, then detail line number, make the order complete within equal keys,
            ' so the details of one order stay together in line order.
            SQL.AppendLine(", H.HDATA_NO ASC, B.LINE_NO ASC ")

            ' A negative return from ExecuteAdapter means the load failed; the message is set here
            ' and RtnVal stays -255.
            If gcnnMain.ExecuteAdapter(SQL.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "発注データの読み込みに失敗しました"
                Exit Try
            End If
            RtnVal = 0

        Catch ex As Exception
            ' Frame 0 of a trace taken here is this method itself, so the message ends with this
            ' module's type and the method name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            Exit Try
        End Try

        Return RtnVal
    End Function


    ''' <summary>データソート対象項目一覧を返す</summary>
    Public Sub SetSortDef(ByRef PO_sortDefList As List(Of MeisaiSortDef))
        Dim sortDef As MeisaiSortDef
        Dim tmpStr As String

        ' One entry is appended for each of keys 1 to 3, set or not, so entry n - 1 always belongs
        ' to Key(n). The list is not cleared first, so callers pass an empty one, as GetData does.
        For i As Integer = 1 To 3
            sortDef = New MeisaiSortDef
            ' A label matching no branch, including an empty key, leaves the entry as Initialize
            ' set it.
            sortDef.Initialize()

            tmpStr = m_Joken.Key(i)
            ' For each label, KeyCd_SQL and KeyNm_SQL are SELECT expressions and Sort_SQL is the
            ' plain expression for ORDER BY. The FieldNm pair names the result columns; keys with
            ' no separate name reuse the code column as their name.
            If tmpStr = "発注日" Then
                sortDef.KeyCd_SQL = "H.DEN_YMD"
                sortDef.KeyNm_SQL = ""
                sortDef.Sort_SQL = "H.DEN_YMD"
                sortDef.KeyCd_FieldNm = "DEN_YMD"
                sortDef.KeyNm_FieldNm = "DEN_YMD"
                ' GetData copies this flag into ColNm_KeyIsDate for the key's position.
                sortDef.isDate = True

            ElseIf tmpStr = "納期" Then
                sortDef.KeyCd_SQL = "H.NOUKI_YMD"
                sortDef.KeyNm_SQL = ""
                sortDef.Sort_SQL = "H.NOUKI_YMD"
                sortDef.KeyCd_FieldNm = "NOUKI_YMD"
                sortDef.KeyNm_FieldNm = "NOUKI_YMD"
                sortDef.isDate = True

            ElseIf tmpStr = "明細納期" Then
                ' Aliased so the detail due date does not share the column name NOUKI_YMD with the
                ' header due date.
                sortDef.KeyCd_SQL = "B.NOUKI_YMD AS MEI_NOUKI_YMD"
                sortDef.KeyNm_SQL = ""
                sortDef.Sort_SQL = "B.NOUKI_YMD"
                sortDef.KeyCd_FieldNm = "MEI_NOUKI_YMD"
                sortDef.KeyNm_FieldNm = "MEI_NOUKI_YMD"
                sortDef.isDate = True

            ElseIf tmpStr = "仕入先" Then
                sortDef.KeyCd_SQL = "H.SIRSK_CD"
                ' ISNULL turns a missing name into a single space, so the name column never holds
                ' NULL.
                sortDef.KeyNm_SQL = "ISNULL(SK.SIRSK_RM, ' ') AS SIRSK_RM"
                sortDef.Sort_SQL = "H.SIRSK_CD"
                sortDef.KeyCd_FieldNm = "SIRSK_CD"
                sortDef.KeyNm_FieldNm = "SIRSK_RM"

            ElseIf tmpStr = "倉庫" Then
                sortDef.KeyCd_SQL = "B.SOUKO_CD"
                sortDef.KeyNm_SQL = "ISNULL(SO.SOUKO_RM, ' ') AS SOUKO_RM "
                sortDef.Sort_SQL = "B.SOUKO_CD"
                sortDef.KeyCd_FieldNm = "SOUKO_CD"
                sortDef.KeyNm_FieldNm = "SOUKO_RM"

            ElseIf tmpStr = "商品" Then
                sortDef.KeyCd_SQL = "B.HIN_CD"
                sortDef.KeyNm_SQL = "ISNULL(HN.HIN_RM, ' ') AS HIN_RM "
                sortDef.Sort_SQL = "B.HIN_CD"
                sortDef.KeyCd_FieldNm = "HIN_CD"
                sortDef.KeyNm_FieldNm = "HIN_RM"

            ElseIf tmpStr = "直送先" Then
                sortDef.KeyCd_SQL = "H.CHOKUSO_CD"
                sortDef.KeyNm_SQL = "ISNULL(CS.CHOKUSO_RM, ' ') AS CHOKUSO_RM"
                sortDef.Sort_SQL = "H.CHOKUSO_CD"
                sortDef.KeyCd_FieldNm = "CHOKUSO_CD"
                sortDef.KeyNm_FieldNm = "CHOKUSO_RM"

            ElseIf tmpStr = "発注No" Then
                sortDef.KeyCd_SQL = "H.HTU_NO"
                sortDef.KeyNm_SQL = ""
                sortDef.Sort_SQL = "H.HTU_NO"
                sortDef.KeyCd_FieldNm = "HTU_NO"
                sortDef.KeyNm_FieldNm = "HTU_NO"

            ElseIf tmpStr = "担当者" Then
                sortDef.KeyCd_SQL = "H.TAN_CD"
                sortDef.KeyNm_SQL = "ISNULL(TN.TAN_RM, ' ') AS TAN_RM"
                sortDef.Sort_SQL = "H.TAN_CD"
                sortDef.KeyCd_FieldNm = "TAN_CD"
                sortDef.KeyNm_FieldNm = "TAN_RM"

            ElseIf tmpStr = "国内/海外" Then
                sortDef.KeyCd_SQL = "SK.GAIKOKU_FL"
                ' The name is computed in SQL: a flag of 1 gives 海外, and any other value, NULL
                ' included, gives 国内.
                sortDef.KeyNm_SQL = "(CASE SK.GAIKOKU_FL WHEN " & 1 & " THEN '海外' ELSE '国内' END) AS GAIKOKU_FL_NM"
                sortDef.Sort_SQL = "SK.GAIKOKU_FL"
                sortDef.KeyCd_FieldNm = "GAIKOKU_FL"
                sortDef.KeyNm_FieldNm = "GAIKOKU_FL_NM"

            ElseIf tmpStr = "通貨" Then
                sortDef.KeyCd_SQL = "H.TUKA_CD"
                sortDef.KeyNm_SQL = ""
                sortDef.Sort_SQL = "H.TUKA_CD"
                sortDef.KeyCd_FieldNm = "TUKA_CD"
                sortDef.KeyNm_FieldNm = "TUKA_CD"

            ElseIf tmpStr = "商品カナ名" Then
                ' Here the code column is the kana name itself, so the ISNULL expression goes into
                ' the code slot and there is no separate name.
                sortDef.KeyCd_SQL = "ISNULL(HN.HIN_KM, ' ') AS HIN_KM"
                sortDef.KeyNm_SQL = ""
                sortDef.Sort_SQL = "HN.HIN_KM"
                sortDef.KeyCd_FieldNm = "HIN_KM"
                sortDef.KeyNm_FieldNm = "HIN_KM"

            ElseIf tmpStr = gstrHIN_BNR1 Then
                sortDef.KeyCd_SQL = "ISNULL(HNB1.HIN_BNR_CD, ' ') AS HIN_BNR_CD1"
                sortDef.KeyNm_SQL = "ISNULL(HNB1.HIN_BNR_NM, ' ') AS HIN_BNR_NM1"
                sortDef.Sort_SQL = "HNB1.HIN_BNR_CD"
                sortDef.KeyCd_FieldNm = "HIN_BNR_CD1"
                sortDef.KeyNm_FieldNm = "HIN_BNR_NM1"

            ElseIf tmpStr = gstrHIN_BNR2 Then
                sortDef.KeyCd_SQL = "ISNULL(HNB2.HIN_BNR_CD, ' ') AS HIN_BNR_CD2"
                sortDef.KeyNm_SQL = "ISNULL(HNB2.HIN_BNR_NM, ' ') AS HIN_BNR_NM2"
                sortDef.Sort_SQL = "HNB2.HIN_BNR_CD"
                sortDef.KeyCd_FieldNm = "HIN_BNR_CD2"
                sortDef.KeyNm_FieldNm = "HIN_BNR_NM2"

            ElseIf tmpStr = gstrHIN_BNR3 Then
                sortDef.KeyCd_SQL = "ISNULL(HNB3.HIN_BNR_CD, ' ') AS HIN_BNR_CD3"
                sortDef.KeyNm_SQL = "ISNULL(HNB3.HIN_BNR_NM, ' ') AS HIN_BNR_NM3"
                sortDef.Sort_SQL = "HNB3.HIN_BNR_CD"
                sortDef.KeyCd_FieldNm = "HIN_BNR_CD3"
                sortDef.KeyNm_FieldNm = "HIN_BNR_NM3"

            ElseIf tmpStr = gstrHIN_BNR4 Then
                sortDef.KeyCd_SQL = "ISNULL(HNB4.HIN_BNR_CD, ' ') AS HIN_BNR_CD4"
                sortDef.KeyNm_SQL = "ISNULL(HNB4.HIN_BNR_NM, ' ') AS HIN_BNR_NM4"
                sortDef.Sort_SQL = "HNB4.HIN_BNR_CD"
                sortDef.KeyCd_FieldNm = "HIN_BNR_CD4"
                sortDef.KeyNm_FieldNm = "HIN_BNR_NM4"

            ElseIf tmpStr = gstrHIN_BNR5 Then
                sortDef.KeyCd_SQL = "ISNULL(HNB5.HIN_BNR_CD, ' ') AS HIN_BNR_CD5"
                sortDef.KeyNm_SQL = "ISNULL(HNB5.HIN_BNR_NM, ' ') AS HIN_BNR_NM5"
                sortDef.Sort_SQL = "HNB5.HIN_BNR_CD"
                sortDef.KeyCd_FieldNm = "HIN_BNR_CD5"
                sortDef.KeyNm_FieldNm = "HIN_BNR_NM5"

            ElseIf tmpStr = gstrHIN_BNR6 Then
                sortDef.KeyCd_SQL = "ISNULL(HNB6.HIN_BNR_CD, ' ') AS HIN_BNR_CD6"
                sortDef.KeyNm_SQL = "ISNULL(HNB6.HIN_BNR_NM, ' ') AS HIN_BNR_NM6"
                sortDef.Sort_SQL = "HNB6.HIN_BNR_CD"
                sortDef.KeyCd_FieldNm = "HIN_BNR_CD6"
                sortDef.KeyNm_FieldNm = "HIN_BNR_NM6"

            ElseIf tmpStr = "仕入先分類１" Then
                ' Supplier classifications use fixed labels, with aliases SKB1 to SKB5 and
                ' numbered result columns built the same way as the goods classifications.
                sortDef.KeyCd_SQL = "ISNULL(SKB1.SIRSK_BNR_CD, ' ') AS SIRSK_BNR_CD1"
                sortDef.KeyNm_SQL = "ISNULL(SKB1.SIRSK_BNR_NM, ' ') AS SIRSK_BNR_NM1"
                sortDef.Sort_SQL = "SKB1.SIRSK_BNR_CD"
                sortDef.KeyCd_FieldNm = "SIRSK_BNR_CD1"
                sortDef.KeyNm_FieldNm = "SIRSK_BNR_NM1"

            ElseIf tmpStr = "仕入先分類２" Then
                sortDef.KeyCd_SQL = "ISNULL(SKB2.SIRSK_BNR_CD, ' ') AS SIRSK_BNR_CD2"
                sortDef.KeyNm_SQL = "ISNULL(SKB2.SIRSK_BNR_NM, ' ') AS SIRSK_BNR_NM2"
                sortDef.Sort_SQL = "SKB2.SIRSK_BNR_CD"
                sortDef.KeyCd_FieldNm = "SIRSK_BNR_CD2"
                sortDef.KeyNm_FieldNm = "SIRSK_BNR_NM2"

            ElseIf tmpStr = "仕入先分類３" Then
                sortDef.KeyCd_SQL = "ISNULL(SKB3.SIRSK_BNR_CD, ' ') AS SIRSK_BNR_CD3"
                sortDef.KeyNm_SQL = "ISNULL(SKB3.SIRSK_BNR_NM, ' ') AS SIRSK_BNR_NM3"
                sortDef.Sort_SQL = "SKB3.SIRSK_BNR_CD"
                sortDef.KeyCd_FieldNm = "SIRSK_BNR_CD3"
                sortDef.KeyNm_FieldNm = "SIRSK_BNR_NM3"

            ElseIf tmpStr = "仕入先分類４" Then
                sortDef.KeyCd_SQL = "ISNULL(SKB4.SIRSK_BNR_CD, ' ') AS SIRSK_BNR_CD4"
                sortDef.KeyNm_SQL = "ISNULL(SKB4.SIRSK_BNR_NM, ' ') AS SIRSK_BNR_NM4"
                sortDef.Sort_SQL = "SKB4.SIRSK_BNR_CD"
                sortDef.KeyCd_FieldNm = "SIRSK_BNR_CD4"
                sortDef.KeyNm_FieldNm = "SIRSK_BNR_NM4"

            ElseIf tmpStr = "仕入先分類５" Then
                sortDef.KeyCd_SQL = "ISNULL(SKB5.SIRSK_BNR_CD, ' ') AS SIRSK_BNR_CD5"
                sortDef.KeyNm_SQL = "ISNULL(SKB5.SIRSK_BNR_NM, ' ') AS SIRSK_BNR_NM5"
                sortDef.Sort_SQL = "SKB5.SIRSK_BNR_CD"
                sortDef.KeyCd_FieldNm = "SIRSK_BNR_CD5"
                sortDef.KeyNm_FieldNm = "SIRSK_BNR_NM5"

            ElseIf tmpStr = "税区分" Then
                sortDef.KeyCd_SQL = "B.KAZEI_CD"
                sortDef.KeyNm_SQL = "ISNULL(KZ.KAZEI_RM, ' ') AS KAZEI_RM "
                sortDef.Sort_SQL = "B.KAZEI_CD"
                sortDef.KeyCd_FieldNm = "KAZEI_CD"
                sortDef.KeyNm_FieldNm = "KAZEI_RM"

            ElseIf tmpStr = "税率" Then
                ' Tax rate has no name lookup, so the rate column serves as both code and name.
                sortDef.KeyCd_SQL = "B.ZEIRIT"
                sortDef.KeyNm_SQL = ""
                sortDef.Sort_SQL = "B.ZEIRIT"
                sortDef.KeyCd_FieldNm = "ZEIRIT"
                sortDef.KeyNm_FieldNm = "ZEIRIT"

            End If


            PO_sortDefList.Add(sortDef)
        Next
    End Sub

End Module
