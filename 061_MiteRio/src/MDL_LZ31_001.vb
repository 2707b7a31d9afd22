''' <summary>
''' Builds a stocktaking list for one warehouse. It first fills a per-terminal work table,
''' WLZ31_TANALIST, then reads it back with an extra warehouse total row. The Joken structure holds
''' the run's conditions. SubMakeJokenSql turns part of them into a WHERE fragment in m_JokenSql,
''' which the two read builders append. FncMakeWkTbl_1 must run first: it clears this terminal's
''' rows, inserts one row per stocked item, and sets opening and running balances. For TanaList
''' only, it also adds count differences, notes and check marks taken from '713' slip lines.
''' GetData_TanaList then unions the detail rows with a summed total row into a DataSet.
''' </summary>
Module MDL_LZ31_001
  ''' <summary>
  ''' Conditions for one run, read through m_Joken by every SQL builder here. An empty string field
  ''' means its filter is left out of the SQL.
  ''' </summary>
  Structure Joken
    ''' <summary>
    ''' Decides which work-table steps run and which zero-exclusion flags apply. TanaMaeList stops
    ''' after the balances; TanaList also fills differences, notes and marks.
    ''' </summary>
    Public Tyohyo As MDL_LZ31_001.TyohyoSyu '帳票区分
    ''' <summary>
    ''' Compared as a string with INOUT_YMD, DEN_YMD and D41.DEN_YMD using &lt;=, &gt; and =. It
    ''' must therefore share the text format of those columns for the range tests to order
    ''' correctly.
    ''' </summary>
    Public TanaYmd As String
    ''' <summary>
    ''' Optional when rows are inserted in FncMakeWk_All. It is always used as an equality test in
    ''' both read queries and in the slip lookups for differences, marks and notes.
    ''' </summary>
    Public SoukoCd As String  '倉庫CD
    ''' <summary>
    ''' Used only as text inside the HIN_NM label of the total row.
    ''' </summary>
    Public SoukoRm As String  '倉庫RM
    ''' <summary>
    ''' HinBnrCd1 to HinBnrCd6 are applied only while inserting work rows, as equality tests on
    ''' M52_HIN.HIN_BNR_CD1 to CD6.
    ''' </summary>
    Public HinBnrCd1 As String
    Public HinBnrCd2 As String
    Public HinBnrCd3 As String
    Public HinBnrCd4 As String
    Public HinBnrCd5 As String
    Public HinBnrCd6 As String
    ''' <summary>
    ''' HinCdFr and HinCdTo are inclusive string bounds on R31.HIN_CD. Each is optional on its own,
    ''' so setting only HinCdFr gives an open-ended range.
    ''' </summary>
    Public HinCdFr As String  '品番From
    Public HinCdTo As String  '品番To
    '20240417 製品区分条件追加
    Public HinKbn1 As String  '品番区分1
    ''' <summary>
    ''' HinKbn1 to HinKbn5 are applied twice: when rows are inserted in FncMakeWk_All, and again at
    ''' read time through m_JokenSql.
    ''' </summary>
    Public HinKbn2 As String  '品番区分2
    Public HinKbn3 As String  '品番区分3
    Public HinKbn4 As String  '品番区分4
    Public HinKbn5 As String  '品番区分5
    ''' <summary>
    ''' Lot adds LOT_NO and LOT_RENBAN to the inserted columns, join keys, groupings and read
    ''' columns. Normal enables the opening-balance step. The value is also matched against
    ''' HN.LOT_FL.
    ''' </summary>
    Public LotFl As FKDef.genmLotFl
    ''' <summary>
    ''' Filters WK.CHECK_MK only at read time, through m_JokenSql.
    ''' </summary>
    Public Mark As MDL_LZ31_001.Mark '棚卸前のチェックマーク
    '20200824 追加 条件　数量重量0を除く
    Public Jogai_Sur0 As Boolean
    ''' <summary>
    ''' Of the four exclusion switches, Jogai_Sur0 and Jogai_Jur0 act only for TanaList and test
    ''' SAI_SUR and SAI_JUR. The Tyobo pair act only for TanaMaeList and test Z plus SAI in the
    ''' detail query.
    ''' </summary>
    Public Jogai_TyoboSur0 As Boolean
    Public Jogai_Jur0 As Boolean
    Public Jogai_TyoboJur0 As Boolean

    ''' <summary>
    ''' A Structure gets no defaults of its own, so call this before filling in screen values. It
    ''' yields a TanaMaeList run in Normal lot mode with all marks, no exclusions and every text
    ''' filter empty.
    ''' </summary>
    Public Sub Initialize()
      Tyohyo = TyohyoSyu.TanaMaeList
      TanaYmd = ""
      SoukoCd = ""
      SoukoRm = ""
      HinBnrCd1 = ""
      HinBnrCd2 = ""
      HinBnrCd3 = ""
      HinBnrCd4 = ""
      HinBnrCd5 = ""
      HinBnrCd6 = ""
      HinCdFr = ""
      HinCdTo = ""
      HinKbn1 = ""
      HinKbn2 = ""
      HinKbn3 = ""
      HinKbn4 = ""
      HinKbn5 = ""
      Mark = Mark.MarkAll
      Jogai_Sur0 = False
      Jogai_TyoboSur0 = False
      Jogai_Jur0 = False
      Jogai_TyoboJur0 = False
      LotFl = FKDef.genmLotFl.Normal
    End Sub
  End Structure
  ''' <summary>
  ''' TanaMaeList runs only the insert and balance steps. TanaList also runs FncMakeWk_Sai,
  ''' FncMakeWk_Sai_Jur, FncMakeWk_SaiBikou and FncMakeWk_MK, and uses the SAI exclusion flags.
  ''' </summary>
  Public Enum TyohyoSyu As Integer
    TanaMaeList = 0
    TanaList = 1
  End Enum
  ''' <summary>
  ''' MarkOn keeps work rows with CHECK_MK '1', MarkOff keeps those with '0', and MarkAll adds no
  ''' mark condition.
  ''' </summary>
  Public Enum Mark As Integer
    MarkAll = 0
    MarkOn = 1
    MarkOff = 2
  End Enum

  ''' <summary>
  ''' Module-level fragment rebuilt by SubMakeJokenSql and appended after WHERE by both read
  ''' builders. Every line in it ends with AND, so the caller must always follow it with one more
  ''' condition.
  ''' </summary>
  Public m_JokenSql As New Text.StringBuilder

