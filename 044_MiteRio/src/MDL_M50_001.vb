' Loads, checks and saves per-warehouse product stock levels: the minimum, proper and maximum
' counts held for each warehouse and product pair of the current company. FncRead_M53_SOUKO_HIN
' fills m_M53List from the database, and SetToStruct copies each row into a gtypM53. The caller
' places changed entries in m_M53List_Update and then calls FncKousin_M53_SOUKO_HIN. That function
' can run Check_KousinList first, then writes every entry inside one transaction, updating the row
' or inserting it when missing. If m_frmSyori is set, it shows progress and can stop the save,
' which rolls it back.
Imports System.Text
Imports Com01

Imports MiteRio.FK01

Module MDL_M50_001
    ''' <summary>
    ''' Optional progress dialog; when it is Nothing, the save runs with no progress display and
    ''' cannot be cancelled.
    ''' </summary>
    Public m_frmSyori As FRM_COM09_001  '処理中ダイアログ
    ''' <summary>
    ''' One row of warehouse and product stock settings, with the warehouse and product names
    ''' carried along for display.
    ''' </summary>
    Public Structure gtypM53
        Public SOUKO_CD As String   '倉庫コード
        Public SOUKO_RM As String   '倉庫名
        Public HIN_CD As String    '商品コード
        Public HIN_RM As String    '商品名　
        Public SAITEI_ZAI As Decimal   '最低在庫数
        Public TEKISEI_ZAI As Decimal   '適正在庫数
        Public SAIDAI_ZAI As Decimal   '最大在庫数
        Public TRK_YMD As String    '登録日
        Public MNT_YMD As String    '更新日
        Public INPMAN As String    '登録者
        Public CNTER As Integer     '端末ID
        Public KousinSiji As MstDef.defKousin

        ''' <summary>
        ''' Resets every field so a reused or new value starts from a known state; date fields
        ''' become empty, which the save treats as "use server time".
        ''' </summary>
        Public Sub Initialize()
            SOUKO_CD = ""
            SOUKO_RM = ""
            HIN_CD = ""
            HIN_RM = ""
            SAITEI_ZAI = 0
            TEKISEI_ZAI = 0
            SAIDAI_ZAI = 0
            TRK_YMD = ""
            MNT_YMD = ""
            INPMAN = ""
            ' CNTER starts at -1 rather than 0, so a value that was never loaded can be told apart
            ' from a loaded 0.
            CNTER = -1
            KousinSiji = MstDef.defKousin.Skip
        End Sub
    End Structure

    ''' <summary>
    ''' Filled by FncRead_M53_SOUKO_HIN and cleared at the start of each read.
    ''' </summary>
    Public m_M53List As New List(Of gtypM53)
    ''' <summary>
    ''' Entries to be saved; the caller fills it, and both FncKousin_M53_SOUKO_HIN and
    ''' Check_KousinList read it.
    ''' </summary>
    Public m_M53List_Update As New List(Of gtypM53)
#Region "M53_SOUKO_HIN"
    ''' <summary>
    ''' 倉庫別商品在庫マスタ(更新)
    ''' </summary>
    ''' <param name="PI_NeedErrCheck">エラーチェックを行う時True</param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns>
    ''' 0     : 正常
    ''' 0以外 : 異常
    ''' </returns>
    ''' <remarks></remarks>
    Public Function FncKousin_M53_SOUKO_HIN(PI_NeedErrCheck As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim lngRet As Integer
        Dim sql As New StringBuilder

        ' Stays -255 unless a step sets it, so any early Exit Try leaves a nonzero value and the
        ' Finally block rolls back.
        Dim intRet As Integer = -255
        Try
            PO_ErrMsg = ""

            '対象データ件数チェック
            If m_M53List_Update Is Nothing = True Then
                intRet = 0
                Exit Try
            Else
                If m_M53List_Update.Count = 0 Then
                    intRet = 0
                    Exit Try
                End If
            End If

            '倉庫別商品在庫マスタ
            If PI_NeedErrCheck = True Then
                ' A failed check leaves intRet at -255, so the function returns before any
                ' transaction begins.
                If Check_KousinList(PO_ErrMsg) < 0 Then Exit Try
            End If

            'トランザクションを開始
            If gcnnMain.BeginTrans <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If

            If m_frmSyori IsNot Nothing Then
                ' The bar range is the number of entries to save; CountUp(1) moves it once per
                ' entry in the loop.
                m_frmSyori.SetBarValue(m_M53List_Update.Count, 0, 0)
            End If

            For i As Integer = 0 To m_M53List_Update.Count - 1
                ' The same StringBuilder is reused for every statement, so it is emptied before
                ' each one.
                sql.Length = 0
                sql.AppendLine("UPDATE M53_SOUKO_HIN SET ")
                sql.AppendLine(" SAITEI_ZAI = " & m_M53List_Update(i).SAITEI_ZAI & ", ")
                sql.AppendLine(" TEKISEI_ZAI = " & m_M53List_Update(i).TEKISEI_ZAI & ", ")
                sql.AppendLine(" SAIDAI_ZAI = " & m_M53List_Update(i).SAIDAI_ZAI & " ")

                sql.AppendLine("WHERE ")
                sql.AppendLine(" SOUKO_CD = '" & SqlEsc(m_M53List_Update(i).SOUKO_CD) & "' AND ")
                sql.AppendLine(" HIN_CD = '" & SqlEsc(m_M53List_Update(i).HIN_CD) & "' AND ")
                ' The company code narrows the update to the current company, because the
                ' warehouse and product codes alone are not the whole row key.
                sql.AppendLine(" KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")

                Select Case gcnnMain.RunSql(sql.ToString, lngRet)
                    ' A lock error returns -115; the Finally block then rolls back every row
                    ' already written in this loop.
                    Case Com01Def.Com01Err.LockErr
                        PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                        PO_ErrMsg &= "(倉庫別商品在庫マスタ　倉庫コード[" & m_M53List_Update(i).SOUKO_CD & "]　商品コード[" & m_M53List_Update(i).HIN_CD & "])"
                        intRet = -115
                        Exit Try

                    Case Com01Def.Com01Err.Ok
                    ' Any other result keeps intRet at -255, which ends the save and rolls it
                    ' back.
                    Case Else
                        PO_ErrMsg = "倉庫別商品在庫マスタの更新に失敗しました。"
                        PO_ErrMsg &= "(倉庫別商品在庫マスタ　倉庫コード[" & m_M53List_Update(i).SOUKO_CD & "]　商品コード[" & m_M53List_Update(i).HIN_CD & "])"
                        Exit Try
                End Select

                ' Any affected-row count other than 1 makes the code treat the row as absent and
                ' insert it, so one call covers both new and existing pairs.
                If lngRet <> 1 Then
                    'レコード追加
                    sql.Length = 0
                    sql.AppendLine("INSERT INTO M53_SOUKO_HIN (")
                    sql.AppendLine(" KAISYA_CD, ")
                    sql.AppendLine(" SOUKO_CD, ")
                    sql.AppendLine(" HIN_CD, ")
                    sql.AppendLine(" SAITEI_ZAI, ")
                    sql.AppendLine(" TEKISEI_ZAI, ")
                    sql.AppendLine(" SAIDAI_ZAI, ")
                    sql.AppendLine(" TRK_YMD,  ")
                    sql.AppendLine(" MNT_YMD,  ")
                    sql.AppendLine(" INPMAN,  ")
                    sql.AppendLine(" CNTER  ")
                    sql.AppendLine(") VALUES ( ")
                    sql.AppendLine("'" & SqlEsc(gstrKaiCd) & "', ")
                    sql.AppendLine("'" & SqlEsc(m_M53List_Update(i).SOUKO_CD) & "', ")
                    sql.AppendLine("'" & SqlEsc(m_M53List_Update(i).HIN_CD) & "', ")
                    sql.AppendLine(m_M53List_Update(i).SAITEI_ZAI & ", ")
                    sql.AppendLine(m_M53List_Update(i).TEKISEI_ZAI & ", ")
                    sql.AppendLine(m_M53List_Update(i).SAIDAI_ZAI & ", ")
                    ' An empty date, such as a NULL date copied in by SetToStruct, falls back to
                    ' the server time from GetSvrTime.
                    If m_M53List_Update(i).TRK_YMD <> "" Then
                        sql.AppendLine("'" & SqlEsc(m_M53List_Update(i).TRK_YMD) & "', ")
                    Else
                        sql.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "',")
                    End If
                    If m_M53List_Update(i).MNT_YMD <> "" Then
                        sql.AppendLine("'" & SqlEsc(m_M53List_Update(i).MNT_YMD) & "', ")
                    Else
                        sql.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "',")
                    End If
                    sql.AppendLine("'" & SqlEsc(m_M53List_Update(i).INPMAN) & "', ")
                    ' CNTER is always written as 0 on insert, whatever the entry holds.
                    sql.AppendLine("0 ")
                    sql.AppendLine(") ")
                    'INSERT時
                    Select Case gcnnMain.RunSql(sql.ToString, 0)
                        Case Com01Def.Com01Err.LockErr
                            PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                            PO_ErrMsg &= "(倉庫別商品在庫マスタ　倉庫コード[" & m_M53List_Update(i).SOUKO_CD & "]　商品コード[" & m_M53List_Update(i).HIN_CD & "])"
                            intRet = -115
                            Exit Try
                        ' If another process inserts the same key after the UPDATE found no row,
                        ' the insert fails with a key error and the function returns -100.
                        Case Com01Def.Com01Err.PrKeyErr
                            '他の端末ですでに同じ主キーのデータが作成されていた場合
                            PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                            PO_ErrMsg &= "(倉庫別商品在庫マスタ　倉庫コード[" & m_M53List_Update(i).SOUKO_CD & "]　商品コード[" & m_M53List_Update(i).HIN_CD & "])"
                            intRet = -100
                            Exit Try

                        Case Com01Def.Com01Err.Ok
                        Case Else
                            PO_ErrMsg = "倉庫別商品在庫マスタの追加に失敗しました。"
                            PO_ErrMsg &= "(倉庫別商品在庫マスタ　倉庫コード[" & m_M53List_Update(i).SOUKO_CD & "]　商品コード[" & m_M53List_Update(i).HIN_CD & "])"
                            Exit Try
                    End Select

                End If

                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.CountUp(1)
                    ' DoEvents lets the dialog handle its Cancel button between rows; a cancel
                    ' then exits with -255, so the whole save is rolled back.
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked = True Then
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                End If

            Next

            ' Commit runs only after every entry succeeds, so the save is all or nothing.
            gcnnMain.Commit()
            intRet = 0

        Catch ex As Exception
            Dim st = New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                            & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                            & st.GetFrame(0).GetMethod.Name

        Finally
            ' Rolls back on every nonzero result, including a thrown exception, which also leaves
            ' intRet at -255.
            If intRet <> 0 Then
                gcnnMain.RollBack()
            End If
        End Try

        Return intRet
    End Function

    ''' <summary>
    ''' M53_SOUKO_HIN読み込み
    ''' </summary>
    ''' <param name="PI_SoukoCd"></param>
    ''' <param name="PI_HinCdFrom"></param>
    ''' <param name="PI_HinCdTo"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <param name="PO_ds"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FncRead_M53_SOUKO_HIN(PI_SoukoCd As String, PI_HinCdFrom As String, PI_HinCdTo As String, ByRef PO_ErrMsg As String, Optional ByRef PO_ds As DataSet = Nothing) As Integer
        Dim Com01Err As Com01Def.Com01Err
        Dim sql As New StringBuilder
        Dim intRet As Integer = -255

        Try
            PO_ErrMsg = ""

            ' Cleared before the query, so after a failure the list is empty rather than left with
            ' old data.
            m_M53List.Clear()

            sql.Length = 0
            sql.AppendLine("SELECT ")
            sql.AppendLine(" M50.SOUKO_CD, ")
            sql.AppendLine(" M52.HIN_CD, ")
            ' The M53 columns are NULL when no stock row exists yet, so the counts fall back to 0
            ' and the text to empty; the dates are left NULL.
            sql.AppendLine(" IsNull(M53.SAITEI_ZAI, 0) AS SAITEI_ZAI, ")
            sql.AppendLine(" IsNull(M53.TEKISEI_ZAI, 0) AS TEKISEI_ZAI, ")
            sql.AppendLine(" IsNull(M53.SAIDAI_ZAI, 0) AS SAIDAI_ZAI, ")
            sql.AppendLine(" M53.TRK_YMD AS TRK_YMD, ")
            sql.AppendLine(" M53.MNT_YMD AS MNT_YMD, ")
            sql.AppendLine(" IsNull(M53.INPMAN, '') AS INPMAN, ")
            sql.AppendLine(" IsNull(M53.CNTER, 0) AS CNTER, ")
            sql.AppendLine(" IsNull(M50.SOUKO_RM, '') AS SOUKO_RM, ")
            sql.AppendLine(" IsNull(M52.HIN_RM, '') AS HIN_RM ")
            sql.AppendLine("FROM ")
            sql.AppendLine(" M50_SOUKO AS M50 ")
            ' M52 is joined on the company code only, so every product of the company pairs with
            ' the chosen warehouse. The M53 LEFT JOIN then adds stock values where a row exists.
            sql.AppendLine(" LEFT JOIN M52_HIN AS M52 ON ")
            sql.AppendLine(" M52.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            sql.AppendLine(" LEFT JOIN M53_SOUKO_HIN AS M53 ON ")
            sql.AppendLine(" M53.SOUKO_CD = M50.SOUKO_CD AND ")
            sql.AppendLine(" M53.HIN_CD = M52.HIN_CD AND ")
            sql.AppendLine(" M53.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            sql.AppendLine("WHERE ")
            ' Only products whose ZAIKO_YOUHI is Youhi are listed, the same rule Check_KousinList
            ' applies before saving.
            sql.AppendLine(" M52.ZAIKO_YOUHI = " & MstDef.defZaikoYouhi.Youhi & " AND ")
            sql.AppendLine(" M50.SOUKO_CD = '" & SqlEsc(PI_SoukoCd) & "' AND ")
            ' An empty From or To code drops that bound. For example, From "A100" with an empty To
            ' lists every code from "A100" up.
            If PI_HinCdFrom <> "" Then
                sql.AppendLine(" M52.HIN_CD >= '" & SqlEsc(PI_HinCdFrom) & "' AND ")
            End If
            If PI_HinCdTo <> "" Then
                sql.AppendLine(" M52.HIN_CD <= '" & SqlEsc(PI_HinCdTo) & "' AND ")
            End If
            sql.AppendLine(" M50.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            sql.AppendLine("ORDER BY M50.SOUKO_CD ASC, M52.HIN_CD ASC ")
            PO_ds = New DataSet
            Com01Err = gcnnMain.ExecuteAdapter(sql.ToString, PO_ds, "")
            If Com01Err < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "倉庫別商品マスタの読み込みに失敗しました。"
                Exit Try
            End If

            ' The Inv result returns 15 without filling m_M53List.
            If Com01Err = Com01Def.Com01Err.Inv Then
                intRet = 15
                Exit Try
            End If

            For i As Integer = 0 To PO_ds.Tables(0).Rows.Count - 1
                Dim item As New gtypM53
                Call SetToStruct(PO_ds.Tables(0).Rows(i), item)
                m_M53List.Add(item)
            Next

            intRet = 0

        Catch ex As Exception
            Dim st = New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                            & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                            & st.GetFrame(0).GetMethod.Name

        End Try

        Return intRet
    End Function

    ''' <summary>
    ''' 構造体にDataRowをコピーする
    ''' </summary>
    ''' <param name="PI_DataRow"></param>
    ''' <param name="PO_Struct"></param>
    ''' <remarks></remarks>
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As gtypM53)
        ' Initialize runs first so that fields not set from the row, such as NULL dates, keep
        ' their empty defaults.
        PO_Struct.Initialize()
        With PI_DataRow
            PO_Struct.SOUKO_CD = .Item("SOUKO_CD")
            PO_Struct.SOUKO_RM = .Item("SOUKO_RM")
            PO_Struct.HIN_CD = .Item("HIN_CD")
            PO_Struct.HIN_RM = .Item("HIN_RM")
            PO_Struct.SAITEI_ZAI = .Item("SAITEI_ZAI")
            PO_Struct.TEKISEI_ZAI = .Item("TEKISEI_ZAI")
            PO_Struct.SAIDAI_ZAI = .Item("SAIDAI_ZAI")
            ' A NULL date stays "", which FncKousin_M53_SOUKO_HIN later replaces with the server
            ' time on insert. Other dates use a fixed invariant format, for example "2000/01/02
            ' 03:04:05".
            If Not IsDBNull(.Item("TRK_YMD")) Then
                PO_Struct.TRK_YMD = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            End If
            If Not IsDBNull(.Item("MNT_YMD")) Then
                PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            End If
            PO_Struct.INPMAN = .Item("INPMAN")
            PO_Struct.CNTER = .Item("CNTER")
        End With
    End Sub

    ''' <summary>
    ''' m_M53List_Updateの整合性チェック
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Check_KousinList(ByRef PO_ErrMsg As String) As Integer
        Dim intRet As Integer = -255
        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            ds = New DataSet
            '在庫管理要否が「要」の商品を読み込む
            If gcnnMain.ExecuteAdapter("SELECT HIN_CD FROM M52_HIN WHERE ZAIKO_YOUHI = " & MstDef.defZaikoYouhi.Youhi & " AND KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ",
                                        ds, "") <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "在庫管理が必要な商品コードの取得に失敗しました"
                Exit Try
            End If
            '商品データテーブル生成、主キーとして設定
            Dim dtHIN As DataTable = ds.Tables(0)
            ' With CaseSensitive set, Rows.Find matches codes exactly, so "a01" does not match
            ' "A01".
            dtHIN.CaseSensitive = True
            ' The code column becomes the primary key so that Rows.Find can look up each entry by
            ' code.
            dtHIN.PrimaryKey = New DataColumn() {dtHIN.Columns("HIN_CD")}

            'データセットの初期化
            ds = New DataSet
            If gcnnMain.ExecuteAdapter("SELECT SOUKO_CD FROM M50_SOUKO WHERE KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ",
                                        ds, "") <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "倉庫コードの取得に失敗しました"
                Exit Try
            End If
            '倉庫データテーブル生成、主キーとして設定
            Dim dtSOUKO As DataTable = ds.Tables(0)
            dtSOUKO.CaseSensitive = True
            dtSOUKO.PrimaryKey = New DataColumn() {dtSOUKO.Columns("SOUKO_CD")}

            For i As Integer = 0 To m_M53List_Update.Count - 1
                With m_M53List_Update(i)
                    '対象の商品が在庫管理要の物か確認
                    If dtHIN.Rows.Find(.HIN_CD) Is Nothing Then
                        PO_ErrMsg = "在庫管理しない商品か、存在しない商品のコードが指定されています。(商品コード = " & .HIN_CD & ")"
                        Exit Try
                    End If

                    '対象の倉庫が存在するか確認
                    If dtSOUKO.Rows.Find(.SOUKO_CD) Is Nothing Then
                        PO_ErrMsg = "存在しない倉庫のコードが指定されています。(倉庫コード = " & .SOUKO_CD & ")"
                        Exit Try
                    End If

                    '在庫数の範囲が超えてないか見る
                    If .SAITEI_ZAI < -MstDef.C_Max7digitNum Or .SAITEI_ZAI > MstDef.C_Max7digitNum Then
                        PO_ErrMsg = "最低在庫量が" & -MstDef.C_Max7digitNum & "～" & MstDef.C_Max7digitNum &
                        " の範囲外です。((倉庫コード = " & .SOUKO_CD & ")"
                        Exit Try
                    End If

                    If .TEKISEI_ZAI < -MstDef.C_Max7digitNum Or .TEKISEI_ZAI > MstDef.C_Max7digitNum Then
                        PO_ErrMsg = "適正在庫量が" & -MstDef.C_Max7digitNum & "～" & MstDef.C_Max7digitNum &
                        " の範囲外です。((倉庫コード = " & .SOUKO_CD & ")"
                        Exit Try
                    End If

                    If .SAIDAI_ZAI < -MstDef.C_Max7digitNum Or .SAIDAI_ZAI > MstDef.C_Max7digitNum Then
                        PO_ErrMsg = "最大在庫量が" & -MstDef.C_Max7digitNum & "～" & MstDef.C_Max7digitNum &
                        " の範囲外です。((倉庫コード = " & .SOUKO_CD & ")"
                        Exit Try
                    End If
                End With
            Next

            ' Only the second DataSet is disposed here; the Finally block disposes it again, and
            ' that call is wrapped so any error in it is ignored.
            ds.Dispose()
            ds = Nothing

            intRet = 0

        Catch ex As Exception
            Dim st = New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                            & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                            & st.GetFrame(0).GetMethod.Name

        Finally
            Try
                If ds Is Nothing = False Then
                    ds.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try

        Return intRet
    End Function

    ''' <summary>
    ''' SQL文字列リテラル用に単一引用符をエスケープする
    ''' </summary>
    ''' <param name="PI_Value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SqlEsc(PI_Value As String) As String
        ' Doubles each single quote so a value can sit inside a quoted SQL literal; for example
        ' O'Neil becomes O''Neil.
        Return Replace(PI_Value, "'", "''")
    End Function

#End Region

End Module
