' Maps M62_HIN_SYU rows to and from the gtypHinSyu structure. A read builds a parameterised SELECT
' from m_Joken and copies each row through SetToStruct, whose converters turn DBNull into empty
' values. Insert and update share ValueParams for the key and item columns. Update and delete
' first call FncLockMyRec, which takes an update lock on the row; for updates it also compares
' CNTER with the value read earlier, so a row changed in between is refused. CNTER starts at 0 on
' insert and rises by one on each update. PI_CanCommit decides whether a write method owns its
' transaction or runs inside the caller's.
Imports System.Data.SqlClient

''' <summary>
''' 商品種別マスタ M62_HIN_SYU の読込・追加・更新・削除（FRM_M62_001 が使う分だけ）。
''' 会社コード FK01.gstrKaiCd の行だけを扱い、DB 呼び出しはすべて m_Com01 を通す。
''' 戻り値は 0:OK、15:該当なし、負数:NG（内容は PO_ErrMsg）。
''' </summary>
Public Class CLS_M62_HinSyu

#Region " 変数etc... "

    ''' <summary>クラス名称定数</summary>
    Private Const C_CLASS_NAME As String = "CLS_M62_HinSyu"

    ''' <summary>Com01へのポインタ</summary>
    Public m_Com01 As Com01

    ''' <summary>検索条件</summary>
    Public m_Joken As gtypSearch

#End Region

