' Builds and runs the search queries behind this lookup form for the direct-ship destination,
' carrier, sender, product and description masters. Each Search method starts a SELECT with an
' optional TOP count and appends the shared base text FK02.gstrFK02_Sql. It then adds AND-joined
' conditions taken from form controls and from the PI_Bassui terms, chosen by m_Aimai, and
' finishes with an ORDER BY picked from the sort combos. The result is loaded into m_ds through
' FK01.gcnnMain.ExecuteAdapter. A failure code or an exception becomes one message shown in the
' Finally block. The product search can instead narrow the rows already held in m_ds in memory,
' using ToRowFilter to turn its SQL conditions into a DataTable.Select expression.
Option Explicit On

Imports LornefenCtl

Partial Public Class FRM_FK02_001
    Inherits System.Windows.Forms.Form

    '****************************
    '***** メンバー変数宣言 *****
    '****************************

    '********************************
    '***** 各種管理項目のSELECT *****
    '********************************
    Private Sub SearchChokuso(ByRef PI_Bassui() As String)

        ' Loads direct-ship destination rows into m_ds, narrowed by supplier code, office, the
        ' search terms and kana prefixes. Nothing is returned to the caller; the outcome is the
        ' contents of m_ds plus any message box shown in Finally.
        Dim strSQL As String = ""
        Dim strSQL_Where As String = ""
        Dim strSQL_Select As String = ""
        Dim strBassui As String
        Dim enmRet As Com01Def.Com01Err
        Dim strErrMsg As String = ""

        Try
            'トップ項目の表示件数を絞る場合は為o
            If FK02.gstrFK02_Top = 0 Then
                ' A count of zero means no row limit; any other value, for example 100, produces
                ' "SELECT TOP 100 ".
                strSQL_Select += "SELECT "
            Else
                strSQL_Select += "SELECT TOP " & FK02.gstrFK02_Top & " "
            End If

            '仕入先 or 得意先が指定されているか否か
            If txtBassui1_Cd.Text <> "" Then
                ' Each single quote is doubled so the code stays inside the SQL literal; for
                ' example, A'B becomes A''B.
                strSQL_Where += " AND (CS.SIRSK_CD = '" & txtBassui1_Cd.Text.Replace("'", "''") & "')"
            End If

            '事業所が指定されているか否か
            If cboJigyou.SelectedItem IsNot Nothing Then
                If cboJigyou.SelectedItem.Tag.ToString <> "" Then
                    ' Rows whose JIGYOU_CD is empty also match, so they appear whichever office is
                    ' selected.
                    strSQL_Where = strSQL_Where & " AND (CS.JIGYOU_CD = '" & cboJigyou.SelectedItem.Tag.ToString & "' OR CS.JIGYOU_CD = '')"
                End If
            End If

            '検索禍に入力された文字列にて絞り込む
            '--ベース発振源が複数になった場合を考慮して、各種SQL句を生成する為のFor Eachを使用
            Select Case m_Aimai
                Case enmAimai.Cd
                    ' Each non-empty term adds its own AND condition, so a row must match every
                    ' term. Empty strings are skipped, and an empty array adds no term condition
                    ' at all.
                    For Each strBassui In PI_Bassui
                        If strBassui <> "" Then
                            '--コード用の曖昧検索で、"_"、"[]"はワイルドカードとして扱うので、エスケープ処理を実施
                            strSQL_Where += " AND (CS.CHOKUSO_CD LIKE '" & m_TopWiidCard & Com06.Com06_ForSql(strBassui, False) & "%') "
                        End If
                    Next strBassui
                ' For kana terms, LOWER is applied to both sides and the value is an N-prefixed
                ' Unicode literal compared under Japanese_CI_AS_KS, which ignores case but keeps
                ' kana type significant.
                Case enmAimai.Km
                    For Each strBassui In PI_Bassui
                        If strBassui <> "" Then
                            '--仮名用の曖昧検索で、"_"、"[]"はワイルドカードとして扱うので、エスケープ処理を実施
                            strSQL_Where += " AND (LOWER(CS.CHOKUSO_KM) LIKE LOWER( N'" & m_TopWiidCard & Com06.Com06_ForSql(strBassui, False) & "%') COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next strBassui
                Case enmAimai.Nm
                    For Each strBassui In PI_Bassui
                        If strBassui <> "" Then
                            ' A term matches when either name column starts with it. For example,
                            ' the terms {"A","B"} give two ANDed blocks, and each block ORs NM1
                            ' against NM2.
                            strSQL_Where += " AND ((LOWER(CS.CHOKUSO_NM1) LIKE LOWER( N'" & m_TopWiidCard & Com06.Com06_ForSql(strBassui, False) & "%') COLLATE Japanese_CI_AS_KS ) " & _
                                            "OR (LOWER(CS.CHOKUSO_NM2) LIKE LOWER( N'" & m_TopWiidCard & Com06.Com06_ForSql(strBassui, False) & "%') COLLATE Japanese_CI_AS_KS ))"
                        End If
                    Next strBassui
            End Select

            ' The kana prefixes are ORed with each other and the group is then ANDed as a whole.
            ' For example, {"ア","イ"} yields " AND ( (KM LIKE N'ア%' …) OR (KM LIKE N'イ%' …) ) ", so
            ' a row passes if it starts with any one of them.
            If m_kensakuKana.Length > 0 Then
                Dim wStr As String = ""
                For i As Integer = 0 To m_kensakuKana.Length - 1
                    If i = 0 Then
                        wStr = " (CS.CHOKUSO_KM LIKE  N'" & m_kensakuKana(i) & "%' COLLATE Japanese_CI_AS_KS ) "
                    Else
                        wStr &= " OR (CS.CHOKUSO_KM LIKE  N'" & m_kensakuKana(i) & "%' COLLATE Japanese_CI_AS_KS ) "
                    End If
                Next
                strSQL_Where &= " AND (" & wStr & ") "
            End If

            ' Every condition built above begins with " AND", so FK02.gstrFK02_Sql has to end at a
            ' point where an AND condition can follow directly.
            strSQL = strSQL_Select & FK02.gstrFK02_Sql & strSQL_Where

            'ソート設定
            If cboSortKey.SelectedIndex = 1 Then
                'かな
                If cboSortType.SelectedIndex = 1 Then
                    '降順
                    strSQL &= "ORDER BY CS.CHOKUSO_KM DESC"
                Else
                    '昇順
                    strSQL &= "ORDER BY CS.CHOKUSO_KM ASC"
                End If
            Else
                'コード
                If cboSortType.SelectedIndex = 1 Then
                    ' Any sort-key index other than 1 sorts by code. A direction index of 1 means
                    ' descending, and any other index means ascending.
                    strSQL &= "ORDER BY CS.CHOKUSO_CD DESC"
                Else
                    strSQL &= "ORDER BY CS.CHOKUSO_CD ASC"
                End If
            End If

            '*** 抽出SQLの発行 ***
            enmRet = FK01.gcnnMain.ExecuteAdapter(strSQL, m_ds, "")     'FK01の関数によって直送先マスタから検索
            'データなしの場合はエラー表示をしない。ただ処理を終了
            If enmRet <> 0 And Not enmRet = Com01Def.Com01Err.Inv Then
                ' A return of 0 means success, and Inv is treated as no data and stays silent. Any
                ' other code is reported, even though m_ds may already have been touched by the
                ' call.
                strErrMsg = "直送先マスタの読み込みに失敗しました。"
            End If

        Catch ex As Exception
            ' Frame 0 of a freshly created StackTrace is the current method, so the message names
            ' this class and this method after the exception text.
            Dim st As StackFrame = (New StackTrace()).GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                ' This is the single reporting point, covering both a failure code and a caught
                ' exception; it runs however the Try block is left.
                MessageBox.Show(strErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '******************************
    '***** 運送会社マスタのSELECT *****
    '******************************
    Private Sub SearchUnsou(ByRef PI_Bassui() As String)

        ' Follows the same flow as the destination search, but there is no supplier or office
        ' filter, the name search covers one column, and the sort is by code only.
        Dim strSQL As String = ""
        Dim strSQL_Where As String = ""
        Dim strSQL_Select As String = ""
        Dim strBassui As String
        Dim enmRet As Com01Def.Com01Err
        Dim strErrMsg As String = ""

        Try
            'トップ項目の表示件数を絞る場合は為
            If FK02.gstrFK02_Top = 0 Then
                strSQL_Select += "SELECT "
            Else
                strSQL_Select += "SELECT TOP " & FK02.gstrFK02_Top & " "
            End If

            '検索禍に入力された文字列にて絞り込む
            '--ベース発振源が複数になった場合を考慮して、各種SQL句を生成する為のFor Eachを使用
            Select Case m_Aimai
                Case enmAimai.Cd
                    For Each strBassui In PI_Bassui
                        If strBassui <> "" Then
                            '--コード用の曖昧検索で、"_"、"[]"はワイルドカードとして扱うので、エスケープ処理を実施
                            strSQL_Where += " AND (US.UNSOU_CD LIKE '" & m_TopWiidCard & Com06.Com06_ForSql(strBassui, False) & "%') "
                        End If
                    Next strBassui
                ' These kana and name literals have no N prefix and no LOWER. Case handling here
                ' rests only on the Japanese_CI_AS_KS collation.
                Case enmAimai.Km
                    For Each strBassui In PI_Bassui
                        If strBassui <> "" Then
                            '--仮名用の曖昧検索で、"_"、"[]"はワイルドカードとして扱うので、エスケープ処理を実施
                            strSQL_Where += " AND (US.UNSOU_KM LIKE '" & m_TopWiidCard & Com06.Com06_ForSql(strBassui, False) & "%' COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next strBassui
                Case enmAimai.Nm
                    For Each strBassui In PI_Bassui
                        If strBassui <> "" Then
                            strSQL_Where += " AND (US.UNSOU_NM LIKE '" & m_TopWiidCard & Com06.Com06_ForSql(strBassui, False) & "%' COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next strBassui
            End Select

            ' This is the same ORed kana-prefix group as in the destination search, applied to
            ' UNSOU_KM.
            If m_kensakuKana.Length > 0 Then
                Dim wStr As String = ""
                For i As Integer = 0 To m_kensakuKana.Length - 1
                    If i = 0 Then
                        wStr = " (US.UNSOU_KM LIKE '" & m_kensakuKana(i) & "%' COLLATE Japanese_CI_AS_KS ) "
                    Else
                        wStr &= " OR (US.UNSOU_KM LIKE '" & m_kensakuKana(i) & "%' COLLATE Japanese_CI_AS_KS ) "
                    End If
                Next
                strSQL_Where &= " AND (" & wStr & ") "
            End If

            strSQL = strSQL_Select & FK02.gstrFK02_Sql & strSQL_Where

            ' Only the direction combo is read here; cboSortKey has no effect on carrier results.
            If cboSortType.SelectedIndex = 1 Then
                '降順
                strSQL &= "ORDER BY US.UNSOU_CD DESC"
            Else
                '昇順
                strSQL &= "ORDER BY US.UNSOU_CD ASC"
            End If

            '*** 抽出SQLの発行 ***
            enmRet = FK01.gcnnMain.ExecuteAdapter(strSQL, m_ds, "")     'FK01の関数によって運送会社マスタから検索
            'データなしの場合はエラー表示をしない。ただ処理を終了
            If enmRet <> 0 And Not enmRet = Com01Def.Com01Err.Inv Then
                strErrMsg = "運送会社マスタの読み込みに失敗しました。"
            End If

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace()).GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '******************************
    '***** 送付元マスタのSELECT *****
    '******************************
    Private Sub SearchSoufu(ByRef PI_Bassui() As String)

        ' Follows the same flow as the carrier search, but the name terms match either of two name
        ' columns and the sort can use kana or code.
        Dim strSQL As String = ""
        Dim strSQL_Where As String = ""
        Dim strSQL_Select As String = ""
        Dim strBassui As String
        Dim enmRet As Com01Def.Com01Err
        Dim strErrMsg As String = ""
        Try
            'トップ項目の表示件数を絞る場合は為
            If FK02.gstrFK02_Top = 0 Then
                strSQL_Select += "SELECT "
            Else
                strSQL_Select += "SELECT TOP " & FK02.gstrFK02_Top & " "
            End If

            '検索禍に入力された文字列にて絞り込む
            '--ベース発振源が複数になった場合を考慮して、各種SQL句を生成する為のFor Eachを使用
            Select Case m_Aimai
                Case enmAimai.Cd
                    For Each strBassui In PI_Bassui
                        If strBassui <> "" Then
                            '--コード用の曖昧検索で、"_"、"[]"はワイルドカードとして扱うので、エスケープ処理を実施
                            strSQL_Where += " AND (SF.SOUFU_CD LIKE '" & m_TopWiidCard & Com06.Com06_ForSql(strBassui, False) & "%') "
                        End If
                    Next strBassui
                Case enmAimai.Km
                    For Each strBassui In PI_Bassui
                        If strBassui <> "" Then
                            '--仮名用の曖昧検索で、"_"、"[]"はワイルドカードとして扱うので、エスケープ処理を実施
                            strSQL_Where += " AND (SF.SOUFU_KM LIKE '" & m_TopWiidCard & Com06.Com06_ForSql(strBassui, False) & "%' COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next strBassui
                Case enmAimai.Nm
                    For Each strBassui In PI_Bassui
                        If strBassui <> "" Then
                            ' For each term, the row matches if SOUFU_NM1 or SOUFU_NM2 starts with
                            ' it, and separate terms are still ANDed together.
                            strSQL_Where += " AND ((SF.SOUFU_NM1 LIKE '" & m_TopWiidCard & Com06.Com06_ForSql(strBassui, False) & "%' COLLATE Japanese_CI_AS_KS ) " & _
                                            "OR (SF.SOUFU_NM2 LIKE '" & m_TopWiidCard & Com06.Com06_ForSql(strBassui, False) & "%' COLLATE Japanese_CI_AS_KS ))"
                        End If
                    Next strBassui
            End Select

            If m_kensakuKana.Length > 0 Then
                Dim wStr As String = ""
                For i As Integer = 0 To m_kensakuKana.Length - 1
                    If i = 0 Then
                        wStr = " (SF.SOUFU_KM LIKE '" & m_kensakuKana(i) & "%' COLLATE Japanese_CI_AS_KS ) "
                    Else
                        wStr &= " OR (SF.SOUFU_KM LIKE '" & m_kensakuKana(i) & "%' COLLATE Japanese_CI_AS_KS ) "
                    End If
                Next
                strSQL_Where &= " AND (" & wStr & ") "
            End If

            ' There is no office or supplier condition for senders, so only the term and kana
            ' conditions follow the base SQL.
            strSQL = strSQL_Select & FK02.gstrFK02_Sql & strSQL_Where

            'ソート設定
            If cboSortKey.SelectedIndex = 1 Then
                'かな
                If cboSortType.SelectedIndex = 1 Then
                    '降順
                    strSQL &= "ORDER BY SF.SOUFU_KM DESC"
                Else
                    '昇順
                    strSQL &= "ORDER BY SF.SOUFU_KM ASC"
                End If
            Else
                'コード
                If cboSortType.SelectedIndex = 1 Then
                    strSQL &= "ORDER BY SF.SOUFU_CD DESC"
                Else
                    strSQL &= "ORDER BY SF.SOUFU_CD ASC"
                End If
            End If

            '*** 抽出SQLの発行 ***
            enmRet = FK01.gcnnMain.ExecuteAdapter(strSQL, m_ds, "")     'FK01の関数によって送付元マスタから検索
            'データなしの場合はエラー表示をしない。ただ処理を終了
            If enmRet <> 0 And Not enmRet = Com01Def.Com01Err.Inv Then
                strErrMsg = "送付元マスタの読み込みに失敗しました。"
            End If

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace()).GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '***************************
    '***** 商品マスタのSELECT *****
    '***************************
    Private Sub SearchHin(ByRef PI_Bassui() As String)

        ' Builds the product query from many filters: the partner code by label, the office, up to
        ' six class codes, three checkbox groups, the terms and the kana prefixes. It either
        ' queries the database or re-filters the rows already loaded in m_ds.
        Dim strSQL As String = ""
        Dim strSQL_Where As String = ""
        Dim strSQL_Select As String = ""
        Dim strBassui As String
        Dim enmRet As Com01Def.Com01Err
        Dim strErrMsg As String = ""
        Try
            'トップ項目の表示件数を絞る場合は為
            If FK02.gstrFK02_Top = 0 Then
                strSQL_Select += "SELECT "
            Else
                strSQL_Select += "SELECT TOP " & FK02.gstrFK02_Top & " "
            End If

            '仕入先 or 得意先が指定されているか否か
            If lblBassui1.Text <> "" Then
                ' The label text decides which column the entered code filters on, customer or
                ' supplier. Any other label text adds no partner condition, even when a code has
                ' been entered.
                If lblBassui1.Text = "得意先" Then
                    '得意先が指定されている
                    If txtBassui1_Cd.Text <> "" Then
                        strSQL_Where += " AND (HN.TOKSK_CD = '" & txtBassui1_Cd.Text.Replace("'", "''") & "')"
                    End If
                ElseIf lblBassui1.Text = "仕入先" Then
                    '仕入先が指定されている
                    If txtBassui1_Cd.Text <> "" Then
                        strSQL_Where += " AND (HN.SIRSK_CD = '" & txtBassui1_Cd.Text.Replace("'", "''") & "')"
                    End If
                End If
            End If

            '事業所が指定されているか否か
            If cboJigyou.SelectedItem IsNot Nothing Then
                If cboJigyou.SelectedItem.Tag.ToString <> "" Then
                    strSQL_Where += " AND (HN.JIGYOU_CD = '" & cboJigyou.SelectedItem.Tag.ToString & "' OR HN.JIGYOU_CD = '')"
                End If
            End If

            '品分類マスタの検索項目である各品分類が指定されているか否か
            If txtHinBnrCd1.Text <> "" Then
                ' Each class code that is filled in adds an exact-match condition, and all of them
                ' are ANDed together.
                strSQL_Where += " AND (HN.HIN_BNR_CD1 = '" & txtHinBnrCd1.Text.Replace("'", "''") & "')"
            End If
            If txtHinBnrCd2.Text <> "" Then
                strSQL_Where += " AND (HN.HIN_BNR_CD2 = '" & txtHinBnrCd2.Text.Replace("'", "''") & "')"
            End If
            If txtHinBnrCd3.Text <> "" Then
                strSQL_Where += " AND (HN.HIN_BNR_CD3 = '" & txtHinBnrCd3.Text.Replace("'", "''") & "')"
            End If
            'UD700061 2008/04/21 -->
            If txtHinBnrCd4.Text <> "" Then
                strSQL_Where += " AND (HN.HIN_BNR_CD4 = '" & txtHinBnrCd4.Text.Replace("'", "''") & "')"
            End If
            If txtHinBnrCd5.Text <> "" Then
                strSQL_Where += " AND (HN.HIN_BNR_CD5 = '" & txtHinBnrCd5.Text.Replace("'", "''") & "')"
            End If
            If txtHinBnrCd6.Text <> "" Then
                strSQL_Where += " AND (HN.HIN_BNR_CD6 = '" & txtHinBnrCd6.Text.Replace("'", "''") & "')"
            End If
            'UD700061 <--

            '********************************************************
            '***** "構成品" "完成品" "セット" のいずれかで抽出 *****
            '********************************************************
            Dim lstKouseiKbn As List(Of String)

            'チェックがついた順にlstKouseiKbnにListを追加する。
            If chkKousei_Nasi.Checked = False Or _
               chkKousei_Kansei.Checked = False Or _
               chkKousei_Set.Checked = False Then
                ' The list is built only when at least one box is unchecked. With all three
                ' checked no condition is added, and with none checked the list stays empty, so
                ' that case adds no condition either.
                lstKouseiKbn = New List(Of String)

                If chkKousei_Nasi.Checked = True Then
                    lstKouseiKbn.Add(" HN.KOUSEI_FL = 0 ")
                End If

                If chkKousei_Kansei.Checked = True Then
                    lstKouseiKbn.Add(" HN.KOUSEI_FL = 1 ")
                End If

                If chkKousei_Set.Checked = True Then
                    lstKouseiKbn.Add(" HN.KOUSEI_FL = 2 ")
                End If

                If lstKouseiKbn.Count = 1 Then
                    ' One entry gives " AND ( HN.KOUSEI_FL = 0 )". Checking Nasi and Set gives "
                    ' AND ( HN.KOUSEI_FL = 0  OR  HN.KOUSEI_FL = 2 )", in checkbox order.
                    strSQL_Where &= " AND (" & lstKouseiKbn(0) & ")"
                ElseIf lstKouseiKbn.Count > 1 Then
                    strSQL_Where &= " AND ("
                    For i As Integer = 0 To lstKouseiKbn.Count - 1
                        If i = lstKouseiKbn.Count - 1 Then
                            strSQL_Where &= lstKouseiKbn(i) & ")"
                        Else
                            strSQL_Where &= lstKouseiKbn(i) & " OR "
                        End If
                    Next
                End If
            End If


            '*****************************************************
            '***** "ロット品" "通常品" のいずれかで抽出 *****
            '*****************************************************

            Dim lstLotKbn As List(Of String)

            'チェックがついた順にlstLotKbnにListを追加する。
            If chkLot_Normal.Checked = False Or _
               chkLot_Lot.Checked = False Then
                ' This group follows the same rule: both boxes checked or neither checked adds no
                ' lot condition.
                lstLotKbn = New List(Of String)

                If chkLot_Normal.Checked = True Then
                    lstLotKbn.Add(" HN.LOT_FL = 0 ")
                End If

                If chkLot_Lot.Checked = True Then
                    lstLotKbn.Add(" HN.LOT_FL = 1 ")
                End If

                If lstLotKbn.Count = 1 Then
                    strSQL_Where &= " AND (" & lstLotKbn(0) & ")"
                ElseIf lstLotKbn.Count > 1 Then
                    strSQL_Where &= " AND ("
                    For i As Integer = 0 To lstLotKbn.Count - 1
                        If i = lstLotKbn.Count - 1 Then
                            strSQL_Where &= lstLotKbn(i) & ")"
                        Else
                            strSQL_Where &= lstLotKbn(i) & " OR "
                        End If
                    Next
                End If
            End If

            '*******************************************************
            '***** "消費税OFF" "消費税ON" のいずれかで抽出 *****
            '*******************************************************
            Dim lstSyokeihiKbn As List(Of String)

            'チェックがついた順にlstSyokeihiKbnにListを追加する。
            If chkSyokeihiOff.Checked = False Or _
               chkSyokeihiOn.Checked = False Then
                ' This group follows the same rule: both boxes checked or neither checked adds no
                ' SYOKEIHI_FL condition.
                lstSyokeihiKbn = New List(Of String)

                If chkSyokeihiOff.Checked = True Then
                    lstSyokeihiKbn.Add(" HN.SYOKEIHI_FL = 0 ")
                End If

                If chkSyokeihiOn.Checked = True Then
                    lstSyokeihiKbn.Add(" HN.SYOKEIHI_FL = 1 ")
                End If

                If lstSyokeihiKbn.Count = 1 Then
                    strSQL_Where &= " AND (" & lstSyokeihiKbn(0) & ")"
                ElseIf lstSyokeihiKbn.Count > 1 Then
                    strSQL_Where &= " AND ("
                    For i As Integer = 0 To lstSyokeihiKbn.Count - 1
                        If i = lstSyokeihiKbn.Count - 1 Then
                            strSQL_Where &= lstSyokeihiKbn(i) & ")"
                        Else
                            strSQL_Where &= lstSyokeihiKbn(i) & " OR "
                        End If
                    Next
                End If
            End If

            '検索禍に入力された文字列にて絞り込む
            '--ベース発振源が複数になった場合を考慮して、各種SQL句を生成する為のFor Eachを使用
            Select Case m_Aimai
                Case enmAimai.Cd
                    For Each strBassui In PI_Bassui
                        If strBassui <> "" Then
                            '--コード用の曖昧検索で、"_"、"[]"はワイルドカードとして扱うので、エスケープ処理を実施
                            strSQL_Where += " AND (HN.HIN_CD LIKE '" & m_TopWiidCard & Com06.Com06_ForSql(strBassui, False) & "%') "
                        End If
                    Next strBassui
                ' The kana search lowers both sides and uses an N literal, matching the
                ' destination search. ToRowFilter later depends on this exact spelling.
                Case enmAimai.Km
                    For Each strBassui In PI_Bassui
                        If strBassui <> "" Then
                            '--仮名用の曖昧検索で、"_"、"[]"はワイルドカードとして扱うので、エスケープ処理を実施
                            strSQL_Where += " AND (LOWER(HN.HIN_KM) LIKE LOWER( N'" & m_TopWiidCard & Com06.Com06_ForSql(strBassui, False) & "%') COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next strBassui
                Case enmAimai.Nm
                    For Each strBassui In PI_Bassui
                        If strBassui <> "" Then
                            strSQL_Where += " AND ((LOWER(HN.HIN_NM) LIKE LOWER( N'" & m_TopWiidCard & Com06.Com06_ForSql(strBassui, False) & "%') COLLATE Japanese_CI_AS_KS ) " & _
                                                  "OR (LOWER(HN.HIN_NM2) LIKE LOWER( N'" & m_TopWiidCard & Com06.Com06_ForSql(strBassui, False) & "%') COLLATE Japanese_CI_AS_KS )) "
                        End If
                    Next strBassui
            End Select

            If m_kensakuKana.Length > 0 Then
                Dim wStr As String = ""
                For i As Integer = 0 To m_kensakuKana.Length - 1
                    If i = 0 Then
                        wStr = " (HN.HIN_KM LIKE  N'" & m_kensakuKana(i) & "%' COLLATE Japanese_CI_AS_KS ) "
                    Else
                        wStr &= " OR (HN.HIN_KM LIKE  N'" & m_kensakuKana(i) & "%' COLLATE Japanese_CI_AS_KS ) "
                    End If
                Next
                strSQL_Where &= " AND (" & wStr & ") "
            End If

            ' The ORDER BY text is built even when the in-memory path below is taken, but only the
            ' database path sends it.
            strSQL = strSQL_Select & FK02.gstrFK02_Sql & strSQL_Where

            'ソート設定
            If cboSortKey.SelectedIndex = 1 Then
                'かな
                If cboSortType.SelectedIndex = 1 Then
                    '降順
                    strSQL &= "ORDER BY HN.HIN_KM DESC"
                Else
                    '昇順
                    strSQL &= "ORDER BY HN.HIN_KM ASC"
                End If
            Else
                'コード
                If cboSortType.SelectedIndex = 1 Then
                    strSQL &= "ORDER BY HN.HIN_CD DESC"
                Else
                    strSQL &= "ORDER BY HN.HIN_CD ASC"
                End If
            End If

            '２次取込は取消線なしのみ
            If chkSiborikomi.Visible = True And chkSiborikomi.Checked = True Then
                ' In-memory narrowing re-filters the rows already in m_ds.Tables(0) with the same
                ' conditions. TOP and the base SQL are not applied again, so the result can only
                ' shrink what is already loaded.
                Dim strWhere As String = ToRowFilter(strSQL_Where)
                If Not (strWhere = "") Then
                    ' This drops the first four characters, " AND", so the expression starts with
                    ' the first condition; an empty string is left alone because Select accepts an
                    ' empty filter.
                    strWhere = strWhere.Substring(4)
                End If

                Dim dt As DataTable = New DataTable
                ' The clone copies the schema only, with no rows, so the selected rows can be
                ' imported in the chosen order.
                dt = m_ds.Tables(0).Clone
                Dim dr() As DataRow
                'ソート設定
                If cboSortKey.SelectedIndex = 1 Then
                    'かな
                    If cboSortType.SelectedIndex = 1 Then
                        '降順
                        dr = m_ds.Tables(0).Select(strWhere, "HIN_KM DESC")
                    Else
                        '昇順
                        dr = m_ds.Tables(0).Select(strWhere, "HIN_KM ASC")
                    End If
                Else
                    'コード
                    If cboSortType.SelectedIndex = 1 Then
                        dr = m_ds.Tables(0).Select(strWhere, "HIN_CD DESC")
                    Else
                        dr = m_ds.Tables(0).Select(strWhere, "HIN_CD ASC")
                    End If
                End If
                For i As Integer = 0 To dr.Length - 1
                    ' ImportRow copies each row into dt, keeping the sort order returned by
                    ' Select.
                    dt.ImportRow(dr(i))
                Next
                m_ds.Tables.RemoveAt(0)
                ' The filtered table replaces the previous first table of m_ds.
                m_ds.Tables.Add(dt)
            Else
                '*** 抽出SQLの発行 ***
                enmRet = FK01.gcnnMain.ExecuteAdapter(strSQL, m_ds, "")     'FK01の関数によって商品マスタから検索
                'データなしの場合はエラー表示をしない
                If enmRet <> 0 And Not enmRet = Com01Def.Com01Err.Inv Then
                    strErrMsg = "商品マスタの読み込みに失敗しました。"
                    ' Exit Sub still runs Finally, so the message appears, but the multi-select
                    ' table below is skipped.
                    Exit Sub
                End If
            End If

            'UD501250 2005/04/27 ---------->>>>>
            If m_iniFK02Mode = FK02.FK02Mode.Hin_Multi Then
                ' The multi-select table is created only once, as an empty copy of the product
                ' schema, and is kept on later searches.
                If m_dtHinMulti Is Nothing Then
                    m_dtHinMulti = m_ds.Tables(0).Clone
                End If
            End If
            'UD501250 2005/04/27 <<<<<----------

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace()).GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    'SQLの条件句をDataTable.Select用の条件式に変換する
    Private Function ToRowFilter(ByVal PI_Where As String) As String
        ' Strips the SQL-only parts so DataTable.Select can parse the text. The order of the
        ' replacements matters, because "LOWER( N'" must go before the plain "LOWER(" or a stray "
        ' N'" would remain. For example, "LOWER(HN.HIN_NM) LIKE LOWER( N'ab%') COLLATE
        ' Japanese_CI_AS_KS )" becomes "(HIN_NM) LIKE ('ab%') )".
        Return PI_Where.Replace(" COLLATE Japanese_CI_AS_KS", "").Replace("HN.", "").Replace("LOWER( N'", "('").Replace("LOWER(", "(").Replace("LIKE  N'", "LIKE  '")
    End Function

    '成約マスタが無くなったので(FK_JYOKEN存在しないので)
    '摘要マスタで呼び出し
    Private Sub SearchTekiyou(ByRef PI_Bassui() As String)

        ' Handles only code and name terms; in kana mode no term condition is added. There is no
        ' kana-prefix filter, and the sort is by code only.
        Dim strSQL As String = ""
        Dim strSQL_Where As String = ""
        Dim strSQL_Select As String = ""
        Dim strBassui As String
        Dim enmRet As Com01Def.Com01Err
        Dim strErrMsg As String = ""

        Try

            'トップ項目の表示件数を絞る場合は為
            If FK02.gstrFK02_Top = 0 Then
                strSQL_Select += "SELECT "
            Else
                strSQL_Select += "SELECT TOP " & FK02.gstrFK02_Top & " "
            End If


            '検索禍に入力された文字列にて絞り込む
            '--ベース発振源が複数になった場合を考慮して、各種SQL句を生成する為のFor Eachを使用
            Select Case m_Aimai
                Case enmAimai.Cd
                    For Each strBassui In PI_Bassui
                        If strBassui <> "" Then    ' ＠＠＠2013/02/22
                            '--コード用の曖昧検索で、"_"、"[]"はワイルドカードとして扱うので、エスケープ処理を実施
                            strSQL_Where += " AND (TY.TEKI_CD LIKE '" & m_TopWiidCard & Com06.Com06_ForSql(strBassui, False) & "%') "
                        End If
                    Next strBassui
                Case enmAimai.Nm
                    For Each strBassui In PI_Bassui
                        If strBassui <> "" Then  ' ＠＠＠ 2013/02/22
                            ' The name literals use LOWER without an N prefix. A term matches when
                            ' either TEKI_NM1 or TEKI_NM2 starts with it.
                            strSQL_Where += " AND ((LOWER(TY.TEKI_NM1) LIKE LOWER('" & m_TopWiidCard & Com06.Com06_ForSql(strBassui, False) & "%') COLLATE Japanese_CI_AS_KS )" & _
                                                  " OR (LOWER(TY.TEKI_NM2) LIKE LOWER('" & m_TopWiidCard & Com06.Com06_ForSql(strBassui, False) & "%') COLLATE Japanese_CI_AS_KS ))"
                        End If
                    Next strBassui
            End Select

            ' Only the term conditions follow the base SQL here; no office or partner filter is
            ' built for this master.
            strSQL = strSQL_Select & FK02.gstrFK02_Sql & strSQL_Where

            '２０１３／１０／２３　IT006 START
            If cboSortType.SelectedIndex = 1 Then
                '降順
                strSQL &= "ORDER BY TY.TEKI_CD DESC"
            Else
                '昇順
                strSQL &= "ORDER BY TY.TEKI_CD ASC"
            End If
            '２０１３／１０／２３　IT006 END 

            '*** 抽出SQLの発行 ***
            enmRet = FK01.gcnnMain.ExecuteAdapter(strSQL, m_ds, "")     'FK01の関数によって摘要マスタから検索
            'データなしの場合はエラー表示をしない。ただ処理を終了
            If enmRet <> 0 And Not enmRet = Com01Def.Com01Err.Inv Then
                ' As in the other searches, Inv stays silent and any other non-zero code shows
                ' this message.
                strErrMsg = "摘要マスタの読み込みに失敗しました。"
            End If

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace()).GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

End Class
