' Builds and runs the search queries over the customer (TK), supplier (SK) and delivery (NN)
' master tables, as the failure messages name them. The five search methods follow the same steps:
' each builds a T-SQL string from FK02.gstrFK02_Top, FK02.gstrFK02_Sql and the form's current
' filter controls and fields, then passes it to FK01.gcnnMain.ExecuteAdapter to fill the shared
' data set m_ds. FK02.gstrFK02_Sql and FK02.gstrFK02_Top must be set before a call, because these
' methods only add text before and after that SQL. A bad return code and an exception both end in
' one warning dialog, and the method then returns normally, so the dialog is the only sign of
' failure.
Option Explicit On
Option Strict Off

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.SpreadJ

Partial Public Class FRM_FK02_001
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 得意先検索
    ''' </summary>
    ''' <param name="PI_Bassui"></param>
    ''' <remarks></remarks>
    Private Sub SearchToksk(ByRef PI_Bassui() As String)

        ' The query has four parts, joined in this order: strSelect (SELECT, with TOP when a limit
        ' is set), the shared FK02.gstrFK02_Sql, the conditions in strwhereToksk, and an ORDER BY.
        ' strSelect ends in "TK.*, " and each condition starts with AND, so FK02.gstrFK02_Sql must
        ' continue the column list, name TK, and end so that AND conditions can follow at once. No
        ' WHERE keyword is added here. strWhereToksk and strwhereToksk are the same variable,
        ' because Visual Basic ignores case.
        Dim strBassui As String
        Dim strwhereToksk As String                               '検索条件得意先
        Dim strSqlToksk As String                                 '検索文toksk作成用
        Dim strSelect As String                                   '検索文SELECT文作成用

        ' strErMsg stays empty unless a failure is found, and the Finally block shows a dialog
        ' only when it is not empty.
        Dim iRtn As Com01Def.Com01Err                             '関数戻り値
        Dim strErMsg As String = ""                               'エラーメッセージ

        Try

            'toksk検索
            '---------------------------------------------------------------------------
            '   得意先検索用SQL組み立て                                               |
            '---------------------------------------------------------------------------
            strWhereToksk = ""
            strSqlToksk = ""
            strSelect = ""

            'TOP指定がある場合設定する
            If (FK02.gstrFK02_Top = 0) Then
                strSelect = strSelect & "SELECT TK.*, "
            Else
                ' A FK02.gstrFK02_Top of 0 means no row limit. Any other value is written into the
                ' text as TOP n, so 50 gives "SELECT TOP 50 TK.*, ".
                strSelect = strSelect & "SELECT TOP " & (FK02.gstrFK02_Top) & " TK.*, "
            End If

            '事業CDが選択されていた場合、取得対象に絞り込み
            If (Me.cboJigyou.SelectedItem IsNot Nothing AndAlso cboJigyou.SelectedItem.Tag.ToString <> "") Then
                ' Keeps rows whose JIGYOU_CD equals the Tag of the selected item, and also rows
                ' whose JIGYOU_CD is empty. For example, Tag "01" adds AND (TK.JIGYOU_CD = '01' OR
                ' TK.JIGYOU_CD = ''). If no item is selected or the Tag is empty, nothing is
                ' added. If the selected item's Tag is Nothing, ToString throws and the Catch
                ' block reports it.
                strWhereToksk = strWhereToksk & " AND (TK.JIGYOU_CD = '" & cboJigyou.SelectedItem.Tag.ToString & "' OR TK.JIGYOU_CD = '')"
            End If

            '検索条件を設定
            Select Case Me.m_Aimai
                Case enmAimai.Cd    'CD
                    ' Each non-empty term adds its own AND clause, so a row must match every term,
                    ' not just one. Empty terms are skipped. If every term is empty, or m_Aimai is
                    ' none of the three cases, no term filter is added. Each pattern is
                    ' m_TopWiidCard, then the term after Com06.Com06_ForSql, then %. For example,
                    ' terms {"A1", "", "B"} add two clauses on TK.TOKSK_CD.
                    For Each strBassui In PI_Bassui
                        If (strBassui <> "") Then
                            ' This code comparison has no N prefix and no COLLATE, unlike the name
                            ' comparisons below, so it uses the column's own collation.
                            strWhereToksk = strWhereToksk & " AND (TK.TOKSK_CD LIKE '" & _
                                                            m_TopWiidCard & Com06.Com06_ForSql(strBassui, False) & "%') "
                        End If
                    Next

                Case enmAimai.Km    '名称カナ
                    For Each strBassui In PI_Bassui
                        If (strBassui <> "") Then
                            ' LOWER is applied to both the column and the pattern, and the
                            ' comparison runs under Japanese_CI_AS_KS. Case and width are ignored,
                            ' but accents and hiragana/katakana differences still count. The N
                            ' prefix makes the pattern a Unicode literal.
                            strWhereToksk = strWhereToksk & " AND (LOWER(TK.TOKSK_KM) LIKE LOWER( N'" & _
                                                            m_TopWiidCard & Com06.Com06_ForSql(strBassui, False) & "%') COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next

                Case enmAimai.Nm    '名称漢字
                    For Each strBassui In PI_Bassui
                        If (strBassui <> "") Then
                            ' A term matches when either TOKSK_NM1 or TOKSK_NM2 starts with the
                            ' pattern, which is built twice from the same term. The two-part OR is
                            ' wrapped in its own parentheses so it stays inside this one AND
                            ' clause.
                            strWhereToksk = strWhereToksk & " AND ((LOWER(TK.TOKSK_NM1) LIKE LOWER( N'" & _
                                                            m_TopWiidCard & Com06.Com06_ForSql(strBassui, False) & "%') COLLATE Japanese_CI_AS_KS ) OR (LOWER(TK.TOKSK_NM2) LIKE LOWER( N'" & _
                                                            m_TopWiidCard & Com06.Com06_ForSql(strBassui, False) & "%') COLLATE Japanese_CI_AS_KS ))"
                        End If
                    Next
            End Select

            ' m_kensakuKana must not be Nothing here, because Length is read directly. An empty
            ' array adds no kana filter.
            If m_kensakuKana.Length > 0 Then
                Dim strtmp As String = ""
                ' The kana prefixes are joined with OR, so a row needs to match only one of them.
                ' For example, {"ア", "カ"} gives AND ( (TK.TOKSK_KM LIKE N'ア%' …) OR (TK.TOKSK_KM
                ' LIKE N'カ%' …) ). These patterns are handled differently from the term filters:
                ' single quotes are doubled here, there is no LOWER and no m_TopWiidCard, and the
                ' match starts at the first character of TOKSK_KM.
                For j As Integer = 0 To m_kensakuKana.Length - 1
                    If j = 0 Then
                        strtmp = " (TK.TOKSK_KM LIKE  N'" & m_kensakuKana(j).Replace("'", "''") & "%' COLLATE Japanese_CI_AS_KS ) "
                    Else
                        strtmp = strtmp & " OR (TK.TOKSK_KM LIKE  N'" & m_kensakuKana(j).Replace("'", "''") & "%' COLLATE Japanese_CI_AS_KS ) "
                    End If
                Next

                ' The outer parentheses keep the OR list as one condition. Without them, AND binds
                ' more tightly than OR, so a row matching any later kana would skip every earlier
                ' filter.
                strWhereToksk = strWhereToksk & " AND (" & strtmp & ") "
            End If

            '外国法人チェックボックス判断
            If chkGaikoku_No.Checked = True And chkGaikoku_Yes.Checked = True Then
                '処理なし
            ElseIf chkGaikoku_No.Checked = True Then
                ' When both boxes are checked, no filter is added. When only No is checked, rows
                ' must have GAIKOKU_FL 0; when only Yes is checked, rows must have 1.
                strWhereToksk = strWhereToksk & " AND (TK.GAIKOKU_FL = " & 0 & ") "
            ElseIf chkGaikoku_Yes.Checked = True Then
                strWhereToksk = strWhereToksk & " AND (TK.GAIKOKU_FL = " & 1 & ") "
            Else    '両チェック無しの場合
                ' With neither box checked, the filter asks for GAIKOKU_FL = -1, a value neither
                ' single box selects, so checking no boxes is not the same as checking both.
                strWhereToksk = strWhereToksk & " AND (TK.GAIKOKU_FL = -1) "
            End If

            '条件がＯＫならSQL組み立て（得意先の一時抽出）
            strSqlToksk = strSelect & FK02.gstrFK02_Sql & strWhereToksk

            'Sort順を判断しSQL設定
            If Me.cboSortKey.SelectedIndex = 1 Then     'カナか？
                ' A cboSortKey index of 1 sorts by TK.TOKSK_KM. Any other index, including -1 when
                ' nothing is selected, sorts by TK.TOKSK_CD. A cboSortType index of 1 means DESC;
                ' anything else means ASC.
                If Me.cboSortType.SelectedIndex = 1 Then    '降順か？
                    ' ORDER BY is added with no space in front. So the text before it (the last
                    ' condition, or FK02.gstrFK02_Sql when there is no condition) must end in a
                    ' space or a closing parenthesis.
                    strSqlToksk = strSqlToksk & "ORDER BY TK.TOKSK_KM DESC"
                Else
                    strSqlToksk = strSqlToksk & "ORDER BY TK.TOKSK_KM ASC"
                End If
            Else
                If Me.cboSortType.SelectedIndex = 1 Then    '降順か？
                    strSqlToksk = strSqlToksk & "ORDER BY TK.TOKSK_CD DESC"
                Else
                    strSqlToksk = strSqlToksk & "ORDER BY TK.TOKSK_CD ASC"
                End If
            End If

            ' The rows go into the form-level data set m_ds, not a return value, so callers read
            ' the result from m_ds after this returns.
            iRtn = FK01.gcnnMain.ExecuteAdapter(strSqlToksk, m_ds, "")

            'エラーならメッセージ設定
            If iRtn <> Com01Def.Com01Err.Ok And iRtn <> Com01Def.Com01Err.Inv Then
                ' Any return code other than Ok or Inv counts as a failed read. Inv is accepted as
                ' quietly as Ok.
                strErMsg = "得意先マスタの読み込みに失敗しました。"
            End If

        Catch ex As Exception
            ' In a StackTrace created here, frame 0 is this method's own frame. So the dialog
            ' shows the form's type and the name SearchToksk below the exception text.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErMsg = ex.Message() & ControlChars.CrLf & ControlChars.CrLf &
                            sf.GetMethod().ReflectedType.ToString() & ControlChars.CrLf &
                            sf.GetMethod().Name
        Finally
            If strErMsg <> "" Then
                ' Both failure paths end here: the message is shown and nothing is rethrown, so
                ' the caller carries on as if the search had run.
                MessageBox.Show(strErMsg, C_MODULE_NAME, _
                                           MessageBoxButtons.OK, _
                                           MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 請求先検索
    ''' </summary>
    ''' <param name="PI_Bassui"></param>
    ''' <remarks></remarks>
    Private Sub SearchSeqsk(ByRef PI_Bassui() As String)

        ' The SQL is built exactly as in SearchToksk, from the same form state and the same TK
        ' alias. Only the failure message differs, so any difference in the rows returned comes
        ' from the values of FK02.gstrFK02_Sql and FK02.gstrFK02_Top set before the call. A change
        ' to either method's filters has to be made in both to keep them alike.
        Dim strBassui As String
        Dim strwhereToksk As String                               '検索条件得意先
        Dim strSqlToksk As String                                 '検索文toksk作成用
        Dim strSelect As String                                   '検索文SELECT文作成用

        Dim iRtn As Com01Def.Com01Err                             '関数戻り値
        Dim strErMsg As String = ""                               'エラーメッセージ

        Try

            'toksk検索
            '---------------------------------------------------------------------------
            '   得意先検索用SQL組み立て                                               |
            '---------------------------------------------------------------------------
            strWhereToksk = ""
            strSqlToksk = ""
            strSelect = ""

            'TOP指定がある場合設定する
            If (FK02.gstrFK02_Top = 0) Then
                strSelect = strSelect & "SELECT TK.*, "
            Else
                ' As in the customer search, a Top of 0 leaves out TOP altogether.
                strSelect = strSelect & "SELECT TOP " & (FK02.gstrFK02_Top) & " TK.*, "
            End If

            '事業CDが選択されていた場合、取得対象に絞り込み
            If (Me.cboJigyou.SelectedItem IsNot Nothing AndAlso cboJigyou.SelectedItem.Tag.ToString <> "") Then
                ' The same rule as the customer search: both the selected business code and an
                ' empty code pass.
                strWhereToksk = strWhereToksk & " AND (TK.JIGYOU_CD = '" & cboJigyou.SelectedItem.Tag.ToString & "' OR TK.JIGYOU_CD = '')"
            End If

            '検索条件を設定
            Select Case Me.m_Aimai
                Case enmAimai.Cd    'CD
                    ' Every non-empty term adds a required prefix match, and an empty array or
                    ' all-empty terms leave the search unfiltered by term. If PI_Bassui is
                    ' Nothing, the loop throws and the Catch block reports it.
                    For Each strBassui In PI_Bassui
                        If (strBassui <> "") Then
                            strWhereToksk = strWhereToksk & " AND (TK.TOKSK_CD LIKE '" & _
                                                            m_TopWiidCard & Com06.Com06_ForSql(strBassui, False) & "%') "
                        End If
                    Next

                Case enmAimai.Km    '名称カナ
                    For Each strBassui In PI_Bassui
                        If (strBassui <> "") Then
                            strWhereToksk = strWhereToksk & " AND (LOWER(TK.TOKSK_KM) LIKE LOWER( N'" & _
                                                            m_TopWiidCard & Com06.Com06_ForSql(strBassui, False) & "%') COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next

                Case enmAimai.Nm    '名称漢字
                    For Each strBassui In PI_Bassui
                        If (strBassui <> "") Then
                            strWhereToksk = strWhereToksk & " AND ((LOWER(TK.TOKSK_NM1) LIKE LOWER( N'" & _
                                                            m_TopWiidCard & Com06.Com06_ForSql(strBassui, False) & "%') COLLATE Japanese_CI_AS_KS ) OR (LOWER(TK.TOKSK_NM2) LIKE LOWER( N'" & _
                                                            m_TopWiidCard & Com06.Com06_ForSql(strBassui, False) & "%') COLLATE Japanese_CI_AS_KS ))"
                        End If
                    Next
            End Select

            ' The kana list is combined as one OR group inside the AND chain, the same way as in
            ' SearchToksk.
            If m_kensakuKana.Length > 0 Then
                Dim strtmp As String = ""
                For j As Integer = 0 To m_kensakuKana.Length - 1
                    If j = 0 Then
                        strtmp = " (TK.TOKSK_KM LIKE  N'" & m_kensakuKana(j).Replace("'", "''") & "%' COLLATE Japanese_CI_AS_KS ) "
                    Else
                        strtmp = strtmp & " OR (TK.TOKSK_KM LIKE  N'" & m_kensakuKana(j).Replace("'", "''") & "%' COLLATE Japanese_CI_AS_KS ) "
                    End If
                Next

                strWhereToksk = strWhereToksk & " AND (" & strtmp & ") "
            End If

            '外国法人チェックボックス判断
            If chkGaikoku_No.Checked = True And chkGaikoku_Yes.Checked = True Then
                '処理なし
            ElseIf chkGaikoku_No.Checked = True Then
                strWhereToksk = strWhereToksk & " AND (TK.GAIKOKU_FL = " & 0 & ") "
            ElseIf chkGaikoku_Yes.Checked = True Then
                strWhereToksk = strWhereToksk & " AND (TK.GAIKOKU_FL = " & 1 & ") "
            Else    '両チェック無しの場合
                ' Unchecking both boxes still filters, to GAIKOKU_FL = -1, so it does not widen
                ' the result.
                strWhereToksk = strWhereToksk & " AND (TK.GAIKOKU_FL = -1) "
            End If

            '条件がＯＫならSQL組み立て（得意先の一時抽出）
            strSqlToksk = strSelect & FK02.gstrFK02_Sql & strWhereToksk

            'Sort順を判断しSQL設定
            If Me.cboSortKey.SelectedIndex = 1 Then     'カナか？
                ' The sort choices map to the same TK columns as the customer search: index 1
                ' gives TOKSK_KM or DESC, and any other index gives TOKSK_CD or ASC.
                If Me.cboSortType.SelectedIndex = 1 Then    '降順か？
                    strSqlToksk = strSqlToksk & "ORDER BY TK.TOKSK_KM DESC"
                Else
                    strSqlToksk = strSqlToksk & "ORDER BY TK.TOKSK_KM ASC"
                End If
            Else
                If Me.cboSortType.SelectedIndex = 1 Then    '降順か？
                    strSqlToksk = strSqlToksk & "ORDER BY TK.TOKSK_CD DESC"
                Else
                    strSqlToksk = strSqlToksk & "ORDER BY TK.TOKSK_CD ASC"
                End If
            End If

            ' This fills the same m_ds as every other search in the form, so whichever search ran
            ' last decides what m_ds holds.
            iRtn = FK01.gcnnMain.ExecuteAdapter(strSqlToksk, m_ds, "")

            'エラーならメッセージ設定
            If iRtn <> Com01Def.Com01Err.Ok And iRtn <> Com01Def.Com01Err.Inv Then
                ' Only the text in brackets tells this failure apart from the one in SearchToksk.
                strErMsg = "得意先マスタの読み込みに失敗しました。（請求先取得）"
            End If

        Catch ex As Exception
            ' The frame's method name tells the user which of the two identical TK searches
            ' failed.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErMsg = ex.Message() & ControlChars.CrLf & ControlChars.CrLf &
                            sf.GetMethod().ReflectedType.ToString() & ControlChars.CrLf &
                            sf.GetMethod().Name
        Finally
            If strErMsg <> "" Then
                MessageBox.Show(strErMsg, C_MODULE_NAME, _
                                           MessageBoxButtons.OK, _
                                           MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 仕入先検索
    ''' </summary>
    ''' <param name="PI_Bassui"></param>
    ''' <remarks></remarks>
    Private Sub SearchSirsk(ByRef PI_Bassui() As String)

        ' These are the same steps as SearchToksk, applied to the SK alias and the SIRSK_ columns.
        ' strSelect ends in "SK.*, ", so FK02.gstrFK02_Sql must continue that column list and name
        ' SK.
        Dim strBassui As String
        Dim strwhereSirsk As String                               '検索条件仕入先
        Dim strSqlSirsk As String                                 '検索文Sirsk作成用
        Dim strSelect As String                                   '検索文SELECT文作成用

        Dim iRtn As Com01Def.Com01Err                             '関数戻り値
        Dim strErMsg As String = ""                               'エラーメッセージ

        Try

            'Sirsk検索
            '---------------------------------------------------------------------------
            '   仕入先検索用SQL組み立て                                               |
            '---------------------------------------------------------------------------
            strWhereSirsk = ""
            strSqlSirsk = ""
            strSelect = ""

            'TOP指定がある場合設定する
            If (FK02.gstrFK02_Top = 0) Then
                strSelect = strSelect & "SELECT SK.*, "
            Else
                ' A non-zero FK02.gstrFK02_Top of n puts TOP n before SK.*.
                strSelect = strSelect & "SELECT TOP " & (FK02.gstrFK02_Top) & " SK.*, "
            End If

            '事業CDが選択されていた場合、取得対象に絞り込み
            If (Me.cboJigyou.SelectedItem IsNot Nothing AndAlso cboJigyou.SelectedItem.Tag.ToString <> "") Then
                ' Only the alias changes from the TK searches: rows with the selected code or an
                ' empty JIGYOU_CD are kept.
                strWhereSirsk = strWhereSirsk & " AND (SK.JIGYOU_CD = '" & cboJigyou.SelectedItem.Tag.ToString & "' OR SK.JIGYOU_CD = '')"
            End If

            '検索条件を設定
            Select Case Me.m_Aimai
                Case enmAimai.Cd    'CD
                    For Each strBassui In PI_Bassui
                        If (strBassui <> "") Then
                            ' Each non-empty term must match the start of SIRSK_CD after
                            ' m_TopWiidCard. Terms are combined with AND, so adding terms can only
                            ' narrow the result.
                            strWhereSirsk = strWhereSirsk & " AND (SK.SIRSK_CD LIKE '" & _
                                                            m_TopWiidCard & Com06.Com06_ForSql(strBassui, False) & "%') "
                        End If
                    Next

                Case enmAimai.Km    '名称カナ
                    For Each strBassui In PI_Bassui
                        If (strBassui <> "") Then
                            strWhereSirsk = strWhereSirsk & " AND (LOWER(SK.SIRSK_KM) LIKE LOWER( N'" & _
                                                            m_TopWiidCard & Com06.Com06_ForSql(strBassui, False) & "%') COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next

                Case enmAimai.Nm    '名称漢字
                    For Each strBassui In PI_Bassui
                        If (strBassui <> "") Then
                            ' A name term is met by either SIRSK_NM1 or SIRSK_NM2, compared in
                            ' lower case under Japanese_CI_AS_KS.
                            strWhereSirsk = strWhereSirsk & " AND ((LOWER(SK.SIRSK_NM1) LIKE LOWER( N'" & _
                                                            m_TopWiidCard & Com06.Com06_ForSql(strBassui, False) & "%') COLLATE Japanese_CI_AS_KS ) OR (LOWER(SK.SIRSK_NM2) LIKE LOWER( N'" & _
                                                            m_TopWiidCard & Com06.Com06_ForSql(strBassui, False) & "%') COLLATE Japanese_CI_AS_KS ))"
                        End If
                    Next
            End Select

            If m_kensakuKana.Length > 0 Then
                Dim strtmp As String = ""
                For j As Integer = 0 To m_kensakuKana.Length - 1
                    If j = 0 Then
                        ' Quotes inside each kana prefix are doubled before it is embedded, so a
                        ' prefix such as "O'" stays inside its literal.
                        strtmp = " (SK.SIRSK_KM LIKE  N'" & m_kensakuKana(j).Replace("'", "''") & "%' COLLATE Japanese_CI_AS_KS ) "
                    Else
                        strtmp = strtmp & " OR (SK.SIRSK_KM LIKE  N'" & m_kensakuKana(j).Replace("'", "''") & "%' COLLATE Japanese_CI_AS_KS ) "
                    End If
                Next

                strWhereSirsk = strWhereSirsk & " AND (" & strtmp & ") "
            End If

            '外国法人チェックボックス判断
            If chkGaikoku_No.Checked = True And chkGaikoku_Yes.Checked = True Then
                '処理なし
            ElseIf chkGaikoku_No.Checked = True Then
                strWhereSirsk = strWhereSirsk & " AND (SK.GAIKOKU_FL = " & 0 & ") "
            ElseIf chkGaikoku_Yes.Checked = True Then
                strWhereSirsk = strWhereSirsk & " AND (SK.GAIKOKU_FL = " & 1 & ") "
            Else    '両チェック無しの場合
                ' The -1 value keeps an empty check-box choice from returning rows of both kinds.
                strWhereSirsk = strWhereSirsk & " AND (SK.GAIKOKU_FL = -1) "
            End If

            '条件がＯＫならSQL組み立て（仕入先の一時抽出）
            strSqlSirsk = strSelect & FK02.gstrFK02_Sql & strWhereSirsk

            'Sort順を判断しSQL設定
            If Me.cboSortKey.SelectedIndex = 1 Then     'カナか？
                If Me.cboSortType.SelectedIndex = 1 Then    '降順か？
                    ' Sorting by kana uses SIRSK_KM, the same column the kana filters test.
                    strSqlSirsk = strSqlSirsk & "ORDER BY SK.SIRSK_KM DESC"
                Else
                    strSqlSirsk = strSqlSirsk & "ORDER BY SK.SIRSK_KM ASC"
                End If
            Else
                If Me.cboSortType.SelectedIndex = 1 Then    '降順か？
                    strSqlSirsk = strSqlSirsk & "ORDER BY SK.SIRSK_CD DESC"
                Else
                    strSqlSirsk = strSqlSirsk & "ORDER BY SK.SIRSK_CD ASC"
                End If
            End If

            ' An exception thrown while building or running the query skips the return-code check
            ' and goes to the Catch block.
            iRtn = FK01.gcnnMain.ExecuteAdapter(strSqlSirsk, m_ds, "")

            'エラーならメッセージ設定
            If iRtn <> Com01Def.Com01Err.Ok And iRtn <> Com01Def.Com01Err.Inv Then
                strErMsg = "仕入先マスタの読み込みに失敗しました。"
            End If

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErMsg = ex.Message() & ControlChars.CrLf & ControlChars.CrLf &
                            sf.GetMethod().ReflectedType.ToString() & ControlChars.CrLf &
                            sf.GetMethod().Name
        Finally
            If strErMsg <> "" Then
                MessageBox.Show(strErMsg, C_MODULE_NAME, _
                                           MessageBoxButtons.OK, _
                                           MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 支払先検索
    ''' </summary>
    ''' <param name="PI_Bassui"></param>
    ''' <remarks></remarks>
    Private Sub SearchSihsk(ByRef PI_Bassui() As String)

        ' The SQL is built character for character as in SearchSirsk, from the same SK alias and
        ' form state; only the failure message differs. So the rows returned depend on
        ' FK02.gstrFK02_Sql and FK02.gstrFK02_Top as set before the call.
        Dim strBassui As String
        Dim strwhereSirsk As String                               '検索条件仕入先
        Dim strSqlSirsk As String                                 '検索文Sirsk作成用
        Dim strSelect As String                                   '検索文SELECT文作成用

        Dim iRtn As Com01Def.Com01Err                             '関数戻り値
        Dim strErMsg As String = ""                               'エラーメッセージ

        Try

            'Sirsk検索
            '---------------------------------------------------------------------------
            '   仕入先検索用SQL組み立て                                               |
            '---------------------------------------------------------------------------
            strWhereSirsk = ""
            strSqlSirsk = ""
            strSelect = ""

            'TOP指定がある場合設定する
            If (FK02.gstrFK02_Top = 0) Then
                strSelect = strSelect & "SELECT SK.*, "
            Else
                strSelect = strSelect & "SELECT TOP " & (FK02.gstrFK02_Top) & " SK.*, "
            End If

            '事業CDが選択されていた場合、取得対象に絞り込み
            If (Me.cboJigyou.SelectedItem IsNot Nothing AndAlso cboJigyou.SelectedItem.Tag.ToString <> "") Then
                strWhereSirsk = strWhereSirsk & " AND (SK.JIGYOU_CD = '" & cboJigyou.SelectedItem.Tag.ToString & "' OR SK.JIGYOU_CD = '')"
            End If

            '検索条件を設定
            Select Case Me.m_Aimai
                Case enmAimai.Cd    'CD
                    For Each strBassui In PI_Bassui
                        If (strBassui <> "") Then
                            ' The code pattern has no N prefix, as in the other code searches.
                            strWhereSirsk = strWhereSirsk & " AND (SK.SIRSK_CD LIKE '" & _
                                                            m_TopWiidCard & Com06.Com06_ForSql(strBassui, False) & "%') "
                        End If
                    Next

                Case enmAimai.Km    '名称カナ
                    For Each strBassui In PI_Bassui
                        If (strBassui <> "") Then
                            strWhereSirsk = strWhereSirsk & " AND (LOWER(SK.SIRSK_KM) LIKE LOWER( N'" & _
                                                            m_TopWiidCard & Com06.Com06_ForSql(strBassui, False) & "%') COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next

                Case enmAimai.Nm    '名称漢字
                    For Each strBassui In PI_Bassui
                        If (strBassui <> "") Then
                            strWhereSirsk = strWhereSirsk & " AND ((LOWER(SK.SIRSK_NM1) LIKE LOWER( N'" & _
                                                            m_TopWiidCard & Com06.Com06_ForSql(strBassui, False) & "%') COLLATE Japanese_CI_AS_KS ) OR (LOWER(SK.SIRSK_NM2) LIKE LOWER( N'" & _
                                                            m_TopWiidCard & Com06.Com06_ForSql(strBassui, False) & "%') COLLATE Japanese_CI_AS_KS ))"
                        End If
                    Next
            End Select

            If m_kensakuKana.Length > 0 Then
                Dim strtmp As String = ""
                For j As Integer = 0 To m_kensakuKana.Length - 1
                    If j = 0 Then
                        ' The first kana prefix starts the OR list, and each later one is added
                        ' with OR.
                        strtmp = " (SK.SIRSK_KM LIKE  N'" & m_kensakuKana(j).Replace("'", "''") & "%' COLLATE Japanese_CI_AS_KS ) "
                    Else
                        strtmp = strtmp & " OR (SK.SIRSK_KM LIKE  N'" & m_kensakuKana(j).Replace("'", "''") & "%' COLLATE Japanese_CI_AS_KS ) "
                    End If
                Next

                ' Wrapping the list in parentheses keeps it from loosening the earlier AND
                ' conditions.
                strWhereSirsk = strWhereSirsk & " AND (" & strtmp & ") "
            End If

            '外国法人チェックボックス判断
            If chkGaikoku_No.Checked = True And chkGaikoku_Yes.Checked = True Then
                '処理なし
            ElseIf chkGaikoku_No.Checked = True Then
                strWhereSirsk = strWhereSirsk & " AND (SK.GAIKOKU_FL = " & 0 & ") "
            ElseIf chkGaikoku_Yes.Checked = True Then
                strWhereSirsk = strWhereSirsk & " AND (SK.GAIKOKU_FL = " & 1 & ") "
            Else    '両チェック無しの場合
                ' Neither box checked gives GAIKOKU_FL = -1, as in SearchSirsk.
                strWhereSirsk = strWhereSirsk & " AND (SK.GAIKOKU_FL = -1) "
            End If

            '条件がＯＫならSQL組み立て（仕入先の一時抽出）
            strSqlSirsk = strSelect & FK02.gstrFK02_Sql & strWhereSirsk

            'Sort順を判断しSQL設定
            If Me.cboSortKey.SelectedIndex = 1 Then     'カナか？
                If Me.cboSortType.SelectedIndex = 1 Then    '降順か？
                    strSqlSirsk = strSqlSirsk & "ORDER BY SK.SIRSK_KM DESC"
                Else
                    strSqlSirsk = strSqlSirsk & "ORDER BY SK.SIRSK_KM ASC"
                End If
            Else
                If Me.cboSortType.SelectedIndex = 1 Then    '降順か？
                    strSqlSirsk = strSqlSirsk & "ORDER BY SK.SIRSK_CD DESC"
                Else
                    strSqlSirsk = strSqlSirsk & "ORDER BY SK.SIRSK_CD ASC"
                End If
            End If

            ' The result replaces or adds to m_ds as ExecuteAdapter decides, just as in the other
            ' searches.
            iRtn = FK01.gcnnMain.ExecuteAdapter(strSqlSirsk, m_ds, "")

            'エラーならメッセージ設定
            If iRtn <> Com01Def.Com01Err.Ok And iRtn <> Com01Def.Com01Err.Inv Then
                ' The text in brackets is the only thing that separates this failure from the one
                ' in SearchSirsk.
                strErMsg = "仕入先マスタの読み込みに失敗しました。（支払先取得）"
            End If

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErMsg = ex.Message() & ControlChars.CrLf & ControlChars.CrLf &
                            sf.GetMethod().ReflectedType.ToString() & ControlChars.CrLf &
                            sf.GetMethod().Name
        Finally
            If strErMsg <> "" Then
                MessageBox.Show(strErMsg, C_MODULE_NAME, _
                                           MessageBoxButtons.OK, _
                                           MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 納入先検索
    ''' </summary>
    ''' <param name="PI_Bassui"></param>
    ''' <remarks></remarks>
    Private Sub SearchNounyu(ByRef PI_Bassui() As String)

        ' These are the same steps as the other searches, on the NN alias, with three differences.
        ' strSelect adds no NN.* columns, so FK02.gstrFK02_Sql must supply the whole column list.
        ' There is an exact TOKSK_CD filter taken from txtBassui1_Cd. There is no
        ' foreign-corporation filter.
        Dim strBassui As String
        Dim strwhereNounyu As String                               '検索条件納入
        Dim strSqlNounyu As String                                 '検索文nounyu作成用
        Dim strSelect As String                                   '検索文SELECT文作成用

        Dim iRtn As Com01Def.Com01Err                             '関数戻り値
        Dim strErMsg As String = ""                               'エラーメッセージ

        Try

            '---------------------------------------------------------------------------
            '
            '   納入先検索用SQL組み立て                                               |
            '
            '---------------------------------------------------------------------------
            strWhereNounyu = ""
            strSqlNounyu = ""
            strSelect = ""

            'TOP指定がある場合設定する
            If (FK02.gstrFK02_Top = 0) Then
                strSelect = strSelect & "SELECT "
            Else
                ' With a limit of 20 this gives "SELECT TOP 20 ", and with 0 just "SELECT ".
                ' Either way FK02.gstrFK02_Sql follows straight after.
                strSelect = strSelect & "SELECT TOP " & (FK02.gstrFK02_Top) & " "
            End If


            If Me.txtBassui1_Cd.Text <> "" Then
                ' This is an exact match, not a prefix match: "C01" adds AND (NN.TOKSK_CD =
                ' 'C01'). Quotes in the box text are doubled. An empty box adds nothing, so
                ' delivery rows of every TOKSK_CD can be returned.
                strWhereNounyu = strWhereNounyu & " AND (NN.TOKSK_CD = '" & Me.txtBassui1_Cd.Text.Replace("'", "''") & "')"
            End If

            '事業CDが選択されていた場合、取得対象に絞り込み
            If (Me.cboJigyou.SelectedItem IsNot Nothing AndAlso cboJigyou.SelectedItem.Tag.ToString <> "") Then
                ' As with the masters, rows with the selected business code or an empty JIGYOU_CD
                ' pass.
                strWhereNounyu = strWhereNounyu & " AND (NN.JIGYOU_CD = '" & cboJigyou.SelectedItem.Tag.ToString & "' OR NN.JIGYOU_CD = '')"
            End If

            '検索条件を設定
            Select Case Me.m_Aimai
                Case enmAimai.Cd    'CD
                    For Each strBassui In PI_Bassui
                        If (strBassui <> "") Then
                            ' NOUNYU_CD terms combine with AND like the other code searches. They
                            ' are applied on top of the TOKSK_CD filter above, not instead of it.
                            strWhereNounyu = strWhereNounyu & " AND (NN.NOUNYU_CD LIKE '" & _
                                                            m_TopWiidCard & Com06.Com06_ForSql(strBassui, False) & "%') "
                        End If
                    Next

                Case enmAimai.Km    '名称カナ
                    For Each strBassui In PI_Bassui
                        If (strBassui <> "") Then
                            strWhereNounyu = strWhereNounyu & " AND (LOWER(NN.NOUNYU_KM) LIKE LOWER( N'" & _
                                                            m_TopWiidCard & Com06.Com06_ForSql(strBassui, False) & "%') COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next

                Case enmAimai.Nm    '名称漢字
                    For Each strBassui In PI_Bassui
                        If (strBassui <> "") Then
                            ' Either NOUNYU_NM1 or NOUNYU_NM2 may satisfy each name term.
                            strWhereNounyu = strWhereNounyu & " AND ((LOWER(NN.NOUNYU_NM1) LIKE LOWER( N'" & _
                                                            m_TopWiidCard & Com06.Com06_ForSql(strBassui, False) & "%') COLLATE Japanese_CI_AS_KS ) OR (LOWER(NN.NOUNYU_NM2) LIKE LOWER( N'" & _
                                                            m_TopWiidCard & Com06.Com06_ForSql(strBassui, False) & "%') COLLATE Japanese_CI_AS_KS ))"
                        End If
                    Next
            End Select

            If m_kensakuKana.Length > 0 Then
                Dim strtmp As String = ""
                For j As Integer = 0 To m_kensakuKana.Length - 1
                    If j = 0 Then
                        strtmp = " (NN.NOUNYU_KM LIKE  N'" & m_kensakuKana(j).Replace("'", "''") & "%' COLLATE Japanese_CI_AS_KS ) "
                    Else
                        strtmp = strtmp & " OR (NN.NOUNYU_KM LIKE  N'" & m_kensakuKana(j).Replace("'", "''") & "%' COLLATE Japanese_CI_AS_KS ) "
                    End If
                Next

                ' No other condition follows this one, so it may be the last text before ORDER BY;
                ' it ends in a space. With no conditions at all, FK02.gstrFK02_Sql itself comes
                ' just before ORDER BY.
                strWhereNounyu = strWhereNounyu & " AND (" & strtmp & ") "
            End If

            '条件がＯＫならSQL組み立て（納入先の一時抽出）
            strSqlNounyu = strSelect & FK02.gstrFK02_Sql & strWhereNounyu

            'Sort順を判断しSQL設定
            If Me.cboSortKey.SelectedIndex = 1 Then     'カナか？
                If Me.cboSortType.SelectedIndex = 1 Then    '降順か？
                    ' Index 1 of cboSortKey sorts by NOUNYU_KM, and any other index sorts by
                    ' NOUNYU_CD.
                    strSqlNounyu = strSqlNounyu & "ORDER BY NN.NOUNYU_KM DESC"
                Else
                    strSqlNounyu = strSqlNounyu & "ORDER BY NN.NOUNYU_KM ASC"
                End If
            Else
                If Me.cboSortType.SelectedIndex = 1 Then    '降順か？
                    strSqlNounyu = strSqlNounyu & "ORDER BY NN.NOUNYU_CD DESC"
                Else
                    strSqlNounyu = strSqlNounyu & "ORDER BY NN.NOUNYU_CD ASC"
                End If
            End If

            ' Delivery rows go into the same m_ds used by the master searches.
            iRtn = FK01.gcnnMain.ExecuteAdapter(strSqlNounyu, m_ds, "")

            'エラーならメッセージ設定
            If iRtn <> Com01Def.Com01Err.Ok And iRtn <> Com01Def.Com01Err.Inv Then
                ' Only a return code other than Ok or Inv produces this message; an exception
                ' produces the exception text instead.
                strErMsg = "納入先マスタの読み込みに失敗しました。"
            End If

        Catch ex As Exception
            ' The dialog adds the form's type and the name SearchNounyu after the exception
            ' message.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErMsg = ex.Message() & ControlChars.CrLf & ControlChars.CrLf &
                            sf.GetMethod().ReflectedType.ToString() & ControlChars.CrLf &
                            sf.GetMethod().Name
        Finally
            If strErMsg <> "" Then
                ' The message is shown here and nothing is rethrown, so the caller carries on
                ' after the dialog closes.
                MessageBox.Show(strErMsg, C_MODULE_NAME,
                                           MessageBoxButtons.OK,
                                           MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

End Class
