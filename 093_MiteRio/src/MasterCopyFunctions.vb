' Copies master tables from a source company code to the new company code held in
' MDL_C01_Main.m_NewKaisyaCd by building INSERT ... SELECT statements at run time. FncMakeCopyMst
' drives the copy: for each table it reads the column names from the SQL Server catalog, deletes
' the new company's rows, then asks MakeInsertValues, which hands off to a per-table MakeSql_
' function, for one SELECT expression per column. Those functions keep a source value only when
' the table it points to is also in the copy list; otherwise they substitute '' or 0, or a default
' code from m_DefMstCd, so GetDefMstCd has to fill m_DefMstCd before a copy that relies on those
' defaults. FncMakeDefaultData is one caller: it copies a fixed list of tables from company '9999'
' and then adjusts C15_UNYO. Each public function returns 0 on success and leaves a message in
' PO_ErrMsg when it fails.
Option Explicit On

Imports MiteRio.FK01

Module MasterCopyFunctions

#Region "構造体"

    ''' <summary>
    ''' Holds one code each for the SOUKO, KAISYU, JIGYOU, BUKA and TANTO masters. GetDefMstCd fills
    ''' it, and the MakeSql_ functions paste the values into SELECT lists as quoted literals when
    ''' the referenced table is not being copied.
    ''' </summary>
    Private Structure DefaultMasterCodes
        Dim SOUKO_CD As String      '倉庫
        Dim KAISYU_CD As String     '回収
        Dim JIGYO_CD As String      '事業所
        Dim BUKA_CD As String       '部課
        Dim TANTO_CD As String      '担当者

        ''' <summary>
        ''' Clears every field, so a GetDefMstCd call that stops at an early query cannot leave
        ''' codes from a previous call in the later fields.
        ''' </summary>
        Public Sub Initialize()

            SOUKO_CD = ""
            KAISYU_CD = ""
            JIGYO_CD = ""
            BUKA_CD = ""
            TANTO_CD = ""

        End Sub

    End Structure

#End Region

#Region "メンバー変数"

    ''' <summary>
    ''' State shared by the module: GetDefMstCd writes it and the MakeSql_ functions read it. It
    ''' lasts as long as the module, so the values from the last GetDefMstCd call apply to every
    ''' later copy. Before the first call its String fields are Nothing, which VB string
    ''' concatenation treats as an empty string.
    ''' </summary>
    Private m_DefMstCd As DefaultMasterCodes

#End Region

#Region "規定ユーザーデフォルトデータ作成処理"
    ''' <summary>
    ''' 規定ユーザーデフォルトデータ作成処理
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <param name="PI_nSyoriStep"></param>
    ''' <returns>OK:0  NG:Other</returns>
    ''' <remarks></remarks>
    Public Function FncMakeDefaultData(ByRef PO_ErrMsg As String, PI_nSyoriStep As Integer) As Integer
        Dim sqlstr As New System.Text.StringBuilder
        ' Stays -255 unless the copy and the C15_UNYO update both succeed. The Catch path also
        ' returns -255.
        Dim lRet As Integer = -255
        Dim CopyMstList As List(Of MDL_C01_Main.typeCopyMst) = Nothing

        ' Nineteen tables copied from company '9999'. M20_JIGYOUSYO, M23_KAISYU, M28_BUKA and
        ' M29_TANTO are all in this list. As a result, M50_SOUKO, M28_BUKA and M29_TANTO keep
        ' their JIGYOU_CD, EIG_TNT_CD and BUKA_CD values as copied, and this call never reads
        ' m_DefMstCd. SOUKO_BNR_CD in M50_SOUKO still becomes '' because M49_SOUKO_BNR is not in
        ' the list.
        Dim TableNm() As String = {"C03_SAIBANOYA", "C06_DENKU", "C11_KOUMOKU", "C12_PROGRAM", _
                                    "C13_KINSI_PG", "C15_UNYO", "C81_YAYOI", "C83_BUGYO", "C84_DAIJIN", _
                                    "M07_MIT_TEKIYO", "M20_JIGYOUSYO", "M21_TANI", "M22_KEISYO", "M23_KAISYU", _
                                    "M30_KENGEN", "M50_SOUKO", "M28_BUKA", "M29_TANTO", "M65_TUKA"}

        Try
            PO_ErrMsg = ""

            ' Each table name gets its own typeCopyMst entry. The comma split in FncMakeCopyMst
            ' then yields one name per entry, and the progress index advances once per table.
            CopyMstList = New List(Of MDL_C01_Main.typeCopyMst)
            For ii As Integer = 0 To TableNm.Count - 1

                Dim CopyMst As New MDL_C01_Main.typeCopyMst

                CopyMst.sTableNm = TableNm(ii)
                CopyMst.sErrCheckTbl = ""

                CopyMstList.Add(CopyMst)

            Next
            ' On failure FncMakeCopyMst has already written PO_ErrMsg through the ByRef argument,
            ' so this branch only leaves the Try with lRet still -255.
            If FncMakeCopyMst(CopyMstList, "9999", PO_ErrMsg, PI_nSyoriStep) <> 0 Then
                Exit Try
            End If

            'Update：KESSAN_MD
            sqlstr.Length = 0
            ' Must come after the copy. The copy deletes all of the new company's C15_UNYO rows
            ' and re-inserts them from '9999', so an earlier update of KESSAN_MD would be
            ' overwritten. Single quotes in both values are doubled so they stay inside the SQL
            ' literals; for example, a value O'X is sent as 'O''X'.
            sqlstr.AppendLine("UPDATE C15_UNYO SET UNYO_VAL = '" & Replace(MDL_C01_Main.m_NewKessanMd99, "'", "''") & "' " + _
                                "WHERE UNYO_KEY ='KESSAN_MD' AND KAISYA_CD ='" & Replace(MDL_C01_Main.m_NewKaisyaCd, "'", "''") & "' ")
            ' Any non-zero RunSql result is treated as a failed update. The earlier table copies
            ' are not reverted here.
            If gcnnMain.RunSql(sqlstr.ToString, 0) <> 0 Then
                PO_ErrMsg = "運用設定の日付更新に失敗しました"
                Exit Try
            End If

            'INSERT:TANKA_SYOSU_DISP
            FK01_WriteUnyoInfo("", "", "TANKA_SYOSU_DISP", MDL_C01_Main.m_TankaSyosuDisp, PO_ErrMsg, True, True, "", "", "", MDL_C01_Main.m_NewKaisyaCd)
            'INSERT:SUR_SYOSU_DISP
            FK01_WriteUnyoInfo("", "", "SUR_SYOSU_DISP", MDL_C01_Main.m_SurSyosuDisp, PO_ErrMsg, True, True, "", "", "", MDL_C01_Main.m_NewKaisyaCd)
            'INSERT:JUR_SYOSU_DISP
            FK01_WriteUnyoInfo("", "", "JUR_SYOSU_DISP", MDL_C01_Main.m_JurSyosuDisp, PO_ErrMsg, True, True, "", "", "", MDL_C01_Main.m_NewKaisyaCd)


            lRet = 0

        Catch ex As Exception

            ' Frame 0 of a new StackTrace is the running method. The message therefore reads:
            ' exception text, a blank line, the declaring type, then this method's name.
            Dim _st As New StackTrace()
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                        & _st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                        & _st.GetFrame(0).GetMethod.Name

        End Try

        Return lRet

    End Function

#End Region

#Region "規定倉庫コード・規定回収コード・規定事業所コードの取得"
    ''' <summary>
    ''' 規定倉庫コード・規定回収コード・規定事業所コードの取得
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDefMstCd(ByRef PO_ErrMsg As String) As Integer

        ' Result codes: 0 when all five codes were read, 15 when ExecuteAdapter returns
        ' Com01Err.Inv for one of the queries, and -255 for any other result or for an exception.
        Dim lRet As Integer = -255
        Dim Sqlstr As New System.Text.StringBuilder
        Dim ds As DataSet = Nothing

        Try
            ' Resetting first means that when a later query fails, the codes not yet read are
            ' empty rather than left from an earlier call.
            m_DefMstCd.Initialize()

            '============================================================================
            '規定倉庫ｺｰﾄﾞ
            '============================================================================
            Sqlstr.Length = 0
            ' MIN without GROUP BY returns the lowest code of company '9999' in the column's sort
            ' order; for example, codes '001' and '002' give '001'. The five queries run in a
            ' fixed order, and the first one that is not Ok ends the method.
            Sqlstr.AppendLine("SELECT MIN(SOUKO_CD) AS SOUKO_CD " + _
                                "FROM M50_SOUKO " + _
                                "WHERE KAISYA_CD = '9999'")

            ds = New DataSet
            Select Case gcnnMain.ExecuteAdapter(Sqlstr.ToString, ds, "")
                Case Com01Def.Com01Err.Ok
                    ' Rows(0) is read without a count check because an ungrouped MIN always
                    ' returns one row. When the company has no rows, that value is DB NULL, and
                    ' ToString turns it into an empty code. SOUKO_CD is used only for the SOUKO_CD
                    ' column of M52_HIN.
                    m_DefMstCd.SOUKO_CD = ds.Tables(0).Rows(0).Item("SOUKO_CD").ToString
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "倉庫ｺｰﾄﾞの規定値が登録されていません"
                    ' 15 lets the caller tell a missing default apart from a read error, which
                    ' keeps -255.
                    lRet = 15
                    Exit Try
                Case Else
                    PO_ErrMsg = "倉庫ｺｰﾄﾞの読み込みに失敗しました"
                    Exit Try
            End Select

            '============================================================================
            '規定回収ｺｰﾄﾞ
            '============================================================================
            Sqlstr.Length = 0
            Sqlstr.AppendLine("SELECT MIN(KAISYU_CD) AS KAISYU_CD " + _
                                "FROM M23_KAISYU " + _
                                "WHERE KAISYA_CD = '9999'")

            ds = New DataSet
            Select Case gcnnMain.ExecuteAdapter(Sqlstr.ToString, ds, "")
                Case Com01Def.Com01Err.Ok
                    ' Used for KAISYU_CD_TUDO, KAISYU_CD1 to KAISYU_CD3, CHUKET_KAISYU_CD and
                    ' HONKET_KAISYU_CD in M32_TOKSK, and for the matching columns in M42_SIRSK,
                    ' whenever M23_KAISYU is not in the copy list.
                    m_DefMstCd.KAISYU_CD = ds.Tables(0).Rows(0).Item("KAISYU_CD").ToString
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "回収ｺｰﾄﾞの規定値が登録されていません"
                    lRet = 15
                    Exit Try
                Case Else
                    PO_ErrMsg = "回収ｺｰﾄﾞの読み込みに失敗しました"
                    Exit Try
            End Select

            '============================================================================
            '規定事業所ｺｰﾄﾞ
            '============================================================================
            Sqlstr.Length = 0
            Sqlstr.AppendLine("SELECT MIN(JIGYOU_CD) AS JIGYOU_CD " + _
                                "FROM M20_JIGYOUSYO " + _
                                "WHERE KAISYA_CD = '9999'")

            ds = New DataSet
            Select Case gcnnMain.ExecuteAdapter(Sqlstr.ToString, ds, "")
                Case Com01Def.Com01Err.Ok
                    ' The result column is JIGYOU_CD, while the field is JIGYO_CD. It feeds
                    ' JIGYOU_CD in M32_TOKSK, M33_NOUNYUSAKI, M34_CHOKUSOSAKI, M42_SIRSK, M52_HIN
                    ' and M28_BUKA, but not in M50_SOUKO, which uses '' instead.
                    m_DefMstCd.JIGYO_CD = ds.Tables(0).Rows(0).Item("JIGYOU_CD").ToString
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "事業所ｺｰﾄﾞの規定値が登録されていません"
                    lRet = 15
                    Exit Try
                Case Else
                    PO_ErrMsg = "事業所ｺｰﾄﾞの読み込みに失敗しました"
                    Exit Try
            End Select

            '============================================================================
            '規定部課ｺｰﾄﾞ
            '============================================================================
            Sqlstr.Length = 0
            Sqlstr.AppendLine("SELECT MIN(BUKA_CD) AS BUKA_CD " + _
                                "FROM M28_BUKA " + _
                                "WHERE KAISYA_CD = '9999'")

            ds = New DataSet
            Select Case gcnnMain.ExecuteAdapter(Sqlstr.ToString, ds, "")
                Case Com01Def.Com01Err.Ok
                    ' Read only by MakeSql_M29_TANTO, for BUKA_CD when M28_BUKA is not being
                    ' copied.
                    m_DefMstCd.BUKA_CD = ds.Tables(0).Rows(0).Item("BUKA_CD").ToString
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "部課ｺｰﾄﾞの規定値が登録されていません"
                    lRet = 15
                    Exit Try
                Case Else
                    PO_ErrMsg = "部課ｺｰﾄﾞの読み込みに失敗しました"
                    Exit Try
            End Select

            '============================================================================
            '規定担当者ｺｰﾄﾞ
            '============================================================================
            Sqlstr.Length = 0
            ' M29_TANTO names its code column TAN_CD. The value goes into the TANTO_CD field,
            ' which becomes EIG_TNT_CD in M32_TOKSK and M42_SIRSK.
            Sqlstr.AppendLine("SELECT MIN(TAN_CD) AS TAN_CD " + _
                                "FROM M29_TANTO " + _
                                "WHERE KAISYA_CD = '9999'")

            ds = New DataSet
            Select Case gcnnMain.ExecuteAdapter(Sqlstr.ToString, ds, "")
                Case Com01Def.Com01Err.Ok
                    m_DefMstCd.TANTO_CD = ds.Tables(0).Rows(0).Item("TAN_CD").ToString
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "担当者ｺｰﾄﾞの規定値が登録されていません"
                    lRet = 15
                    Exit Try
                Case Else
                    PO_ErrMsg = "担当者ｺｰﾄﾞの読み込みに失敗しました"
                    Exit Try
            End Select

            ' Reached only when all five queries took the Ok branch.
            lRet = 0

        Catch ex As Exception

            Dim _st As New StackTrace()
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                        & _st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                        & _st.GetFrame(0).GetMethod.Name

        Finally

            Try
                ' Errors while disposing are swallowed so they cannot change lRet or PO_ErrMsg.
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

        Return lRet

    End Function

#End Region

#Region "規定会社データ作成処理"
    ''' <summary>
    ''' 規定データ作成処理
    ''' </summary>
    ''' <param name="PI_ListCopyMst">コピー処理</param>
    ''' <param name="PI_CopyKaisyaCd">複写元会社コード</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PI_nSyoriStep">処理状況メッセージ用 ステップ番号</param>
    ''' <returns>OK:0  NG:Other</returns>
    ''' <remarks></remarks>
    Public Function FncMakeCopyMst(ByVal PI_ListCopyMst As List(Of MDL_C01_Main.typeCopyMst), _
                                ByVal PI_CopyKaisyaCd As String, _
                                ByRef PO_ErrMsg As String, _
                                ByVal PI_nSyoriStep As Integer) As Integer

        ' One builder is reused for every statement. Each step sets Length to 0 before appending,
        ' so no text carries over between statements.
        Dim sqlstr As New System.Text.StringBuilder
        Dim lRet As Integer = -255
        Dim ds As DataSet = Nothing
        ' Set when M59_KOUSEI_HD is copied, so that UpdM52_HIN runs once after the whole list. By
        ' then both the M52_HIN and M59_KOUSEI_HD rows of the new company exist, whatever order
        ' they were listed in.
        Dim KanseiHinUpdFlg As Boolean = False

        Try
            PO_ErrMsg = ""

            ' Each list entry may name several tables separated by commas. For example,
            ' "M51_HIN_BNR,M52_HIN" gives two passes of the inner loop, both with the same kk.
            For kk As Integer = 0 To PI_ListCopyMst.Count - 1

                Dim Buff() As String = Split(PI_ListCopyMst(kk).sTableNm, ",")

                For mm As Integer = 0 To Buff.Count - 1

                    'テーブル存在チェック（フィールド数取得に必要な為）と値の取得
                    sqlstr.Length = 0
                    ' Lists the table's columns from sys.tables and sys.columns, sorted by name.
                    ' The same sorted list builds both the INSERT column list and the SELECT list,
                    ' so each value lands in its own column whatever the physical column order. A
                    ' name that matches no table returns zero rows, not an error.
                    sqlstr.AppendLine("SELECT * FROM ( ")
                    sqlstr.AppendLine("SELECT ")
                    sqlstr.AppendLine("  t.name as table_name ")
                    sqlstr.AppendLine(" ,c.name as column_name ")
                    sqlstr.AppendLine("FROM sys.tables as t ")
                    sqlstr.AppendLine("INNER JOIN sys.columns as c ")
                    sqlstr.AppendLine("  ON c.object_id = t.object_id ")
                    sqlstr.AppendLine(") AS A ")
                    sqlstr.AppendLine("WHERE A.table_name ='" & Replace(Buff(mm), "'", "''") & "' ")
                    sqlstr.AppendLine("ORDER BY A.column_name ")

                    ds = New DataSet
                    ' Any non-zero result counts as failure here, unlike GetDefMstCd, which
                    ' handles Com01Err.Inv separately.
                    If gcnnMain.ExecuteAdapter(sqlstr.ToString, ds, "") <> 0 Then
                        PO_ErrMsg = "複写対象テーブル　フィールド名の取得に失敗しました"
                        Exit Try
                    End If

                    '該当会社のテーブル内のデータを削除
                    sqlstr.Length = 0
                    ' Removes the new company's existing rows first, so running the copy again
                    ' replaces them instead of adding a second set. Only the company code is
                    ' quote-doubled; the table name goes in as listed.
                    sqlstr.AppendLine("DELETE FROM " & Buff(mm) & " WHERE KAISYA_CD = '" & Replace(MDL_C01_Main.m_NewKaisyaCd, "'", "''") & "'")
                    If gcnnMain.RunSql(sqlstr.ToString, 0) <> 0 Then
                        PO_ErrMsg = "テーブル削除に失敗しました"
                        Exit Try
                    End If

                    'テーブル内のデータを登録

                    'フィールド数分
                    sqlstr.Length = 0
                    ' Produces "INSERT INTO table( col1, col2, ... colN) SELECT". The last column
                    ' closes the parenthesis and opens the SELECT, and every other column gets a
                    ' trailing comma.
                    sqlstr.AppendLine("INSERT INTO " & Buff(mm) & "( ")

                    Dim ColNm As List(Of String) = New List(Of String)
                    ' The column names are moved into a plain list so both loops below walk the
                    ' same sequence by index.
                    For ii As Integer = 0 To ds.Tables(0).Rows.Count - 1
                        ColNm.Add(ds.Tables(0).Rows(ii).Item("column_name").ToString)
                    Next

                    For ii As Integer = 0 To ColNm.Count - 1
                        If ii = ColNm.Count - 1 Then
                            sqlstr.AppendLine(ColNm(ii).ToString & ") SELECT ")
                        Else
                            sqlstr.AppendLine(ColNm(ii).ToString & ",")
                        End If
                    Next

                    'フィールド数分
                    For ii As Integer = 0 To ColNm.Count - 1
                        If ii = ColNm.Count - 1 Then
                            sqlstr.AppendLine(MakeInsertValues(PI_ListCopyMst, Buff(mm), ColNm(ii).ToString, PO_ErrMsg))
                        Else
                            sqlstr.AppendLine(MakeInsertValues(PI_ListCopyMst, Buff(mm), ColNm(ii).ToString, PO_ErrMsg) & ",")
                        End If
                    Next

                    ' Rows come from the source company. If the source and new codes are equal,
                    ' the DELETE above has already removed those rows, so this SELECT inserts
                    ' nothing.
                    sqlstr.AppendLine("FROM " & Buff(mm) & " ")
                    sqlstr.AppendLine("WHERE KAISYA_CD = '" & Replace(PI_CopyKaisyaCd, "'", "''") & "' ")
                    If gcnnMain.RunSql(sqlstr.ToString, 0) <> 0 Then
                        PO_ErrMsg = Buff(mm) & "の追加に失敗しました"
                        Exit Try
                    End If

                    ' Progress is reported as list index kk out of Count - 1, so all tables in one
                    ' comma-separated entry show the same step. DoEvents lets the window process
                    ' pending messages before CancelClicked is read.
                    MDL_C01_Main.m_frmSyori.ShowProgress(PI_nSyoriStep, kk, PI_ListCopyMst.Count - 1)
                    Application.DoEvents()
                    ' Cancelling takes effect after the current table. Tables this method has
                    ' already copied stay as written.
                    If MDL_C01_Main.m_frmSyori.CancelClicked Then
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If

                    'M32_TOKSK Or M42_SIRSKからの取込の場合は、M63_SEQSK_ZAN Or M64_SIHSK_ZANに取込
                    If Buff(mm) = "M32_TOKSK" Then
                        If SetM63_SEQSK_ZANK(PI_CopyKaisyaCd, PO_ErrMsg) <> 0 Then
                            Exit Try
                        End If

                    End If
                    If Buff(mm) = "M42_SIRSK" Then
                        If SetM64_SIHSK_ZAN(PI_CopyKaisyaCd, PO_ErrMsg) <> 0 Then
                            Exit Try
                        End If

                    End If

                    If Buff(mm) = "M59_KOUSEI_HD" Then
                        KanseiHinUpdFlg = True
                    End If

                Next

            Next

            '構成品FLの更新
            If KanseiHinUpdFlg Then
                ' Deferred until after the loop because MakeSql_M52_HIN writes 0 into KOUSEI_FL
                ' during the copy, so setting the flag any earlier could be overwritten.
                If UpdM52_HIN(PI_CopyKaisyaCd, PO_ErrMsg) <> 0 Then
                    Exit Try
                End If
            End If

            ' Reached only when every table, both balance rebuilds and the optional KOUSEI_FL
            ' update all succeeded.
            lRet = 0

        Catch ex As Exception

            Dim _st As New StackTrace()
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                        & _st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                        & _st.GetFrame(0).GetMethod.Name

        Finally

            Try
                ' Disposed in Finally so the DataSet is released on the success, failure and
                ' exception paths alike. Errors while disposing are swallowed.
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

        Return lRet

    End Function