#Region "【ＦＫ３】棚卸リスト（黄銅）"
  ''' <summary>
  ''' 棚卸リストデータ取得
  ''' </summary>
  ''' <param name="PO_ds">(OUT)出力データセット</param>
  ''' <param name="PO_ErrMsg">(OUT)ERRメッセージ</param>
  ''' <returns>STATUS</returns>
  Public Function GetData_TanaList(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
    Dim l_Sql As New Text.StringBuilder("")

    ' The result stays -255 unless the query succeeds. It returns 0 with PO_ErrMsg empty on
    ' success, or -255 with PO_ErrMsg set on a query failure or exception.
    GetData_TanaList = -255
    Try
      PO_ErrMsg = ""
      l_Sql.Length = 0
      l_Sql.Length = 0
      ' SubMakeSql_GetData opens a parenthesis it never closes, and SubMakeSql_GetKaisyaKei ends
      ' inside an open FROM ( subquery. The two closing lines below close the inner subquery and
      ' then that first parenthesis, so the three parts only form valid SQL in this order.
      l_Sql.Append(SubMakeSql_GetData())
      l_Sql.AppendLine("UNION ")

      l_Sql.Append(SubMakeSql_GetKaisyaKei())
      l_Sql.AppendLine(" ) AS A1")
      l_Sql.AppendLine(" GROUP BY  KAISYA_CD,SOUKO_CD)")
      ' Detail rows carry HYOJI_CD 0 and the total row carries '1', so sorting on it puts the
      ' warehouse total last.
      l_Sql.AppendLine(" ORDER BY HYOJI_CD ASC")

      ' Only a negative status counts as failure here. Any other status, whatever it means,
      ' returns 0.
      If gcnnMain.ExecuteAdapter(l_Sql.ToString, PO_ds, "") < 0 Then
        PO_ErrMsg = "棚卸データの読み込みに失敗しました"
        Exit Function
      End If

      'OK
      GetData_TanaList = 0
    Catch ex As Exception
      ' A fresh StackTrace's frame 0 is the running method, so the message ends with this module's
      ' type and function name.
      Dim st As New System.Diagnostics.StackTrace()
      Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
      PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                 & "" & sf.GetMethod.ReflectedType.ToString & vbNewLine _
                 & "" & sf.GetMethod.Name

    End Try

  End Function
  ''' <summary>
  ''' Detail part of the union: one row per work-table row of this terminal, company and warehouse,
  ''' with the product name from M52_HIN.
  ''' </summary>
  Public Function SubMakeSql_GetData() As String
    Dim l_Sql As New Text.StringBuilder("")
    l_Sql.Length = 0

    l_Sql.AppendLine(" (SELECT")
    l_Sql.AppendLine(" 0 AS HYOJI_CD,")

    l_Sql.AppendLine(" WK.KAISYA_CD,")
    l_Sql.AppendLine(" WK.SOUKO_CD,")
    l_Sql.AppendLine(" WK.SOUKO_RM,")
    l_Sql.AppendLine(" WK.HIN_CD,")
    ' The lot columns are added under the same test as in SubMakeSql_GetKaisyaKei. Both union
    ' halves then keep the same column count and order.
    If m_Joken.LotFl = FKDef.genmLotFl.Lot Then
      l_Sql.AppendLine(" WK.LOT_NO,")
      l_Sql.AppendLine(" WK.LOT_RENBAN,")
    End If
    l_Sql.AppendLine(" ISNULL(HN.HIN_NM, '') AS HIN_NM,")
    ' C_SUR is the balance plus the difference. For example, Z_SUR 120 and SAI_SUR -3 give C_SUR
    ' 117. C_JUR is formed the same way from weights.
    l_Sql.AppendLine(" WK.Z_SUR + SAI_SUR AS C_SUR,")
    l_Sql.AppendLine(" WK.Z_SUR,")
    l_Sql.AppendLine(" WK.SAI_SUR,")
    l_Sql.AppendLine(" WK.Z_JUR + SAI_JUR AS C_JUR,")
    l_Sql.AppendLine(" WK.Z_JUR,")
    l_Sql.AppendLine(" WK.SAI_JUR,")
    l_Sql.AppendLine(" WK.BIKOU,")
    l_Sql.AppendLine(" WK.CHECK_MK")

    l_Sql.AppendLine(" FROM WLZ31_TANALIST AS WK")
    ' The join is LEFT, but m_JokenSql always requires HN.SIYO_KBN = 1. A work row with no
    ' matching M52_HIN row therefore fails that test and is not returned.
    l_Sql.AppendLine(" LEFT JOIN M52_HIN AS HN ON")
    l_Sql.AppendLine(" HN.HIN_CD=WK.HIN_CD AND")
    l_Sql.AppendLine(" HN.KAISYA_CD=WK.KAISYA_CD")

    l_Sql.AppendLine(" WHERE")
    ' Requires SubMakeJokenSql to have run. Otherwise the fragment holds nothing, or a previous
    ' run's conditions.
    l_Sql.Append(m_JokenSql)
    ' These exclusions are appended only to the detail part, not to the total query. Each ends
    ' with AND for the fixed condition that follows.
    If m_Joken.Tyohyo = TyohyoSyu.TanaMaeList Then
      If m_Joken.Jogai_TyoboSur0 = True Then
        l_Sql.AppendLine(" (WK.Z_SUR + SAI_SUR) <> 0 AND ")
      End If
      If m_Joken.Jogai_TyoboJur0 = True Then
        l_Sql.AppendLine(" (WK.Z_JUR + SAI_JUR) <> 0 AND ")
      End If
    End If
    ' Closes the AND chain and limits rows to this terminal, company and chosen warehouse. The
    ' same three tests appear in the total subquery, so both halves cover one scope.
    l_Sql.AppendLine(" WK.SOUKO_CD = '" & Com06.Com06_ForSql(m_Joken.SoukoCd, False) & "' AND WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "'")

    Return l_Sql.ToString
  End Function
  ''' <summary>
  ''' Total part of the union: one row that sums the balances and differences of the same work rows
  ''' as the detail part. Its text columns are empty.
  ''' </summary>
  Public Function SubMakeSql_GetKaisyaKei() As String
    Dim l_Sql As New Text.StringBuilder("")
    l_Sql.Length = 0

    l_Sql.AppendLine(" SELECT")
    ' The '1' here against 0 in the detail part drives the ORDER BY in GetData_TanaList.
    l_Sql.AppendLine(" '1' AS HYOJI_CD,")

    l_Sql.AppendLine(" '' AS KAISYA_CD,")
    l_Sql.AppendLine(" '' AS SOUKO_CD,")
    l_Sql.AppendLine(" '' AS SOUKO_RM,")
    l_Sql.AppendLine(" '' AS HIN_CD,")
    If m_Joken.LotFl = FKDef.genmLotFl.Lot Then
      l_Sql.AppendLine(" '' AS LOT_NO,")
      l_Sql.AppendLine(" '' AS LOT_RENBAN,")
    End If
    ' The total row's name is the warehouse name from SoukoRm, wrapped between asterisks and
    ' full-width spaces with 計 appended.
    l_Sql.AppendLine("('＊" & "　" & Com06.Com06_ForSql(m_Joken.SoukoRm, False) & "計" & "　" & "＊') AS HIN_NM,")
    l_Sql.AppendLine(" SUM(A1.C_SUR) AS C_SUR,")
    l_Sql.AppendLine(" SUM(A1.Z_SUR) AS Z_SUR,")
    l_Sql.AppendLine(" SUM(A1.SAI_SUR) AS SAI_SUR,")
    l_Sql.AppendLine(" SUM(A1.C_JUR) AS C_JUR,")
    l_Sql.AppendLine(" SUM(A1.Z_JUR) AS Z_JUR,")
    l_Sql.AppendLine(" SUM(A1.SAI_JUR) AS SAI_JUR,")
    l_Sql.AppendLine(" '' AS BIKOU,")
    l_Sql.AppendLine(" '' AS CHECK_MK")

    ' The subquery opened here is closed by GetData_TanaList, which appends the AS A1 alias and
    ' the GROUP BY.
    l_Sql.AppendLine(" FROM")
    l_Sql.AppendLine(" (SELECT")

    l_Sql.AppendLine(" WK.KAISYA_CD,")
    l_Sql.AppendLine(" WK.SOUKO_CD,")
    l_Sql.AppendLine(" WK.SOUKO_RM,")
    l_Sql.AppendLine(" WK.HIN_CD,")
    ' C_SUR and C_JUR are computed per row inside the subquery. SUM(C_SUR) therefore equals
    ' SUM(Z_SUR) plus SUM(SAI_SUR) over the same rows.
    l_Sql.AppendLine(" WK.Z_SUR + SAI_SUR AS C_SUR,")
    l_Sql.AppendLine(" WK.Z_SUR,")
    l_Sql.AppendLine(" WK.SAI_SUR,")
    l_Sql.AppendLine(" WK.Z_JUR + SAI_JUR AS C_JUR,")
    l_Sql.AppendLine(" WK.Z_JUR,")
    l_Sql.AppendLine(" WK.SAI_JUR,")
    l_Sql.AppendLine(" WK.BIKOU,")
    l_Sql.AppendLine(" WK.CHECK_MK")
    l_Sql.AppendLine(" FROM WLZ31_TANALIST AS WK")
    l_Sql.AppendLine(" LEFT JOIN M52_HIN AS HN ON")
    l_Sql.AppendLine(" HN.HIN_CD=WK.HIN_CD AND")
    l_Sql.AppendLine(" HN.KAISYA_CD=WK.KAISYA_CD")
    l_Sql.AppendLine(" WHERE")
    ' After SubMakeJokenSql the fragment always holds at least the SIYO_KBN clause, so this test
    ' is then true. With an empty builder the WHERE goes straight to the fixed condition.
    If m_JokenSql.ToString <> "" Then
      l_Sql.Append(m_JokenSql)

    End If


    l_Sql.AppendLine(" WK.SOUKO_CD = '" & Com06.Com06_ForSql(m_Joken.SoukoCd, False) & "' AND WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "'")

    Return l_Sql.ToString
  End Function

#End Region
  ' 共通項目
#Region "棚卸リストワーク"
  ''' <summary>
  ''' Rebuilds m_JokenSql from m_Joken and always returns 0. PO_ErrMsg is not set here.
  ''' </summary>
  Public Function SubMakeJokenSql(ByRef PO_ErrMsg As String) As Integer
    ' Clears the module-level builder so one run's conditions do not carry over into the next.
    m_JokenSql.Length = 0

    Dim l_Sql As New Text.StringBuilder("")
    Dim ds As New DataSet
    SubMakeJokenSql = -255   'ERR
    With m_Joken
      ' Always the first clause, so the fragment is never empty after this method and always
      ' requires M52_HIN.SIYO_KBN = 1.
      m_JokenSql.AppendLine(" HN.SIYO_KBN = " & CStr(1) & " AND")

      If m_Joken.HinKbn1 <> "" Then
        m_JokenSql.AppendLine(" HN.HIN_KBN1 = '" & Com06.Com06_ForSql(m_Joken.HinKbn1, False) & "' AND")
      End If
      If m_Joken.HinKbn2 <> "" Then
        m_JokenSql.AppendLine(" HN.HIN_KBN2 = '" & Com06.Com06_ForSql(m_Joken.HinKbn2, False) & "' AND")
      End If
      If m_Joken.HinKbn3 <> "" Then
        m_JokenSql.AppendLine(" HN.HIN_KBN3 = '" & Com06.Com06_ForSql(m_Joken.HinKbn3, False) & "' AND")
      End If
      If m_Joken.HinKbn4 <> "" Then
        m_JokenSql.AppendLine(" HN.HIN_KBN4 = '" & Com06.Com06_ForSql(m_Joken.HinKbn4, False) & "' AND")
      End If
      If m_Joken.HinKbn5 <> "" Then
        m_JokenSql.AppendLine(" HN.HIN_KBN5 = '" & Com06.Com06_ForSql(m_Joken.HinKbn5, False) & "' AND")
      End If

      ' MarkAll falls through without adding a clause, so rows of both mark values stay.
      Select Case m_Joken.Mark
        Case Mark.MarkOn
          m_JokenSql.AppendLine(" WK.CHECK_MK = '1' AND")
        Case Mark.MarkOff
          m_JokenSql.AppendLine(" WK.CHECK_MK = '0' AND")
      End Select

      ' Only for TanaList. These clauses sit in m_JokenSql, so they narrow the total row as well
      ' as the details. For example, a row with SAI_SUR 0 and SAI_JUR 2 is dropped when Jogai_Sur0
      ' is set, but kept when only Jogai_Jur0 is set.
      If m_Joken.Tyohyo = TyohyoSyu.TanaList Then
        If m_Joken.Jogai_Sur0 = True Then
          m_JokenSql.AppendLine(" WK.SAI_SUR <> 0 AND")
        End If
        If m_Joken.Jogai_Jur0 = True Then
          m_JokenSql.AppendLine(" WK.SAI_JUR <> 0 AND")
        End If
      End If
    End With
    Return 0

  End Function
  ''' <summary>
  ''' Fills this terminal's work rows step by step and returns 0 on success. It returns -255 with
  ''' PO_ErrMsg set on any failure, exception or cancel. Later steps depend on earlier ones, so the
  ''' order matters.
  ''' </summary>
  Public Function FncMakeWkTbl_1(ByRef PO_ErrMsg As String) As Integer

    Dim l_Sql As New Text.StringBuilder("")
    FncMakeWkTbl_1 = -255   'ERR

    Try
      PO_ErrMsg = ""

      'バーのカウンタをセット
      m_frmSyori.SetBarValue(16, 0, 0)

      '月別在庫テーブルをSELECTし、ワークテーブルへ書き込み
      If SubMakeJokenSql(PO_ErrMsg) < 0 Then
        Exit Function
      End If

      'ワークテーブルクリア
      l_Sql.Length = 0

      ' Removes only this terminal's rows, matched by TANID, so other terminals' work data stays.
      ' Without it, the insert below would add a second copy of each row.
      l_Sql.Append("DELETE FROM WLZ31_TANALIST WHERE TANID = '" & gstrTanmatu & "' ")
      ' The clear counts only a negative status as failure, while the later steps treat any
      ' non-zero status as failure.
      If gcnnMain.RunSql(l_Sql.ToString, 0) < 0 Then
        PO_ErrMsg = "ワークテーブルのクリアに失敗しました"
        Exit Function
      End If

      ' Must precede every update step, since those steps only change rows that this insert
      ' created.
      If FncMakeWk_All(PO_ErrMsg) < 0 Then
        Exit Function
      End If
      '１レコードカウントアップ
      m_frmSyori.CountUp(0)

      ' DoEvents lets the progress form process a cancel click. The flag is checked after each
      ' step, and a cancelled run leaves partly filled rows until the next run's delete.
      System.Windows.Forms.Application.DoEvents()
      If m_frmSyori.CancelClicked = True Then
        PO_ErrMsg = "処理を中止しました。"
        Exit Function
      End If


      '20200828ロットあり・なしで分ける
      If m_Joken.LotFl = FKDef.genmLotFl.Normal Then
        If FncMakeWk_KaisiZaiko(PO_ErrMsg) < 0 Then
          Exit Function
        End If
        '１レコードカウントアップ
        m_frmSyori.CountUp(0)

        System.Windows.Forms.Application.DoEvents()
        If m_frmSyori.CancelClicked = True Then
          PO_ErrMsg = "処理を中止しました。"
          Exit Function
        End If
      End If
      ' Adds movements onto Z_SUR and Z_JUR, so it has to run after the opening balance is
      ' written. Otherwise that step would overwrite the added amounts.
      If FncMakeWk_ZicchiZan(PO_ErrMsg) < 0 Then
        Exit Function
      End If
      '１レコードカウントアップ
      m_frmSyori.CountUp(0)

      System.Windows.Forms.Application.DoEvents()
      If m_frmSyori.CancelClicked = True Then
        PO_ErrMsg = "処理を中止しました。"
        Exit Function
      End If

      ' Differences, notes and marks are filled only for TanaList. TanaMaeList stops after the
      ' balances.
      If m_Joken.Tyohyo <> TyohyoSyu.TanaMaeList Then

        If FncMakeWk_Sai(PO_ErrMsg) < 0 Then
          Exit Function
        End If

        '１レコードカウントアップ
        m_frmSyori.CountUp(0)

        System.Windows.Forms.Application.DoEvents()
        If m_frmSyori.CancelClicked = True Then
          PO_ErrMsg = "処理を中止しました。"
          Exit Function
        End If

        If FncMakeWk_Sai_Jur(PO_ErrMsg) < 0 Then
          Exit Function
        End If

        '１レコードカウントアップ
        m_frmSyori.CountUp(0)

        System.Windows.Forms.Application.DoEvents()
        If m_frmSyori.CancelClicked = True Then
          PO_ErrMsg = "処理を中止しました。"
          Exit Function
        End If

        If m_Joken.Tyohyo <> TyohyoSyu.TanaMaeList Then



          ' Fails with its own message when no '713' slip is dated TanaYmd. That makes the whole
          ' TanaList run return -255.
          If FncMakeWk_SaiBikou(PO_ErrMsg) < 0 Then
            Exit Function
          End If

          '１レコードカウントアップ
          m_frmSyori.CountUp(0)

          System.Windows.Forms.Application.DoEvents()
          If m_frmSyori.CancelClicked = True Then
            PO_ErrMsg = "処理を中止しました。"
            Exit Function
          End If

          ' Runs last and sets CHECK_MK, which the Mark filter in m_JokenSql reads when the list
          ' is fetched.
          If FncMakeWk_MK(PO_ErrMsg) < 0 Then
            Exit Function
          End If

          '１レコードカウントアップ
          m_frmSyori.CountUp(0)

          System.Windows.Forms.Application.DoEvents()
          If m_frmSyori.CancelClicked = True Then
            PO_ErrMsg = "処理を中止しました。"
            Exit Function
          End If
        End If
      End If
      'OK
      FncMakeWkTbl_1 = 0
    Catch ex As Exception
      Dim st As New System.Diagnostics.StackTrace()
      Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
      PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                 & "" & sf.GetMethod.ReflectedType.ToString & vbNewLine _
                 & "" & sf.GetMethod.Name
    End Try
  End Function
  ''' <summary>
  ''' Inserts one work row per warehouse and item (and lot in Lot mode) found in R31_SOUKO_HIN. Only
  ''' items needing stock, matching the filters and moved on or before TanaYmd are taken.
  ''' </summary>
  Private Function FncMakeWk_All(ByRef PO_ErrMsg As String) As Integer
    Dim l_Sql As New Text.StringBuilder("")
    FncMakeWk_All = -255   'ERR

    Try
      PO_ErrMsg = ""
      l_Sql.Length = 0

      l_Sql.AppendLine("INSERT INTO WLZ31_TANALIST")
      l_Sql.AppendLine(" (")
      l_Sql.AppendLine("TANID, ")
      l_Sql.AppendLine("KAISYA_CD, ")
      l_Sql.AppendLine("SOUKO_CD, ")
      l_Sql.AppendLine("HIN_CD, ")
      l_Sql.AppendLine("SOUKO_RM, ")
      If m_Joken.LotFl = FKDef.genmLotFl.Lot Then
        l_Sql.AppendLine("LOT_NO, ")
        l_Sql.AppendLine("LOT_RENBAN, ")
      End If
      l_Sql.AppendLine("HIN_SIYO_KBN, ")
      l_Sql.AppendLine("Z_SUR, ")
      l_Sql.AppendLine("Z_JUR, ")
      l_Sql.AppendLine("ST_KAZN_YMD, ")
      l_Sql.AppendLine("ST_KAZN_SUR ")
      l_Sql.AppendLine(", ST_KAZN_JUR ")
      l_Sql.AppendLine(") ")
      ' DISTINCT folds the many movement rows of one warehouse and item into a single work row.
      l_Sql.AppendLine("SELECT DISTINCT")
      l_Sql.AppendLine(" '" & gstrTanmatu & "' AS TANID,")
      l_Sql.AppendLine(" '" & gstrKaiCd & "' AS KAISYA_CD,")
      l_Sql.AppendLine(" R31.SOUKO_CD,")
      l_Sql.AppendLine(" R31.HIN_CD,")
      l_Sql.AppendLine(" SK.SOUKO_RM, ")
      If m_Joken.LotFl = FKDef.genmLotFl.Lot Then
        l_Sql.AppendLine("LOT_NO, ")
        l_Sql.AppendLine("LOT_RENBAN, ")
      End If
      l_Sql.AppendLine(" HN.SIYO_KBN, ")
      ' Balances start at 0. ST_KAZN_YMD gets gunyZAIKO_KAISI_YMD, which FncMakeWk_ZicchiZan uses
      ' as the exclusive lower bound of its movement window.
      l_Sql.AppendLine(" 0, ")
      l_Sql.AppendLine(" 0, ")
      l_Sql.AppendLine(" '" & gunyZAIKO_KAISI_YMD & "',")
      l_Sql.AppendLine(" 0")
      l_Sql.AppendLine(" , 0")
      l_Sql.AppendLine("FROM")
      l_Sql.AppendLine(" R31_SOUKO_HIN AS R31 ")
      l_Sql.AppendLine(" INNER JOIN M50_SOUKO AS SK ON  SK.SOUKO_CD = R31.SOUKO_CD AND SK.KAISYA_CD = R31.KAISYA_CD ")
      l_Sql.AppendLine(" INNER JOIN M52_HIN AS HN ON HN.HIN_CD = R31.HIN_CD AND HN.KAISYA_CD = R31.KAISYA_CD ")


      l_Sql.AppendLine("WHERE ")
      ' Each optional filter below ends with AND. The fixed KAISYA_CD test at the end closes the
      ' chain whichever filters were added.
      l_Sql.AppendLine(" HN.ZAIKO_YOUHI = " & CStr(1) & " AND")

      If m_Joken.HinCdFr <> "" Then
        l_Sql.AppendLine(" R31.HIN_CD >= '" & Com06.Com06_ForSql(m_Joken.HinCdFr, False) & "' AND")
      End If
      If m_Joken.HinCdTo <> "" Then
        l_Sql.AppendLine(" R31.HIN_CD <= '" & Com06.Com06_ForSql(m_Joken.HinCdTo, False) & "' AND")
      End If
      If m_Joken.SoukoCd <> "" Then
        l_Sql.AppendLine(" R31.SOUKO_CD = '" & Com06.Com06_ForSql(m_Joken.SoukoCd, False) & "' AND")
      End If
      If m_Joken.HinKbn1 <> "" Then
        l_Sql.AppendLine(" HN.HIN_KBN1 = '" & Com06.Com06_ForSql(m_Joken.HinKbn1, False) & "' AND")
      End If
      If m_Joken.HinKbn2 <> "" Then
        l_Sql.AppendLine(" HN.HIN_KBN2 = '" & Com06.Com06_ForSql(m_Joken.HinKbn2, False) & "' AND")
      End If
      If m_Joken.HinKbn3 <> "" Then
        l_Sql.AppendLine(" HN.HIN_KBN3 = '" & Com06.Com06_ForSql(m_Joken.HinKbn3, False) & "' AND")
      End If
      If m_Joken.HinKbn4 <> "" Then
        l_Sql.AppendLine(" HN.HIN_KBN4 = '" & Com06.Com06_ForSql(m_Joken.HinKbn4, False) & "' AND")
      End If
      If m_Joken.HinKbn5 <> "" Then
        l_Sql.AppendLine(" HN.HIN_KBN5 = '" & Com06.Com06_ForSql(m_Joken.HinKbn5, False) & "' AND")
      End If

      If m_Joken.HinBnrCd1 <> "" Then
        l_Sql.AppendLine(" HN.HIN_BNR_CD1 = '" & Com06.Com06_ForSql(m_Joken.HinBnrCd1, False) & "' AND")
      End If
      If m_Joken.HinBnrCd2 <> "" Then
        l_Sql.AppendLine(" HN.HIN_BNR_CD2 = '" & Com06.Com06_ForSql(m_Joken.HinBnrCd2, False) & "' AND")
      End If
      If m_Joken.HinBnrCd3 <> "" Then
        l_Sql.AppendLine(" HN.HIN_BNR_CD3 = '" & Com06.Com06_ForSql(m_Joken.HinBnrCd3, False) & "' AND")
      End If
      If m_Joken.HinBnrCd4 <> "" Then
        l_Sql.AppendLine(" HN.HIN_BNR_CD4 = '" & Com06.Com06_ForSql(m_Joken.HinBnrCd4, False) & "' AND")
      End If
      If m_Joken.HinBnrCd5 <> "" Then
        l_Sql.AppendLine(" HN.HIN_BNR_CD5 = '" & Com06.Com06_ForSql(m_Joken.HinBnrCd5, False) & "' AND")
      End If
      If m_Joken.HinBnrCd6 <> "" Then
        l_Sql.AppendLine(" HN.HIN_BNR_CD6 = '" & Com06.Com06_ForSql(m_Joken.HinBnrCd6, False) & "' AND")
      End If

      ' Picks the date column by gunyZAIKO_KJN. FncMakeWk_ZicchiZan makes the same choice, so both
      ' steps judge movements by one date.
      If gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd Then
        l_Sql.AppendLine(" R31.INOUT_YMD <= '" & Com06.Com06_ForSql(m_Joken.TanaYmd, False) & "' AND ")
      Else
        l_Sql.AppendLine(" R31.DEN_YMD <= '" & Com06.Com06_ForSql(m_Joken.TanaYmd, False) & "' AND ")
      End If

      ' CStr of the enum gives its numeric value as text, which is compared with HN.LOT_FL.
      l_Sql.AppendLine(" HN.LOT_FL= '" & CStr(m_Joken.LotFl) & "' AND ")
      l_Sql.AppendLine(" R31.KAISYA_CD = '" & gstrKaiCd & "' ")

      ' Any non-zero status counts as failure here.
      If gcnnMain.RunSql(l_Sql.ToString, 0) <> 0 Then
        PO_ErrMsg = "棚卸リストワークの更新に失敗しました。(残高データ)"
        Exit Function
      End If
      FncMakeWk_All = 0
    Catch ex As Exception
      Dim st As New System.Diagnostics.StackTrace()
      Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
      PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                 & "" & sf.GetMethod.ReflectedType.ToString & vbNewLine _
                 & "" & sf.GetMethod.Name
    Finally
    End Try
  End Function
  ''' <summary>
  ''' Sets each work row's opening balance to the summed R31_SOUKO_HIN rows with DEN_BNR_CD = '' and
  ''' DATA_NO = 0 for the same company, warehouse and item, with no date limit.
  ''' </summary>
  Private Function FncMakeWk_KaisiZaiko(ByRef PO_ErrMsg As String) As Integer
    Dim l_Sql As New Text.StringBuilder("")

    FncMakeWk_KaisiZaiko = -255   'ERR

    Try
      PO_ErrMsg = ""
      l_Sql.Length = 0
      ' The same amount is written to Z_ and ST_KAZN_ columns. ST_KAZN_ keeps the opening value
      ' after FncMakeWk_ZicchiZan adds movements to Z_.
      l_Sql.AppendLine("UPDATE WLZ31_TANALIST SET ")
      l_Sql.AppendLine("Z_SUR = ISNULL(R.SUR,0), ")
      l_Sql.AppendLine("ST_KAZN_SUR = ISNULL(R.SUR,0) ")
      l_Sql.AppendLine(", Z_JUR = ISNULL(R.JUR,0), ")
      l_Sql.AppendLine("ST_KAZN_JUR = ISNULL(R.JUR,0) ")
      l_Sql.AppendLine("FROM WLZ31_TANALIST AS WK ")

      ' The LEFT JOIN updates every work row of this terminal. A row with no opening data gets 0
      ' through ISNULL instead of keeping an old value.
      l_Sql.AppendLine("LEFT JOIN  ")
      l_Sql.AppendLine("( ")
      l_Sql.AppendLine("SELECT  ")
      l_Sql.AppendLine("KAISYA_CD, ")
      l_Sql.AppendLine("SOUKO_CD, ")
      l_Sql.AppendLine("HIN_CD, ")
      l_Sql.AppendLine("SUM(SUR) AS SUR ")
      l_Sql.AppendLine(", SUM(JUR) AS JUR ")
      l_Sql.AppendLine("FROM R31_SOUKO_HIN ")
      l_Sql.AppendLine("WHERE  ")
      l_Sql.AppendLine("DEN_BNR_CD ='' AND DATA_NO = 0 AND  ")
      l_Sql.AppendLine("KAISYA_CD ='" & gstrKaiCd & "' ")
      ' The grouping has no lot columns, so one total is given per warehouse and item.
      l_Sql.AppendLine("GROUP BY  ")
      l_Sql.AppendLine("KAISYA_CD, ")
      l_Sql.AppendLine("SOUKO_CD, ")
      l_Sql.AppendLine("HIN_CD ")
      l_Sql.AppendLine(") AS R ON ")
      l_Sql.AppendLine("R.KAISYA_CD = WK.KAISYA_CD AND ")
      l_Sql.AppendLine("R.SOUKO_CD = WK.SOUKO_CD AND ")
      l_Sql.AppendLine("R.HIN_CD = WK.HIN_CD ")
      l_Sql.AppendLine("WHERE  ")
      l_Sql.AppendLine("WK.TANID='" & gstrTanmatu & "' AND WK.KAISYA_CD='" & gstrKaiCd & "' ")

      If gcnnMain.RunSql(l_Sql.ToString, 0) <> 0 Then
        PO_ErrMsg = "棚卸リストワークの更新に失敗しました。（開始残高）"
        Exit Function
      End If

      FncMakeWk_KaisiZaiko = 0
    Catch ex As Exception
      Dim st As New System.Diagnostics.StackTrace()
      Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
      PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                 & "" & sf.GetMethod.ReflectedType.ToString & vbNewLine _
                 & "" & sf.GetMethod.Name
    Finally
    End Try
  End Function
  ''' <summary>
  ''' Adds to Z_SUR and Z_JUR the movements dated after ST_KAZN_YMD and up to TanaYmd inclusive. For
  ''' example, an opening 100 with movements +30 and -10 in the window leaves Z_SUR 120.
  ''' </summary>
  Private Function FncMakeWk_ZicchiZan(ByRef PO_ErrMsg As String) As Integer
    Dim l_Sql As New Text.StringBuilder("")
    FncMakeWk_ZicchiZan = -255   'ERR

    Try
      PO_ErrMsg = ""
      l_Sql.Length = 0
      l_Sql.AppendLine("UPDATE WLZ31_TANALIST SET")
      l_Sql.AppendLine(" Z_SUR = Z_SUR + R1.SUM_SUR ")
      l_Sql.AppendLine(" , Z_JUR = Z_JUR + R1.SUM_JUR ")
      l_Sql.AppendLine("FROM")
      l_Sql.AppendLine(" WLZ31_TANALIST AS WK1 ")

      ' The INNER JOIN updates only rows that had movements in the window. Rows without any keep
      ' their current balance instead of becoming NULL.
      l_Sql.AppendLine(" INNER JOIN (")

      l_Sql.AppendLine("SELECT")
      l_Sql.AppendLine(" WK.SOUKO_CD, WK.HIN_CD,")
      If m_Joken.LotFl = FKDef.genmLotFl.Lot Then
        l_Sql.AppendLine(" WK.LOT_NO, WK.LOT_RENBAN,")
      End If
      l_Sql.AppendLine(" SUM(SHR.SUR) AS SUM_SUR")
      l_Sql.AppendLine(" , SUM(SHR.JUR) AS SUM_JUR")
      l_Sql.AppendLine("FROM")
      l_Sql.AppendLine(" R31_SOUKO_HIN AS SHR ")
      l_Sql.AppendLine(" INNER JOIN WLZ31_TANALIST AS WK ON ")
      l_Sql.AppendLine(" WK.SOUKO_CD = SHR.SOUKO_CD AND")
      l_Sql.AppendLine(" WK.HIN_CD = SHR.HIN_CD AND ")
      If m_Joken.LotFl = FKDef.genmLotFl.Lot Then
        l_Sql.AppendLine(" WK.LOT_NO = SHR.LOT_NO AND")
        l_Sql.AppendLine(" WK.LOT_RENBAN = SHR.LOT_RENBAN AND")
      End If
      l_Sql.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")
      l_Sql.AppendLine("WHERE")
      ' The lower bound is exclusive, so a movement dated exactly ST_KAZN_YMD is not added. The
      ' upper bound TanaYmd is inclusive.
      If gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd Then
        l_Sql.AppendLine(" SHR.INOUT_YMD > WK.ST_KAZN_YMD AND")
        l_Sql.AppendLine(" SHR.INOUT_YMD <= '" & Com06.Com06_ForSql(m_Joken.TanaYmd, False) & "' AND")
      Else
        l_Sql.AppendLine(" SHR.DEN_YMD > WK.ST_KAZN_YMD AND")
        l_Sql.AppendLine(" SHR.DEN_YMD <= '" & Com06.Com06_ForSql(m_Joken.TanaYmd, False) & "' AND")
      End If

      l_Sql.AppendLine(" SHR.KAISYA_CD = '" & gstrKaiCd & "' ")
      ' The GROUP BY keys, with lot keys in Lot mode, must match the outer join keys below so each
      ' work row meets exactly one summed row.
      l_Sql.AppendLine("GROUP BY WK.SOUKO_CD, WK.HIN_CD ")

      If m_Joken.LotFl = FKDef.genmLotFl.Lot Then
        l_Sql.AppendLine(" ,WK.LOT_NO , WK.LOT_RENBAN")
      End If
      l_Sql.AppendLine("  ) AS R1 ON ")
      l_Sql.AppendLine(" WK1.SOUKO_CD = R1.SOUKO_CD AND")
      l_Sql.AppendLine(" WK1.HIN_CD = R1.HIN_CD AND ")
      If m_Joken.LotFl = FKDef.genmLotFl.Lot Then
        l_Sql.AppendLine(" WK1.LOT_NO = R1.LOT_NO AND")
        l_Sql.AppendLine(" WK1.LOT_RENBAN = R1.LOT_RENBAN AND")
      End If

      l_Sql.AppendLine(" WK1.TANID = '" & gstrTanmatu & "' AND WK1.KAISYA_CD = '" & gstrKaiCd & "'")

      If gcnnMain.RunSql(l_Sql.ToString, 0) <> 0 Then
        PO_ErrMsg = "棚卸リストワークの更新に失敗しました。（発生数量/重量加算）"
        Exit Function
      End If

      FncMakeWk_ZicchiZan = 0
    Catch ex As Exception
      Dim st As New System.Diagnostics.StackTrace()
      Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
      PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                 & "" & sf.GetMethod.ReflectedType.ToString & vbNewLine _
                 & "" & sf.GetMethod.Name
    Finally
    End Try
  End Function
  ''' <summary>
  ''' Sets SAI_SUR to the summed SUR of '713' slip lines. Only slips dated TanaYmd whose SYUSOUKO_CD
  ''' equals SoukoCd are taken.
  ''' </summary>
  Private Function FncMakeWk_Sai(ByRef PO_ErrMsg As String) As Integer
    Dim l_Sql As New Text.StringBuilder("")
    FncMakeWk_Sai = -255   'ERR

    Try
      PO_ErrMsg = ""
      l_Sql.Length = 0
      l_Sql.AppendLine(" UPDATE WLZ31_TANALIST SET")
      ' Overwrites rather than adds. The INNER JOIN leaves rows of items with no such slip line
      ' untouched.
      l_Sql.AppendLine(" SAI_SUR = SUR ")
      l_Sql.AppendLine(" FROM")
      l_Sql.AppendLine(" WLZ31_TANALIST AS WK")
      l_Sql.AppendLine(" INNER JOIN(")

      l_Sql.AppendLine(" SELECT")
      l_Sql.AppendLine(" D42.KAISYA_CD,")
      l_Sql.AppendLine(" D42.HIN_CD,")
      If m_Joken.LotFl = FKDef.genmLotFl.Lot Then
        l_Sql.AppendLine(" D42.LOT_NO,")
        l_Sql.AppendLine(" D42.LOT_RENBAN,")
      End If
      l_Sql.AppendLine(" SUM(D42.SUR)AS SUR")
      l_Sql.AppendLine(" FROM D42_NYUSYU_BD AS D42")
      l_Sql.AppendLine(" INNER JOIN D41_NYUSYU_HD AS D41 ON")
      l_Sql.AppendLine(" D41.KAISYA_CD = D42.KAISYA_CD ")
      l_Sql.AppendLine(" AND D41.DATA_NO = D42.DATA_NO")
      l_Sql.AppendLine(" WHERE ")
      l_Sql.AppendLine(" D41.DEN_YMD = '" & Com06.Com06_ForSql(m_Joken.TanaYmd, False) & "'")
      l_Sql.AppendLine(" AND D41.SYUSOUKO_CD = '" & Com06.Com06_ForSql(m_Joken.SoukoCd, False) & "'")
      l_Sql.AppendLine(" AND D42.DENKU_CD ='713'")


      If m_Joken.LotFl = FKDef.genmLotFl.Lot Then
        l_Sql.AppendLine(" GROUP BY D42.KAISYA_CD,D42.HIN_CD,D42.LOT_NO,D42.LOT_RENBAN) AS NSY ON")

      Else
        l_Sql.AppendLine(" GROUP BY D42.KAISYA_CD,D42.HIN_CD) AS NSY ON")
      End If
      ' The join has no warehouse key. If the work table holds several warehouses, each row of the
      ' item for this terminal gets the same total.
      l_Sql.AppendLine(" WK.KAISYA_CD = NSY.KAISYA_CD AND")
      l_Sql.AppendLine(" WK.HIN_CD = NSY.HIN_CD")
      If m_Joken.LotFl = FKDef.genmLotFl.Lot Then
        l_Sql.AppendLine(" AND WK.LOT_NO = NSY.LOT_NO ")
        l_Sql.AppendLine(" AND WK.LOT_RENBAN = NSY.LOT_RENBAN ")
      End If
      l_Sql.AppendLine(" AND WK.KAISYA_CD ='" & gstrKaiCd & "'")
      l_Sql.AppendLine(" AND WK.TANID ='" & gstrTanmatu & "'")


      If gcnnMain.RunSql(l_Sql.ToString, 0) <> 0 Then
        PO_ErrMsg = "棚卸リストワークの更新に失敗しました。（差異データ追加）"
        Exit Function
      End If

      FncMakeWk_Sai = 0
    Catch ex As Exception
      Dim st As New System.Diagnostics.StackTrace()
      Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
      PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                 & "" & sf.GetMethod.ReflectedType.ToString & vbNewLine _
                 & "" & sf.GetMethod.Name
    Finally
    End Try
  End Function
  ''' <summary>
  ''' Weight counterpart of FncMakeWk_Sai with the same slip selection and join keys. A change to
  ''' one query's conditions should be made in both.
  ''' </summary>
  Private Function FncMakeWk_Sai_Jur(ByRef PO_ErrMsg As String) As Integer
    Dim l_Sql As New Text.StringBuilder("")
    FncMakeWk_Sai_Jur = -255   'ERR

    Try
      PO_ErrMsg = ""
      l_Sql.Length = 0
      l_Sql.AppendLine(" UPDATE WLZ31_TANALIST SET")
      l_Sql.AppendLine(" SAI_JUR = JUR ")
      l_Sql.AppendLine(" FROM")
      l_Sql.AppendLine(" WLZ31_TANALIST AS WK")
      l_Sql.AppendLine(" INNER JOIN(")

      l_Sql.AppendLine(" SELECT")
      l_Sql.AppendLine(" D42.KAISYA_CD,")
      l_Sql.AppendLine(" D42.HIN_CD,")
      If m_Joken.LotFl = FKDef.genmLotFl.Lot Then
        l_Sql.AppendLine(" D42.LOT_NO,")
        l_Sql.AppendLine(" D42.LOT_RENBAN,")
      End If
      l_Sql.AppendLine(" SUM(D42.JUR)AS JUR")
      l_Sql.AppendLine(" FROM D42_NYUSYU_BD AS D42")
      l_Sql.AppendLine(" INNER JOIN D41_NYUSYU_HD AS D41 ON")
      l_Sql.AppendLine(" D41.KAISYA_CD = D42.KAISYA_CD ")
      l_Sql.AppendLine(" AND D41.DATA_NO = D42.DATA_NO")
      l_Sql.AppendLine(" WHERE ")
      l_Sql.AppendLine(" D41.DEN_YMD = '" & Com06.Com06_ForSql(m_Joken.TanaYmd, False) & "'")
      l_Sql.AppendLine(" AND D41.SYUSOUKO_CD = '" & Com06.Com06_ForSql(m_Joken.SoukoCd, False) & "'")
      l_Sql.AppendLine(" AND D42.DENKU_CD ='713'")


      If m_Joken.LotFl = FKDef.genmLotFl.Lot Then
        l_Sql.AppendLine(" GROUP BY D42.KAISYA_CD,D42.HIN_CD,D42.LOT_NO,D42.LOT_RENBAN) AS NSY ON")

      Else
        l_Sql.AppendLine(" GROUP BY D42.KAISYA_CD,D42.HIN_CD) AS NSY ON")
      End If
      l_Sql.AppendLine(" WK.KAISYA_CD = NSY.KAISYA_CD AND")
      l_Sql.AppendLine(" WK.HIN_CD = NSY.HIN_CD")
      If m_Joken.LotFl = FKDef.genmLotFl.Lot Then
        l_Sql.AppendLine(" AND WK.LOT_NO = NSY.LOT_NO ")
        l_Sql.AppendLine(" AND WK.LOT_RENBAN = NSY.LOT_RENBAN ")
      End If
      l_Sql.AppendLine(" AND WK.KAISYA_CD ='" & gstrKaiCd & "'")
      l_Sql.AppendLine(" AND WK.TANID ='" & gstrTanmatu & "'")


      If gcnnMain.RunSql(l_Sql.ToString, 0) <> 0 Then
        PO_ErrMsg = "棚卸リストワークの更新に失敗しました。（重量差異データ追加）"
        Exit Function
      End If

      FncMakeWk_Sai_Jur = 0
    Catch ex As Exception
      Dim st As New System.Diagnostics.StackTrace()
      Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
      PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                 & "" & sf.GetMethod.ReflectedType.ToString & vbNewLine _
                 & "" & sf.GetMethod.Name
    Finally
    End Try
  End Function
  ''' <summary>
  ''' Copies non-empty BIKOU notes from '713' slip lines dated TanaYmd onto matching work rows. It
  ''' runs one update per slip number, in ascending order.
  ''' </summary>
  Private Function FncMakeWk_SaiBikou(ByRef PO_ErrMsg As String) As Integer
    Dim l_Sql As New Text.StringBuilder("")
    Dim l_Sts As Com01Def.Com01Err
    Dim ds As DataSet = Nothing
    FncMakeWk_SaiBikou = -255   'ERR
    Try
      PO_ErrMsg = ""

      '*日付毎の棚卸データがあるか調べる
      l_Sql.Length = 0
      ' Lists the distinct slip numbers for the date, without a warehouse test. The per-slip
      ' update below adds the SYUSOUKO_CD test.
      l_Sql.AppendLine(" SELECT  DISTINCT D42.DATA_NO AS TANA_DATA_NO ")
      l_Sql.AppendLine(" FROM D42_NYUSYU_BD AS D42")
      l_Sql.AppendLine(" INNER JOIN D41_NYUSYU_HD AS D41 ON")
      l_Sql.AppendLine(" D41.KAISYA_CD = D42.KAISYA_CD ")
      l_Sql.AppendLine(" AND D41.DATA_NO = D42.DATA_NO")
      l_Sql.AppendLine(" WHERE D41.DEN_YMD = '" & Com06.Com06_ForSql(m_Joken.TanaYmd, False) & "'")

      l_Sql.AppendLine(" AND D42.DENKU_CD ='713'")
      l_Sql.AppendLine(" ORDER BY D42.DATA_NO ASC")


      ds = New DataSet

      l_Sts = gcnnMain.ExecuteAdapter(l_Sql.ToString, ds, "")
      If l_Sts < 0 Then
        PO_ErrMsg = "棚卸回数の読み込みに失敗しました"
        Exit Function
      ElseIf l_Sts = Com01Def.Com01Err.Inv Then
        PO_ErrMsg = "指定した倉庫、棚卸日での棚卸データはありませんでした"
        Exit Function
      End If

      ' Later slips overwrite earlier ones. If item X has note A on slip 5 and note B on slip 9,
      ' the row ends with B, while a blank note on slip 9 leaves A.
      For i_Daycnt As Integer = 0 To ds.Tables(0).Rows.Count - 1
        l_Sql.Length = 0
        l_Sql.AppendLine(" UPDATE WLZ31_TANALIST SET")

        l_Sql.AppendLine(" BIKOU = NSY.BIKOU")
        l_Sql.AppendLine(" FROM")
        l_Sql.AppendLine(" WLZ31_TANALIST AS WK")
        l_Sql.AppendLine(" INNER JOIN(")

        l_Sql.AppendLine(" SELECT  D42.KAISYA_CD,")
        l_Sql.AppendLine(" D42.HIN_CD,")
        l_Sql.AppendLine(" D42.BIKOU")
        l_Sql.AppendLine(" FROM D42_NYUSYU_BD AS D42")
        l_Sql.AppendLine(" INNER JOIN D41_NYUSYU_HD AS D41 ON")
        l_Sql.AppendLine(" D41.KAISYA_CD = D42.KAISYA_CD ")
        l_Sql.AppendLine(" AND D41.DATA_NO = D42.DATA_NO")
        l_Sql.AppendLine(" WHERE D41.DEN_YMD = '" & Com06.Com06_ForSql(m_Joken.TanaYmd, False) & "'")
        l_Sql.AppendLine(" AND D41.SYUSOUKO_CD = '" & Com06.Com06_ForSql(m_Joken.SoukoCd, False) & "'")
        l_Sql.AppendLine(" AND D42.DENKU_CD ='713'")
        ' The join below has no lot or warehouse key, so every work row of the item for this
        ' terminal and company receives the note.
        l_Sql.AppendLine(" AND D42.DATA_NO = '" & ds.Tables(0).Rows(i_Daycnt).Item("TANA_DATA_NO") & "'")
        '20200921 追加(下のDS更新で差異とか先に入ってるから上書きしない）
        l_Sql.AppendLine(" AND D42.BIKOU <> ''")

        l_Sql.AppendLine(" ) AS NSY ON")
        l_Sql.AppendLine(" WK.KAISYA_CD = NSY.KAISYA_CD AND")
        l_Sql.AppendLine(" WK.HIN_CD = NSY.HIN_CD")

        l_Sql.AppendLine(" AND WK.KAISYA_CD ='" & gstrKaiCd & "'")
        l_Sql.AppendLine(" AND WK.TANID ='" & gstrTanmatu & "'")

        l_Sts = gcnnMain.RunSql(l_Sql.ToString, 0)
        If l_Sts <> 0 Then
          PO_ErrMsg = "棚卸リストワークの更新に失敗しました。（備考）"
          Exit Function
        End If
      Next

      ' On success the DataSet is released here and set to Nothing. The Finally block then
      ' releases it only when an exit or exception skipped this line.
      ds.Dispose()
      ds = Nothing
      FncMakeWk_SaiBikou = 0
    Catch ex As Exception
      Dim st As New System.Diagnostics.StackTrace()
      Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
      PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                 & "" & sf.GetMethod.ReflectedType.ToString & vbNewLine _
                 & "" & sf.GetMethod.Name

    Finally
      If ds IsNot Nothing Then
        Try
          ds.Dispose()
          ds = Nothing
        Catch ex As Exception

        End Try

      End If

    End Try
  End Function
  ''' <summary>
  ''' Sets CHECK_MK from '713' slip lines dated TanaYmd for the chosen warehouse, but only from
  ''' lines marked '1'.
  ''' </summary>
  Private Function FncMakeWk_MK(ByRef PO_ErrMsg As String) As Integer
    Dim l_Sql As New Text.StringBuilder("")
    FncMakeWk_MK = -255   'ERR

    Try
      PO_ErrMsg = ""
      l_Sql.Length = 0
      l_Sql.AppendLine(" UPDATE WLZ31_TANALIST SET")

      l_Sql.AppendLine(" CHECK_MK = NSY.CHECK_MK")
      l_Sql.AppendLine(" FROM")
      l_Sql.AppendLine(" WLZ31_TANALIST AS WK")
      l_Sql.AppendLine(" INNER JOIN(")
      l_Sql.AppendLine(" SELECT  D42.KAISYA_CD,")
      l_Sql.AppendLine(" D42.HIN_CD,")
      l_Sql.AppendLine(" D42.CHECK_MK ")
      l_Sql.AppendLine(" FROM D42_NYUSYU_BD AS D42")
      l_Sql.AppendLine(" INNER JOIN D41_NYUSYU_HD AS D41 ON")
      l_Sql.AppendLine(" D41.KAISYA_CD = D42.KAISYA_CD")
      l_Sql.AppendLine(" AND D41.DATA_NO = D42.DATA_NO")
      l_Sql.AppendLine(" WHERE D41.DEN_YMD = '" & Com06.Com06_ForSql(m_Joken.TanaYmd, False) & "'")
      l_Sql.AppendLine(" AND D41.SYUSOUKO_CD = '" & Com06.Com06_ForSql(m_Joken.SoukoCd, False) & "'")
      l_Sql.AppendLine(" AND D42.DENKU_CD ='713'")
      ' Only marked lines take part. Work rows of unmarked items keep whatever CHECK_MK they
      ' already had.
      l_Sql.AppendLine(" AND D42.CHECK_MK ='1'")

      l_Sql.AppendLine(" ) AS NSY ON")
      l_Sql.AppendLine(" WK.KAISYA_CD = NSY.KAISYA_CD AND")
      ' Matches on company and item only, like the notes step. Every work row of a marked item for
      ' this terminal is therefore marked.
      l_Sql.AppendLine(" WK.HIN_CD = NSY.HIN_CD")

      l_Sql.AppendLine(" AND WK.KAISYA_CD ='" & gstrKaiCd & "'")
      l_Sql.AppendLine(" AND WK.TANID ='" & gstrTanmatu & "'")
      If gcnnMain.RunSql(l_Sql.ToString, 0) <> 0 Then
        PO_ErrMsg = "棚卸リストワークの更新に失敗しました。（チェックマーク）"
        Exit Function
      End If

      FncMakeWk_MK = 0
    Catch ex As Exception
      Dim st As New System.Diagnostics.StackTrace()
      Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
      PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                 & "" & sf.GetMethod.ReflectedType.ToString & vbNewLine _
                 & "" & sf.GetMethod.Name
    Finally
    End Try
  End Function
#End Region
End Module
