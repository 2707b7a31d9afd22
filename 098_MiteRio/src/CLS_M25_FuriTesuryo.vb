' Reads and writes the M25_FURI_TESURYO table through the m_Com01 object passed to the
' constructor. Every query and statement is limited to the KAISYA_CD held in gstrKaiCd. The
' readers share FncMakeSqlRead and either fill lists of gtypFuriTesuryo through SetToStruct or
' fill a caller's DataSet. The writers build SQL text and run it with RunSql. Each method returns
' 0 on success, 15 when nothing is found, or a negative code, and leaves a message in PO_ErrMsg.
' Each writer opens and commits its own transaction only when PI_CanCommit is True, so several
' calls can share one transaction opened by the caller.
Imports System.Text
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports FarPoint.Win
Imports System.Windows.Forms

Public Class CLS_M25_FuriTesuryo
    Const C_CLASS_NAME As String = "CLS_M25_FuriTesuryo"

    Public m_Com01 As Com01

    ''' <summary>
    ''' Fails at construction when no m_Com01 is given, so every later method can use m_Com01
    ''' without a null check.
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_M25_FuriTesuryo初期化エラー  PI_Com01がNothingです")
        End If
        m_Com01 = PI_Com01
    End Sub

    ''' <summary>
    ''' One row of the table in memory. KousinSiji is not a column; SetToStruct leaves it at Skip
    ''' through Initialize.
    ''' </summary>
    Public Structure gtypFuriTesuryo
        Dim KOZA_CD As String
        Dim TO_KIN As Decimal
        Dim TESURYO_1 As Decimal
        Dim TESURYO_2 As Decimal
        Dim TESURYO_3 As Decimal
        Dim TESURYO_4 As Decimal
        Dim KousinSiji As MstDef.defKousin

        ''' <summary>
        ''' Resets every field so a reused value carries nothing over from the previous row.
        ''' </summary>
        Public Sub Initialize()
            KOZA_CD = ""
            TO_KIN = 0
            TESURYO_1 = 0
            TESURYO_2 = 0
            TESURYO_3 = 0
            TESURYO_4 = 0
            KousinSiji = MstDef.defKousin.Skip
        End Sub
    End Structure

    ''' <summary>
    ''' 振込手数料マスタの一覧を返す
    ''' </summary>
    ''' <param name="PI_KozaCd">口座コード　指定がない場合は全件</param>
    ''' <returns>0:正常終了 15:対象データなし 0以外:エラー</returns>
    Public Function GetFuriTesuryo(ByRef PO_DataList As List(Of gtypFuriTesuryo), ByRef PO_ErrMsg As String, Optional ByVal PI_KozaCd As String = "") As Integer

        Dim sql As New StringBuilder
        Dim ds As DataSet = Nothing
        Dim DR As DataRow = Nothing
        Dim typFuriTesuryo As New gtypFuriTesuryo
        ' Stays -255 on every failure path that reaches Exit Try, so callers see a negative result
        ' whenever PO_ErrMsg was set without a specific code.
        Dim Ret As Integer = -255

        Try
            PO_ErrMsg = ""
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "振込手数料データを設定するリストがNothingです"
                Exit Try
            End If

            ' The list is cleared before the query, so on read failure or no data the caller gets
            ' an empty list rather than stale rows.
            PO_DataList.Clear()
            sql.Length = 0
            sql.Append(FncMakeSqlRead(PI_KozaCd.Trim))
            ds = New DataSet
            Dim Com01Result As Com01Def.Com01Err

            Com01Result = Me.m_Com01.ExecuteAdapter(sql.ToString, ds, "")
            If Com01Result < 0 Then
                PO_ErrMsg = "振込手数料マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf Com01Result = Com01Def.Com01Err.Inv Then
                Ret = 15
                ds.Dispose()
                ds = Nothing
                Exit Try
            End If

            Dim idx As Integer
            For idx = 0 To ds.Tables(0).Rows.Count - 1
                DR = ds.Tables(0).Rows(idx)
                ' typFuriTesuryo is a structure, so Add stores a copy, and reusing the same
                ' variable for the next row does not change rows already added.
                SetToStruct(DR, typFuriTesuryo)
                PO_DataList.Add(typFuriTesuryo)
            Next

            ' Setting ds to Nothing after disposing keeps the Finally block from disposing it a
            ' second time.
            ds.Dispose()
            ds = Nothing

            Ret = 0

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is this method, so the message names the failing class
            ' and method after the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name
        Finally
            ' The inner Try keeps a failure during cleanup from replacing the result or message
            ' already set.
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try


        Return Ret
    End Function

    ''' <summary>
    ''' 振込手数料マスタの構造体設定
    ''' </summary>
    ''' <param name="PI_DataRow">検索結果1行分データロウ</param>
    ''' <param name="PO_Struct">データを設定する構造体</param>
    ''' <remarks></remarks>
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As gtypFuriTesuryo)

        ' Initialize runs first so fields not read from the row, namely KousinSiji, are always
        ' reset to Skip.
        PO_Struct.Initialize()

        With PI_DataRow
            ' CStr and CDec throw on a DBNull column. The calling method's Catch turns that into
            ' an error message with result -255.
            PO_Struct.KOZA_CD = CStr(.Item("KOZA_CD"))
            PO_Struct.TO_KIN = CDec(.Item("TO_KIN"))
            PO_Struct.TESURYO_1 = CDec(.Item("TESURYO_1"))
            PO_Struct.TESURYO_2 = CDec(.Item("TESURYO_2"))
            PO_Struct.TESURYO_3 = CDec(.Item("TESURYO_3"))
            PO_Struct.TESURYO_4 = CDec(.Item("TESURYO_4"))
        End With

    End Sub

    ''' <summary>
    ''' 振込手数料マスタの一覧をデータセットに取得する
    ''' </summary>
    ''' <param name="PO_Ds">データセット</param>
    ''' <param name="PI_KozaCd">口座コード　指定がない場合は全件</param>
    ''' <returns>0:正常終了 15:対象データなし 0以外:エラー</returns>
    Public Function GetKaisyu(ByRef PO_Ds As DataSet, ByRef PI_TableNm As String, ByRef PO_ErrMsg As String, Optional ByVal PI_KozaCd As String = "") As Integer

        Dim sql As New StringBuilder
        Dim Ret As Integer = -255

        Try
            PO_ErrMsg = ""
            If PO_Ds Is Nothing Then
                PO_ErrMsg = "振込手数料データを設定するDataSetがNothingです"
                Exit Try
            End If

            sql.Length = 0
            sql.Append(FncMakeSqlRead(PI_KozaCd.Trim))
            Dim Com01Result As Com01Def.Com01Err
            Com01Result = Me.m_Com01.ExecuteAdapter(sql.ToString, PO_Ds, PI_TableNm)
            If Com01Result < 0 Then
                PO_ErrMsg = "振込手数料マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf Com01Result = Com01Def.Com01Err.Inv Then
                Ret = 15
                Exit Try
            End If

            Ret = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name

        End Try


        Return Ret
    End Function

    ''' <summary>
    ''' データ取得のSQL文を作成する
    ''' </summary>
    ''' <param name="PI_KozaCd">口座コード</param>
    ''' <returns></returns>
    Private Function FncMakeSqlRead(ByVal PI_KozaCd As String) As String

        Dim sql As New StringBuilder
        sql.Length = 0
        ' Builds a WHERE clause that always filters by gstrKaiCd and adds a KOZA_CD filter only
        ' when a code is given. For code A01 it yields FT.KOZA_CD = 'A01' AND FT.KAISYA_CD =
        ' '...'. For "" it yields only the KAISYA_CD condition. Single quotes are doubled, so O'B
        ' becomes 'O''B'.
        sql.AppendLine("SELECT FT.* ")
        sql.AppendLine("FROM ")
        sql.AppendLine(" M25_FURI_TESURYO AS FT ")
        sql.AppendLine("WHERE ")

        If PI_KozaCd <> "" Then
            sql.AppendLine(" FT.KOZA_CD = '" & Replace(PI_KozaCd, "'", "''") & "' AND ")
        End If
        sql.AppendLine(" FT.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

        ' Rows come back ordered by KOZA_CD, which both the list order and GetOneFuriTesuryo's
        ' choice of first row depend on.
        sql.AppendLine(" ORDER BY FT.KOZA_CD ")

        Return sql.ToString
    End Function

    ''' <summary>
    ''' 指定された口座コードの振込手数料データを取得します
    ''' </summary>
    ''' <param name="PI_Cd">口座コード</param>
    ''' <param name="PO_Data">振込手数料データの格納先構造体</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了 15:対象データなし 0以外:エラー</returns>
    Public Function GetOneFuriTesuryo(ByVal PI_Cd As String, ByRef PO_Data As gtypFuriTesuryo, ByRef PO_ErrMsg As String) As Integer
        Dim sql As New StringBuilder
        Dim ds As DataSet = Nothing
        Dim DR As DataRow = Nothing
        Dim Ret As Integer = -255

        Try
            PO_ErrMsg = ""

            ' PO_Data is reset before the query, so on 15 or an error the caller holds an
            ' initialized value rather than old data.
            PO_Data.Initialize()

            sql.Length = 0
            ' PI_Cd is passed as given, without the Trim applied by the other readers. An empty
            ' code therefore reads every row of the company.
            sql.Append(FncMakeSqlRead(PI_Cd))
            ds = New DataSet
            Dim Com01Result As Com01Def.Com01Err

            Com01Result = Me.m_Com01.ExecuteAdapter(sql.ToString, ds, "")
            If Com01Result < 0 Then
                PO_ErrMsg = "振込手数料マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf Com01Result = Com01Def.Com01Err.Inv Then
                Ret = 15
                ds.Dispose()
                ds = Nothing
                Exit Try
            End If

            ' Only the first row of the KOZA_CD-ordered result is copied, even when the query
            ' returned several.
            SetToStruct(ds.Tables(0).Rows(0), PO_Data)

            ds.Dispose()
            ds = Nothing

            Ret = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name

        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try


        Return Ret
    End Function

    ''' <summary>
    ''' 追加を行う
    ''' </summary>
    ''' <param name="PI_AddStruct">追加するデータの入った構造体</param>
    ''' <param name="PI_CanCommit">Commit/Rollback が実行可能な場合True</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了 0以外:異常終了</returns>
    ''' <remarks>
    ''' -100  主キー重複
    ''' -115  他端末使用中
    ''' </remarks>
    Public Function FncInsert(ByRef PI_AddStruct As gtypFuriTesuryo, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim Com01Result As Com01Def.Com01Err
        Dim tran As Boolean = False
        Dim sql As New StringBuilder
        Dim Ret As Integer = -255

        Try
            PO_ErrMsg = ""

            sql.Length = 0
            sql.AppendLine("INSERT INTO M25_FURI_TESURYO (")
            sql.AppendLine(" KAISYA_CD, ")
            sql.AppendLine(" KOZA_CD, ")
            sql.AppendLine(" TO_KIN, ")
            sql.AppendLine(" TESURYO_1, ")
            sql.AppendLine(" TESURYO_2, ")
            sql.AppendLine(" TESURYO_3, ")
            sql.AppendLine(" TESURYO_4 ")
            sql.AppendLine(") VALUES (")
            sql.AppendLine("'" & Replace(gstrKaiCd, "'", "''") & "', ")
            sql.AppendLine("'" & Replace(PI_AddStruct.KOZA_CD, "'", "''") & "', ")
            ' The numeric fields are appended as unquoted text through Decimal-to-String
            ' conversion. Only the two code columns are quoted and escaped.
            sql.AppendLine(PI_AddStruct.TO_KIN & ",")
            sql.AppendLine(PI_AddStruct.TESURYO_1 & ", ")
            sql.AppendLine(PI_AddStruct.TESURYO_2 & ", ")
            sql.AppendLine(PI_AddStruct.TESURYO_3 & ", ")
            sql.AppendLine(PI_AddStruct.TESURYO_4 & " ")
            sql.AppendLine(") ")

            ' The SQL is built before any transaction starts. Only when PI_CanCommit is True does
            ' this method begin, commit or roll back. Otherwise the caller's transaction covers
            ' the insert.
            If PI_CanCommit = True Then
                Com01Result = Me.m_Com01.BeginTrans()
                If Com01Result <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                tran = True
            End If

            Com01Result = Me.m_Com01.RunSql(sql.ToString, 0)
            Select Case Com01Result
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(振込手数料マスタ　口座コード[" & PI_AddStruct.KOZA_CD & "])"
                    Ret = -100
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(振込手数料マスタ　口座コード[" & PI_AddStruct.KOZA_CD & "])"
                    Ret = -115
                    Exit Try
                ' Ok falls through to the commit step. Every other result has already left through
                ' Exit Try with Ret still negative.
                Case Com01Def.Com01Err.Ok

                Case Else
                    PO_ErrMsg = "振込手数料マスタの追加に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(振込手数料マスタ　口座コード[" & PI_AddStruct.KOZA_CD & "])"
                    Exit Try
            End Select

            If PI_CanCommit = True Then
                Me.m_Com01.Commit()
                tran = False
            End If

            Ret = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name

        Finally
            ' Rolls back only a transaction this call began (tran True), so a failed insert inside
            ' a caller's transaction is left for the caller to roll back.
            If Ret <> 0 And PI_CanCommit = True And tran = True Then
                Me.m_Com01.RollBack()
                tran = False
            End If

        End Try

        Return Ret
    End Function

    ''' <summary>
    ''' Updates a set of rows inside one transaction when PI_CanCommit is True. Returns 0 on
    ''' success, -115 on a lock and -255 on any other failure, including an empty list.
    ''' </summary>
    Public Function FncUpdate(ByRef PI_UpdList As List(Of gtypFuriTesuryo), ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        Dim idx As Integer
        Dim Com01Result As Com01Def.Com01Err
        Dim tran As Boolean = False
        Dim sql As New StringBuilder
        Dim Ret As Integer = -255

        Try
            PO_ErrMsg = ""

            ' An empty list is rejected before any transaction is opened, so nothing needs rolling
            ' back.
            If PI_UpdList.Count = 0 Then
                PO_ErrMsg = "更新データが指定されていません"
                Exit Try
            End If

            If PI_CanCommit = True Then
                Com01Result = Me.m_Com01.BeginTrans()
                If Com01Result <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                tran = True
            End If

            Dim rowCnt As Integer

            sql.Length = 0
            ' First deletes the existing rows whose KOZA_CD equals that of the last list item,
            ' within the same transaction as the updates that follow.
            sql.AppendLine("DELETE FROM M25_FURI_TESURYO ")
            sql.AppendLine(" WHERE ")
            sql.AppendLine(" KOZA_CD = '" & Replace(PI_UpdList(PI_UpdList.Count - 1).KOZA_CD, "'", "''") & "' AND ")
            sql.AppendLine(" KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")


            Com01Result = Me.m_Com01.RunSql(sql.ToString, rowCnt)

            If Com01Result = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。（既存行削除）"
                PO_ErrMsg = PO_ErrMsg & "(振込手数料マスタ　口座コード[" & PI_UpdList(0).KOZA_CD & "])"
                Ret = -115
                Exit Try
            ElseIf Com01Result <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "振込手数料マスタの更新に失敗しました。（既存行削除）"
                PO_ErrMsg = PO_ErrMsg & "(振込手数料マスタ　口座コード[" & PI_UpdList(0).KOZA_CD & "])"
                Exit Try
            End If

            ' Each item is written by an UPDATE keyed on KOZA_CD and gstrKaiCd, with rowCnt
            ' receiving the affected row count. For a one-item list with code A01, the delete
            ' above removes A01, so the UPDATE affects 0 rows and the item is re-added through
            ' FncInsert.
            For idx = 0 To PI_UpdList.Count - 1
                sql.Length = 0

                sql.AppendLine("UPDATE M25_FURI_TESURYO SET ")
                sql.AppendLine(" TO_KIN = " & PI_UpdList(idx).TO_KIN & ", ")
                sql.AppendLine(" TESURYO_1 = " & PI_UpdList(idx).TESURYO_1 & ", ")
                sql.AppendLine(" TESURYO_2 = " & PI_UpdList(idx).TESURYO_2 & ", ")
                sql.AppendLine(" TESURYO_3 = " & PI_UpdList(idx).TESURYO_3 & ", ")
                sql.AppendLine(" TESURYO_4 = " & PI_UpdList(idx).TESURYO_4 & " ")
                sql.AppendLine("WHERE ")
                sql.AppendLine(" KOZA_CD = '" & Replace(PI_UpdList(idx).KOZA_CD, "'", "''") & "' AND ")
                sql.AppendLine(" KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")


                Com01Result = Me.m_Com01.RunSql(sql.ToString, rowCnt)
                If Com01Result = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(振込手数料マスタ　口座コード[" & PI_UpdList(idx).KOZA_CD & "])"
                    Ret = -115
                    Exit Try
                ElseIf Com01Result <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "振込手数料マスタの更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(振込手数料マスタ　口座コード[" & PI_UpdList(idx).KOZA_CD & "])"
                    Exit Try
                Else
                    If rowCnt = 0 Then  '該当なし
                        '該当なしの場合(原則ないはず)は、エラーとせず、追加処理をする
                        If FncInsert(PI_UpdList(idx), False, PO_ErrMsg) < 0 Then
                            Exit Try
                        End If

                    End If
                End If

            Next

            If PI_CanCommit = True Then
                Me.m_Com01.Commit()
                tran = False
            End If

            Ret = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name

        Finally
            ' Because of this rollback, the delete and all updates and inserts either all take
            ' effect or none do when this method owns the transaction.
            If Ret <> 0 And PI_CanCommit = True And tran = True Then
                Me.m_Com01.RollBack()
                tran = False
            End If

        End Try

        Return Ret
    End Function

    ''' <summary>
    ''' Deletes every row of one account code for the current company. With PI_CanCommit True a
    ''' transaction is begun here, and the Finally block rolls it back on failure. With PI_CanCommit
    ''' False the caller's transaction covers the delete.
    ''' </summary>
    Public Function FncDelete(ByVal PI_Cd As String, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim Com01Result As Com01Def.Com01Err
        Dim tran As Boolean = False
        Dim sql As New StringBuilder
        Dim Ret As Integer = -255
        Try
            PO_ErrMsg = ""

            sql.Length = 0
            sql.AppendLine("DELETE FROM M25_FURI_TESURYO ")
            sql.AppendLine(" WHERE ")
            sql.AppendLine(" KOZA_CD = '" & Replace(PI_Cd, "'", "''") & "' AND ")
            sql.AppendLine(" KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

            If PI_CanCommit = True Then
                Com01Result = Me.m_Com01.BeginTrans()
                If Com01Result <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                tran = True
            End If


            ' The affected row count is not examined.
            Com01Result = Me.m_Com01.RunSql(sql.ToString, 0)
            ' A lock gives -115. Any other non-Ok result leaves Ret at -255, which triggers the
            ' rollback in Finally when this call began the transaction.
            If Com01Result = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(振込手数料マスタ　口座コード[" & PI_Cd & "])"
                Ret = -115
                Exit Try
            ElseIf Com01Result <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "振込手数料マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(振込手数料マスタ　口座コード[" & PI_Cd & "])"
                Exit Try
            End If

            If PI_CanCommit = True Then
                Me.m_Com01.Commit()
                tran = False
            End If
            Ret = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name

        Finally
            If Ret <> 0 And PI_CanCommit = True And tran = True Then
                Me.m_Com01.RollBack()
                tran = False
            End If

        End Try

        Return Ret
    End Function


End Class