#End Region

#Region "各テーブル毎のINSERT文の作成"
    ''' <summary>
    ''' 各テーブル毎のINSERT文の作成
    ''' </summary>
    ''' <param name="PI_ListCopyMst"></param>
    ''' <param name="PI_Table"></param>
    ''' <param name="PI_ColNm"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeInsertValues(ByVal PI_ListCopyMst As List(Of MDL_C01_Main.typeCopyMst), _
                                      ByVal PI_Table As String, _
                                      ByVal PI_ColNm As String, _
                                      ByVal PO_ErrMsg As String) As String

        ' Returns one SELECT-list expression for column PI_ColNm of table PI_Table. It is either
        ' the bare column name, which copies the source value, or a literal followed by AS and the
        ' column name.
        Dim sRet As String = ""
        Dim sSql As String = ""

        Try
            'KAISYA_CD
            If PI_ColNm = "KAISYA_CD" Then
                sSql = "'" & Replace(MDL_C01_Main.m_NewKaisyaCd, "'", "''") & "' AS KAISYA_CD "
                GoTo NextStep
            End If

            ' Tables with no case here are copied column for column, with only KAISYA_CD changed;
            ' C15_UNYO and M20_JIGYOUSYO, for example, take this path.
            Select Case PI_Table

                Case "M32_TOKSK"

                    sSql = MakeSql_M32_TOKSK(PI_ListCopyMst, PI_ColNm, PO_ErrMsg)

                Case "M42_SIRSK"

                    sSql = MakeSql_M42_SIRSK(PI_ListCopyMst, PI_ColNm, PO_ErrMsg)

                Case "M33_NOUNYUSAKI"

                    sSql = MakeSql_M33_NOUNYUSAKI(PI_ListCopyMst, PI_ColNm, PO_ErrMsg)

                Case "M34_CHOKUSOSAKI"

                    sSql = MakeSql_M34_CHOKUSOSAKI(PI_ListCopyMst, PI_ColNm, PO_ErrMsg)

                Case "M52_HIN"

                    sSql = MakeSql_M52_HIN(PI_ListCopyMst, PI_ColNm, PO_ErrMsg)

                Case "M50_SOUKO"

                    sSql = MakeSql_M50_SOUKO(PI_ListCopyMst, PI_ColNm, PO_ErrMsg)

                Case "M28_BUKA"

                    sSql = MakeSql_M28_BUKA(PI_ListCopyMst, PI_ColNm, PO_ErrMsg)

                Case "M29_TANTO"

                    sSql = MakeSql_M29_TANTO(PI_ListCopyMst, PI_ColNm, PO_ErrMsg)

                Case Else

                    ' A bare column name in the SELECT list copies that column from the source
                    ' company's row unchanged.
                    sSql = PI_ColNm

            End Select
