''' <summary>
''' Loads, saves and deletes the per-item skip settings held in C11_KOUMOKU for the current company
''' (gstrKaiCd). It shares nine lists in MDL_C11_Main, one per DEN_BNR_CD category. GetSkipInfo
''' refills those lists from the rows with an empty TAN_CD and then overlays the CHECK_FL of the
''' given staff's own rows. It also sets m_Misettei when that staff has none of its own rows.
''' KousinSkip writes the edited CHECK_FL_New values back under the staff code in one transaction,
''' so it relies on GetSkipInfo having run first. Each function returns -255 until it succeeds and
''' reports failures through PO_ErrMsg.
''' </summary>
Module MDL_C11_001

  '****************************************************************************************************
  '機能      : 項目スキップをＤＢから取得する
  '
  '引数      : PI_TanCd - [I/ ]担当者コード
  '          : PO_ErrMsg - [ /O] エラーメッセージ
  '-----------------------------------------------------------------------------------------------------
  '戻り値    : 0 = 正常, 0以外 = 異常
  '****************************************************************************************************
  Public Function GetSkipInfo(ByVal PI_TanCd As String, _
                              ByRef PO_ErrMsg As String) As Integer

    Dim wSQLSTR As String
    Dim wERR As Com01Def.Com01Err
    Dim wDs As DataSet
    Dim wInfo As MDL_C11_Main.typSkip

    ' typSkip is a Structure, so each List.Add stores a copy, and reusing this one variable for
    ' every row does not make list entries share data.
    wInfo = New MDL_C11_Main.typSkip

    ' -255 remains the result on every Exit Function and on any exception; only the success paths
    ' set 0.
    GetSkipInfo = -255

    Try
      PO_ErrMsg = ""

      ' Cleared on each call so that a True value left over from an earlier staff code does not
      ' force full writes in KousinSkip.
      m_Misettei = False

      '項目スキップ情報を取得する
      wSQLSTR = "SELECT * FROM C11_KOUMOKU WHERE "
      ' Rows with an empty TAN_CD form the base set that the staff-specific rows later override;
      ' only rows with SIYO_KBN = 1 are read.
      wSQLSTR &= "SIYO_KBN = 1 AND TAN_CD = '' AND KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' "
      ' Ordering by EDABAN leaves each category list in EDABAN order, because rows are appended in
      ' the order they are read.
      wSQLSTR &= "ORDER BY DEN_BNR_CD, EDABAN "

      wDs = New DataSet

      wERR = gcnnMain.ExecuteAdapter(wSQLSTR, wDs, "All")

      ' Inv is the status checked for the no-rows case, so only statuses other than Ok and Inv
      ' count as a read failure.
      If wERR <> Com01Def.Com01Err.Ok And wERR <> Com01Def.Com01Err.Inv Then
        PO_ErrMsg = "項目スキップテーブルからの取得に失敗しました"
        Exit Function
      End If

      ' With no base rows the lists are returned untouched, not cleared, and the result stays
      ' -255.
      If wERR = Com01Def.Com01Err.Inv Then
        PO_ErrMsg = "項目スキップテーブルにデータがありませんでした"
        Exit Function
      End If

      ' All nine lists are emptied before the refill, so calling this again does not duplicate
      ' entries.
      With MDL_C11_Main.m_SkipHtu
        .Clear()
      End With
      With MDL_C11_Main.m_SkipSir
        .Clear()
      End With
      With MDL_C11_Main.m_SkipSha
        .Clear()
      End With
      With MDL_C11_Main.m_SkipMit
        .Clear()
      End With
      With MDL_C11_Main.m_SkipJyu
        .Clear()
      End With
      With MDL_C11_Main.m_SkipUri
        .Clear()
      End With
      With MDL_C11_Main.m_SkipNyk
        .Clear()
      End With
      With MDL_C11_Main.m_SkipNsk
        .Clear()
      End With
      With MDL_C11_Main.m_SkipPrd
        .Clear()
      End With

      With wDs.Tables("All")
        For i As Integer = 0 To .Rows.Count - 1
          wInfo.Initialize()
          wInfo.DEN_BNR_CD = Trim(.Rows(i).Item("DEN_BNR_CD"))
          wInfo.KOUMOKU = Trim(.Rows(i).Item("KOUMOKU"))
          wInfo.EDABAN = .Rows(i).Item("EDABAN")
          wInfo.CHECK_FL = .Rows(i).Item("CHECK_FL")
          ' CHECK_FL_New starts equal to CHECK_FL, so KousinSkip sees an item as changed only
          ' after CHECK_FL_New is edited.
          wInfo.CHECK_FL_New = .Rows(i).Item("CHECK_FL")
          wInfo.HYOUJI_MEI = Trim(.Rows(i).Item("HYOUJI_MEI"))
          wInfo.SIYO_KBN = .Rows(i).Item("SIYO_KBN")

          ' Rows whose DEN_BNR_CD matches none of these nine codes are not stored anywhere.
          Select Case wInfo.DEN_BNR_CD
            Case "0"
              MDL_C11_Main.m_SkipHtu.Add(wInfo)
            Case "1"
              MDL_C11_Main.m_SkipSir.Add(wInfo)
            Case "3"
              MDL_C11_Main.m_SkipSha.Add(wInfo)
            Case "C"
              MDL_C11_Main.m_SkipMit.Add(wInfo)
            Case "4"
              MDL_C11_Main.m_SkipJyu.Add(wInfo)
            Case "5"
              MDL_C11_Main.m_SkipUri.Add(wInfo)
            Case "6"
              MDL_C11_Main.m_SkipNyk.Add(wInfo)
            Case "7"
              MDL_C11_Main.m_SkipNsk.Add(wInfo)
            Case "A"
              MDL_C11_Main.m_SkipPrd.Add(wInfo)
          End Select
        Next
      End With

      ' With an empty staff code, the base set is the final result and m_Misettei stays False.
      If PI_TanCd <> "" Then

        'ログインしている担当者で分かれているものはそちらを優先する
        wSQLSTR = "SELECT * FROM C11_KOUMOKU WHERE "
        wSQLSTR &= "SIYO_KBN = 1 AND TAN_CD = '" & SqlStr(PI_TanCd) & "' AND KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' "
        wSQLSTR &= "ORDER BY DEN_BNR_CD,EDABAN "

        wDs = New DataSet

        wERR = gcnnMain.ExecuteAdapter(wSQLSTR, wDs, "Kobetu")

        If wERR <> Com01Def.Com01Err.Ok And wERR <> Com01Def.Com01Err.Inv Then
          PO_ErrMsg = "項目スキップテーブルからの取得に失敗しました（担当者コード指定）"
          Exit Function
        End If

        '個別指定が存在しない場合は変更が無いという判定をする
        If wERR = Com01Def.Com01Err.Inv Then
          ' With no staff rows, the lists keep the base values and m_Misettei becomes True, so
          ' KousinSkip writes every item rather than only changed ones.
          GetSkipInfo = 0
          m_Misettei = True
          Exit Function
        End If

        With wDs.Tables("Kobetu")
          ' The index order 0 to 8 pairs each list with the same DEN_BNR_CD used when the lists
          ' were filled above.
          For i As Integer = 0 To 8

            Dim wList As List(Of MDL_C11_Main.typSkip)
            Dim wDennn As String

            Select Case i
              Case 0
                wList = MDL_C11_Main.m_SkipHtu
                wDennn = "0"
              Case 1
                wList = MDL_C11_Main.m_SkipSir
                wDennn = "1"
              Case 2
                wList = MDL_C11_Main.m_SkipSha
                wDennn = "3"
              Case 3
                wList = MDL_C11_Main.m_SkipMit
                wDennn = "C"
              Case 4
                wList = MDL_C11_Main.m_SkipJyu
                wDennn = "4"
              Case 5
                wList = MDL_C11_Main.m_SkipUri
                wDennn = "5"
              Case 6
                wList = MDL_C11_Main.m_SkipNyk
                wDennn = "6"
              Case 7
                wList = MDL_C11_Main.m_SkipNsk
                wDennn = "7"
              Case Else
                wList = MDL_C11_Main.m_SkipPrd
                wDennn = "A"
            End Select

            For j As Integer = 0 To wList.Count - 1

              ' Staff rows are matched to a base entry by category and item name, not by EDABAN.
              ' If several staff rows match, the ascending sort makes wRows(0) the one with the
              ' lowest EDABAN.
              Dim wRows() As DataRow = .Select("DEN_BNR_CD = '" & wDennn & "' AND KOUMOKU = '" & SqlStr(wList(j).KOUMOKU) & "'", "EDABAN ASC")

              If wRows IsNot Nothing AndAlso wRows.Length > 0 Then

                ' Only CHECK_FL comes from the staff row; every other field is copied from the
                ' base entry. For example, base CHECK_FL 1 with a staff row of 0 gives an entry
                ' whose CHECK_FL and CHECK_FL_New are both 0. Staff rows for items missing from
                ' the base set are ignored.
                wInfo.Initialize()
                wInfo.DEN_BNR_CD = wList(j).DEN_BNR_CD
                wInfo.KOUMOKU = wList(j).KOUMOKU
                wInfo.EDABAN = wList(j).EDABAN
                wInfo.CHECK_FL = wRows(0).Item("CHECK_FL")
                wInfo.CHECK_FL_New = wRows(0).Item("CHECK_FL")
                wInfo.HYOUJI_MEI = wList(j).HYOUJI_MEI

                ' Removing and reinserting at j replaces the element in place, so the list count
                ' and the j loop bounds stay unchanged.
                wList.RemoveAt(j)
                wList.Insert(j, wInfo)
              End If

            Next
          Next
        End With

      End If

      GetSkipInfo = 0

    Catch ex As Exception
      ' Frame 0 of a new StackTrace is this method, so the message ends with this module's type
      ' name and the function name.
      Dim st As StackFrame = (New StackTrace).GetFrame(0)

      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
    End Try

  End Function

  '****************************************************************************************************
  '機能      : 対象の担当者で既に項目スキップの個別設定がされているか確認する
  '****************************************************************************************************
  Public Function CheckTantoSkipUmu(ByVal PI_TanCd As String, _
                                    ByRef PO_ErrMsg As String) As Integer

    Dim wSQLSTR As String
    Dim wERR As Com01Def.Com01Err
    Dim wDs As DataSet = Nothing

    ' Returns 15 when the staff has no rows of its own, 0 when at least one exists, and -255 on
    ' failure. Unlike GetSkipInfo, this query ignores SIYO_KBN.
    CheckTantoSkipUmu = -255

    Try
      PO_ErrMsg = ""

      'ログインしている担当者で分かれているものはそちらを優先する
      wSQLSTR = "SELECT * FROM C11_KOUMOKU WHERE "
      wSQLSTR &= "TAN_CD = '" & SqlStr(PI_TanCd) & "' AND KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' "
      wSQLSTR &= "ORDER BY DEN_BNR_CD, EDABAN "

      wDs = New DataSet

      wERR = gcnnMain.ExecuteAdapter(wSQLSTR, wDs, "")

      If wERR <> Com01Def.Com01Err.Ok And wERR <> Com01Def.Com01Err.Inv Then
        PO_ErrMsg = "項目スキップテーブルからの読み込みに失敗しました"
        Exit Function
      End If

      '個別指定が存在しない場合
      If wERR = Com01Def.Com01Err.Inv Then
        CheckTantoSkipUmu = 15
      Else
        CheckTantoSkipUmu = 0
      End If

    Catch ex As Exception
      Dim st As StackFrame = (New StackTrace).GetFrame(0)

      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
    Finally
      ' Any error while disposing is swallowed, so it cannot replace the result already set.
      If wDs IsNot Nothing Then
        Try
          wDs.Dispose()
        Catch ex As Exception

        End Try
      End If
    End Try
  End Function

  '****************************************************************************************************
  '機能      : 項目スキップ情報のUpdate
  '
  '引数      : PI_TanCd - [I/ ]担当者コード
  '-----------------------------------------------------------------------------------------------------
  '引数      : PO_ErrMsg - [ /O] エラーメッセージ
  '-----------------------------------------------------------------------------------------------------
  '戻り値    : 0 = 正常, 0以外 = 異常
  '****************************************************************************************************
  Public Function KousinSkip(ByRef PI_TanCd As String, _
                             ByRef PO_ErrMsg As String) As Integer

    Dim wSTS As Com01Def.Com01Err
    Dim wDs As DataSet = Nothing
    Dim wSQLSTR As String
    Dim wRec As Integer
    Dim wTRAN As Boolean

    ' Stays -255 on any early exit or exception, which is also what tells the Finally block to
    ' roll back.
    KousinSkip = -255

    Try
      PO_ErrMsg = ""

      'トランザクション開始
      wSTS = FK01.gcnnMain.BeginTrans()
      If wSTS <> Com01Def.Com01Err.Ok Then
        PO_ErrMsg = "トランザクションの開始に失敗しました。"
        Exit Function
      End If

      ' Marks an open transaction so that Finally rolls back only if the transaction began and was
      ' not committed.
      wTRAN = True

      '項目スキップのロック
      wSQLSTR = "SELECT CHECK_FL FROM C11_KOUMOKU WITH (UPDLOCK) "
      wSQLSTR = wSQLSTR & " WHERE "
      wSQLSTR = wSQLSTR & " TAN_CD = '" & SqlStr(PI_TanCd) & "' AND "
      wSQLSTR = wSQLSTR & " KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' "

      wDs = New DataSet
      wSTS = FK01.gcnnMain.ExecuteAdapter(wSQLSTR, wDs, "")

      ' Only a negative status is treated as a failure here, so finding no rows to lock is not an
      ' error.
      If wSTS < 0 Then
        PO_ErrMsg = "項目スキップのロックに失敗しました。"
        Exit Function
      End If

      wDs.Dispose()
      wDs = Nothing

      ' Uses the same list order as GetSkipInfo; each entry already carries its own DEN_BNR_CD for
      ' the SQL.
      For i As Integer = 0 To 8

        Dim wList As List(Of MDL_C11_Main.typSkip)

        Select Case i
          Case 0
            wList = MDL_C11_Main.m_SkipHtu
          Case 1
            wList = MDL_C11_Main.m_SkipSir
          Case 2
            wList = MDL_C11_Main.m_SkipSha
          Case 3
            wList = MDL_C11_Main.m_SkipMit
          Case 4
            wList = MDL_C11_Main.m_SkipJyu
          Case 5
            wList = MDL_C11_Main.m_SkipUri
          Case 6
            wList = MDL_C11_Main.m_SkipNyk
          Case 7
            wList = MDL_C11_Main.m_SkipNsk
          Case Else
            wList = MDL_C11_Main.m_SkipPrd
        End Select

        For j As Integer = 0 To wList.Count - 1

          ' Normally only items whose edited flag differs from the loaded one are written. After
          ' GetSkipInfo found no staff rows, every item is written so the staff gets a complete
          ' set.
          If m_Misettei OrElse wList(j).CHECK_FL <> wList(j).CHECK_FL_New Then

            'UPDATE文の編集
            wSQLSTR = "UPDATE C11_KOUMOKU SET " & vbCrLf
            ' CHECK_FL_New is placed unquoted, so the SQL receives it as a numeric literal.
            wSQLSTR = wSQLSTR & " CHECK_FL = " & wList(j).CHECK_FL_New & ", " & vbCrLf
            wSQLSTR = wSQLSTR & " MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "' " & vbCrLf
            wSQLSTR = wSQLSTR & "WHERE " & vbCrLf
            wSQLSTR = wSQLSTR & " KOUMOKU = '" & SqlStr(wList(j).KOUMOKU) & "' AND " & vbCrLf
            wSQLSTR = wSQLSTR & " DEN_BNR_CD = '" & SqlStr(wList(j).DEN_BNR_CD) & "' AND " & vbCrLf
            wSQLSTR = wSQLSTR & " TAN_CD = '" & SqlStr(PI_TanCd) & "' AND " & vbCrLf
            wSQLSTR = wSQLSTR & " KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' "

            'SQLの実行、同時にレコード数も取得する
            wSTS = FK01.gcnnMain.RunSql(wSQLSTR, wRec)

            ' Zero rows updated means this staff has no row for the item yet. For example, on a
            ' first save with m_Misettei True, each UPDATE touches 0 rows, so every item in all
            ' nine lists is inserted.
            If wSTS = Com01Def.Com01Err.Ok And wRec = 0 Then

              wSQLSTR = "INSERT INTO C11_KOUMOKU (KAISYA_CD, DEN_BNR_CD, TAN_CD, KOUMOKU, EDABAN, CHECK_FL, HYOUJI_MEI, SIYO_KBN, TRK_YMD, MNT_YMD, INPMAN) " & vbCrLf

              wSQLSTR = wSQLSTR & " VALUES "
              wSQLSTR = wSQLSTR & " ('" & SqlStr(gstrKaiCd) & "', " & vbCrLf
              wSQLSTR = wSQLSTR & "  '" & SqlStr(wList(j).DEN_BNR_CD) & "', " & vbCrLf
              wSQLSTR = wSQLSTR & "  '" & SqlStr(PI_TanCd) & "', " & vbCrLf
              wSQLSTR = wSQLSTR & "  '" & SqlStr(wList(j).KOUMOKU) & "', " & vbCrLf
              wSQLSTR = wSQLSTR & "  " & wList(j).EDABAN & ", " & vbCrLf
              wSQLSTR = wSQLSTR & "  " & wList(j).CHECK_FL_New & ", " & vbCrLf
              wSQLSTR = wSQLSTR & "  '" & SqlStr(wList(j).HYOUJI_MEI) & "', " & vbCrLf
              ' Inserted rows are always active (SIYO_KBN 1), and EDABAN and HYOUJI_MEI are copied
              ' from the list entry.
              wSQLSTR = wSQLSTR & "  1, " & vbCrLf
              ' TRK_YMD and MNT_YMD both take the server time, and INPMAN records gstrInpMan.
              wSQLSTR = wSQLSTR & "  '" & gcnnMain.GetSvrTime(False) & "', " & vbCrLf
              wSQLSTR = wSQLSTR & "  '" & gcnnMain.GetSvrTime(False) & "', " & vbCrLf
              wSQLSTR = wSQLSTR & "  '" & SqlStr(gstrInpMan) & "') "

              wSTS = FK01.gcnnMain.RunSql(wSQLSTR, wRec)

              If wSTS < 0 Then
                PO_ErrMsg = "項目スキップテーブルの追加に失敗しました"
                Exit Function
              End If

            ElseIf wSTS < 0 Then
              PO_ErrMsg = "項目スキップテーブルの更新に失敗しました"
              Exit Function
            End If
          End If
        Next

      Next

      'トランザクション終了
      FK01.gcnnMain.Commit()
      wTRAN = False

      KousinSkip = 0

    Catch ex As Exception
      Dim st As StackFrame = (New StackTrace).GetFrame(0)

      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
    Finally
      ' Covers both the Exit Function paths and exceptions; any result other than 0 with an open
      ' transaction undoes all updates and inserts made so far.
      If KousinSkip <> 0 And wTRAN Then
        FK01.gcnnMain.RollBack()
        wTRAN = False
      End If

      If wDs IsNot Nothing Then
        wDs.Dispose()
        wDs = Nothing
      End If
    End Try
  End Function


  ''' <summary>
  ''' True only when GetSkipInfo ran with a non-empty staff code and found none of that staff's
  ''' rows; KousinSkip reads it to write every item.
  ''' </summary>
  Private m_Misettei As Boolean

  '****************************************************************************************************
  '機能      : 対象の担当者の項目スキップ個別指定を削除する
  '
  '引数      : PI_TanCd - [I/ ]担当者コード
  '          : PO_ErrMsg - [ /O] エラーメッセージ
  '-----------------------------------------------------------------------------------------------------
  '戻り値    : 0 = 正常, 0以外 = 異常
  '****************************************************************************************************
  Public Function DeleteSkip(ByRef PI_TanCd As String, _
                             ByRef PO_ErrMsg As String) As Integer

    Dim wSTS As Com01Def.Com01Err
    Dim wSQLSTR As String
    Dim wRec As Integer
    Dim wTRAN As Boolean

    ' Returns 0 even when no rows were deleted, because only a negative status counts as failure.
    DeleteSkip = -255

    Try
      PO_ErrMsg = ""

      'トランザクション開始
      wSTS = FK01.gcnnMain.BeginTrans()
      If wSTS <> Com01Def.Com01Err.Ok Then
        PO_ErrMsg = "トランザクションの開始に失敗しました。"
        Exit Function
      End If

      wTRAN = True

      'DELETE文の編集
      wSQLSTR = "DELETE FROM C11_KOUMOKU "
      wSQLSTR = wSQLSTR & " WHERE "
      wSQLSTR = wSQLSTR & " TAN_CD = '" & SqlStr(PI_TanCd) & "' AND "
      wSQLSTR = wSQLSTR & " KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' "

      'SQLの実行、同時にレコード数も取得する
      wSTS = FK01.gcnnMain.RunSql(wSQLSTR, wRec)

      If wSTS < 0 Then
        PO_ErrMsg = "項目スキップの削除に失敗しました。"
        Exit Function
      End If

      'トランザクション終了
      FK01.gcnnMain.Commit()
      wTRAN = False

      DeleteSkip = 0

    Catch ex As Exception
      Dim st As StackFrame = (New StackTrace).GetFrame(0)

      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
    Finally
      ' Rolls back when the delete failed or threw while the transaction was still open.
      If DeleteSkip <> 0 And wTRAN Then
        FK01.gcnnMain.RollBack()
        wTRAN = False
      End If
    End Try
  End Function

  '文字列リテラル用に単一引用符をエスケープする
  Private Function SqlStr(ByVal PI_Value As String) As String
    ' Doubles each apostrophe, so O'Neil becomes O''Neil and the value stays inside its quoted
    ' literal. This works both in SQL text and in DataTable.Select filters.
    Return Replace(PI_Value, "'", "''")
  End Function

End Module