#Region " 構造体 "

    ''' <summary>商品種別マスタ用構造体</summary>
    Public Structure gtypHinSyu
        ''' <summary>商品種別コード</summary>
        Dim CD As String
        ''' <summary>商品種別名称</summary>
        Dim NM As String
        ''' <summary>商品種別略称</summary>
        Dim RM As String
        ''' <summary>商品種別分類</summary>
        Dim HIN_SYU_BNR As Integer
        ''' <summary>使用可否・表示順（受注・売上・発注・仕入・入出庫・生産）</summary>
        Dim SIYO_JYU As Integer
        Dim JUNJO_JYU As Integer
        Dim SIYO_URI As Integer
        Dim JUNJO_URI As Integer
        Dim SIYO_HTU As Integer
        Dim JUNJO_HTU As Integer
        Dim SIYO_SIR As Integer
        Dim JUNJO_SIR As Integer
        Dim SIYO_NSK As Integer
        Dim JUNJO_NSK As Integer
        Dim SIYO_PRD As Integer
        Dim JUNJO_PRD As Integer
        ''' <summary>登録年月日</summary>
        Dim TRK_YMD As String
        ''' <summary>更新年月日</summary>
        Dim MNT_YMD As String
        ''' <summary>入力担当者コード</summary>
        Dim INPMAN As String
        ''' <summary>カウンター</summary>
        Dim CNTER As Integer

        ''' <summary>修正指示</summary>
        Dim KousinSiji As MstDef.defKousin

        ''' <summary>構造体を初期化する</summary>
        Public Sub Initialize()
            Me.CD = ""
            Me.NM = ""
            Me.RM = ""
            Me.HIN_SYU_BNR = 0
            Me.SIYO_JYU = 0
            Me.JUNJO_JYU = 0
            Me.SIYO_URI = 0
            Me.JUNJO_URI = 0
            Me.SIYO_HTU = 0
            Me.JUNJO_HTU = 0
            Me.SIYO_SIR = 0
            Me.JUNJO_SIR = 0
            Me.SIYO_NSK = 0
            Me.JUNJO_NSK = 0
            Me.SIYO_PRD = 0
            Me.JUNJO_PRD = 0
            Me.TRK_YMD = ""
            Me.MNT_YMD = ""
            Me.INPMAN = ""
            ' -1 matches the no-check value of FncLockMyRec, so an initialised structure passed to
            ' FncUpdate skips the counter comparison.
            Me.CNTER = -1
            Me.KousinSiji = MstDef.defKousin.Skip
        End Sub
    End Structure

    ''' <summary>検索条件構造体</summary>
    Public Structure gtypSearch
        ''' <summary>商品種別コード（空:条件なし）</summary>
        Dim Cd As String

        ''' <summary>構造体を初期化する</summary>
        Public Sub Initialize()
            ' An empty code means no code filter, and GetHinSyu then returns every code for the
            ' company.
            Me.Cd = ""
        End Sub
    End Structure

#End Region

#Region " 初期化処理 "

    ''' <summary>クラス初期化</summary>
    ''' <param name="PI_Com01">[in] Com01クラスへのポインター</param>
    Public Sub New(ByRef PI_Com01 As Com01)
        ' A missing Com01 fails here, so later methods use m_Com01 without checking it.
        If (PI_Com01 Is Nothing) Then
            Throw New Exception(C_CLASS_NAME & "初期化エラー" & "  " & "PI_Com01がNothingです")
        End If
        m_Com01 = PI_Com01
        ' Starting with an empty code makes GetHinSyu read all rows until the caller sets
        ' m_Joken.Cd.
        m_Joken.Initialize()
    End Sub

#End Region

#Region " 読込 "

    ''' <summary>商品種別マスタ読込（m_Joken の条件、コード順）</summary>
    ''' <param name="PO_DataList">[out] 読み込んだ商品種別</param>
    ''' <param name="PO_ErrMsg">[out] エラーメッセージ</param>
    ''' <returns>0:OK 15:該当なし 負数:NG</returns>
    Public Function GetHinSyu(ByRef PO_DataList As List(Of gtypHinSyu), _
                              ByRef PO_ErrMsg As String) As Integer

        ' -255 is the result of every exit that sets no code of its own: a Nothing list, a failed
        ' query or an exception.
        Dim rtn_int As Integer = -255
        Dim rtn_com01 As Com01Def.Com01Err
        Dim ds As DataSet = Nothing
        ' gtypHinSyu is a structure, so each Add stores a copy, and the same item can be refilled
        ' for every row.
        Dim item As New gtypHinSyu
        Dim sql As New System.Text.StringBuilder
        Dim prms As New List(Of SqlParameter)

        Try
            PO_ErrMsg = ""
            If (PO_DataList Is Nothing) Then
                PO_ErrMsg = "商品種別データを設定するリストがNothingです"
                Exit Try
            End If
            ' Cleared before querying, so on 15 or a query failure the caller gets an empty list
            ' rather than stale rows.
            PO_DataList.Clear()

            sql.AppendLine("SELECT * FROM M62_HIN_SYU ")
            sql.AppendLine("WHERE KAISYA_CD = @KAISYA_CD ")
            prms.Add(New SqlParameter("@KAISYA_CD", FK01.gstrKaiCd))
            ' Each condition's parameter is added next to its SQL text, so the two stay in step.
            ' The company filter is always applied.
            If (m_Joken.Cd <> "") Then
                sql.AppendLine(" AND HIN_SYU_CD = @HIN_SYU_CD ")
                prms.Add(New SqlParameter("@HIN_SYU_CD", m_Joken.Cd))
            End If
            sql.AppendLine("ORDER BY HIN_SYU_CD ASC ")

            ds = New DataSet
            rtn_com01 = m_Com01.ExecuteAdapter(sql.ToString, ds, "", prms.ToArray)
            ' Results below Ok are failures. Inv means the query found no rows and is returned as
            ' 15.
            If (rtn_com01 < Com01Def.Com01Err.Ok) Then
                PO_ErrMsg = "商品種別マスタの読み込みに失敗しました。"
                Exit Try
            End If
            If (rtn_com01 = Com01Def.Com01Err.Inv) Then
                rtn_int = 15
                Exit Try
            End If

            For Each row As DataRow In ds.Tables(0).Rows
                SetToStruct(row, item)
                PO_DataList.Add(item)
            Next

            rtn_int = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & st.GetFrame(0).GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & st.GetFrame(0).GetMethod().Name
        Finally
            ' Disposed on every path, after the rows have been copied into the list.
            If (ds IsNot Nothing) Then ds.Dispose()
        End Try
        Return rtn_int

    End Function

    ''' <summary>1行を構造体へ</summary>
    Private Sub SetToStruct(ByVal PI_Row As DataRow, ByRef PO_Struct As gtypHinSyu)
        ' Initialize runs first, so KousinSiji, which is not read from the row, goes back to Skip
        ' for every row.
        PO_Struct.Initialize()
        With PI_Row
            PO_Struct.CD = ToStr(.Item("HIN_SYU_CD"))
            PO_Struct.NM = ToStr(.Item("HIN_SYU_NM"))
            PO_Struct.RM = ToStr(.Item("HIN_SYU_RM"))
            PO_Struct.HIN_SYU_BNR = ToInt(.Item("HIN_SYU_BNR"))
            PO_Struct.SIYO_JYU = ToInt(.Item("SIYO_JYU"))
            PO_Struct.JUNJO_JYU = ToInt(.Item("JUNJO_JYU"))
            PO_Struct.SIYO_URI = ToInt(.Item("SIYO_URI"))
            PO_Struct.JUNJO_URI = ToInt(.Item("JUNJO_URI"))
            PO_Struct.SIYO_HTU = ToInt(.Item("SIYO_HTU"))
            PO_Struct.JUNJO_HTU = ToInt(.Item("JUNJO_HTU"))
            PO_Struct.SIYO_SIR = ToInt(.Item("SIYO_SIR"))
            PO_Struct.JUNJO_SIR = ToInt(.Item("JUNJO_SIR"))
            PO_Struct.SIYO_NSK = ToInt(.Item("SIYO_NSK"))
            PO_Struct.JUNJO_NSK = ToInt(.Item("JUNJO_NSK"))
            PO_Struct.SIYO_PRD = ToInt(.Item("SIYO_PRD"))
            PO_Struct.JUNJO_PRD = ToInt(.Item("JUNJO_PRD"))
            PO_Struct.TRK_YMD = ToYmd(.Item("TRK_YMD"))
            PO_Struct.MNT_YMD = ToYmd(.Item("MNT_YMD"))
            PO_Struct.INPMAN = ToStr(.Item("INPMAN"))
            ' CNTER is kept so that a later FncUpdate can detect changes made since this read.
            PO_Struct.CNTER = ToInt(.Item("CNTER"))
        End With
    End Sub

    Private Shared Function ToStr(ByVal PI_Val As Object) As String
        If IsDBNull(PI_Val) Then Return ""
        Return CStr(PI_Val)
    End Function

    Private Shared Function ToInt(ByVal PI_Val As Object) As Integer
        ' Blank strings as well as DBNull become 0, which text columns such as HIN_SYU_BNR need.
        ' For example, " " gives 0 and "3" gives 3. Other non-numeric text makes CInt throw, which
        ' GetHinSyu catches and returns as -255.
        If IsDBNull(PI_Val) OrElse Trim(CStr(PI_Val)) = "" Then Return 0
        Return CInt(PI_Val)
    End Function

    Private Shared Function ToYmd(ByVal PI_Val As Object) As String
        If IsDBNull(PI_Val) Then Return ""
        ' The column must hold a DateTime, and the invariant format keeps Gregorian digits.
        ' FncInsert and FncUpdate send this same text back when the field is not empty.
        Return CType(PI_Val, DateTime).ToString("yyyy/MM/dd HH:mm:ss", Globalization.DateTimeFormatInfo.InvariantInfo)
    End Function