NextStep:
            sRet = sSql


        Catch ex As Exception

            Dim _st As New StackTrace()
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                        & _st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                        & _st.GetFrame(0).GetMethod.Name

        End Try

        Return sRet

    End Function
#End Region

#Region "M32_TOKSKのINSERT文の作成"
    ''' <summary>
    ''' M32_TOKSKのINSERT文の作成
    ''' </summary>
    ''' <param name="PI_ListCopyMst"></param>
    ''' <param name="PI_ColNm"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeSql_M32_TOKSK(ByVal PI_ListCopyMst As List(Of MDL_C01_Main.typeCopyMst), _
                                       ByVal PI_ColNm As String, _
                                       ByVal PO_ErrMsg As String) As String

        Dim sRet As String = ""
        Dim sSql As String = ""
        Dim ListTemp As List(Of MDL_C01_Main.typeCopyMst) = New List(Of MDL_C01_Main.typeCopyMst)

        Try
            ' Each case keeps the source value only when the table the column points to appears in
            ' PI_ListCopyMst. The test compares whole sTableNm values, so a name inside a
            ' comma-joined entry such as "M23_KAISYU,M27_TIKU" does not count as present.
            Select Case PI_ColNm
                '===============================================================================
                '地区・回収コード
                '===============================================================================
                Case "TIKU_CD"
                    '等しい場合
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M27_TIKU").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        ' With M27_TIKU absent, TIKU_CD is blanked, not given a default.
                        sSql = "'' AS TIKU_CD "
                        Exit Select
                    End If
                    sSql = PI_ColNm

                Case "KAISYU_CD_TUDO"
                    '等しい場合
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M23_KAISYU").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        ' The default is pasted in as stored, without doubling quotes. It is empty
                        ' if GetDefMstCd has not filled it. Example: with a default KAISYU_CD of
                        ' 01 and M23_KAISYU absent, this returns '01' AS KAISYU_CD_TUDO.
                        sSql = "'" & m_DefMstCd.KAISYU_CD & "' AS KAISYU_CD_TUDO "
                        Exit Select
                    End If
                    sSql = PI_ColNm

                Case "KAISYU_CD1"
                    '等しい場合
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M23_KAISYU").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        sSql = "'" & m_DefMstCd.KAISYU_CD & "' AS KAISYU_CD1 "
                        Exit Select
                    End If
                    sSql = PI_ColNm

                Case "KAISYU_CD2"
                    '等しい場合
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M23_KAISYU").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        sSql = "'" & m_DefMstCd.KAISYU_CD & "' AS KAISYU_CD2 "
                        Exit Select
                    End If
                    sSql = PI_ColNm

                Case "KAISYU_CD3"
                    '等しい場合
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M23_KAISYU").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        sSql = "'" & m_DefMstCd.KAISYU_CD & "' AS KAISYU_CD3 "
                        Exit Select
                    End If
                    sSql = PI_ColNm

                ' The two settlement-related KAISYU columns follow the same M23_KAISYU test and
                ' fallback as KAISYU_CD1 to KAISYU_CD3.
                Case "CHUKET_KAISYU_CD"
                    '等しい場合
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M23_KAISYU").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        sSql = "'" & m_DefMstCd.KAISYU_CD & "' AS CHUKET_KAISYU_CD "
                        Exit Select
                    End If
                    sSql = PI_ColNm

                Case "HONKET_KAISYU_CD"
                    '等しい場合
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M23_KAISYU").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        sSql = "'" & m_DefMstCd.KAISYU_CD & "' AS HONKET_KAISYU_CD "
                        Exit Select
                    End If
                    sSql = PI_ColNm
                    '===============================================================================
                    '事業所コード
                    '===============================================================================
                Case "JIGYOU_CD"
                    '等しい場合
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M20_JIGYOUSYO").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        ' Falls back to the JIGYO_CD read by GetDefMstCd when M20_JIGYOUSYO is
                        ' absent.
                        sSql = "'" & m_DefMstCd.JIGYO_CD & "' AS JIGYOU_CD "
                        Exit Select
                    End If
                    sSql = PI_ColNm
                    '===============================================================================
                    '営業担当者コード
                    '===============================================================================
                Case "EIG_TNT_CD"
                    '等しい場合
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M29_TANTO").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        ' Falls back to the TANTO_CD read from M29_TANTO's TAN_CD when M29_TANTO
                        ' is absent.
                        sSql = "'" & m_DefMstCd.TANTO_CD & "' AS EIG_TNT_CD "
                        Exit Select
                    End If
                    sSql = PI_ColNm
                    '===============================================================================
                    '得意先分類コード
                    '===============================================================================
                Case "TOKSK_BNR_CD1"

                    ' All five TOKSK_BNR_CD columns are blanked, never defaulted, when
                    ' M31_TOKSK_BNR is absent.
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M31_TOKSK_BNR").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        sSql = "'' AS TOKSK_BNR_CD1 "
                        Exit Select
                    End If
                    sSql = PI_ColNm

                Case "TOKSK_BNR_CD2"

                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M31_TOKSK_BNR").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        sSql = "'' AS TOKSK_BNR_CD2 "
                        Exit Select
                    End If
                    sSql = PI_ColNm

                Case "TOKSK_BNR_CD3"

                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M31_TOKSK_BNR").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        sSql = "'' AS TOKSK_BNR_CD3 "
                        Exit Select
                    End If
                    sSql = PI_ColNm

                Case "TOKSK_BNR_CD4"

                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M31_TOKSK_BNR").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        sSql = "'' AS TOKSK_BNR_CD4 "
                        Exit Select
                    End If
                    sSql = PI_ColNm

                Case "TOKSK_BNR_CD5"

                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M31_TOKSK_BNR").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        sSql = "'' AS TOKSK_BNR_CD5 "
                        Exit Select
                    End If
                    sSql = PI_ColNm

                Case "KOZA_CD"

                    ' KOZA_CD is kept only when M24_KOZA is also being copied.
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M24_KOZA").Select(Function(copyMst) copyMst).ToList

                    If ListTemp.Count = 0 Then
                        sSql = "'' AS KOZA_CD "
                        Exit Select
                    End If
                    sSql = PI_ColNm

                Case "SOUSAI_SIRSK_CD"

                    ' Only the presence of M42_SIRSK in the list matters, not whether it is copied
                    ' before or after M32_TOKSK, because this SELECT reads the source company's
                    ' rows.
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M42_SIRSK").Select(Function(copyMst) copyMst).ToList

                    If ListTemp.Count = 0 Then
                        sSql = "'' AS SOUSAI_SIRSK_CD "
                        Exit Select
                    End If
                    sSql = PI_ColNm

                ' These columns are reset on every copy whatever the list contains: the four named
                ' here become '' and the four in the next case become 0.
                Case "SEIQ_SIM_YMD", "SIME_TIME", "SEIQ_KAKUTEI_YMD", "INPMAN"
                    sSql = "'' AS " & PI_ColNm
                    Exit Select

                Case "SEIQ_FL", "SIME_GO_HENKO_FL", "HINDO", "CNTER"
                    sSql = "0 AS " & PI_ColNm
                    Exit Select
                Case Else

                    sSql = PI_ColNm

            End Select
            ' The result is assigned only after the Select has finished, so an exception leaves
            ' sRet as initialised.
            sRet = sSql

        Catch ex As Exception

            Dim _st As New StackTrace()
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                        & _st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                        & _st.GetFrame(0).GetMethod.Name

        End Try

        Return sRet

    End Function
#End Region

#Region "M33_NOUNYUSAKIのINSERT文の作成"
    ''' <summary>
    ''' M33_NOUNYUSAKIのINSERT文の作成
    ''' </summary>
    ''' <param name="PI_ListCopyMst"></param>
    ''' <param name="PI_ColNm"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeSql_M33_NOUNYUSAKI(ByVal PI_ListCopyMst As List(Of MDL_C01_Main.typeCopyMst), _
                                       ByVal PI_ColNm As String, _
                                       ByVal PO_ErrMsg As String) As String

        Dim sRet As String = ""
        Dim sSql As String = ""
        Dim ListTemp As List(Of MDL_C01_Main.typeCopyMst) = New List(Of MDL_C01_Main.typeCopyMst)

        Try
            ' Only four columns are rewritten for this table; all others pass through by name.
            Select Case PI_ColNm
                '===============================================================================
                '取引先コード
                '===============================================================================
                Case "TOKSK_CD"
                    '等しい場合
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M32_TOKSK").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        sSql = "'' AS TOKSK_CD "
                        Exit Select
                    End If
                    sSql = PI_ColNm
                    '===============================================================================
                    '事業所コード
                    '===============================================================================
                Case "JIGYOU_CD"
                    '等しい場合
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M20_JIGYOUSYO").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        ' Same default as in MakeSql_M32_TOKSK: m_DefMstCd.JIGYO_CD when
                        ' M20_JIGYOUSYO is absent.
                        sSql = "'" & m_DefMstCd.JIGYO_CD & "' AS JIGYOU_CD "
                        Exit Select
                    End If
                    sSql = PI_ColNm
                ' HINDO and CNTER restart at 0 and INPMAN is blanked on every copy, regardless of
                ' the list.
                Case "HINDO", "CNTER"
                    sSql = "0 AS " & PI_ColNm
                    Exit Select
                Case "INPMAN"
                    sSql = "'' AS " & PI_ColNm
                    Exit Select
                Case Else

                    sSql = PI_ColNm

            End Select
            sRet = sSql

        Catch ex As Exception

            Dim _st As New StackTrace()
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                        & _st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                        & _st.GetFrame(0).GetMethod.Name

        End Try

        Return sRet

    End Function
#End Region

#Region "M34_CHOKUSOSAKIのINSERT文の作成"
    ''' <summary>
    ''' M34_CHOKUSOSAKIのINSERT文の作成
    ''' </summary>
    ''' <param name="PI_ListCopyMst"></param>
    ''' <param name="PI_ColNm"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeSql_M34_CHOKUSOSAKI(ByVal PI_ListCopyMst As List(Of MDL_C01_Main.typeCopyMst), _
                                       ByVal PI_ColNm As String, _
                                       ByVal PO_ErrMsg As String) As String

        Dim sRet As String = ""
        Dim sSql As String = ""
        Dim ListTemp As List(Of MDL_C01_Main.typeCopyMst) = New List(Of MDL_C01_Main.typeCopyMst)

        Try
            ' Follows the same shape as MakeSql_M33_NOUNYUSAKI, with SIRSK_CD depending on
            ' M42_SIRSK in place of TOKSK_CD on M32_TOKSK.
            Select Case PI_ColNm
                '===============================================================================
                '仕入先コード
                '===============================================================================
                Case "SIRSK_CD"
                    '等しい場合
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M42_SIRSK").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        sSql = "'' AS SIRSK_CD "
                        Exit Select
                    End If
                    sSql = PI_ColNm
                    '===============================================================================
                    '事業所コード
                    '===============================================================================
                Case "JIGYOU_CD"
                    '等しい場合
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M20_JIGYOUSYO").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        ' JIGYOU_CD uses the default JIGYO_CD when M20_JIGYOUSYO is absent.
                        sSql = "'" & m_DefMstCd.JIGYO_CD & "' AS JIGYOU_CD "
                        Exit Select
                    End If
                    sSql = PI_ColNm
                ' Fixed resets, applied whatever the list holds.
                Case "HINDO", "CNTER"
                    sSql = "0 AS " & PI_ColNm
                    Exit Select
                Case "INPMAN"
                    sSql = "'' AS " & PI_ColNm
                    Exit Select
                Case Else

                    sSql = PI_ColNm

            End Select
            sRet = sSql

        Catch ex As Exception

            Dim _st As New StackTrace()
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                        & _st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                        & _st.GetFrame(0).GetMethod.Name

        End Try

        Return sRet

    End Function
#End Region

#Region "M42_SIRSKのINSERT文の作成"
    ''' <summary>
    ''' M42_SIRSKのINSERT文の作成
    ''' </summary>
    ''' <param name="PI_ListCopyMst"></param>
    ''' <param name="PI_ColNm"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeSql_M42_SIRSK(ByVal PI_ListCopyMst As List(Of MDL_C01_Main.typeCopyMst), _
                                       ByVal PI_ColNm As String, _
                                       ByVal PO_ErrMsg As String) As String

        Dim sRet As String = ""
        Dim sSql As String = ""
        Dim ListTemp As List(Of MDL_C01_Main.typeCopyMst) = New List(Of MDL_C01_Main.typeCopyMst)

        Try
            ' Mirrors MakeSql_M32_TOKSK for the M42 side, but has no CHUKET or HONKET columns.
            ' Classification codes depend on M41_SIRSK_BNR, and the offset column depends on
            ' M32_TOKSK.
            Select Case PI_ColNm
                '===============================================================================
                '地区・回収コード
                '===============================================================================
                Case "TIKU_CD"
                    '等しい場合
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M27_TIKU").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        sSql = "'' AS TIKU_CD "
                        Exit Select
                    End If
                    sSql = PI_ColNm

                Case "KAISYU_CD_TUDO"
                    '等しい場合
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M23_KAISYU").Select(Function(copyMst) copyMst).ToList
                    ' Uses the same m_DefMstCd.KAISYU_CD fallback as the M32_TOKSK columns of the
                    ' same names.
                    If ListTemp.Count = 0 Then
                        sSql = "'" & m_DefMstCd.KAISYU_CD & "' AS KAISYU_CD_TUDO "
                        Exit Select
                    End If
                    sSql = PI_ColNm

                Case "KAISYU_CD1"
                    '等しい場合
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M23_KAISYU").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        sSql = "'" & m_DefMstCd.KAISYU_CD & "' AS KAISYU_CD1 "
                        Exit Select
                    End If
                    sSql = PI_ColNm

                Case "KAISYU_CD2"
                    '等しい場合
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M23_KAISYU").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        sSql = "'" & m_DefMstCd.KAISYU_CD & "' AS KAISYU_CD2 "
                        Exit Select
                    End If
                    sSql = PI_ColNm

                Case "KAISYU_CD3"
                    '等しい場合
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M23_KAISYU").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        sSql = "'" & m_DefMstCd.KAISYU_CD & "' AS KAISYU_CD3 "
                        Exit Select
                    End If
                    sSql = PI_ColNm

                    '===============================================================================
                    '事業所コード
                    '===============================================================================
                Case "JIGYOU_CD"
                    '等しい場合
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M20_JIGYOUSYO").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        ' JIGYOU_CD defaults to m_DefMstCd.JIGYO_CD when M20_JIGYOUSYO is absent.
                        sSql = "'" & m_DefMstCd.JIGYO_CD & "' AS JIGYOU_CD "
                        Exit Select
                    End If
                    sSql = PI_ColNm
                    '===============================================================================
                    '営業担当者コード
                    '===============================================================================
                Case "EIG_TNT_CD"
                    '等しい場合
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M29_TANTO").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        ' EIG_TNT_CD defaults to m_DefMstCd.TANTO_CD when M29_TANTO is absent.
                        sSql = "'" & m_DefMstCd.TANTO_CD & "' AS EIG_TNT_CD "
                        Exit Select
                    End If
                    sSql = PI_ColNm
                    '===============================================================================
                    '仕入先分類コード
                    '===============================================================================
                Case "SIRSK_BNR_CD1"

                    ' All five SIRSK_BNR_CD columns are blanked when M41_SIRSK_BNR is absent.
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M41_SIRSK_BNR").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        sSql = "'' AS SIRSK_BNR_CD1 "
                        Exit Select
                    End If
                    sSql = PI_ColNm

                Case "SIRSK_BNR_CD2"

                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M41_SIRSK_BNR").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        sSql = "'' AS SIRSK_BNR_CD2 "
                        Exit Select
                    End If
                    sSql = PI_ColNm

                Case "SIRSK_BNR_CD3"

                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M41_SIRSK_BNR").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        sSql = "'' AS SIRSK_BNR_CD3 "
                        Exit Select
                    End If
                    sSql = PI_ColNm

                Case "SIRSK_BNR_CD4"

                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M41_SIRSK_BNR").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        sSql = "'' AS SIRSK_BNR_CD4 "
                        Exit Select
                    End If
                    sSql = PI_ColNm

                Case "SIRSK_BNR_CD5"

                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M41_SIRSK_BNR").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        sSql = "'' AS SIRSK_BNR_CD5 "
                        Exit Select
                    End If
                    sSql = PI_ColNm

                Case "KOZA_CD"

                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M24_KOZA").Select(Function(copyMst) copyMst).ToList

                    If ListTemp.Count = 0 Then
                        sSql = "'' AS KOZA_CD "
                        Exit Select
                    End If
                    sSql = PI_ColNm

                Case "SOUSAI_TOKSK_CD"

                    ' SOUSAI_TOKSK_CD is kept only if M32_TOKSK is in the same list.
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M32_TOKSK").Select(Function(copyMst) copyMst).ToList

                    If ListTemp.Count = 0 Then
                        sSql = "'' AS SOUSAI_TOKSK_CD "
                        Exit Select
                    End If
                    sSql = PI_ColNm
                ' SHA_FL joins the counters reset to 0, and SHA_SIM_YMD is blanked with INPMAN, on
                ' every copy.
                Case "HINDO", "SHA_FL", "CNTER"
                    sSql = "0 AS " & PI_ColNm
                    Exit Select
                Case "SHA_SIM_YMD", "INPMAN"
                    sSql = "'' AS " & PI_ColNm
                    Exit Select
                Case Else

                    sSql = PI_ColNm

            End Select
            sRet = sSql

        Catch ex As Exception

            Dim _st As New StackTrace()
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                        & _st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                        & _st.GetFrame(0).GetMethod.Name

        End Try

        Return sRet

    End Function