#End Region

#Region " 追加・更新・削除 "

    ''' <summary>商品種別マスタ追加</summary>
    ''' <param name="PI_AddStruct">[in] 追加データ</param>
    ''' <param name="PI_CanCommit">[in] True:ここでトランザクションを開始・確定する</param>
    ''' <param name="PO_ErrMsg">[out] エラーメッセージ</param>
    ''' <returns>0:OK -100:同じコードあり -115:ロック中 その他負数:NG</returns>
    Public Function FncInsert(ByRef PI_AddStruct As gtypHinSyu, _
                              ByRef PI_CanCommit As Boolean, _
                              ByRef PO_ErrMsg As String) As Integer

        Dim rtn_int As Integer = -255
        Dim rtn_com01 As Com01Def.Com01Err
        Dim bolCommit As Boolean = False
        Dim intAns As Integer
        Dim sql As New System.Text.StringBuilder
        Dim strNow As String

        Try
            PO_ErrMsg = ""
            ' bolCommit is True only while this method holds a transaction of its own. Finally
            ' rolls back exactly when it is still True, which covers both failed results and
            ' exceptions.
            If (PI_CanCommit = True) Then
                If (m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok) Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                bolCommit = True
            End If

            ' Server time, not client time, fills any date the caller leaves empty. It is fetched
            ' even when both dates are given.
            strNow = FK01.gcnnMain.GetSvrTime(False)

            sql.AppendLine("INSERT INTO M62_HIN_SYU (")
            sql.AppendLine(" KAISYA_CD, HIN_SYU_CD, HIN_SYU_NM, HIN_SYU_RM, HIN_SYU_BNR, ")
            sql.AppendLine(" SIYO_JYU, JUNJO_JYU, SIYO_URI, JUNJO_URI, SIYO_HTU, JUNJO_HTU, ")
            sql.AppendLine(" SIYO_SIR, JUNJO_SIR, SIYO_NSK, JUNJO_NSK, SIYO_PRD, JUNJO_PRD, ")
            sql.AppendLine(" TRK_YMD, MNT_YMD, INPMAN, CNTER ")
            sql.AppendLine(") VALUES (")
            sql.AppendLine(" @KAISYA_CD, @HIN_SYU_CD, @HIN_SYU_NM, @HIN_SYU_RM, @HIN_SYU_BNR, ")
            sql.AppendLine(" @SIYO_JYU, @JUNJO_JYU, @SIYO_URI, @JUNJO_URI, @SIYO_HTU, @JUNJO_HTU, ")
            sql.AppendLine(" @SIYO_SIR, @JUNJO_SIR, @SIYO_NSK, @JUNJO_NSK, @SIYO_PRD, @JUNJO_PRD, ")
            ' CNTER is fixed at 0 for a new row, whatever the structure holds.
            sql.AppendLine(" @TRK_YMD, @MNT_YMD, @INPMAN, 0 ")
            sql.AppendLine(") ")

            Dim prms As List(Of SqlParameter) = ValueParams(PI_AddStruct)
            ' ValueParams leaves out the dates because the update needs only MNT_YMD, so each
            ' caller adds its own.
            prms.Add(New SqlParameter("@TRK_YMD", If(PI_AddStruct.TRK_YMD <> "", PI_AddStruct.TRK_YMD, strNow)))
            prms.Add(New SqlParameter("@MNT_YMD", If(PI_AddStruct.MNT_YMD <> "", PI_AddStruct.MNT_YMD, strNow)))

            rtn_com01 = m_Com01.RunSql(sql.ToString, intAns, prms.ToArray)
            ' A duplicate key gives -100 and a lock gives -115; any other failure keeps -255. Each
            ' message ends with the code so the user can see which row failed.
            If (rtn_com01 = Com01Def.Com01Err.PrKeyErr) Then
                PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                PO_ErrMsg &= "(商品種別マスタ　商品種別コード[" & PI_AddStruct.CD & "])"
                rtn_int = -100
                Exit Try
            ElseIf (rtn_com01 = Com01Def.Com01Err.LockErr) Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                PO_ErrMsg &= "(商品種別マスタ　商品種別コード[" & PI_AddStruct.CD & "])"
                rtn_int = -115
                Exit Try
            ElseIf (rtn_com01 <> Com01Def.Com01Err.Ok) Then
                PO_ErrMsg = "商品種別マスタの追加に失敗しました。"
                PO_ErrMsg &= "(商品種別マスタ　商品種別コード[" & PI_AddStruct.CD & "])"
                Exit Try
            End If

            ' With PI_CanCommit False nothing is committed or rolled back here, and the caller's
            ' transaction decides.
            If (bolCommit = True) Then
                m_Com01.Commit()
                bolCommit = False
            End If
            rtn_int = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & st.GetFrame(0).GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & st.GetFrame(0).GetMethod().Name
        Finally
            If (bolCommit = True) Then m_Com01.RollBack()
        End Try
        Return rtn_int

    End Function

    ''' <summary>商品種別マスタ更新（CNTER が読込時と同じときだけ）</summary>
    ''' <param name="PI_UpdStruct">[in] 更新データ（CNTER は読込時の値）</param>
    ''' <param name="PI_CanCommit">[in] True:ここでトランザクションを開始・確定する</param>
    ''' <param name="PO_ErrMsg">[out] エラーメッセージ</param>
    ''' <returns>0:OK -100:他で更新済み -150:他で削除済み -115:ロック中 その他負数:NG</returns>
    Public Function FncUpdate(ByRef PI_UpdStruct As gtypHinSyu, _
                              ByRef PI_CanCommit As Boolean, _
                              ByRef PO_ErrMsg As String) As Integer

        Dim rtn_int As Integer = -255
        Dim rtn_com01 As Com01Def.Com01Err
        Dim bolCommit As Boolean = False
        Dim intAns As Integer
        Dim intLock As Integer
        Dim sql As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""
            If (PI_CanCommit = True) Then
                If (m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok) Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                bolCommit = True
            End If

            ' Inside a transaction, the update lock keeps other writers off the row until commit,
            ' so the counter compared there still holds at the UPDATE below. The lock result
            ' (-100, -150 or -255) is returned as is.
            intLock = FncLockMyRec(PI_UpdStruct.CD, PO_ErrMsg, PI_UpdStruct.CNTER)
            If (intLock <> RTN_OK) Then
                rtn_int = intLock
                Exit Try
            End If

            sql.AppendLine("UPDATE M62_HIN_SYU SET ")
            sql.AppendLine(" HIN_SYU_NM = @HIN_SYU_NM, HIN_SYU_RM = @HIN_SYU_RM, HIN_SYU_BNR = @HIN_SYU_BNR, ")
            sql.AppendLine(" SIYO_JYU = @SIYO_JYU, JUNJO_JYU = @JUNJO_JYU, SIYO_URI = @SIYO_URI, JUNJO_URI = @JUNJO_URI, ")
            sql.AppendLine(" SIYO_HTU = @SIYO_HTU, JUNJO_HTU = @JUNJO_HTU, SIYO_SIR = @SIYO_SIR, JUNJO_SIR = @JUNJO_SIR, ")
            sql.AppendLine(" SIYO_NSK = @SIYO_NSK, JUNJO_NSK = @JUNJO_NSK, SIYO_PRD = @SIYO_PRD, JUNJO_PRD = @JUNJO_PRD, ")
            ' Incrementing CNTER invalidates other readers. If two screens read CNTER 3 and one
            ' updates it to 4, the other's FncLockMyRec sees 4 against 3 and returns -100.
            sql.AppendLine(" MNT_YMD = @MNT_YMD, INPMAN = @INPMAN, CNTER = (CNTER + 1) ")
            ' The WHERE clause matches only the key; the counter comparison is left to
            ' FncLockMyRec.
            sql.AppendLine("WHERE KAISYA_CD = @KAISYA_CD AND HIN_SYU_CD = @HIN_SYU_CD ")

            Dim prms As List(Of SqlParameter) = ValueParams(PI_UpdStruct)
            ' TRK_YMD is not touched, so the registration date survives. MNT_YMD falls back to
            ' server time when it is empty.
            prms.Add(New SqlParameter("@MNT_YMD", If(PI_UpdStruct.MNT_YMD <> "", PI_UpdStruct.MNT_YMD, FK01.gcnnMain.GetSvrTime(False))))

            rtn_com01 = m_Com01.RunSql(sql.ToString, intAns, prms.ToArray)
            If (rtn_com01 = Com01Def.Com01Err.LockErr) Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg &= "(商品種別マスタ　商品種別コード[" & PI_UpdStruct.CD & "])"
                rtn_int = -115
                Exit Try
            ElseIf (rtn_com01 <> Com01Def.Com01Err.Ok) Then
                PO_ErrMsg = "商品種別マスタの更新に失敗しました。"
                PO_ErrMsg &= "(商品種別マスタ　商品種別コード[" & PI_UpdStruct.CD & "])"
                Exit Try
            ElseIf (intAns <> 1) Then
                PO_ErrMsg = "更新データがありませんでした。"
                PO_ErrMsg &= "(商品種別マスタ　商品種別コード[" & PI_UpdStruct.CD & "])"
                Exit Try
            End If

            If (bolCommit = True) Then
                m_Com01.Commit()
                bolCommit = False
            End If
            rtn_int = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & st.GetFrame(0).GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & st.GetFrame(0).GetMethod().Name
        Finally
            If (bolCommit = True) Then m_Com01.RollBack()
        End Try
        Return rtn_int

    End Function

    ''' <summary>商品種別マスタ削除</summary>
    ''' <param name="PI_Cd">[in] 商品種別コード</param>
    ''' <param name="PI_CanCommit">[in] True:ここでトランザクションを開始・確定する</param>
    ''' <param name="PO_ErrMsg">[out] エラーメッセージ</param>
    ''' <returns>0:OK -150:他で削除済み -115:ロック中 その他負数:NG</returns>
    Public Function FncDelete(ByVal PI_Cd As String, _
                              ByRef PI_CanCommit As Boolean, _
                              ByRef PO_ErrMsg As String) As Integer

        Dim rtn_int As Integer = -255
        Dim rtn_com01 As Com01Def.Com01Err
        Dim bolCommit As Boolean = False
        Dim intAns As Integer
        Dim intLock As Integer

        Try
            PO_ErrMsg = ""
            If (PI_CanCommit = True) Then
                If (m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok) Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                bolCommit = True
            End If

            ' -1 skips the counter check, so deletion only needs the row to exist and be lockable.
            ' A missing row gives -150.
            intLock = FncLockMyRec(PI_Cd, PO_ErrMsg, -1)
            If (intLock <> RTN_OK) Then
                rtn_int = intLock
                Exit Try
            End If

            ' Success needs only Ok, because the lock above has already shown that the row exists.
            rtn_com01 = m_Com01.RunSql("DELETE FROM M62_HIN_SYU WHERE KAISYA_CD = @KAISYA_CD AND HIN_SYU_CD = @HIN_SYU_CD ", _
                                       intAns, _
                                       New SqlParameter("@KAISYA_CD", FK01.gstrKaiCd), _
                                       New SqlParameter("@HIN_SYU_CD", PI_Cd))
            If (rtn_com01 = Com01Def.Com01Err.LockErr) Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg &= "(商品種別マスタ　商品種別コード[" & PI_Cd & "])"
                rtn_int = -115
                Exit Try
            ElseIf (rtn_com01 <> Com01Def.Com01Err.Ok) Then
                PO_ErrMsg = "商品種別マスタの削除に失敗しました。"
                PO_ErrMsg &= "(商品種別マスタ　商品種別コード[" & PI_Cd & "])"
                Exit Try
            End If

            If (bolCommit = True) Then
                m_Com01.Commit()
                bolCommit = False
            End If
            rtn_int = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & st.GetFrame(0).GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & st.GetFrame(0).GetMethod().Name
        Finally
            If (bolCommit = True) Then m_Com01.RollBack()
        End Try
        Return rtn_int

    End Function

    ''' <summary>更新対象行をロックし、読込後に他で更新・削除されていないか確かめる</summary>
    ''' <param name="PI_Cd">[in] 商品種別コード</param>
    ''' <param name="PO_ErrMsg">[out] エラーメッセージ</param>
    ''' <param name="PI_OldCnter">[in] 読込時のカウンター(-1:チェックしない)</param>
    ''' <returns>0:OK -100:他で更新済み -150:他で削除済み その他負数:NG</returns>
    Private Function FncLockMyRec(ByVal PI_Cd As String, ByRef PO_ErrMsg As String, ByVal PI_OldCnter As Integer) As Integer

        Dim rtn_int As Integer = -255
        Dim rtn_com01 As Com01Def.Com01Err
        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""
            ds = New DataSet
            ' UPDLOCK holds an update lock on the row until the surrounding transaction ends. Two
            ' callers therefore cannot both read the same counter and both go on to write.
            rtn_com01 = m_Com01.ExecuteAdapter("SELECT CNTER FROM M62_HIN_SYU WITH (UPDLOCK) WHERE KAISYA_CD = @KAISYA_CD AND HIN_SYU_CD = @HIN_SYU_CD ", _
                                               ds, "", _
                                               New SqlParameter("@KAISYA_CD", FK01.gstrKaiCd), _
                                               New SqlParameter("@HIN_SYU_CD", PI_Cd))
            ' A lock error here sets no code of its own, so it returns -255 rather than the -115
            ' used by the write methods.
            If (rtn_com01 = Com01Def.Com01Err.LockErr) Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                PO_ErrMsg &= "(商品種別マスタ　商品種別コード[" & PI_Cd & "])"
                Exit Try
            ElseIf (rtn_com01 = Com01Def.Com01Err.Inv) Then
                PO_ErrMsg = "他の端末または他の処理により削除されています。"
                PO_ErrMsg &= "(商品種別マスタ　商品種別コード[" & PI_Cd & "])"
                rtn_int = -150
                Exit Try
            ElseIf (rtn_com01 <> Com01Def.Com01Err.Ok) Then
                PO_ErrMsg = "ロックに失敗しました。"
                PO_ErrMsg &= "(商品種別マスタ　商品種別コード[" & PI_Cd & "])"
                Exit Try
            End If

            ' Reached only on Ok, where Rows(0) exists. For example, a row read with CNTER 5 that
            ' now holds 6 gives -100, while -1 skips this comparison.
            If (PI_OldCnter <> -1) AndAlso (CInt(ds.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter) Then
                PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                PO_ErrMsg &= "(商品種別マスタ　商品種別コード[" & PI_Cd & "])"
                rtn_int = -100
                Exit Try
            End If

            rtn_int = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & st.GetFrame(0).GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & st.GetFrame(0).GetMethod().Name
        Finally
            If (ds IsNot Nothing) Then ds.Dispose()
        End Try
        Return rtn_int

    End Function

    ''' <summary>追加・更新で共通の値パラメータ（キーと項目）</summary>
    Private Shared Function ValueParams(ByRef PI_Data As gtypHinSyu) As List(Of SqlParameter)
        ' Shared by insert and update, so both send the same key and item values. The update uses
        ' @KAISYA_CD and @HIN_SYU_CD only in its WHERE clause.
        Dim prms As New List(Of SqlParameter)
        prms.Add(New SqlParameter("@KAISYA_CD", FK01.gstrKaiCd))
        prms.Add(New SqlParameter("@HIN_SYU_CD", PI_Data.CD))
        prms.Add(New SqlParameter("@HIN_SYU_NM", PI_Data.NM))
        prms.Add(New SqlParameter("@HIN_SYU_RM", PI_Data.RM))
        ' HIN_SYU_BNR は文字列列（ISNULL(…, '') で読む側がある）なので文字で渡す
        prms.Add(New SqlParameter("@HIN_SYU_BNR", CStr(PI_Data.HIN_SYU_BNR)))
        prms.Add(New SqlParameter("@SIYO_JYU", PI_Data.SIYO_JYU))
        prms.Add(New SqlParameter("@JUNJO_JYU", PI_Data.JUNJO_JYU))
        prms.Add(New SqlParameter("@SIYO_URI", PI_Data.SIYO_URI))
        prms.Add(New SqlParameter("@JUNJO_URI", PI_Data.JUNJO_URI))
        prms.Add(New SqlParameter("@SIYO_HTU", PI_Data.SIYO_HTU))
        prms.Add(New SqlParameter("@JUNJO_HTU", PI_Data.JUNJO_HTU))
        prms.Add(New SqlParameter("@SIYO_SIR", PI_Data.SIYO_SIR))
        prms.Add(New SqlParameter("@JUNJO_SIR", PI_Data.JUNJO_SIR))
        prms.Add(New SqlParameter("@SIYO_NSK", PI_Data.SIYO_NSK))
        prms.Add(New SqlParameter("@JUNJO_NSK", PI_Data.JUNJO_NSK))
        prms.Add(New SqlParameter("@SIYO_PRD", PI_Data.SIYO_PRD))
        prms.Add(New SqlParameter("@JUNJO_PRD", PI_Data.JUNJO_PRD))
        prms.Add(New SqlParameter("@INPMAN", PI_Data.INPMAN))
        Return prms
    End Function

#End Region

End Class