#End Region

#Region "M52_HINのINSERT文の作成"
    ''' <summary>
    ''' M52_HINのINSERT文の作成
    ''' </summary>
    ''' <param name="PI_ListCopyMst"></param>
    ''' <param name="PI_ColNm"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeSql_M52_HIN(ByVal PI_ListCopyMst As List(Of MDL_C01_Main.typeCopyMst), _
                                       ByVal PI_ColNm As String, _
                                       ByVal PO_ErrMsg As String) As String

        Dim sRet As String = ""
        Dim sSql As String = ""
        Dim ListTemp As List(Of MDL_C01_Main.typeCopyMst) = New List(Of MDL_C01_Main.typeCopyMst)

        Try
            ' Besides the reference columns, this table resets price, date and flag columns listed
            ' near the end of the Select.
            Select Case PI_ColNm
                '===============================================================================
                '事業所コード
                '===============================================================================
                Case "JIGYOU_CD"
                    '等しい場合
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M20_JIGYOUSYO").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        ' JIGYOU_CD falls back to m_DefMstCd.JIGYO_CD when M20_JIGYOUSYO is
                        ' absent.
                        sSql = "'" & m_DefMstCd.JIGYO_CD & "' AS JIGYOU_CD "
                        Exit Select
                    End If
                    sSql = PI_ColNm

                Case "SOUKO_CD"

                    '等しい場合
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M50_SOUKO").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        ' The only place that reads m_DefMstCd.SOUKO_CD, the lowest SOUKO_CD of
                        ' company '9999'. It is used when M50_SOUKO is not being copied.
                        sSql = "'" & m_DefMstCd.SOUKO_CD & "' AS SOUKO_CD "
                        Exit Select
                    End If
                    sSql = PI_ColNm
                    '===============================================================================
                    '品分類コード
                    '===============================================================================
                Case "HIN_BNR_CD1"

                    ' All six HIN_BNR_CD columns are blanked when M51_HIN_BNR is absent.
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M51_HIN_BNR").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        sSql = "'' AS HIN_BNR_CD1 "
                        Exit Select
                    End If
                    sSql = PI_ColNm

                Case "HIN_BNR_CD2"

                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M51_HIN_BNR").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        sSql = "'' AS HIN_BNR_CD2 "
                        Exit Select
                    End If
                    sSql = PI_ColNm

                Case "HIN_BNR_CD3"

                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M51_HIN_BNR").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        sSql = "'' AS HIN_BNR_CD3 "
                        Exit Select
                    End If
                    sSql = PI_ColNm

                Case "HIN_BNR_CD4"

                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M51_HIN_BNR").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        sSql = "'' AS HIN_BNR_CD4 "
                        Exit Select
                    End If
                    sSql = PI_ColNm

                Case "HIN_BNR_CD5"

                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M51_HIN_BNR").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        sSql = "'' AS HIN_BNR_CD5 "
                        Exit Select
                    End If
                    sSql = PI_ColNm

                Case "HIN_BNR_CD6"

                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M51_HIN_BNR").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        sSql = "'' AS HIN_BNR_CD6 "
                        Exit Select
                    End If
                    sSql = PI_ColNm
                    '===============================================================================
                    '品種コード
                    '===============================================================================
                Case "HIN_SYU_CD_HTU"

                    ' All seven HIN_SYU_CD_ columns depend on M62_HIN_SYU and are blanked together
                    ' when it is absent.
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M62_HIN_SYU").Select(Function(copyMst) copyMst).ToList

                    If ListTemp.Count = 0 Then
                        sSql = "'' AS HIN_SYU_CD_HTU "
                        Exit Select
                    End If
                    sSql = PI_ColNm

                Case "HIN_SYU_CD_SIR"
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M62_HIN_SYU").Select(Function(copyMst) copyMst).ToList

                    If ListTemp.Count = 0 Then
                        sSql = "'' AS HIN_SYU_CD_SIR "
                        Exit Select
                    End If
                    sSql = PI_ColNm
                Case "HIN_SYU_CD_JYU"
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M62_HIN_SYU").Select(Function(copyMst) copyMst).ToList

                    If ListTemp.Count = 0 Then
                        sSql = "'' AS HIN_SYU_CD_JYU "
                        Exit Select
                    End If
                    sSql = PI_ColNm
                Case "HIN_SYU_CD_URI"
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M62_HIN_SYU").Select(Function(copyMst) copyMst).ToList

                    If ListTemp.Count = 0 Then
                        sSql = "'' AS HIN_SYU_CD_URI "
                        Exit Select
                    End If
                    sSql = PI_ColNm
                Case "HIN_SYU_CD_NSK"
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M62_HIN_SYU").Select(Function(copyMst) copyMst).ToList

                    If ListTemp.Count = 0 Then
                        sSql = "'' AS HIN_SYU_CD_NSK "
                        Exit Select
                    End If
                    sSql = PI_ColNm
                Case "HIN_SYU_CD_AZK"
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M62_HIN_SYU").Select(Function(copyMst) copyMst).ToList

                    If ListTemp.Count = 0 Then
                        sSql = "'' AS HIN_SYU_CD_AZK "
                        Exit Select
                    End If
                    sSql = PI_ColNm
                Case "HIN_SYU_CD_PRD"
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M62_HIN_SYU").Select(Function(copyMst) copyMst).ToList

                    If ListTemp.Count = 0 Then
                        sSql = "'' AS HIN_SYU_CD_PRD "
                        Exit Select
                    End If
                    sSql = PI_ColNm
                    '===============================================================================
                    '得意先コード
                    '===============================================================================
                Case "TOKSK_CD"
                    ' TOKSK_CD and SIRSK_CD in this table depend on M32_TOKSK and M42_SIRSK
                    ' respectively.
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M32_TOKSK").Select(Function(copyMst) copyMst).ToList

                    If ListTemp.Count = 0 Then
                        sSql = "'' AS TOKSK_CD "
                        Exit Select
                    End If
                    sSql = PI_ColNm
                    '===============================================================================
                    '仕入先コード
                    '===============================================================================
                Case "SIRSK_CD"
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M42_SIRSK").Select(Function(copyMst) copyMst).ToList

                    If ListTemp.Count = 0 Then
                        sSql = "'' AS SIRSK_CD "
                        Exit Select
                    End If
                    sSql = PI_ColNm
                ' The END day columns become '' and the END price columns 0, whatever the list
                ' holds.
                Case "ENDS_DAY", "ENDU_DAY", "ENDS_CASE_DAY", "ENDU_CASE_DAY", "INPMAN"
                    sSql = "'' AS " & PI_ColNm
                    Exit Select
                Case "ENDS_TNK_NUKI", "ENDS_TNK_KOMI", _
                    "ENDS_CASE_TNK_NUKI", "ENDS_CASE_TNK_KOMI", _
                    "ENDU_TNK_NUKI", "ENDU_TNK_KOMI", _
                    "ENDU_CASE_TNK_NUKI", "ENDU_CASE_TNK_KOMI", _
                    "KOUSEI_FL", "HINDO", "CNTER"
                    ' KOUSEI_FL is written as 0 here; FncMakeCopyMst later sets it to 1 through
                    ' UpdM52_HIN when M59_KOUSEI_HD is copied in the same run.
                    sSql = "0 AS " & PI_ColNm
                    Exit Select
                Case Else

                    sSql = PI_ColNm

            End Select
            sRet = sSql

        Catch ex As Exception

            Dim _st As New StackTrace()
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                        & _st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                        & _st.GetFrame(0).GetMethod.Name

        End Try

        Return sRet

    End Function
#End Region

#Region "M50_SOUKOのINSERT文の作成"
    ''' <summary>
    ''' M50_SOUKOのINSERT文の作成
    ''' </summary>
    ''' <param name="PI_ListCopyMst"></param>
    ''' <param name="PI_ColNm"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeSql_M50_SOUKO(ByVal PI_ListCopyMst As List(Of MDL_C01_Main.typeCopyMst), _
                                       ByVal PI_ColNm As String, _
                                       ByVal PO_ErrMsg As String) As String

        Dim sRet As String = ""
        Dim sSql As String = ""
        Dim ListTemp As List(Of MDL_C01_Main.typeCopyMst) = New List(Of MDL_C01_Main.typeCopyMst)

        Try
            ' Unlike the other tables, every fallback here is an empty string; m_DefMstCd is not
            ' read for M50_SOUKO.
            Select Case PI_ColNm
                '===============================================================================
                '倉庫分類コード
                '===============================================================================
                Case "SOUKO_BNR_CD"
                    '等しい場合
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M49_SOUKO_BNR").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        sSql = "'' AS SOUKO_BNR_CD "
                        Exit Select
                    End If
                    sSql = PI_ColNm
                    '===============================================================================
                    '事業所コード
                    '===============================================================================
                Case "JIGYOU_CD"
                    '等しい場合
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M20_JIGYOUSYO").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        ' JIGYOU_CD falls back to '' here, not to m_DefMstCd.JIGYO_CD as in the
                        ' other tables.
                        sSql = "'' AS JIGYOU_CD "
                        Exit Select
                    End If
                    sSql = PI_ColNm
                    '===============================================================================
                    '営業担当者コード
                    '===============================================================================
                Case "EIG_TNT_CD"
                    '等しい場合
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M29_TANTO").Select(Function(copyMst) copyMst).ToList
                    If ListTemp.Count = 0 Then
                        ' EIG_TNT_CD likewise falls back to '' rather than m_DefMstCd.TANTO_CD.
                        sSql = "'' AS EIG_TNT_CD "
                        Exit Select
                    End If
                    sSql = PI_ColNm
                ' HINDO and CNTER restart at 0 and INPMAN is blanked.
                Case "HINDO", "CNTER"
                    sSql = "0 AS " & PI_ColNm
                    Exit Select
                Case "INPMAN"
                    sSql = "'' AS " & PI_ColNm
                    Exit Select
                Case Else

                    sSql = PI_ColNm

            End Select
            sRet = sSql

        Catch ex As Exception

            Dim _st As New StackTrace()
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                        & _st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                        & _st.GetFrame(0).GetMethod.Name

        End Try

        Return sRet

    End Function
#End Region

#Region "M28_BUKAのINSERT文の作成"
    ''' <summary>
    ''' M28_BUKAのINSERT文の作成
    ''' </summary>
    ''' <param name="PI_ListCopyMst"></param>
    ''' <param name="PI_ColNm"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeSql_M28_BUKA(ByVal PI_ListCopyMst As List(Of MDL_C01_Main.typeCopyMst), _
                                      ByVal PI_ColNm As String, _
                                      ByVal PO_ErrMsg As String) As String

        Dim sRet As String = ""
        Dim sSql As String = ""
        Dim ListTemp As List(Of MDL_C01_Main.typeCopyMst) = New List(Of MDL_C01_Main.typeCopyMst)

        Try
            Select Case PI_ColNm

                Case "JIGYOU_CD"
                    '等しい場合
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M20_JIGYOUSYO").Select(Function(copyMst) copyMst).ToList
                    ' JIGYOU_CD falls back to m_DefMstCd.JIGYO_CD when M20_JIGYOUSYO is absent.
                    If ListTemp.Count = 0 Then
                        sSql = "'" & m_DefMstCd.JIGYO_CD & "' AS JIGYOU_CD "
                        Exit Select
                    End If
                    sSql = PI_ColNm

                ' Only CNTER is reset to 0 here; this table has no HINDO case, so a HINDO column
                ' would be copied as is.
                Case "CNTER"
                    sSql = "0 AS " & PI_ColNm
                    Exit Select
                Case "INPMAN"
                    sSql = "'' AS " & PI_ColNm
                    Exit Select
                Case Else

                    sSql = PI_ColNm

            End Select
            sRet = sSql

        Catch ex As Exception

            Dim _st As New StackTrace()
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                        & _st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                        & _st.GetFrame(0).GetMethod.Name

        End Try

        Return sRet

    End Function
#End Region

#Region "M29_TANTOのINSERT文の作成"
    ''' <summary>
    ''' M29_TANTOのINSERT文の作成
    ''' </summary>
    ''' <param name="PI_ListCopyMst"></param>
    ''' <param name="PI_ColNm"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeSql_M29_TANTO(ByVal PI_ListCopyMst As List(Of MDL_C01_Main.typeCopyMst), _
                                      ByVal PI_ColNm As String, _
                                      ByVal PO_ErrMsg As String) As String

        Dim sRet As String = ""
        Dim sSql As String = ""
        Dim ListTemp As List(Of MDL_C01_Main.typeCopyMst) = New List(Of MDL_C01_Main.typeCopyMst)

        Try
            Select Case PI_ColNm

                Case "BUKA_CD"
                    '等しい場合
                    ListTemp = PI_ListCopyMst.Where(Function(copyMst) copyMst.sTableNm = "M28_BUKA").Select(Function(copyMst) copyMst).ToList
                    ' The only reader of m_DefMstCd.BUKA_CD. It is used when M28_BUKA is not being
                    ' copied.
                    If ListTemp.Count = 0 Then
                        sSql = "'" & m_DefMstCd.BUKA_CD & "' AS BUKA_CD "
                        Exit Select
                    End If
                    sSql = PI_ColNm

                ' CNTER restarts at 0 and INPMAN is blanked, as in MakeSql_M28_BUKA.
                Case "CNTER"
                    sSql = "0 AS " & PI_ColNm
                    Exit Select
                Case "INPMAN"
                    sSql = "'' AS " & PI_ColNm
                    Exit Select
                Case Else

                    sSql = PI_ColNm

            End Select
            sRet = sSql

        Catch ex As Exception

            Dim _st As New StackTrace()
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                        & _st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                        & _st.GetFrame(0).GetMethod.Name

        End Try

        Return sRet

    End Function
#End Region

#Region "M63_SEQSK_ZANKのレコードを作成する処理"
    ''' <summary>
    ''' M63_SEQSK_ZANKのレコードを作成する処理
    ''' </summary>
    ''' <param name="PI_CopyKaisyaCd"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetM63_SEQSK_ZANK(ByVal PI_CopyKaisyaCd As String, _
                                       ByRef PO_ErrMsg As String) As Integer

        Dim sqlstr As New System.Text.StringBuilder
        Dim lRet As Integer = -255

        Try
            PO_ErrMsg = ""

            sqlstr.Length = 0
            ' The DELETE passes the new company code as a SqlParameter, while the INSERT below
            ' embeds the codes as quote-doubled literals. Both refer to the same companies.
            sqlstr.AppendLine("DELETE FROM M63_SEQSK_ZAN WHERE KAISYA_CD = @KAISYA_CD")
            If gcnnMain.RunSql(sqlstr.ToString, 0, New System.Data.SqlClient.SqlParameter("@KAISYA_CD", MDL_C01_Main.m_NewKaisyaCd)) <> 0 Then
                PO_ErrMsg = "請求先残高登録マスタの削除に失敗しました"
                Exit Try
            End If

            sqlstr.Length = 0
            ' Only SEQSK_CD is taken from the source company's M63_SEQSK_ZAN rows; every date is
            ' '' and every amount 0. The new company therefore gets one row per code that already
            ' has a row in the source's M63_SEQSK_ZAN, not one per M32_TOKSK row.
            sqlstr.AppendLine("INSERT INTO M63_SEQSK_ZAN( ")
            sqlstr.AppendLine("KAISYA_CD, ")
            sqlstr.AppendLine("SEQSK_CD, ")
            sqlstr.AppendLine("ST_URZN_YMD, ")
            sqlstr.AppendLine("ST_URZN_KIN, ")
            sqlstr.AppendLine("ST_SEZN_YMD, ")
            sqlstr.AppendLine("ST_SEZN_KIN, ")
            sqlstr.AppendLine("ST_MAZN_YMD, ")
            sqlstr.AppendLine("ST_MAZN_KIN ")
            sqlstr.AppendLine(")SELECT ")
            sqlstr.AppendLine("'" & Replace(MDL_C01_Main.m_NewKaisyaCd, "'", "''") & "' AS KAISYA_CD, ")
            sqlstr.AppendLine("SEQSK_CD, ")
            sqlstr.AppendLine("'' AS ST_URZN_YMD, ")
            sqlstr.AppendLine("0 AS ST_URZN_KIN, ")
            sqlstr.AppendLine("'' AS ST_SEZN_YMD, ")
            sqlstr.AppendLine("0 AS ST_SEZN_KIN, ")
            sqlstr.AppendLine("'' AS ST_MAZN_YMD, ")
            sqlstr.AppendLine("0 AS ST_MAZN_KIN ")
            sqlstr.AppendLine("FROM M63_SEQSK_ZAN ")
            sqlstr.AppendLine("WHERE KAISYA_CD = '" & Replace(PI_CopyKaisyaCd, "'", "''") & "' ")
            ' A failed INSERT leaves the new company's M63_SEQSK_ZAN empty, because the DELETE
            ' above has already run.
            If gcnnMain.RunSql(sqlstr.ToString, 0) <> 0 Then
                PO_ErrMsg = "請求先残高登録マスタの追加に失敗しました"
                Exit Try
            End If

            lRet = 0

        Catch ex As Exception

            Dim _st As New StackTrace()
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                        & _st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                        & _st.GetFrame(0).GetMethod.Name

        End Try

        Return lRet

    End Function
#End Region

#Region "M64_SIHSK_ZANKのレコードを作成する処理"
    ''' <summary>
    ''' M64_SIHSK_ZANのレコードを作成する処理
    ''' </summary>
    ''' <param name="PI_CopyKaisyaCd"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetM64_SIHSK_ZAN(ByVal PI_CopyKaisyaCd As String, _
                                       ByRef PO_ErrMsg As String) As Integer

        Dim sqlstr As New System.Text.StringBuilder
        Dim lRet As Integer = -255

        Try
            PO_ErrMsg = ""

            sqlstr.Length = 0
            ' Clears the new company's M64_SIHSK_ZAN rows first, so rerunning the copy does not
            ' add a second set.
            sqlstr.AppendLine("DELETE FROM M64_SIHSK_ZAN WHERE KAISYA_CD = @KAISYA_CD")
            If gcnnMain.RunSql(sqlstr.ToString, 0, New System.Data.SqlClient.SqlParameter("@KAISYA_CD", MDL_C01_Main.m_NewKaisyaCd)) <> 0 Then
                PO_ErrMsg = "支払先残高登録マスタの削除に失敗しました"
                Exit Try
            End If

            sqlstr.Length = 0
            ' Same pattern as SetM63_SEQSK_ZANK. SIHSK_CD is copied from the source company's
            ' M64_SIHSK_ZAN rows, and all three dates are '' and all four amounts 0, including
            ' ST_MIZN_KIN.
            sqlstr.AppendLine("INSERT INTO M64_SIHSK_ZAN( ")
            sqlstr.AppendLine("KAISYA_CD, ")
            sqlstr.AppendLine("SIHSK_CD, ")
            sqlstr.AppendLine("ST_KAZN_YMD, ")
            sqlstr.AppendLine("ST_KAZN_KIN, ")
            sqlstr.AppendLine("ST_MIZN_KIN, ")
            sqlstr.AppendLine("ST_SHZN_YMD, ")
            sqlstr.AppendLine("ST_SHZN_KIN, ")
            sqlstr.AppendLine("ST_MAZN_YMD, ")
            sqlstr.AppendLine("ST_MAZN_KIN ")
            sqlstr.AppendLine(")SELECT ")
            sqlstr.AppendLine("'" & Replace(MDL_C01_Main.m_NewKaisyaCd, "'", "''") & "' AS KAISYA_CD, ")
            sqlstr.AppendLine("SIHSK_CD, ")
            sqlstr.AppendLine("'' AS ST_KAZN_YMD, ")
            sqlstr.AppendLine("0 AS ST_KAZN_KIN, ")
            sqlstr.AppendLine("0 AS ST_MIZN_KIN, ")
            sqlstr.AppendLine("'' AS ST_SHZN_YMD, ")
            sqlstr.AppendLine("0 AS ST_SHZN_KIN, ")
            sqlstr.AppendLine("'' AS ST_MAZN_YMD, ")
            sqlstr.AppendLine("0 AS ST_MAZN_KIN ")
            sqlstr.AppendLine("FROM M64_SIHSK_ZAN ")
            sqlstr.AppendLine("WHERE KAISYA_CD = '" & Replace(PI_CopyKaisyaCd, "'", "''") & "' ")
            ' A failure here returns -255 to FncMakeCopyMst, which then ends the whole copy.
            If gcnnMain.RunSql(sqlstr.ToString, 0) <> 0 Then
                PO_ErrMsg = "支払先残高登録マスタの追加に失敗しました"
                Exit Try
            End If

            lRet = 0

        Catch ex As Exception

            Dim _st As New StackTrace()
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                        & _st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                        & _st.GetFrame(0).GetMethod.Name

        End Try

        Return lRet

    End Function
#End Region

#Region "M52_HINの構成品ＦＬの更新処理"
    ''' <summary>
    ''' M59_KOUSEI_HDに登録されている構成品は、M52_HINの構成品ＦＬを1にする
    ''' </summary>
    ''' <param name="PI_CopyKaisyaCd"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function UpdM52_HIN(ByVal PI_CopyKaisyaCd As String, _
                                ByRef PO_ErrMsg As String) As Integer

        Dim sqlstr As New System.Text.StringBuilder
        Dim lRet As Integer = -255

        Try
            PO_ErrMsg = ""

            sqlstr.Length = 0
            ' Sets KOUSEI_FL to 1 on the new company's M52_HIN rows whose HIN_CD appears as
            ' KANSEIHIN_CD in the new company's M59_KOUSEI_HD. Both conditions use m_NewKaisyaCd,
            ' so the update works on rows just copied. Rows not matched keep their KOUSEI_FL,
            ' which is 0 for rows copied through MakeSql_M52_HIN.
            sqlstr.AppendLine("UPDATE M52_HIN SET KOUSEI_FL = " & 1 & "")
            sqlstr.AppendLine("WHERE HIN_CD IN ( ")
            sqlstr.AppendLine("SELECT KANSEIHIN_CD  ")
            sqlstr.AppendLine("FROM M59_KOUSEI_HD ")
            sqlstr.AppendLine("WHERE KAISYA_CD = '" & Replace(MDL_C01_Main.m_NewKaisyaCd, "'", "''") & "') ")
            sqlstr.AppendLine("AND KAISYA_CD = '" & Replace(MDL_C01_Main.m_NewKaisyaCd, "'", "''") & "' ")
            ' A failure leaves every KOUSEI_FL as copied, and FncMakeCopyMst returns -255.
            If gcnnMain.RunSql(sqlstr.ToString, 0) <> 0 Then
                PO_ErrMsg = "構成品ＦＬの更新に失敗しました"
                Exit Try
            End If

            lRet = 0

        Catch ex As Exception

            Dim _st As New StackTrace()
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                        & _st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                        & _st.GetFrame(0).GetMethod.Name

        End Try

        Return lRet

    End Function

#End Region

End Module
