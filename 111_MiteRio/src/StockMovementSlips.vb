' Reads, adds, changes and removes stock movement slips: a header row in D41_NYUSYU_HD with line
' rows in D42_NYUSYU_BD. It also keeps the derived warehouse-total rows (R31_SOUKO_HIN), lot rows
' (R33_LOT) and optional history rows (DR41/DR42) in step with them. Reads turn the public m_Joken
' conditions into one joined SELECT through MakeSqlRead, and SetToStructHd and SetToStructBd fold
' the rows into MovementHeader values holding MovementLine lists. Writes lock the header and check
' its counter, write the header, then the lines, then rebuild derived rows from the stored lines,
' then log. The constructor reads the signs for codes 711, 712 and 713 once, and every rebuild
' reuses them.
Option Strict On
Option Explicit On

''' <summary>
''' FKクラス定義
''' </summary>
''' <remarks>
''' </remarks>
Public Class StockMovementSlips

    ''' <summary>
    ''' Class label placed at the end of the line-validation error messages built in InsertOneDenpyo
    ''' and UpdateOneDenpyo, next to the method name, so a maintainer can see which routine rejected
    ''' the slip.
    ''' </summary>
    Private Const C_CLASS_NAME As String = "CLS_D41_Nsk"

    ''' <summary>
    ''' Com01を格納するための変数
    ''' </summary>
    Private m_Com01 As Com01

    ''' <summary>
    ''' 入出庫データを検索するための条件を設定する構造体
    ''' </summary>
    Public m_Joken As gtypSearch

    ''' <summary>
    ''' 入庫伝区コード(711)の数量および在庫符号を格納する構造体
    ''' </summary>
    Private m_NyuukoFugo As typDenkuFugo

    ''' <summary>
    ''' 出庫伝区コード(712)の数量および在庫符号を格納する構造体
    ''' </summary>
    Private m_SyukkoFugo As typDenkuFugo
    ''' <summary>
    ''' 棚卸伝区コード(713)の数量および在庫符号を格納する構造体
    ''' </summary>
    Private m_TanaFugo As typDenkuFugo


    ''' <summary>
    ''' クラスのコンストラクタ
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)
        ' One message buffer is shared by the three sign lookups below. Each GetDenkuFugo call
        ' clears it first, so the text in a thrown exception belongs only to the lookup that
        ' failed.
        Dim WK_ErrMsg As String = ""

        ' Checked before any other work because every query and statement in this class goes
        ' through m_Com01; a Nothing here would otherwise surface later as a null reference inside
        ' GetDenkuFugo.
        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_D41_Nsk初期化エラー  PI_Com01がNothingです")
        End If

        m_Com01 = PI_Com01

        'メンバー変数の初期化
        m_Joken.Initialize()

        ' The signs for 711, 712 and 713 are loaded once here and used by every warehouse-total
        ' rebuild in InsertOneDenpyo and UpdateOneDenpyo. A failed lookup returns 15 for a missing
        ' code or -255 for any other failure, and either one aborts construction instead of
        ' leaving the default zero signs in place. The lookups filter on FK01.gstrKaiCd, so that
        ' value must already be set when the object is created.
        If GetDenkuFugo("711", m_NyuukoFugo, WK_ErrMsg) <> 0 Then
            Throw New Exception("CLS_D41_Nsk初期化エラー" & vbCrLf & WK_ErrMsg)
        End If

        If GetDenkuFugo("712", m_SyukkoFugo, WK_ErrMsg) <> 0 Then
            Throw New Exception("CLS_D41_Nsk初期化エラー" & vbCrLf & WK_ErrMsg)
        End If
        If GetDenkuFugo("713", m_TanaFugo, WK_ErrMsg) <> 0 Then
            Throw New Exception("CLS_D41_Nsk初期化エラー" & vbCrLf & WK_ErrMsg)
        End If


    End Sub

    ''' <summary>
    ''' 伝区符号をDBから取得し構造体に格納するメソッド
    ''' </summary>
    ''' <param name="PI_DenkuCd">[I ] 取得する伝区符号の伝区コード</param>
    ''' <param name="PO_DenkuFugo">[  O] 取得した伝区符号を設定する構造体</param>
    ''' <param name="PO_ErrMsg">[  O] エラーなどが発生した場合に内容を返す文字列</param>
    ''' <returns>0：成功  15：対象データなし  -255：失敗</returns>
    ''' <remarks></remarks>
    Private Function GetDenkuFugo(ByVal PI_DenkuCd As String,
                                 ByRef PO_DenkuFugo As typDenkuFugo,
                                 ByRef PO_ErrMsg As String) As Integer

        Const WC_METHOD_NAME As String = "GetDenkuFugo"

        Dim WP_RetCom01 As Com01Def.Com01Err
        Dim WP_Sql As String
        Dim WP_Ds As DataSet = Nothing

        ' The result is preset to the failure code. Every Exit Function and the Catch path
        ' therefore return -255 unless a branch below explicitly sets 15 or 0; the same pattern is
        ' used by every function in this class.
        GetDenkuFugo = -255

        Try

            PO_ErrMsg = ""

            WP_Sql = ""
            WP_Sql &= "SELECT "
            WP_Sql &= " DK.SUR_FUGO, DK.ZAIK_FUGO "
            WP_Sql &= "FROM "
            WP_Sql &= " C06_DENKU AS DK "
            WP_Sql &= "WHERE "
            ' The code and FK01.gstrKaiCd are put straight into the statement text. Only the first
            ' returned row is read below, so this pair of values is expected to select a single
            ' C06_DENKU row.
            WP_Sql &= " DK.DENKU_CD = '" & PI_DenkuCd & "' AND "
            WP_Sql &= " DK.KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            WP_Ds = New DataSet


            ' The empty third argument is passed the same way in every ExecuteAdapter call in this
            ' class. An Inv result is reported as 15 with a message naming the missing code. Any
            ' other non-Ok result is reported as -255.
            WP_RetCom01 = m_Com01.ExecuteAdapter(WP_Sql, WP_Ds, "")
            If WP_RetCom01 <> Com01Def.Com01Err.Ok Then
                If WP_RetCom01 = Com01Def.Com01Err.Inv Then
                    GetDenkuFugo = 15
                    PO_ErrMsg = "伝区マスタに伝区コード＝'" & PI_DenkuCd & "'のレコードがありません。"
                    Exit Function
                Else
                    PO_ErrMsg = "伝区マスタの読み込みに失敗しました。"
                    Exit Function
                End If
            End If

            ' SUR_FUGO becomes QuantitySign and ZAIK_FUGO becomes StockSign. Insert_R31_SOUKO_HIN
            ' later multiplies line quantities by both of them, so signs of 1 and -1 turn a SUR of
            ' 10 into -10 in the warehouse totals.
            PO_DenkuFugo.QuantitySign = CInt(WP_Ds.Tables(0).Rows(0)("SUR_FUGO"))
            PO_DenkuFugo.StockSign = CInt(WP_Ds.Tables(0).Rows(0)("ZAIK_FUGO"))

            GetDenkuFugo = 0

        Catch ex As Exception

            ' A StackTrace created here has the running method as frame 0. The message therefore
            ' ends with this class's type name and the method name after the exception text, which
            ' identifies where the failure happened without a logger.
            Dim WP_Trace As New System.Diagnostics.StackTrace()
            Dim WP_Method As System.Diagnostics.StackFrame = WP_Trace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & WP_Method.GetMethod().ReflectedType.ToString() & vbCrLf & WP_Method.GetMethod.Name

        Finally

            Try
                ' The DataSet is disposed on every path, including the early exits, because
                ' Finally runs after Exit Function. A failure while disposing is swallowed so it
                ' cannot replace the result code or message already set.
                If WP_Ds IsNot Nothing Then
                    WP_Ds.Dispose()
                    WP_Ds = Nothing
                End If
            Catch ex As Exception

            End Try

        End Try

    End Function

    ''' <summary>
    ''' 入出庫データ1データを取得する
    ''' </summary>
    ''' <param name="PI_DataNo">[ I] 読み込む入出庫データのデータNo</param>
    ''' <param name="PO_Struct">[  O] 読み込んだ入出庫データを設定する構造体</param>
    ''' <param name="PO_ErrMsg">[  O] エラーなどが発生した場合に内容を返す文字列</param>
    ''' <returns>0：成功  15：対象データなし  -255：失敗</returns>
    Public Function GetOneDenpyo(ByVal PI_DataNo As Integer,
                                 ByRef PO_Struct As MovementHeader,
                                 ByRef PO_ErrMsg As String,
                                 Optional PI_GetHdOnly As Boolean = False) As Integer
        Const WC_METHOD_NAME As String = "GetOneDenpyo"

        Dim WP_RetCom01 As Com01Def.Com01Err
        Dim WP_Sql As String
        Dim WP_Ds As DataSet = Nothing

        Dim WP_Dt As DataTable
        Dim WP_Dr As DataRow

        GetOneDenpyo = -255

        Try

            PO_ErrMsg = ""

            ' GetOneDenpyo overwrites the shared m_Joken. Any conditions or OrderBy the caller set
            ' are cleared and replaced by a DATA_NO range of exactly one value, and they stay that
            ' way after return. A later GetDenpyoLst must therefore set m_Joken again, or it will
            ' read this one slip.
            Me.m_Joken.Initialize()
            Me.m_Joken.DataNo_Fr = PI_DataNo
            Me.m_Joken.DataNo_To = PI_DataNo

            ' With PI_GetHdOnly True the SELECT carries no line columns and no line joins. For
            ' that reason SetToStructBd is skipped below in that case, because it reads columns
            ' that would not exist.
            WP_Sql = MakeSqlRead(PI_GetHdOnly)

            WP_Ds = New DataSet

            'Databaseからの読み込み
            WP_RetCom01 = m_Com01.ExecuteAdapter(WP_Sql, WP_Ds, "")
            ' Inv is passed back as 15 with an empty message. A caller can then tell a slip that
            ' does not exist apart from a read failure, which returns -255 with text.
            If WP_RetCom01 <> Com01Def.Com01Err.Ok Then
                If WP_RetCom01 = Com01Def.Com01Err.Inv Then
                    GetOneDenpyo = 15
                    Exit Function
                Else
                    PO_ErrMsg = "入出庫データの読み込みに失敗しました。"
                    Exit Function
                End If
            End If

            ' Each row repeats the same header columns once per line, or appears once for a header
            ' with no lines, so the first row is enough to fill the header. If the adapter reports
            ' Ok with no rows, Rows(0) raises and the Catch returns -255.
            WP_Dt = WP_Ds.Tables(0)
            WP_Dr = WP_Dt.Rows(0)


            ' SetToStructHd starts with Initialize, so whatever PO_Struct held before, including
            ' its old Bd list and Max_MEI_SEQ, is replaced rather than merged.
            Call SetToStructHd(WP_Dr, PO_Struct)

            'ボディー情報をセット
            If PI_GetHdOnly = False Then
                ' Each row adds one MovementLine to PO_Struct.Bd in query order, which is LINE_NO
                ' order unless OrderBy was set, and raises Max_MEI_SEQ when needed.
                For iDataRow As Integer = 0 To WP_Dt.Rows.Count - 1
                    WP_Dr = WP_Dt.Rows(iDataRow)

                    Call SetToStructBd(WP_Dr, PO_Struct)

                Next
            End If

            WP_Dt = Nothing
            WP_Dr = Nothing

            GetOneDenpyo = 0

        Catch ex As Exception

            ' Same message layout as the other Catch blocks: exception text, a blank line, then
            ' this class's type name and this method's name.
            Dim WP_Trace As New System.Diagnostics.StackTrace()
            Dim WP_Method As System.Diagnostics.StackFrame = WP_Trace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & WP_Method.GetMethod().ReflectedType.ToString() & vbCrLf & WP_Method.GetMethod.Name

        Finally

            Try
                If WP_Ds IsNot Nothing Then
                    WP_Ds.Dispose()
                    WP_Ds = Nothing
                End If
            Catch ex As Exception
                'Nothing
            End Try

        End Try

    End Function

    ''' <summary>
    ''' 入出庫データを複数取得する
    ''' </summary>
    ''' <param name="PO_DataList">[  O] 読み込んだ入出庫データを設定する構造体のList</param>
    ''' <param name="PO_ErrMsg">[  O] エラーなどが発生した場合に内容を返す文字列</param>
    ''' <param name="PI_GetHdOnly">[I ] OPTIONAL:取得するデータをヘッダーのみとする場合TRUE(default:FALSE).</param>
    ''' <returns>0：成功  15：対象データなし  -255：失敗</returns>
    Public Function GetDenpyoLst(ByRef PO_DataList As List(Of MovementHeader),
                                 ByRef PO_ErrMsg As String,
                                 Optional PI_GetHdOnly As Boolean = False) As Integer
        Const WC_METHOD_NAME As String = "GetDenpyoLst"

        Dim WP_RetCom01 As Com01Def.Com01Err
        Dim WP_Sql As String
        Dim WP_Ds As DataSet = Nothing

        Dim WP_Dt As DataTable
        Dim WP_Dr As DataRow

        ' This working header gathers one slip's lines until DATA_NO changes. Because
        ' MovementHeader is a Structure, each Add to the list stores a copy of it, so the variable
        ' can be reused for the next slip.
        Dim WP_TmpHD As New MovementHeader

        GetDenpyoLst = -255

        Try

            PO_ErrMsg = ""

            ' The caller must create PO_DataList. A Nothing list returns -255 with a message
            ' instead of being created here, because a ByRef list built inside would still need
            ' the caller to hold it.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "入出庫データを設定するリストがNothingです"
                Exit Function
            End If

            ' The list is cleared before the query, so a 15 result leaves it empty rather than
            ' holding an earlier result. An exception during the loop can still leave it holding
            ' the slips added before the failure.
            PO_DataList.Clear()

            ' m_Joken is used exactly as the caller set it and is not reset here. Conditions left
            ' over from an earlier GetOneDenpyo call, which narrows it to a single DATA_NO,
            ' therefore still apply.
            WP_Sql = MakeSqlRead(PI_GetHdOnly)

            WP_Ds = New DataSet

            'Databaseからの読み込み
            WP_RetCom01 = m_Com01.ExecuteAdapter(WP_Sql, WP_Ds, "")
            If WP_RetCom01 <> Com01Def.Com01Err.Ok Then
                If WP_RetCom01 = Com01Def.Com01Err.Inv Then
                    GetDenpyoLst = 15
                    Exit Function
                Else
                    PO_ErrMsg = "入出庫データの読み込みに失敗しました。"
                    Exit Function
                End If
            End If

            WP_Dt = WP_Ds.Tables(0)
            ' The first row seeds the working header before the loop, so the first comparison
            ' finds the same DATA_NO and does not add an empty slip.
            WP_Dr = WP_Dt.Rows(0)

            Call SetToStructHd(WP_Dr, WP_TmpHD)

            For iDataRow As Integer = 0 To WP_Dt.Rows.Count - 1

                WP_Dr = WP_Dt.Rows(iDataRow)

                ' This is a control break on DATA_NO, so rows must arrive grouped by slip, which
                ' the default ORDER BY (DATA_NO, then LINE_NO) provides. A custom OrderBy that
                ' interleaves slips would split one slip into several list entries. With rows for
                ' DATA_NO 5, 5, 8, slip 5 is added with its two lines when the row for 8 arrives.
                If CType(WP_Dr("DATA_NO"), Integer) <> WP_TmpHD.DATA_NO Then

                    'ヘッダーがBREAKした場合(BREAK前の)ヘッダー情報を取得する
                    PO_DataList.Add(WP_TmpHD)

                    'ヘッダー情報をBREAK後の値に更新
                    Call SetToStructHd(WP_Dr, WP_TmpHD)

                End If

                'ボディー情報をセット
                If PI_GetHdOnly = False Then
                    ' The line is attached after the break check, so the row that caused a break
                    ' lands on the new slip. Reusing WP_TmpHD is safe because SetToStructHd's
                    ' Initialize gives it a fresh Bd list. The copy already stored in PO_DataList
                    ' keeps the old list and its lines.
                    Call SetToStructBd(WP_Dr, WP_TmpHD)
                End If

            Next

            'データNo(大元キー)がBreakしないで終わったときに最後の入出庫データを設定するList配列に格納する.
            PO_DataList.Add(WP_TmpHD)

            WP_Dt = Nothing
            WP_Dr = Nothing

            GetDenpyoLst = 0

        Catch ex As Exception

            Dim WP_Trace As New System.Diagnostics.StackTrace()
            Dim WP_Method As System.Diagnostics.StackFrame = WP_Trace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & WP_Method.GetMethod().ReflectedType.ToString() & vbCrLf & WP_Method.GetMethod.Name

        Finally

            Try
                If WP_Ds IsNot Nothing Then
                    WP_Ds.Dispose()
                    WP_Ds = Nothing
                End If
            Catch ex As Exception
                'Nothing
            End Try

        End Try

    End Function

    ''' <summary>
    ''' データを読み込むためのSQLを作成するメソッド
    ''' </summary>
    ''' <returns>sql文字列</returns>
    ''' <remarks></remarks>
    Private Function MakeSqlRead(Optional PI_GetHdOnly As Boolean = False) As String

        ' The WHERE fragment is built first because it is needed four times: once in the outer
        ' query and once in each of the three lot-count subqueries. The same builder is then
        ' cleared and reused for the full statement.
        Dim WP_SB As New System.Text.StringBuilder
        Dim WP_Sql As String

        WP_SB.Length = 0

        With Me.m_Joken
            ' Zero or empty condition fields mean no filter. Every condition ends with AND, and
            ' the company test appended last has none, so the chain always closes. With nothing
            ' set, the fragment is just the company filter and every slip of the company is read.
            If .DataNo_Fr <> 0 Then
                WP_SB.AppendLine(" NSH.DATA_NO >= " & .DataNo_Fr & " AND ")
            End If
            If .DataNo_To <> 0 Then
                WP_SB.AppendLine(" NSH.DATA_NO <= " & .DataNo_To & " AND ")
            End If
            If .DenNo_Fr <> "" Then
                ' A numeric slip-number bound is compared as an unquoted integer, and anything
                ' else as a quoted string with single quotes doubled. For example, "00123" becomes
                ' 123, while "A-1" becomes 'A-1'.
                If IsNumeric(.DenNo_Fr) = True Then
                    WP_SB.AppendLine(" NSH.DEN_NO >= " & CInt(.DenNo_Fr) & " AND ")
                Else
                    WP_SB.AppendLine(" NSH.DEN_NO >= '" & Replace(.DenNo_Fr, "'", "''") & "' AND ")
                End If
            End If
            If .DenNo_To <> "" Then
                If IsNumeric(.DenNo_To) = True Then
                    WP_SB.AppendLine(" NSH.DEN_NO <= " & CInt(.DenNo_To) & " AND ")
                Else
                    WP_SB.AppendLine(" NSH.DEN_NO <= '" & Replace(.DenNo_To, "'", "''") & "' AND ")
                End If
            End If

            ' Code conditions are exact-match tests, and each value is placed in a quoted literal
            ' with any single quote doubled.
            If .DenkuCd <> "" Then
                WP_SB.AppendLine(" NSH.DENKU_CD = '" & Replace(.DenkuCd, "'", "''") & "' AND ")
            End If
            If .NyuSoukoCd <> "" Then
                WP_SB.AppendLine(" NSH.NYUSOUKO_CD = '" & Replace(.NyuSoukoCd, "'", "''") & "' AND ")
            End If
            If .SyuSoukoCd <> "" Then
                WP_SB.AppendLine(" NSH.SYUSOUKO_CD = '" & Replace(.SyuSoukoCd, "'", "''") & "' AND ")
            End If
            If .TanCd <> "" Then
                WP_SB.AppendLine(" NSH.TAN_CD = '" & Replace(.TanCd, "'", "''") & "' AND ")
            End If
            ' Date bounds are quoted literals and are inclusive at both ends: DEN_YMD >= From and
            ' DEN_YMD <= To.
            If .DenYmd_Fr <> "" Then
                WP_SB.AppendLine(" NSH.DEN_YMD >= '" & Replace(.DenYmd_Fr, "'", "''") & "' AND ")
            End If
            If .DenYmd_To <> "" Then
                WP_SB.AppendLine(" NSH.DEN_YMD <= '" & Replace(.DenYmd_To, "'", "''") & "' AND ")
            End If
            If .Inpman <> "" Then
                WP_SB.AppendLine(" NSH.INPMAN = '" & Replace(.Inpman, "'", "''") & "' AND ")
            End If
        End With

        ' The company filter always uses FK01.gstrKaiCd, not a parameter, so every read is limited
        ' to the current company. It is added without a trailing AND because it closes the chain
        ' built above.
        WP_SB.AppendLine(" NSH.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        ' The fragment is saved before the builder is cleared, so it can be inserted after each
        ' WHERE below.
        WP_Sql = WP_SB.ToString

        WP_SB.Length = 0
        ' Header columns are always selected, with or without lines. SetToStructHd reads them by
        ' these exact names.
        WP_SB.AppendLine("SELECT ")
        WP_SB.AppendLine(" NSH.KAISYA_CD, ")
        WP_SB.AppendLine(" NSH.DATA_NO, ")
        WP_SB.AppendLine(" NSH.SETL_YMD, ")
        WP_SB.AppendLine(" NSH.MON_SIMYMD, ")
        WP_SB.AppendLine(" NSH.DEN_YMD, ")
        WP_SB.AppendLine(" NSH.OUT_YMD, ")
        WP_SB.AppendLine(" NSH.IN_YMD, ")
        WP_SB.AppendLine(" NSH.DEN_NO, ")
        WP_SB.AppendLine(" NSH.DENKU_CD, ")
        WP_SB.AppendLine(" NSH.NYUSOUKO_CD, ")
        WP_SB.AppendLine(" NSH.SYUSOUKO_CD, ")
        WP_SB.AppendLine(" NSH.IDOSOUKO_CD, ")
        WP_SB.AppendLine(" NSH.TAN_CD, ")
        WP_SB.AppendLine(" NSH.BUKA_CD, ")
        WP_SB.AppendLine(" NSH.JIGYOU_CD, ")
        WP_SB.AppendLine(" NSH.TEKI_CD, ")
        WP_SB.AppendLine(" NSH.TEKI_NM1, ")
        WP_SB.AppendLine(" NSH.TEKI_NM2, ")
        WP_SB.AppendLine(" NSH.SYOUNIN, ")
        WP_SB.AppendLine(" NSH.CHECK_FL, ")
        WP_SB.AppendLine(" NSH.DENH_FL, ")
        WP_SB.AppendLine(" NSH.IMPORT_FL, ")
        WP_SB.AppendLine(" NSH.TRK_YMD, ")
        WP_SB.AppendLine(" NSH.MNT_YMD, ")
        WP_SB.AppendLine(" NSH.CHG_YMD, ")
        WP_SB.AppendLine(" NSH.INPMAN, ")
        WP_SB.AppendLine(" NSH.CNTER, ")

        ' Line columns are only added when lines are wanted. Line columns whose names clash with
        ' header columns (DENKU_CD, TRK_YMD, MNT_YMD, CHG_YMD, INPMAN, CNTER) get a Bd_ prefix
        ' here. SetToStructBd reads the prefixed names, so a rename must change both places.
        If PI_GetHdOnly = False Then
            WP_SB.AppendLine(" NSB.MEI_SEQ, ")
            WP_SB.AppendLine(" NSB.LINE_NO, ")
            WP_SB.AppendLine(" NSB.DENKU_CD AS Bd_DENKU_CD, ")
            WP_SB.AppendLine(" NSB.JDATA_NO, ")
            WP_SB.AppendLine(" NSB.JYU_NO, ")
            WP_SB.AppendLine(" NSB.JMEI_SEQ, ")
            WP_SB.AppendLine(" NSB.HIN_CD, ")
            WP_SB.AppendLine(" NSB.LOT_RENBAN, ")
            WP_SB.AppendLine(" NSB.LOT_NO, ")
            WP_SB.AppendLine(" NSB.SELL_BY_YMD, ")
            WP_SB.AppendLine(" NSB.HIN_NM1, ")
            WP_SB.AppendLine(" NSB.KIKAKU, ")
            WP_SB.AppendLine(" NSB.SOUKO_CD, ")
            ' Values from master tables are wrapped in ISNULL because they come through LEFT
            ' JOINs. A missing master row then yields an empty string or 0 instead of DBNull,
            ' which CStr and CInt in SetToStructBd would refuse.
            WP_SB.AppendLine(" ISNULL(SK4.SOUKO_RM, '') AS SOUKO_RM, ")
            WP_SB.AppendLine(" NSB.HIN_SYU_CD, ")
            WP_SB.AppendLine(" NSB.BIKOU, ")
            WP_SB.AppendLine(" NSB.BIKOU2, ")
            WP_SB.AppendLine(" NSB.KAZEI_CD, ")
            WP_SB.AppendLine(" NSB.G_TANKA_FL, ")
            WP_SB.AppendLine(" NSB.IRI_SUR, ")
            WP_SB.AppendLine(" NSB.CASE_SUR, ")
            WP_SB.AppendLine(" NSB.TANI_JUR, ")
            WP_SB.AppendLine(" NSB.SUR, ")
            WP_SB.AppendLine(" NSB.TANI_NM, ")
            WP_SB.AppendLine(" NSB.JUR, ")
            WP_SB.AppendLine(" NSB.TANKA, ")
            WP_SB.AppendLine(" NSB.TANKA_JUR, ")
            WP_SB.AppendLine(" NSB.KIN, ")
            WP_SB.AppendLine(" NSB.ZEIOFF, ")
            WP_SB.AppendLine(" NSB.ZEI, ")
            WP_SB.AppendLine(" NSB.CHECK_MK, ")
            WP_SB.AppendLine(" NSB.TRK_YMD AS Bd_TRK_YMD, ")
            WP_SB.AppendLine(" NSB.MNT_YMD AS Bd_MNT_YMD, ")
            WP_SB.AppendLine(" NSB.CHG_YMD AS Bd_CHG_YMD, ")
            WP_SB.AppendLine(" NSB.INPMAN AS Bd_INPMAN, ")
            WP_SB.AppendLine(" NSB.CNTER AS Bd_CNTER, ")
            WP_SB.AppendLine(" ISNULL(DK2.DENKU_RM, '') AS Bd_DENKU_RM, ")
            WP_SB.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            WP_SB.AppendLine(" ISNULL(HS.HIN_SYU_BNR, '') AS HIN_SYU_BNR, ")
            ' These are the per-line lot usage counts from the three grouped subqueries joined
            ' below. A line that no subquery covers, such as any line not coded 711, reads 0
            ' through ISNULL.
            WP_SB.AppendLine(" ISNULL(D12_G.LotUriCnt, 0) AS LotUriCnt, ")
            WP_SB.AppendLine(" ISNULL(D42_G.LotNskCnt, 0) AS LotNskCnt, ")
            WP_SB.AppendLine(" ISNULL(D62_G.LotPrdCnt, 0) AS LotPrdCnt, ")
            WP_SB.AppendLine(" ISNULL(R33.LOT_IN_YMD, '') AS LOT_IN_YMD, ")
            WP_SB.AppendLine(" ISNULL(HN.JIGYOU_CD, '') AS Hin_JIGYOU_CD, ")
            WP_SB.AppendLine(" ISNULL(HN.LOT_FL, " & 0 & ") AS Hin_LOT_FL, ")
            WP_SB.AppendLine(" ISNULL(HN.HGEN_TNK_NUKI, 0) AS Hin_HGEN_TNK_NUKI, ")
            WP_SB.AppendLine(" ISNULL(HN.ZAIKO_TNK_NUKI, 0) AS Hin_ZAIKO_TNK_NUKI, ")
            WP_SB.AppendLine(" ISNULL(HN.ZAIKO_JUR_TNK_NUKI, 0) AS Hin_ZAIKO_JUR_TNK_NUKI, ")
            WP_SB.AppendLine(" ISNULL(HN.TANI_JUR, 0) AS Hin_TANI_JUR, ")
            WP_SB.AppendLine(" ISNULL(HN.JUR_TANI_NM, '') AS Hin_JUR_TANI_NM, ")
            WP_SB.AppendLine(" ISNULL(HN.HIRI_SUR, 0) AS Hin_HIRI_SUR, ")
            WP_SB.AppendLine(" ISNULL(HN.ZAIKO_YOUHI, " & 0 & ") AS Hin_ZAIKO_YOUHI, ")
            WP_SB.AppendLine(" ISNULL(HN.GENKA_HOU, " & 0 & ") AS Hin_GENKA_HOU, ")
            WP_SB.AppendLine(" ISNULL(HN.TANA_HOU, " & 0 & ") AS Hin_TANA_HOU, ")
            WP_SB.AppendLine(" ISNULL(HN.KNG_HSU_FL, " & 0 & ") AS Hin_KNG_HSU_FL, ")
            ' JLINE_NO is the LINE_NO of the linked order line in D07_JYU_BD, and 0 when the line
            ' has no order link or the order line is missing.
            WP_SB.AppendLine(" ISNULL(JB.LINE_NO, 0) AS JLINE_NO, ")
        End If

        ' The header lookup names are selected in both modes. The last item has no trailing comma
        ' because FROM follows it.
        WP_SB.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")
        WP_SB.AppendLine(" ISNULL(SK1.SOUKO_RM, '') AS NYUSOUKO_RM, ")
        WP_SB.AppendLine(" ISNULL(SK1.JIGYOU_CD, '') AS NYUSOUKO_JIGYOU_CD, ")
        WP_SB.AppendLine(" ISNULL(SK1.MAIL, '') AS NYUSOUKO_MAIL, ")
        WP_SB.AppendLine(" ISNULL(SK2.SOUKO_RM, '') AS SYUSOUKO_RM, ")
        WP_SB.AppendLine(" ISNULL(SK2.JIGYOU_CD, '') AS SYUSOUKO_JIGYOU_CD, ")
        WP_SB.AppendLine(" ISNULL(SK2.MAIL, '') AS SYUSOUKO_MAIL, ")
        WP_SB.AppendLine(" ISNULL(SK3.SOUKO_RM, '') AS IDOSOUKO_RM, ")
        WP_SB.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
        WP_SB.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
        WP_SB.AppendLine(" ISNULL(M29_INP.TAN_RM, '') AS INPMAN_RM ")

        WP_SB.AppendLine("FROM ")
        WP_SB.AppendLine(" D41_NYUSYU_HD AS NSH ")

        ' The LEFT JOIN keeps headers that have no lines. Such a header produces one row whose
        ' line columns are NULL.
        If PI_GetHdOnly = False Then
            WP_SB.AppendLine(" LEFT JOIN D42_NYUSYU_BD AS NSB ON ")
            WP_SB.AppendLine("   NSB.DATA_NO = NSH.DATA_NO AND ")
            WP_SB.AppendLine("   NSB.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            WP_SB.AppendLine(" LEFT JOIN C06_DENKU AS DK2 ON ")
            WP_SB.AppendLine("   DK2.DENKU_CD = NSB.DENKU_CD AND ")
            WP_SB.AppendLine("   DK2.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            WP_SB.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ")
            WP_SB.AppendLine("   HS.HIN_SYU_CD = NSB.HIN_SYU_CD AND ")
            WP_SB.AppendLine("   HS.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            WP_SB.AppendLine(" LEFT JOIN M50_SOUKO AS SK4 ON ")
            WP_SB.AppendLine("   SK4.SOUKO_CD = NSB.SOUKO_CD AND ")
            WP_SB.AppendLine("   SK4.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            ' Each derived table below repeats the header-to-line join limited to 711 lines. For
            ' each of those lines it counts rows in another table that carry the same non-zero
            ' LOT_RENBAN. COUNT of the right-hand MEI_SEQ counts only matched rows, so a lot with
            ' no matches gives 0 rather than 1.
            WP_SB.AppendLine(" LEFT JOIN ")
            WP_SB.AppendLine("  (")
            WP_SB.AppendLine()
            ' The -- comment lines here rely on the line break that AppendLine adds; without it,
            ' everything after the comment on the same line would be treated as comment text.
            WP_SB.AppendLine("--- 売上ボディ_集計 ")
            WP_SB.AppendLine("SELECT ")
            WP_SB.AppendLine(" NSB.KAISYA_CD, NSB.DATA_NO, NSB.MEI_SEQ, ")
            WP_SB.AppendLine(" COUNT(D12.MEI_SEQ) AS LotUriCnt ")
            WP_SB.AppendLine("FROM ")
            WP_SB.AppendLine(" D41_NYUSYU_HD AS NSH ")
            WP_SB.AppendLine(" LEFT JOIN D42_NYUSYU_BD AS NSB ON ")
            WP_SB.AppendLine("   NSB.DATA_NO = NSH.DATA_NO AND ")
            WP_SB.AppendLine("   NSB.DENKU_CD = '711' AND ")
            WP_SB.AppendLine("   NSB.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            WP_SB.AppendLine(" LEFT JOIN D12_URI_BD AS D12 ON ")
            WP_SB.AppendLine("   D12.LOT_RENBAN = NSB.LOT_RENBAN AND ")
            WP_SB.AppendLine("   D12.LOT_RENBAN <> 0 AND ")
            WP_SB.AppendLine("   D12.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            WP_SB.AppendLine("WHERE ")
            ' The saved fragment names the aliases NSH and NSB, and this subquery defines its own
            ' NSH and NSB. The same search conditions therefore limit which slips get counts,
            ' which keeps each subquery no larger than the outer result.
            WP_SB.AppendLine(WP_Sql)
            WP_SB.AppendLine("GROUP BY ")
            WP_SB.AppendLine(" NSB.KAISYA_CD, NSB.DATA_NO, NSB.MEI_SEQ ")
            WP_SB.AppendLine()
            WP_SB.AppendLine("  ) AS D12_G ON ")
            WP_SB.AppendLine("   D12_G.DATA_NO = NSB.DATA_NO AND ")
            WP_SB.AppendLine("   D12_G.MEI_SEQ = NSB.MEI_SEQ  ")
            ' Counts other movement lines, of any code except 711, that use the same lot, for
            ' example a 712 line with the same LOT_RENBAN.
            WP_SB.AppendLine(" LEFT JOIN ")
            WP_SB.AppendLine("  (")
            WP_SB.AppendLine()
            WP_SB.AppendLine("--- 出庫ボディ_集計 ")
            WP_SB.AppendLine("SELECT ")
            WP_SB.AppendLine(" NSB.KAISYA_CD, NSB.DATA_NO, NSB.MEI_SEQ, ")
            WP_SB.AppendLine(" COUNT(D42.MEI_SEQ) AS LotNskCnt ")
            WP_SB.AppendLine("FROM ")
            WP_SB.AppendLine(" D41_NYUSYU_HD AS NSH ")
            WP_SB.AppendLine(" LEFT JOIN D42_NYUSYU_BD AS NSB ON ")
            WP_SB.AppendLine("   NSB.DATA_NO = NSH.DATA_NO AND ")
            WP_SB.AppendLine("   NSB.DENKU_CD = '711' AND ")
            WP_SB.AppendLine("   NSB.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            WP_SB.AppendLine(" LEFT JOIN D42_NYUSYU_BD AS D42 ON ")
            WP_SB.AppendLine("   D42.LOT_RENBAN = NSB.LOT_RENBAN AND ")
            WP_SB.AppendLine("   D42.DENKU_CD <> '711' AND ")
            WP_SB.AppendLine("   D42.LOT_RENBAN <> 0 AND ")
            WP_SB.AppendLine("   D42.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            WP_SB.AppendLine("WHERE ")
            WP_SB.AppendLine(WP_Sql)
            WP_SB.AppendLine("GROUP BY ")
            WP_SB.AppendLine(" NSB.KAISYA_CD, NSB.DATA_NO, NSB.MEI_SEQ ")
            WP_SB.AppendLine()
            WP_SB.AppendLine("  ) AS D42_G ON ")
            WP_SB.AppendLine("   D42_G.DATA_NO = NSB.DATA_NO AND ")
            WP_SB.AppendLine("   D42_G.MEI_SEQ = NSB.MEI_SEQ ")
            ' Counts D62_PRD_BD rows that use the lot of each 711 line, grouped per line in the
            ' same way as the two counts above.
            WP_SB.AppendLine(" LEFT JOIN ")
            WP_SB.AppendLine("  (")
            WP_SB.AppendLine()
            WP_SB.AppendLine("--- 生産ボディ_集計 ")
            WP_SB.AppendLine("SELECT ")
            WP_SB.AppendLine(" NSB.KAISYA_CD, NSB.DATA_NO, NSB.MEI_SEQ, ")
            WP_SB.AppendLine(" COUNT(D62.MEI_SEQ) AS LotPrdCnt ")
            WP_SB.AppendLine("FROM ")
            WP_SB.AppendLine(" D41_NYUSYU_HD AS NSH ")
            WP_SB.AppendLine(" LEFT JOIN D42_NYUSYU_BD AS NSB ON ")
            WP_SB.AppendLine("   NSB.DATA_NO = NSH.DATA_NO AND ")
            WP_SB.AppendLine("   NSB.DENKU_CD = '711'AND ")
            WP_SB.AppendLine("   NSB.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            WP_SB.AppendLine(" LEFT JOIN D62_PRD_BD AS D62 ON ")
            WP_SB.AppendLine("   D62.LOT_RENBAN = NSB.LOT_RENBAN AND ")
            WP_SB.AppendLine("   D62.LOT_RENBAN <> 0 AND ")
            WP_SB.AppendLine("   D62.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            WP_SB.AppendLine("WHERE ")
            WP_SB.AppendLine(WP_Sql)
            WP_SB.AppendLine("GROUP BY ")
            WP_SB.AppendLine(" NSB.KAISYA_CD, NSB.DATA_NO, NSB.MEI_SEQ ")
            WP_SB.AppendLine()
            WP_SB.AppendLine("  ) AS D62_G ON ")
            WP_SB.AppendLine("   D62_G.DATA_NO = NSB.DATA_NO AND ")
            WP_SB.AppendLine("   D62_G.MEI_SEQ = NSB.MEI_SEQ  ")
            ' The lot row supplies LOT_IN_YMD. A line whose LOT_RENBAN has no R33_LOT row reads an
            ' empty string.
            WP_SB.AppendLine(" LEFT JOIN R33_LOT AS R33 ON ")
            WP_SB.AppendLine(" R33.LOT_RENBAN = NSB.LOT_RENBAN AND ")
            WP_SB.AppendLine(" R33.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            ' The product master supplies the Hin_ values cached on each line. A missing product
            ' gives the ISNULL defaults of 0 or an empty string.
            WP_SB.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
            WP_SB.AppendLine("   HN.HIN_CD = NSB.HIN_CD AND ")
            WP_SB.AppendLine("   HN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            ' The order line is matched on both JDATA_NO and JMEI_SEQ, so a line with both at 0
            ' normally finds nothing and JLINE_NO becomes 0.
            WP_SB.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON ")
            WP_SB.AppendLine("   JB.JDATA_NO = NSB.JDATA_NO AND ")
            WP_SB.AppendLine("   JB.JMEI_SEQ = NSB.JMEI_SEQ AND ")
            WP_SB.AppendLine("   JB.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        End If
        ' Header lookups are LEFT JOINs as well, so a slip whose code, warehouse, staff or office
        ' is missing from the masters is still returned, with empty names.
        WP_SB.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
        WP_SB.AppendLine("   DK.DENKU_CD = NSH.DENKU_CD AND ")
        WP_SB.AppendLine("   DK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        WP_SB.AppendLine(" LEFT JOIN M50_SOUKO AS SK1 ON ")
        WP_SB.AppendLine("   SK1.SOUKO_CD = NSH.NYUSOUKO_CD AND ")
        WP_SB.AppendLine("   SK1.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        WP_SB.AppendLine(" LEFT JOIN M50_SOUKO AS SK2 ON ")
        WP_SB.AppendLine("   SK2.SOUKO_CD = NSH.SYUSOUKO_CD AND ")
        WP_SB.AppendLine("   SK2.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        WP_SB.AppendLine(" LEFT JOIN M50_SOUKO AS SK3 ON ")
        WP_SB.AppendLine("   SK3.SOUKO_CD = NSH.IDOSOUKO_CD AND ")
        WP_SB.AppendLine("   SK3.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        WP_SB.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
        WP_SB.AppendLine("   TN.TAN_CD = NSH.TAN_CD AND ")
        WP_SB.AppendLine("   TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        WP_SB.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
        WP_SB.AppendLine("   JG.JIGYOU_CD = NSH.JIGYOU_CD AND ")
        WP_SB.AppendLine("   JG.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        ' M29_TANTO is joined a second time under another alias so the INPMAN code gets its own
        ' name column next to TAN_RM.
        WP_SB.AppendLine(" LEFT JOIN M29_TANTO AS M29_INP ON ")
        WP_SB.AppendLine("   M29_INP.TAN_CD = NSH.INPMAN AND ")
        WP_SB.AppendLine("   M29_INP.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        WP_SB.AppendLine("WHERE ")
        WP_SB.AppendLine(WP_Sql)

        ' With no OrderBy, rows come by DATA_NO and then LINE_NO, which is the order
        ' GetDenpyoLst's control break and line order rely on. A caller's OrderBy is inserted
        ' verbatim after ORDER BY and replaces both keys. It must be valid SQL for these aliases
        ' and should keep DATA_NO grouped.
        WP_SB.AppendLine("ORDER BY ")
        With Me.m_Joken
            If .OrderBy = "" Then
                WP_SB.AppendLine(" NSH.DATA_NO ASC ")
                If PI_GetHdOnly = False Then
                    WP_SB.AppendLine(" , NSB.LINE_NO ASC ")
                End If
            Else
                WP_SB.AppendLine(" " & .OrderBy & " ")
            End If
        End With

        Return WP_SB.ToString

    End Function

    ''' <summary>
    ''' レコードを入出庫ヘッダー構造体にセットする
    ''' </summary>
    ''' <param name="PI_dr">[I ] 出庫ヘッダーの情報を取得した行情報</param>
    ''' <param name="PO_Struct">[  O] 出庫ヘッダー情報を設定する構造体</param>
    ''' <remarks></remarks>
    Private Sub SetToStructHd(ByRef PI_dr As DataRow,
                              ByRef PO_Struct As MovementHeader)

        ' Initialize gives the struct a new Bd list and resets Max_MEI_SEQ to 0 before the columns
        ' overwrite the header fields. GetDenpyoLst depends on the new list to keep one slip's
        ' lines away from the next.
        PO_Struct.Initialize()

        ' Header columns are converted with CStr and CInt without null checks, so those
        ' D41_NYUSYU_HD columns must hold values; CStr of DBNull raises. Code fields are trimmed.
        PO_Struct.KAISYA_CD = CStr(PI_dr("KAISYA_CD")).Trim
        PO_Struct.DATA_NO = CInt(PI_dr("DATA_NO"))
        PO_Struct.SETL_YMD = CStr(PI_dr("SETL_YMD")).Trim
        PO_Struct.MON_SIMYMD = CStr(PI_dr("MON_SIMYMD")).Trim  '日付時刻型 8BYTE 在庫締実行日
        PO_Struct.DEN_YMD = CStr(PI_dr("DEN_YMD")).Trim
        PO_Struct.OUT_YMD = CStr(PI_dr("OUT_YMD")).Trim
        PO_Struct.IN_YMD = CStr(PI_dr("IN_YMD")).Trim

        PO_Struct.DEN_NO = CInt(PI_dr("DEN_NO"))
        PO_Struct.DENKU_CD = CStr(PI_dr("DENKU_CD")).Trim
        PO_Struct.NYUSOUKO_CD = CStr(PI_dr("NYUSOUKO_CD")).Trim
        PO_Struct.SYUSOUKO_CD = CStr(PI_dr("SYUSOUKO_CD")).Trim
        PO_Struct.IDOSOUKO_CD = CStr(PI_dr("IDOSOUKO_CD")).Trim
        PO_Struct.TAN_CD = CStr(PI_dr("TAN_CD")).Trim
        PO_Struct.BUKA_CD = CStr(PI_dr("BUKA_CD")).Trim
        PO_Struct.JIGYOU_CD = CStr(PI_dr("JIGYOU_CD")).Trim
        PO_Struct.TEKI_CD = CStr(PI_dr("TEKI_CD")).Trim
        PO_Struct.TEKI_NM1 = CStr(PI_dr("TEKI_NM1")).Trim
        PO_Struct.TEKI_NM2 = CStr(PI_dr("TEKI_NM2")).Trim
        PO_Struct.SYOUNIN = CInt(PI_dr("SYOUNIN"))
        PO_Struct.CHECK_FL = CInt(PI_dr("CHECK_FL"))
        PO_Struct.DENH_FL = CInt(PI_dr("DENH_FL"))
        PO_Struct.IMPORT_FL = CInt(PI_dr("IMPORT_FL"))
        ' Timestamps are formatted with the invariant culture, so the separators are always '/'
        ' and ':' whatever the machine culture is. Hours use the 24-hour HH pattern.
        PO_Struct.TRK_YMD = CDate(PI_dr("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.MNT_YMD = CDate(PI_dr("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.CHG_YMD = CDate(PI_dr("CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.INPMAN = CStr(PI_dr("INPMAN")).Trim
        ' CNTER is kept so a later UpdateOneDenpyo or DeleteOneDenpyo can pass it to
        ' Lock_D41_NYUSYU_HD and detect a change made by someone else in the meantime.
        PO_Struct.CNTER = CInt(PI_dr("CNTER"))

        ' These names come from ISNULL columns in MakeSqlRead, so they are always strings, empty
        ' when the master row is missing.
        PO_Struct.DENKU_RM = CStr(PI_dr("DENKU_RM")).Trim
        PO_Struct.NYUSOUKO_RM = CStr(PI_dr("NYUSOUKO_RM")).Trim
        PO_Struct.NYUSOUKO_JIGYOU_CD = CStr(PI_dr("NYUSOUKO_JIGYOU_CD")).Trim
        PO_Struct.NYUSOUKO_MAIL = CStr(PI_dr("NYUSOUKO_MAIL")).Trim
        PO_Struct.SYUSOUKO_RM = CStr(PI_dr("SYUSOUKO_RM")).Trim
        PO_Struct.SYUSOUKO_JIGYOU_CD = CStr(PI_dr("SYUSOUKO_JIGYOU_CD")).Trim
        PO_Struct.SYUSOUKO_MAIL = CStr(PI_dr("SYUSOUKO_MAIL")).Trim

        PO_Struct.IDOSOUKO_RM = CStr(PI_dr("IDOSOUKO_RM")).Trim

        PO_Struct.TAN_RM = CStr(PI_dr("TAN_RM")).Trim
        PO_Struct.JIGYOU_RM = CStr(PI_dr("JIGYOU_RM")).Trim
        PO_Struct.INPMAN_RM = CStr(PI_dr("INPMAN_RM")).Trim

    End Sub

    ''' <summary>
    ''' レコードを入出庫ボディー構造体にセットし、ヘッダー構造体のListに追加する
    ''' </summary>
    ''' <param name="PI_dr">[I ] 入出庫ボディーの情報を取得した行情報</param>
    ''' <param name="PO_Struct">[  O] ボディー情報を追加するヘッダー構造体</param>
    ''' <remarks></remarks>
    Private Sub SetToStructBd(ByRef PI_dr As DataRow,
                              ByRef PO_Struct As MovementHeader)

        ' A new line struct is built for every row and added by value, so the entries in Bd never
        ' share changeable state.
        Dim WP_Bd As New MovementLine

        WP_Bd.Initialize()

        ' Line columns are read without ISNULL, so the row must come from a matched line. A
        ' header-only row produced by the LEFT JOIN would fail to convert at this point.
        WP_Bd.MEI_SEQ = CInt(PI_dr("MEI_SEQ"))
        WP_Bd.LINE_NO = CInt(PI_dr("LINE_NO"))
        WP_Bd.DENKU_CD = CStr(PI_dr("Bd_DENKU_CD")).Trim
        WP_Bd.JDATA_NO = CInt(PI_dr("JDATA_NO"))
        WP_Bd.JYU_NO = CStr(PI_dr("JYU_NO")).Trim
        WP_Bd.JMEI_SEQ = CInt(PI_dr("JMEI_SEQ"))
        WP_Bd.JLINE_NO = CInt(PI_dr("JLINE_NO"))
        WP_Bd.HIN_CD = CStr(PI_dr("HIN_CD")).Trim
        WP_Bd.LOT_RENBAN = CInt(PI_dr("LOT_RENBAN"))
        WP_Bd.LOT_NO = CStr(PI_dr("LOT_NO")).Trim
        WP_Bd.SELL_BY_YMD = CStr(PI_dr("SELL_BY_YMD")).Trim
        ' Names, spec, warehouse code and remarks are kept untrimmed, unlike the code fields
        ' around them, so any padding stored in the database reaches the caller.
        WP_Bd.HIN_NM1 = CStr(PI_dr("HIN_NM1"))
        WP_Bd.KIKAKU = CStr(PI_dr("KIKAKU"))
        WP_Bd.SOUKO_CD = CStr(PI_dr("SOUKO_CD"))
        WP_Bd.SOUKO_RM = CStr(PI_dr("SOUKO_RM"))
        WP_Bd.HIN_SYU_CD = CStr(PI_dr("HIN_SYU_CD")).Trim
        WP_Bd.BIKOU = CStr(PI_dr("BIKOU"))
        WP_Bd.BIKOU2 = CStr(PI_dr("BIKOU2"))
        WP_Bd.KAZEI_CD = CStr(PI_dr("KAZEI_CD")).Trim
        WP_Bd.G_TANKA_FL = CStr(PI_dr("G_TANKA_FL"))
        WP_Bd.IRI_SUR = CDec(PI_dr("IRI_SUR"))
        WP_Bd.CASE_SUR = CDec(PI_dr("CASE_SUR"))
        WP_Bd.TANI_JUR = CDec(PI_dr("TANI_JUR"))
        WP_Bd.SUR = CDec(PI_dr("SUR"))
        WP_Bd.TANI_NM = CStr(PI_dr("TANI_NM")).Trim
        WP_Bd.JUR = CDec(PI_dr("JUR"))
        WP_Bd.TANKA = CDec(PI_dr("TANKA"))
        WP_Bd.TANKA_JUR = CDec(PI_dr("TANKA_JUR"))
        WP_Bd.KIN = CDec(PI_dr("KIN"))
        WP_Bd.ZEIOFF = CDec(PI_dr("ZEIOFF"))
        WP_Bd.ZEI = CDec(PI_dr("ZEI"))
        WP_Bd.CHECK_MK = CInt(PI_dr("CHECK_MK"))
        WP_Bd.TRK_YMD = CDate(PI_dr("Bd_TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        WP_Bd.MNT_YMD = CDate(PI_dr("Bd_MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        WP_Bd.CHG_YMD = CDate(PI_dr("Bd_CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        WP_Bd.INPMAN = CStr(PI_dr("Bd_INPMAN")).Trim
        WP_Bd.CNTER = CInt(PI_dr("Bd_CNTER"))

        ' The lot counts come from the subqueries in MakeSqlRead. They are read-only here; none of
        ' the write methods store them.
        WP_Bd.LotUriCnt = CInt(PI_dr("LotUriCnt"))
        WP_Bd.LotNskCnt = CInt(PI_dr("LotNskCnt"))
        WP_Bd.LotPrdCnt = CInt(PI_dr("LotPrdCnt"))

        WP_Bd.LOT_IN_YMD = CStr(PI_dr("LOT_IN_YMD"))

        WP_Bd.DENKU_RM = CStr(PI_dr("Bd_DENKU_RM")).Trim
        WP_Bd.HIN_SYU_RM = CStr(PI_dr("HIN_SYU_RM")).Trim
        ' Integer master values are cast to their FKDef enums without range checks, so any stored
        ' number becomes an enum value even when no named member matches it.
        WP_Bd.HIN_SYU_BNR = CType(CInt(PI_dr("HIN_SYU_BNR")), FKDef.genmHinSyuBnr)

        '商品マスタの値をセット
        WP_Bd.Hin_JIGYOU_CD = CStr(PI_dr("Hin_JIGYOU_CD")).Trim
        WP_Bd.Hin_LOT_FL = CType(CInt(PI_dr("Hin_LOT_FL")), FKDef.genmLotFl)
        WP_Bd.Hin_HGEN_TNK_NUKI = CDec(PI_dr("Hin_HGEN_TNK_NUKI"))
        WP_Bd.Hin_ZAIKO_TNK_NUKI = CDec(PI_dr("Hin_ZAIKO_TNK_NUKI"))
        WP_Bd.Hin_ZAIKO_JUR_TNK_NUKI = CDec(PI_dr("Hin_ZAIKO_JUR_TNK_NUKI"))
        WP_Bd.Hin_TANI_JUR = CDec(PI_dr("Hin_TANI_JUR"))
        WP_Bd.Hin_JUR_TANI_NM = CStr(PI_dr("Hin_JUR_TANI_NM")).Trim
        WP_Bd.Hin_HIRI_SUR = CDec(PI_dr("Hin_HIRI_SUR"))
        WP_Bd.Hin_ZAIKO_YOUHI = CType(CInt(PI_dr("Hin_ZAIKO_YOUHI")), FKDef.genmZaikoYouhi)
        WP_Bd.Hin_GENKA_HOU = CType(CInt(PI_dr("Hin_GENKA_HOU")), FKDef.genmGenkaHou)
        WP_Bd.Hin_TANA_HOU = CType(CInt(PI_dr("Hin_TANA_HOU")), FKDef.genmTanaHou)
        WP_Bd.Hin_KNG_HSU_FL = CType(CInt(PI_dr("Hin_KNG_HSU_FL")), FKDef.genmKngHsuFl)

        If PO_Struct.Max_MEI_SEQ < WP_Bd.MEI_SEQ Then
            PO_Struct.Max_MEI_SEQ = WP_Bd.MEI_SEQ
        End If

        PO_Struct.Bd.Add(WP_Bd)


    End Sub

    ''' <summary>
    ''' 引数で渡された入出庫情報の更新区分に従って追加・更新・削除する
    ''' </summary>
    ''' <param name="PI_HdList">[I/O] 入出庫データを設定したListデータ(キーのデータNoは振り直される)</param>
    ''' <param name="PI_MntYmd">[ I ] 処理開始時点の日時(文字列)</param>
    ''' <param name="PI_CanCommit">[ I ] Commit/RollBack可否フラグ</param>
    ''' <param name="PO_ErrMsg">[  O] エラーなどが発生した場合に内容を返す文字列</param>
    ''' <param name="PO_SaiWrnMsg">[  O] 伝区番号採番時に採番の上限に達する場合の警告メッセージを返す文字列</param>
    ''' <returns>0：成功  -150：対象が存在しない  -100：対象がロック中  -255：失敗</returns>
    ''' <remarks></remarks>
    Public Function WriteFromList(ByRef PI_HdList As List(Of MovementHeader),
                                  ByVal PI_MntYmd As String,
                                  ByVal PI_CanCommit As Boolean,
                                  ByRef PO_ErrMsg As String,
                                  ByRef PO_SaiWrnMsg As String) As Integer

        Const WC_METHOD_NAME As String = "WriteFromList"

        Dim WP_Ret As Integer
        Dim WP_RollBack As Boolean = False

        ' The result starts as -255. Only the end of the loop, or a -150 or -100 passed up from a
        ' slip, changes it.
        WriteFromList = -255

        Try
            PO_ErrMsg = ""

            ' A Nothing or empty list is treated as success without opening a transaction or
            ' touching the database.
            If PI_HdList Is Nothing Then
                WriteFromList = 0
                Exit Function
            End If

            If PI_HdList.Count = 0 Then
                WriteFromList = 0
                Exit Function
            End If

            ' With PI_CanCommit True, this method owns one transaction for the whole list. The
            ' per-slip calls below always get False, so none of them begins, commits or rolls back
            ' on its own, and one failing slip undoes all the slips written before it.
            If PI_CanCommit = True Then
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                WP_RollBack = True
            End If

            ' Slips are processed in list order and dispatched on their KousinSiji. Skip, or any
            ' value not listed, does nothing for that slip.
            For iHeader As Integer = 0 To PI_HdList.Count - 1
                Select Case PI_HdList(iHeader).KousinSiji
                    Case UpdateAction.Add
                        '入出庫情報を追加する（入出庫ヘッダーは必ず1レコード登録）
                        WP_Ret = Me.InsertOneDenpyo(PI_HdList(iHeader), PI_MntYmd, False, PO_ErrMsg, "", PO_SaiWrnMsg)
                        ' The literal "" for PO_DenNoMsg discards the slip-number message.
                        ' PI_HdList(iHeader) is an indexer passed ByRef, and Visual Basic copies
                        ' the value back through the indexer after the call. The DATA_NO, DEN_NO
                        ' and LOT_RENBAN numbers assigned during the insert therefore reach the
                        ' list. Any non-zero result ends the method with -255.
                        If WP_Ret <> 0 Then
                            Exit Function
                        End If

                    Case UpdateAction.Update
                        WP_Ret = Me.UpdateOneDenpyo(PI_HdList(iHeader), PI_MntYmd, False, PO_ErrMsg)
                        ' -150 (slip no longer stored) and -100 (slip changed since it was read)
                        ' are passed through unchanged, so the caller can tell a concurrency
                        ' conflict apart from a plain failure, which stays -255.
                        If WP_Ret = -150 OrElse WP_Ret = -100 Then
                            '更新対象の入出庫情報が削除されていたorすでに他のプロセスがロックしていた場合
                            WriteFromList = WP_Ret
                            Exit Function
                        ElseIf WP_Ret = 0 Then
                            '更新成功の場合、何もしない
                        Else
                            Exit Function
                        End If

                    Case UpdateAction.Del
                        '削除対象の入出庫情報を削除する
                        WP_Ret = Me.DeleteOneDenpyo(PI_HdList(iHeader), PI_MntYmd, False, PO_ErrMsg)
                        ' Delete uses the same conflict codes as Update, because both start with
                        ' Lock_D41_NYUSYU_HD against the slip's CNTER.
                        If WP_Ret = -150 OrElse WP_Ret = -100 Then
                            '削除対象の入出庫情報が削除されていたorすでに他のプロセスがロックしていた場合
                            WriteFromList = WP_Ret
                            Exit Function
                        ElseIf WP_Ret = 0 Then
                            '削除成功の場合、何もしない
                        Else
                            Exit Function
                        End If
                    Case Else
                        '処理無し
                End Select


            Next

            ' The commit happens only after every slip succeeded. Clearing WP_RollBack stops the
            ' Finally block from undoing the committed work.
            If PI_CanCommit = True Then
                m_Com01.Commit()
                WP_RollBack = False
            End If

            WriteFromList = 0


        Catch ex As Exception

            Dim WP_Trace As New System.Diagnostics.StackTrace()
            Dim WP_Method As System.Diagnostics.StackFrame = WP_Trace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                              WP_Method.GetMethod().ReflectedType.ToString() & vbCrLf &
                              WP_Method.GetMethod.Name

        Finally

            ' WP_RollBack is still True only when the method left after BeginTrans without
            ' reaching Commit, whether by Exit Function or by exception. Everything written for
            ' the list is then rolled back.
            If PI_CanCommit = True Then
                If WP_RollBack = True Then
                    m_Com01.RollBack()
                    WP_RollBack = False
                End If
            End If

        End Try

    End Function

    ''' <summary>
    ''' 引数で渡された入出庫情報を生成する(入出庫ヘッダーのデータNoは本メソッド内で採番する)
    ''' </summary>
    ''' <param name="PI_HdStruct">[I/O] 入出庫ヘッダー情報を設定した構造体データ</param>
    ''' <param name="PI_MntYmd">[ I ] 処理開始時点の日時(文字列)</param>
    ''' <param name="PI_CanCommit">[ I ] Commit/RollBack可否フラグ</param>
    ''' <param name="PO_ErrMsg">[  O] エラーなどが発生した場合に内容を返す文字列</param>
    ''' <param name="PO_DenNoMsg">[  O] 正常終了した場合に採番した伝票番号を返す文字列</param>
    ''' <param name="PO_SaiWrnMsg">[  O] 採番時に採番の上限に達する場合の警告メッセージを返す文字列</param>
    ''' <returns>0：成功  -255：失敗</returns>
    ''' <remarks></remarks>
    Public Function InsertOneDenpyo(ByRef PI_HdStruct As MovementHeader,
                                    ByVal PI_MntYmd As String,
                                    ByVal PI_CanCommit As Boolean,
                                    ByRef PO_ErrMsg As String,
                                    ByRef PO_DenNoMsg As String,
                                    ByRef PO_SaiWrnMsg As String) As Integer
        Const WC_METHOD_NAME As String = "InsertOneDenpyo"

        Dim WP_Ret As Integer
        Dim WP_RollBack As Boolean = False

        ' Receives the numbering results: method, DATA_NO, DEN_NO and the MIN_NO and MAX_NO range
        ' used by the limit warning at the end.
        Dim WP_Saiban As FK01.typSaiban

        Dim WP_BdStruct As New MovementLine

        InsertOneDenpyo = -255

        Try

            PO_ErrMsg = ""
            PO_DenNoMsg = ""
            PO_SaiWrnMsg = ""

            ' Lines are checked before any transaction or numbering, so a bad line costs no
            ' number. Only Add lines are checked. JDATA_NO and JYU_NO must be both set or both
            ' empty, and when both are empty JMEI_SEQ must be 0. JDATA_NO 12 with a blank JYU_NO
            ' fails; JDATA_NO 0, a blank JYU_NO and JMEI_SEQ 3 also fails.
            For iMeisai As Integer = 0 To PI_HdStruct.Bd.Count - 1

                WP_BdStruct = CType(PI_HdStruct.Bd(iMeisai), MovementLine)

                Select Case WP_BdStruct.KousinSiji
                    Case UpdateAction.Add

                        Dim WP_Jyu_Err As Boolean = False
                        ' The empty Then branch is the accepted case where both are set. JYU_NO is
                        ' trimmed before the test, so all-blank counts as empty.
                        If WP_BdStruct.JDATA_NO <> 0 And WP_BdStruct.JYU_NO.Trim <> "" Then
                        ElseIf WP_BdStruct.JDATA_NO = 0 And WP_BdStruct.JYU_NO.Trim = "" Then
                            If WP_BdStruct.JMEI_SEQ <> 0 Then
                                WP_Jyu_Err = True
                            End If
                        Else
                            WP_Jyu_Err = True
                        End If

                        ' The message names the line index and all three values, so the caller can
                        ' find the offending line in Bd.
                        If WP_Jyu_Err = True Then
                            PO_ErrMsg = "入出庫ボディ更新用構造体の設定に矛盾があります。" & vbCrLf &
                                        "（PI_HdStruct.Bd(" & iMeisai & ").JDATA_NO = " & WP_BdStruct.JDATA_NO & "、" &
                                        "PI_HdStruct.Bd(" & iMeisai & ").JYU_NO = '" & WP_BdStruct.JYU_NO & "'" & vbCrLf &
                                        "　PI_HdStruct.Bd(" & iMeisai & ").JMEI_SEQ = " & WP_BdStruct.JMEI_SEQ & "）" & vbCrLf &
                                        vbCrLf & "<" & C_CLASS_NAME & "." & WC_METHOD_NAME & "関数>"
                            Exit Function
                        End If

                    Case Else
                        '処理無し
                End Select

                WP_BdStruct = New MovementLine

            Next

            ' The transaction opens only after validation passes. With PI_CanCommit False, the
            ' caller's transaction, such as WriteFromList's, covers everything below.
            If PI_CanCommit = True Then
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                WP_RollBack = True
            End If

            'データNoの採番
            If FK01.FK01_GetSaiban(True,
                                   "7",
                                   PI_HdStruct.DEN_YMD,
                                   WP_Saiban.SAIBANHOU,
                                   WP_Saiban.DATA_NO,
                                   WP_Saiban.DEN_NO,
                                   PO_ErrMsg,
                                   WP_Saiban.MIN_NO,
                                   WP_Saiban.MAX_NO) <> 0 Then
                Exit Function
            End If
            ' FK01_GetSaiban, called with "7" and the slip date, supplies the new numbers; a
            ' non-zero result exits with -255 and its message. DATA_NO is written into the
            ' caller's header because PI_HdStruct is ByRef. It is assigned before any insert
            ' because every row written below is keyed by it.
            PI_HdStruct.DATA_NO = WP_Saiban.DATA_NO


            ' When the numbering method is Nyuryoku, the caller's DEN_NO is kept. For any other
            ' method, the numbered DEN_NO replaces it.
            If WP_Saiban.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then
                PI_HdStruct.DEN_NO = WP_Saiban.DEN_NO
            End If

            '入出庫ヘッダーの追加
            WP_Ret = Insert_D41_NYUSYU_HD(PI_HdStruct, PI_MntYmd, PO_DenNoMsg, PO_ErrMsg)
            ' The header goes in before the lines. Its TOTAL_KIN and LINE_CNT are computed from
            ' the in-memory lines, not from what is actually inserted below.
            If WP_Ret <> 0 Then
                Exit Function
            End If

            ' Only Add lines are inserted, in list order. Every line, inserted or not, is written
            ' back to Bd, so a LOT_RENBAN numbered here reaches the caller.
            For iMeisai As Integer = 0 To PI_HdStruct.Bd.Count - 1

                WP_BdStruct = CType(PI_HdStruct.Bd(iMeisai), MovementLine)

                Select Case WP_BdStruct.KousinSiji
                    Case UpdateAction.Add
                        ' A line with a lot number but LOT_RENBAN 0 gets a new number from
                        ' FK01_GetSaiban_Oya with "B". The number is written straight into the
                        ' working line through ByRef. Lines without a lot number keep LOT_RENBAN
                        ' as given.
                        If WP_BdStruct.LOT_NO.Trim <> "" Then
                            If WP_BdStruct.LOT_RENBAN = 0 Then
                                WP_Ret = FK01.FK01_GetSaiban_Oya(True, "B",
                                                                 CType(0, FKDef.genmSaibanHou), WP_BdStruct.LOT_RENBAN, PO_ErrMsg, 0, 0)
                                If WP_Ret <> 0 Then
                                    Exit Function
                                End If
                            End If
                        End If

                        '入出庫ボディの追加
                        WP_Ret = Insert_D42_NYUSYU_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO,
                                                      WP_BdStruct, PI_MntYmd, PO_ErrMsg)
                        If WP_Ret <> 0 Then
                            Exit Function
                        End If


                    Case Else
                        '処理無し
                End Select

                ' MovementLine is a Structure, so the changed copy must be stored back into the
                ' list; otherwise a LOT_RENBAN numbered above would be lost.
                PI_HdStruct.Bd(iMeisai) = WP_BdStruct

            Next


            ' Warehouse totals are built by INSERT...SELECT from the rows just stored, so this
            ' step must follow the header and line inserts. DENKU_CD chooses which warehouses,
            ' dates and signs are written. A code other than 710 to 714 writes no totals.
            Select Case Trim(PI_HdStruct.DENKU_CD)
                Case "711"       '入庫伝区コード(711)の場合
                    ' 711 writes one set of totals at NYUSOUKO_CD, dated IN_YMD, with the 711
                    ' signs.
                    WP_Ret = Insert_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO,
                        PI_HdStruct.NYUSOUKO_CD, PI_HdStruct.IN_YMD, "711",
                        m_NyuukoFugo.QuantitySign, m_NyuukoFugo.StockSign, PI_MntYmd, PO_ErrMsg)
                    If WP_Ret <> 0 Then
                        Exit Function
                    End If
                    Exit Select
                ' 712 writes one set at SYUSOUKO_CD, dated OUT_YMD, with the 712 signs.
                Case "712"       '出庫伝区コード(712)の場合
                    WP_Ret = Insert_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO,
                        PI_HdStruct.SYUSOUKO_CD, PI_HdStruct.OUT_YMD, "712",
                        m_SyukkoFugo.QuantitySign, m_SyukkoFugo.StockSign, PI_MntYmd, PO_ErrMsg)
                    If WP_Ret <> 0 Then
                        Exit Function
                    End If

                ' 710 writes an outbound set at SYUSOUKO_CD dated OUT_YMD under 712, then an
                ' inbound set at NYUSOUKO_CD dated IN_YMD under 711. The outbound quantity sign is
                ' the 711 sign times the 712 sign squared; with signs read as 1 and -1 that is 1 ×
                ' -1 × -1 = 1. The stock sign is the 712 one.
                Case "710"       '伝区コード(710)の場合
                    WP_Ret = Insert_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO,
                        PI_HdStruct.SYUSOUKO_CD, PI_HdStruct.OUT_YMD, "712",
                        m_NyuukoFugo.QuantitySign * m_SyukkoFugo.QuantitySign * m_SyukkoFugo.QuantitySign, m_SyukkoFugo.StockSign, PI_MntYmd, PO_ErrMsg)
                    If WP_Ret <> 0 Then
                        Exit Function
                    End If

                    WP_Ret = Insert_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO,
                        PI_HdStruct.NYUSOUKO_CD, PI_HdStruct.IN_YMD, "711",
                        m_NyuukoFugo.QuantitySign, m_NyuukoFugo.StockSign, PI_MntYmd, PO_ErrMsg)
                    If WP_Ret <> 0 Then
                        Exit Function
                    End If
                    ' A blank IDOSOUKO_CD ends the 710 case after the first pair. Otherwise
                    ' IDOSOUKO_CD gets a 711 set dated OUT_YMD and a 712 set dated IN_YMD, with
                    ' the same signs as the first pair.
                    If PI_HdStruct.IDOSOUKO_CD.Trim = "" Then
                        Exit Select
                    End If
                    WP_Ret = Insert_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO,
                        PI_HdStruct.IDOSOUKO_CD, PI_HdStruct.OUT_YMD, "711",
                        m_NyuukoFugo.QuantitySign, m_NyuukoFugo.StockSign, PI_MntYmd, PO_ErrMsg)
                    If WP_Ret <> 0 Then
                        Exit Function
                    End If
                    WP_Ret = Insert_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO,
                        PI_HdStruct.IDOSOUKO_CD, PI_HdStruct.IN_YMD, "712",
                        m_NyuukoFugo.QuantitySign * m_SyukkoFugo.QuantitySign * m_SyukkoFugo.QuantitySign, m_SyukkoFugo.StockSign, PI_MntYmd, PO_ErrMsg)
                    If WP_Ret <> 0 Then
                        Exit Function
                    End If

                ' 713 writes one set at SYUSOUKO_CD, dated OUT_YMD, with the signs read for 713.
                Case "713"       '棚卸伝区コード(713)の場合
                    WP_Ret = Insert_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO,
                                                  PI_HdStruct.SYUSOUKO_CD, PI_HdStruct.OUT_YMD, "713",
                        m_TanaFugo.QuantitySign, m_TanaFugo.StockSign, PI_MntYmd, PO_ErrMsg)
                    If WP_Ret <> 0 Then
                        Exit Function
                    End If
                    Exit Select

                ' 714 passes an empty warehouse and zero signs. Insert_R31_SOUKO_HIN then takes
                ' the warehouse, code and signs from each line and that line's C06_DENKU row. The
                ' first call covers lines coded 711, dated IN_YMD; the second covers lines coded
                ' 712, dated OUT_YMD.
                Case "714"       '転送伝区コード(714)の場合
                    WP_Ret = Insert_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO,
                        "", PI_HdStruct.IN_YMD, "714",
                        0, 0, PI_MntYmd, PO_ErrMsg, "711")
                    If WP_Ret <> 0 Then
                        Exit Function
                    End If

                    WP_Ret = Insert_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO,
                        "", PI_HdStruct.OUT_YMD, "714",
                        0, 0, PI_MntYmd, PO_ErrMsg, "712")
                    If WP_Ret <> 0 Then
                        Exit Function
                    End If
                Case Else
                    '処理なし
            End Select

            ' Lot rows are built from stored 711 lines with a non-zero LOT_RENBAN, so this step
            ' must also follow the line inserts, including the lot numbers assigned above.
            WP_Ret = Insert_R33_LOT(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If WP_Ret <> 0 Then
                Exit Function
            End If


            '履歴データの作成
            If FK01.gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then

                ' History copies the stored header and every stored line, tagged Insert. It runs
                ' last so the copy matches what was written. It is skipped unless
                ' FK01.gunyRIREKI_KBN is Yes.
                WP_Ret = Insert_DR41_NYUSYU_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Insert, PI_MntYmd, PO_ErrMsg)
                If WP_Ret <> 0 Then
                    Exit Function
                End If

                WP_Ret = Insert_DR42_NYUSYU_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Insert, PI_MntYmd, PO_ErrMsg)
                If WP_Ret <> 0 Then
                    Exit Function
                End If
            End If

            ' The commit runs only when this call opened the transaction. Otherwise the caller
            ' decides whether the whole slip stays.
            If PI_CanCommit = True Then
                m_Com01.Commit()
                WP_RollBack = False
            End If

            ' The limit warning is built only after the write succeeded. With MAX_NO 1,000,000 and
            ' DATA_NO 960,001, 39,999 numbers are left, which is under 50000, so PO_SaiWrnMsg
            ' reports 39,999 in #,##0 format. MAX_NO 0 skips the check.
            If WP_Saiban.MAX_NO <> 0 Then
                'MAX_NO(採番の上限)が0以外の時は採番できる上限が存在する
                If WP_Saiban.MAX_NO - WP_Saiban.DATA_NO < 50000 Then
                    PO_SaiWrnMsg = "*** 警告 ***" & vbCrLf & vbCrLf &
                                   "伝票分類＝入出庫のデータNoが、" & vbCrLf &
                                   "あと " & Format(WP_Saiban.MAX_NO - WP_Saiban.DATA_NO, "#,##0") & " 件で採番範囲の上限に達します。" & vbCrLf &
                                   vbCrLf & "システム担当者に連絡して下さい。"
                End If
            End If

            InsertOneDenpyo = 0

        Catch ex As Exception

            Dim WP_Trace As New System.Diagnostics.StackTrace()
            Dim WP_Method As System.Diagnostics.StackFrame = WP_Trace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                              WP_Method.GetMethod().ReflectedType.ToString() & vbCrLf &
                              WP_Method.GetMethod.Name

        Finally
            ' On rollback PO_DenNoMsg is cleared, so the caller is not shown a slip number for a
            ' slip that was not kept. DATA_NO and DEN_NO in PI_HdStruct keep the numbered values.
            If PI_CanCommit = True Then
                If WP_RollBack = True Then
                    m_Com01.RollBack()
                    WP_RollBack = False
                    PO_DenNoMsg = ""
                End If
            End If
        End Try

    End Function

    ''' <summary>
    ''' 引数で渡された入出庫情報を更新する
    ''' </summary>
    ''' <param name="PI_HdStruct">[I/O] 更新する入出庫情報を設定した構造体データ</param>
    ''' <param name="PI_MntYmd">[ I ] 処理開始時点の日時(文字列)</param>
    ''' <param name="PI_CanCommit">[ I ] Commit/RollBack可否フラグ</param>
    ''' <param name="PO_ErrMsg">[  O] エラーなどが発生した場合に内容を返す文字列</param>
    ''' <param name="PI_RirekiKousinFl">[ I ] OPTIONAL:履歴更新フラグ(default : TRUE)</param>
    ''' <returns>0：成功 -150：更新対象の入出庫情報が存在しない　-100：更新対象の入出庫情報がロック中　-255：失敗</returns>
    ''' <remarks></remarks>
    Public Function UpdateOneDenpyo(ByRef PI_HdStruct As MovementHeader,
                                    ByVal PI_MntYmd As String,
                                    ByVal PI_CanCommit As Boolean,
                                    ByRef PO_ErrMsg As String,
                                    Optional ByVal PI_RirekiKousinFl As Boolean = True) As Integer

        Const WC_METHOD_NAME As String = "UpdateOneDenpyo"

        Dim WP_Ret As Integer
        Dim WP_RollBack As Boolean = False

        Dim WP_BdStruct As New MovementLine

        UpdateOneDenpyo = -255

        Try
            PO_ErrMsg = ""

            ' The same order-link check as in InsertOneDenpyo runs for Add and Update lines. Del
            ' lines are not checked because they are only removed.
            For iMeisai As Integer = 0 To PI_HdStruct.Bd.Count - 1
                WP_BdStruct = CType(PI_HdStruct.Bd(iMeisai), MovementLine)
                Select Case WP_BdStruct.KousinSiji
                    Case UpdateAction.Add, UpdateAction.Update
                        Dim WP_Jyu_Err As Boolean = False
                        If WP_BdStruct.JDATA_NO <> 0 And WP_BdStruct.JYU_NO.Trim <> "" Then
                        ElseIf WP_BdStruct.JDATA_NO = 0 And WP_BdStruct.JYU_NO.Trim = "" Then
                            If WP_BdStruct.JMEI_SEQ <> 0 Then
                                WP_Jyu_Err = True
                            End If
                        Else
                            WP_Jyu_Err = True
                        End If

                        If WP_Jyu_Err = True Then
                            PO_ErrMsg = "入出庫ボディ更新用構造体の設定に矛盾があります。" & vbCrLf &
                                        "（PI_HdStruct.Bd(" & iMeisai & ").JDATA_NO = " & WP_BdStruct.JDATA_NO & "、" &
                                        "PI_HdStruct.Bd(" & iMeisai & ").JYU_NO = '" & WP_BdStruct.JYU_NO & "'" & vbCrLf &
                                        "　PI_HdStruct.Bd(" & iMeisai & ").JMEI_SEQ = " & WP_BdStruct.JMEI_SEQ & "）" & vbCrLf &
                                        vbCrLf & "<" & C_CLASS_NAME & "." & WC_METHOD_NAME & "関数>"
                            Exit Function
                        End If

                    Case Else
                        '処理無し
                End Select

                WP_BdStruct = New MovementLine

            Next

            ' The transaction opens only after validation, so a rejected line leaves nothing
            ' locked.
            If PI_CanCommit = True Then
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                WP_RollBack = True
            End If

            ' The header row is locked before anything is written, and PI_HdStruct.CNTER, as read
            ' by SetToStructHd, is compared with the stored counter. Read as 3 but stored as 4
            ' returns -100. A CNTER of -1, as left by Initialize, skips the comparison.
            WP_Ret = Lock_D41_NYUSYU_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            ' Conflict codes pass straight up so WriteFromList and other callers can report them.
            ' Any other failure stays -255.
            If WP_Ret = -150 OrElse WP_Ret = -100 Then
                '更新対象入出庫情報が削除されていたorすでに他のプロセスがロックしていた場合
                UpdateOneDenpyo = WP_Ret
                Exit Function
            ElseIf WP_Ret = 0 Then
                '成功した場合、処理を継続
            Else
                Exit Function
            End If

            '入出庫情報ヘッダーの更新
            WP_Ret = Update_D41_NYUSYU_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            ' The header update raises the stored CNTER by one, so any other copy read earlier
            ' will fail the lock check. TOTAL_KIN and LINE_CNT are recomputed from the in-memory
            ' lines, leaving out those with DelChk True.
            If WP_Ret <> 0 Then
                Exit Function
            End If

            '倉庫商品累計の更新
            WP_Ret = Delete_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            ' All warehouse-total and lot rows for the slip are dropped before the lines change
            ' and rebuilt afterwards from the stored lines. They therefore match the final lines
            ' whatever was added, changed or removed.
            If WP_Ret <> 0 Then
                Exit Function
            End If

            WP_Ret = Delete_R33_LOT(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If WP_Ret <> 0 Then
                Exit Function
            End If

            ' Lines are applied in list order according to each one's KousinSiji; Skip lines are
            ' left untouched in the database.
            For iMeisai As Integer = 0 To PI_HdStruct.Bd.Count - 1

                WP_BdStruct = CType(PI_HdStruct.Bd(iMeisai), MovementLine)

                Select Case WP_BdStruct.KousinSiji
                    Case UpdateAction.Add
                        If WP_BdStruct.LOT_NO.Trim <> "" Then
                            If WP_BdStruct.LOT_RENBAN = 0 Then
                                WP_Ret = FK01.FK01_GetSaiban_Oya(True, "B",
                                                                 CType(0, FKDef.genmSaibanHou), WP_BdStruct.LOT_RENBAN, PO_ErrMsg, 0, 0)
                                If WP_Ret <> 0 Then
                                    Exit Function
                                End If
                            End If
                        End If

                        '入出庫ボディの追加
                        WP_Ret = Insert_D42_NYUSYU_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO,
                                                      WP_BdStruct, PI_MntYmd, PO_ErrMsg)
                        If WP_Ret <> 0 Then
                            Exit Function
                        End If

                    ' Updated lines may also receive a new LOT_RENBAN when a lot number was
                    ' entered on a line that had none. The row is then rewritten by DATA_NO and
                    ' MEI_SEQ.
                    Case UpdateAction.Update
                        If WP_BdStruct.LOT_NO.Trim <> "" Then
                            If WP_BdStruct.LOT_RENBAN = 0 Then
                                WP_Ret = FK01.FK01_GetSaiban_Oya(True, "B",
                                                                 CType(0, FKDef.genmSaibanHou), WP_BdStruct.LOT_RENBAN, PO_ErrMsg, 0, 0)
                                If WP_Ret <> 0 Then
                                    Exit Function
                                End If
                            End If
                        End If

                        WP_Ret = Update_D42_NYUSYU_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO,
                            WP_BdStruct, PI_MntYmd, PO_ErrMsg)
                        If WP_Ret <> 0 Then
                            Exit Function
                        End If

                    ' Del removes one stored line by its MEI_SEQ. A MEI_SEQ of -1 here would
                    ' remove every line of the slip, so the value must be the stored one.
                    Case UpdateAction.Del
                        WP_Ret = Delete_D42_NYUSYU_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg,
                            WP_BdStruct.MEI_SEQ)
                        If WP_Ret <> 0 Then
                            Exit Function
                        End If
                    Case Else
                        '処理無し
                End Select

                ' The possibly renumbered line is stored back, because MovementLine is a Structure
                ' and the loop works on a copy.
                PI_HdStruct.Bd(iMeisai) = WP_BdStruct

            Next


            ' Totals are rebuilt with the same cases as in InsertOneDenpyo, from the header's
            ' current DENKU_CD and warehouses, so changing the code or warehouses also moves the
            ' totals.
            Select Case Trim(PI_HdStruct.DENKU_CD)
                Case "711"       '入庫伝区コード(711)の場合
                    WP_Ret = Insert_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO,
                        PI_HdStruct.NYUSOUKO_CD, PI_HdStruct.IN_YMD, "711",
                        m_NyuukoFugo.QuantitySign, m_NyuukoFugo.StockSign, PI_MntYmd, PO_ErrMsg)
                    If WP_Ret <> 0 Then
                        Exit Function
                    End If
                    Exit Select
                Case "712"       '出庫伝区コード(712)の場合
                    WP_Ret = Insert_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO,
                        PI_HdStruct.SYUSOUKO_CD, PI_HdStruct.OUT_YMD, "712",
                        m_SyukkoFugo.QuantitySign, m_SyukkoFugo.StockSign, PI_MntYmd, PO_ErrMsg)
                    If WP_Ret <> 0 Then
                        Exit Function
                    End If

                Case "710"       '伝区コード(710)の場合
                    WP_Ret = Insert_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO,
                        PI_HdStruct.SYUSOUKO_CD, PI_HdStruct.OUT_YMD, "712",
                        m_NyuukoFugo.QuantitySign * m_SyukkoFugo.QuantitySign * m_SyukkoFugo.QuantitySign, m_SyukkoFugo.StockSign, PI_MntYmd, PO_ErrMsg)
                    If WP_Ret <> 0 Then
                        Exit Function
                    End If

                    WP_Ret = Insert_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO,
                        PI_HdStruct.NYUSOUKO_CD, PI_HdStruct.IN_YMD, "711",
                        m_NyuukoFugo.QuantitySign, m_NyuukoFugo.StockSign, PI_MntYmd, PO_ErrMsg)
                    If WP_Ret <> 0 Then
                        Exit Function
                    End If
                    If PI_HdStruct.IDOSOUKO_CD.Trim = "" Then
                        Exit Select
                    End If
                    WP_Ret = Insert_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO,
                        PI_HdStruct.IDOSOUKO_CD, PI_HdStruct.OUT_YMD, "711",
                        m_NyuukoFugo.QuantitySign, m_NyuukoFugo.StockSign, PI_MntYmd, PO_ErrMsg)
                    If WP_Ret <> 0 Then
                        Exit Function
                    End If
                    WP_Ret = Insert_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO,
                        PI_HdStruct.IDOSOUKO_CD, PI_HdStruct.IN_YMD, "712",
                        m_NyuukoFugo.QuantitySign * m_SyukkoFugo.QuantitySign * m_SyukkoFugo.QuantitySign, m_SyukkoFugo.StockSign, PI_MntYmd, PO_ErrMsg)
                    If WP_Ret <> 0 Then
                        Exit Function
                    End If
                    Exit Select
                Case "714"       '転送伝区コード(714)の場合
                    WP_Ret = Insert_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO,
                        "", PI_HdStruct.IN_YMD, "714",
                        0, 0, PI_MntYmd, PO_ErrMsg, "711")
                    If WP_Ret <> 0 Then
                        Exit Function
                    End If

                    WP_Ret = Insert_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO,
                        "", PI_HdStruct.OUT_YMD, "714",
                        0, 0, PI_MntYmd, PO_ErrMsg, "712")
                    If WP_Ret <> 0 Then
                        Exit Function
                    End If
                Case "713"       '棚卸伝区コード(713)の場合
                    WP_Ret = Insert_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO,
                        PI_HdStruct.SYUSOUKO_CD, PI_HdStruct.OUT_YMD, "713",
                        m_TanaFugo.QuantitySign, m_TanaFugo.StockSign, PI_MntYmd, PO_ErrMsg)
                    If WP_Ret <> 0 Then
                        Exit Function
                    End If
                Case Else
                    '処理なし
            End Select

            ' Lot rows are rebuilt from the stored 711 lines after the line changes.
            WP_Ret = Insert_R33_LOT(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If WP_Ret <> 0 Then
                Exit Function
            End If

            ' PI_RirekiKousinFl False lets a caller update without writing history. With True,
            ' history is still written only when FK01.gunyRIREKI_KBN is Yes. It is tagged Update
            ' and copied after the changes.
            If PI_RirekiKousinFl = True Then

                '履歴データの作成
                If FK01.gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then

                    '履歴テーブルへのInsert処理
                    ' ※履歴区分がyesの時だけ
                    WP_Ret = Insert_DR41_NYUSYU_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                    If WP_Ret <> 0 Then
                        Exit Function
                    End If

                    WP_Ret = Insert_DR42_NYUSYU_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                    If WP_Ret <> 0 Then
                        Exit Function
                    End If
                End If

            End If

            ' The commit runs only for a transaction this call opened. Afterwards
            ' PI_HdStruct.CNTER still holds the value from before the update.
            If PI_CanCommit = True Then
                m_Com01.Commit()
                WP_RollBack = False
            End If

            UpdateOneDenpyo = 0


        Catch ex As Exception

            Dim WP_Trace As New System.Diagnostics.StackTrace()
            Dim WP_Method As System.Diagnostics.StackFrame = WP_Trace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                              WP_Method.GetMethod().ReflectedType.ToString() & vbCrLf &
                              WP_Method.GetMethod.Name

        Finally

            If PI_CanCommit = True Then
                If WP_RollBack = True Then
                    m_Com01.RollBack()
                    WP_RollBack = False
                End If
            End If

        End Try

    End Function

    ''' <summary>
    ''' 引数で渡された入出庫情報を削除する
    ''' </summary>
    ''' <param name="PI_HdStruct">[I/O] 削除する入出庫情報を設定した構造体データ</param>
    ''' <param name="PI_MntYmd">[ I ] 処理開始時点の日時(文字列)</param>
    ''' <param name="PI_CanCommit">[ I ] Commit/RollBack可否フラグ</param>
    ''' <param name="PO_ErrMsg">[  O] エラーなどが発生した場合に内容を返す文字列</param>
    ''' <returns>0：成功 -150：削除対象の入出庫情報が存在しない　-100：削除対象の入出庫情報がロック中　-255：失敗</returns>
    ''' <remarks></remarks>
    Public Function DeleteOneDenpyo(ByRef PI_HdStruct As MovementHeader,
                                    ByVal PI_MntYmd As String,
                                    ByVal PI_CanCommit As Boolean,
                                    ByRef PO_ErrMsg As String) As Integer

        Const WC_METHOD_NAME As String = "DeleteOneDenpyo"

        Dim WP_Ret As Integer
        Dim WP_RollBack As Boolean = False

        DeleteOneDenpyo = -255

        Try
            PO_ErrMsg = ""

            ' Deletion needs no line validation, so the transaction opens first.
            If PI_CanCommit = True Then
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                WP_RollBack = True
            End If

            ' The lock and counter check match UpdateOneDenpyo: a slip that was changed or removed
            ' since it was read is not deleted.
            WP_Ret = Lock_D41_NYUSYU_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            If WP_Ret = -150 OrElse WP_Ret = -100 Then
                '削除対象入出庫情報が削除されていたorすでに他のプロセスがロックしていた場合
                DeleteOneDenpyo = WP_Ret
                Exit Function
            ElseIf WP_Ret = 0 Then
                '成功した場合、処理を継続
            Else
                Exit Function
            End If

            ' History is copied before anything is deleted, because the log inserts select from
            ' the live header and lines. Tagged Delete, these rows record the current
            ' FK01.gstrInpMan as INPMAN.
            If FK01.gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then

                '再度入出庫情報ヘッダーの履歴テーブルへのInsert処理
                WP_Ret = Insert_DR41_NYUSYU_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Delete, PI_MntYmd, PO_ErrMsg)
                If WP_Ret <> 0 Then
                    Exit Function
                End If

                '再度入出庫情報ボディの履歴テーブルへのInsert処理
                ' ※履歴区分がyesの時だけ
                WP_Ret = Insert_DR42_NYUSYU_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Delete, PI_MntYmd, PO_ErrMsg)
                If WP_Ret <> 0 Then
                    Exit Function
                End If

            End If


            '入出庫情報ヘッダーの削除
            WP_Ret = Delete_D41_NYUSYU_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            ' Header, lines, totals and lot rows are removed in that order inside the same
            ' transaction. A failure at any step leaves all of them in place once the rollback
            ' runs.
            If WP_Ret <> 0 Then
                Exit Function
            End If

            '入出庫情報ボディの削除
            WP_Ret = Delete_D42_NYUSYU_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            ' No MEI_SEQ is passed, so the default -1 removes every line of the slip.
            If WP_Ret <> 0 Then
                Exit Function
            End If

            '倉庫商品累計の削除
            WP_Ret = Delete_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            ' Removing the derived rows takes this slip out of the warehouse totals and the lot
            ' rows.
            If WP_Ret <> 0 Then
                Exit Function
            End If
            WP_Ret = Delete_R33_LOT(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If WP_Ret <> 0 Then
                Exit Function
            End If

            If PI_CanCommit = True Then
                m_Com01.Commit()
                WP_RollBack = False
            End If

            DeleteOneDenpyo = 0

        Catch ex As Exception

            Dim WP_Trace As New System.Diagnostics.StackTrace()
            Dim WP_Method As System.Diagnostics.StackFrame = WP_Trace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                              WP_Method.GetMethod().ReflectedType.ToString() & vbCrLf &
                              WP_Method.GetMethod.Name

        Finally

            If PI_CanCommit = True Then
                If WP_RollBack = True Then
                    m_Com01.RollBack()
                    WP_RollBack = False
                End If
            End If

        End Try

    End Function

    ''' <summary>
    ''' 引数で渡された入出庫データヘッダーをDBからロックする
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[ I ] ロックする入出庫データヘッダーの会社コード</param>
    ''' <param name="PI_DataNo">[ I ] ロックするデータのデータNo(大元キー)</param>
    ''' <param name="PO_ErrMsg">[  O] エラーなどが発生した場合に内容を返す文字列</param>
    ''' <param name="PI_OldCnter">[ I ] OPTIONAL:更新されていないことをチェックする場合、更新前のCNTER(default:-1)</param>
    ''' <returns>0：成功  -150：対象データなし  -100：他で更新済み  -255：失敗</returns>
    ''' <remarks></remarks>
    Public Function Lock_D41_NYUSYU_HD(ByVal PI_KaisyaCd As String,
                                      ByVal PI_DataNo As Integer,
                                      ByRef PO_ErrMsg As String,
                                      Optional ByVal PI_OldCnter As Integer = -1) As Integer

        Const WC_METHOD_NAME As String = "Lock_D41_NYUSYU_HD"

        Dim WP_RetCom01 As Com01Def.Com01Err
        Dim WP_Sql As String
        Dim WP_Ds As DataSet = Nothing

        Lock_D41_NYUSYU_HD = -255

        Try

            PO_ErrMsg = ""

            WP_Sql = ""
            ' UPDLOCK holds an update lock on the header row until the current transaction ends,
            ' so it only guards the write that follows when called inside a transaction. Without
            ' one, the lock ends with the statement.
            WP_Sql &= "SELECT CNTER FROM D41_NYUSYU_HD WITH (UPDLOCK) "
            WP_Sql &= "WHERE "
            WP_Sql &= " DATA_NO = " & PI_DataNo & " AND "
            WP_Sql &= " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            WP_Ds = New DataSet

            'すでにロックしているならばエラーとして返される(ただし、タイムアウトが短い場合に発生しない場合がある)
            WP_RetCom01 = m_Com01.ExecuteAdapter(WP_Sql, WP_Ds, "")
            ' A lock error returns -255 with a busy message. Inv returns -150, meaning the row is
            ' gone. Any other failure returns -255.
            If WP_RetCom01 <> Com01Def.Com01Err.Ok Then
                If WP_RetCom01 = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" & vbCrLf & "(入出庫データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Function
                ElseIf WP_RetCom01 = Com01Def.Com01Err.Inv Then
                    Lock_D41_NYUSYU_HD = -150
                    PO_ErrMsg = "対象の入出庫データは他端末もしくは自端末により削除されています。" & vbCrLf &
                                "(入出庫データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Function
                Else
                    PO_ErrMsg = "対象の入出庫データのロックに失敗しました。" & vbCrLf & "(入出庫データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Function
                End If
            End If

            ' -1 skips the counter check. Otherwise a stored CNTER different from PI_OldCnter
            ' means the row changed since it was read, and the method returns -100 with the row
            ' still locked.
            If PI_OldCnter <> -1 Then
                If CType(WP_Ds.Tables(0).Rows(0)("CNTER"), Integer) <> PI_OldCnter Then
                    Lock_D41_NYUSYU_HD = -100
                    PO_ErrMsg = "対象の入出庫データに対して他端末もしくは自端末から更新処理が行われています。" & vbCrLf &
                                "(入出庫データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Function
                End If
            End If


            Lock_D41_NYUSYU_HD = 0

        Catch ex As Exception

            Dim WP_Trace As New System.Diagnostics.StackTrace()
            Dim WP_Method As System.Diagnostics.StackFrame = WP_Trace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & WP_Method.GetMethod().ReflectedType.ToString() & vbCrLf & WP_Method.GetMethod.Name

        Finally

            Try
                If WP_Ds IsNot Nothing Then
                    WP_Ds.Dispose()
                    WP_Ds = Nothing
                End If
            Catch ex As Exception
                'Nothing
            End Try

        End Try

    End Function

    ''' <summary>
    ''' 入出庫データヘッダーを追加する
    ''' </summary>
    ''' <param name="PI_HdStruct">[I/O] 追加する入出庫データヘッダーの情報を設定している構造体</param>
    ''' <param name="PI_MntYmd">[ I ] 処理開始時点の日時(文字列)</param>
    ''' <param name="PO_DenNoMsg">[  O] 正常終了した場合に伝票番号を返す文字列</param>
    ''' <param name="PO_ErrMsg">[  O] エラーなどが発生した場合に内容を返す文字列</param>
    ''' <returns>0：成功  -255：失敗</returns>
    ''' <remarks></remarks>
    Public Function Insert_D41_NYUSYU_HD(ByRef PI_HdStruct As MovementHeader,
                                         ByVal PI_MntYmd As String,
                                         ByRef PO_DenNoMsg As String,
                                         ByRef PO_ErrMsg As String) As Integer

        Const WC_METHOD_NAME As String = "Insert_D41_NYUSYU_HD"

        Dim WP_RetCom01 As Com01Def.Com01Err
        Dim WP_SB As New System.Text.StringBuilder

        Insert_D41_NYUSYU_HD = -255

        Try
            PO_ErrMsg = ""
            PO_DenNoMsg = ""

            WP_SB.Length = 0
            WP_SB.AppendLine("INSERT INTO D41_NYUSYU_HD (")
            WP_SB.AppendLine(" KAISYA_CD, ")
            WP_SB.AppendLine(" DATA_NO, ")
            WP_SB.AppendLine(" SETL_YMD, ")
            WP_SB.AppendLine(" MON_SIMYMD, ")
            WP_SB.AppendLine(" DEN_YMD, ")
            WP_SB.AppendLine(" OUT_YMD, ")
            WP_SB.AppendLine(" IN_YMD, ")
            WP_SB.AppendLine(" DEN_NO, ")
            WP_SB.AppendLine(" DENKU_CD, ")
            WP_SB.AppendLine(" NYUSOUKO_CD, ")
            WP_SB.AppendLine(" SYUSOUKO_CD, ")
            WP_SB.AppendLine(" IDOSOUKO_CD, ")
            WP_SB.AppendLine(" TAN_CD, ")
            WP_SB.AppendLine(" BUKA_CD, ")
            WP_SB.AppendLine(" JIGYOU_CD, ")
            WP_SB.AppendLine(" TEKI_CD, ")
            WP_SB.AppendLine(" TEKI_NM1, ")
            WP_SB.AppendLine(" TEKI_NM2, ")
            WP_SB.AppendLine(" SYOUNIN, ")
            WP_SB.AppendLine(" CHECK_FL, ")
            WP_SB.AppendLine(" DENH_FL, ")
            WP_SB.AppendLine(" IMPORT_FL, ")
            WP_SB.AppendLine(" TOTAL_KIN, ")
            WP_SB.AppendLine(" LINE_CNT, ")
            WP_SB.AppendLine(" MNT_PG_ID, ")
            WP_SB.AppendLine(" MNT_PC_NM, ")
            WP_SB.AppendLine(" TRK_YMD, ")
            WP_SB.AppendLine(" MNT_YMD, ")
            WP_SB.AppendLine(" CHG_YMD, ")
            WP_SB.AppendLine(" INPMAN, ")
            WP_SB.AppendLine(" CNTER ")
            WP_SB.AppendLine(") VALUES (")
            ' Codes and dates go into quoted literals with single quotes doubled. Free-text names
            ' go through Com06.Com06_ForSql inside N'' literals, so they are sent as Unicode text.
            WP_SB.AppendLine(" '" & Replace(PI_HdStruct.KAISYA_CD, "'", "''") & "', ")
            WP_SB.AppendLine(" " & PI_HdStruct.DATA_NO & ", ")
            WP_SB.AppendLine(" '" & Replace(PI_HdStruct.SETL_YMD, "'", "''") & "', ")
            WP_SB.AppendLine(" '" & Replace(PI_HdStruct.MON_SIMYMD, "'", "''") & "', ")
            WP_SB.AppendLine(" '" & Replace(PI_HdStruct.DEN_YMD, "'", "''") & "', ")
            WP_SB.AppendLine(" '" & Replace(PI_HdStruct.OUT_YMD, "'", "''") & "', ")
            WP_SB.AppendLine(" '" & Replace(PI_HdStruct.IN_YMD, "'", "''") & "', ")
            WP_SB.AppendLine(" " & PI_HdStruct.DEN_NO & ", ")
            WP_SB.AppendLine(" '" & Replace(PI_HdStruct.DENKU_CD, "'", "''") & "', ")
            WP_SB.AppendLine(" '" & Replace(PI_HdStruct.NYUSOUKO_CD, "'", "''") & "', ")
            WP_SB.AppendLine(" '" & Replace(PI_HdStruct.SYUSOUKO_CD, "'", "''") & "', ")
            WP_SB.AppendLine(" '" & Replace(PI_HdStruct.IDOSOUKO_CD, "'", "''") & "', ")
            WP_SB.AppendLine(" '" & Replace(PI_HdStruct.TAN_CD, "'", "''") & "', ")
            WP_SB.AppendLine(" '" & Replace(PI_HdStruct.BUKA_CD, "'", "''") & "', ")
            WP_SB.AppendLine(" '" & Replace(PI_HdStruct.JIGYOU_CD, "'", "''") & "', ")
            WP_SB.AppendLine(" '" & Replace(PI_HdStruct.TEKI_CD, "'", "''") & "', ")
            WP_SB.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.TEKI_NM1, False) & "', ")
            WP_SB.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.TEKI_NM2, False) & "', ")
            WP_SB.AppendLine(" " & PI_HdStruct.SYOUNIN & ", ")
            WP_SB.AppendLine(" " & PI_HdStruct.CHECK_FL & ", ")
            WP_SB.AppendLine(" " & PI_HdStruct.DENH_FL & ", ")
            WP_SB.AppendLine(" " & PI_HdStruct.IMPORT_FL & ", ")

            ' TOTAL_KIN is the sum of ZEIOFF and LINE_CNT the count, both over lines with DelChk
            ' False, whatever their KousinSiji. ZEIOFF values 1000, 500 (DelChk True) and 250 give
            ' TOTAL_KIN 1250 and LINE_CNT 2.
            Dim WP_BdCut As Integer = 0
            Dim WP_BdTotalZeiOff As Decimal = 0

            For iMeisai As Integer = 0 To PI_HdStruct.Bd.Count - 1
                If PI_HdStruct.Bd(iMeisai).DelChk = False Then
                    WP_BdTotalZeiOff += PI_HdStruct.Bd(iMeisai).ZEIOFF
                End If
                If PI_HdStruct.Bd(iMeisai).DelChk = False Then
                    WP_BdCut += 1
                End If
            Next

            WP_SB.AppendLine(" " & WP_BdTotalZeiOff & ", ")   'TOTAL_KIN
            WP_SB.AppendLine(" " & WP_BdCut & ", ")             'LINE_CNT
            WP_SB.AppendLine(" '" & Com06.Com06_ForSql(FK01.gstrPgID) & "', ")             'MNT_PG_ID
            WP_SB.AppendLine(" N'" & FK01.gstrTanmatuName & "', ")
            ' TRK_YMD, MNT_YMD and CHG_YMD all take PI_MntYmd. A single call therefore stamps the
            ' header, its lines and its derived rows with the same time.
            WP_SB.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")
            WP_SB.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")
            WP_SB.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")
            WP_SB.AppendLine(" '" & Replace(PI_HdStruct.INPMAN, "'", "''") & "', ")
            ' The counter starts at 0, so the first Update_D41_NYUSYU_HD makes it 1.
            WP_SB.AppendLine(" " & 0 & " ")  'INITIAL CNTER
            WP_SB.AppendLine(") ")

            ' The literal 0 in the row-count position means the affected row count is not read.
            ' Success is judged only by the returned code.
            WP_RetCom01 = m_Com01.RunSql(WP_SB.ToString(), 0)
            If WP_RetCom01 <> Com01Def.Com01Err.Ok Then
                ' A duplicate key gets its own message, and so does a lock error. All failures
                ' return -255.
                If WP_RetCom01 = Com01Def.Com01Err.PrKeyErr Then
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & "(入出庫データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Function
                ElseIf WP_RetCom01 = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & "(入出庫データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Function
                Else
                    PO_ErrMsg = "入出庫データヘッダの追加に失敗しました。" & vbCrLf & "(入出庫データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Function
                End If
            End If

            ' The slip-number message is set only after the insert succeeded, using the DEN_NO
            ' already in PI_HdStruct.
            PO_DenNoMsg = "登録した伝票Noは" & vbCrLf & "[" & CStr(PI_HdStruct.DEN_NO) & "]です。"

            Insert_D41_NYUSYU_HD = 0

        Catch ex As Exception

            Dim WP_Trace As New System.Diagnostics.StackTrace()
            Dim WP_Method As System.Diagnostics.StackFrame = WP_Trace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                              WP_Method.GetMethod().ReflectedType.ToString() & vbCrLf &
                              WP_Method.GetMethod.Name

        End Try

    End Function

    ''' <summary>
    ''' 入出庫データヘッダーを更新する
    ''' </summary>
    ''' <param name="PI_HdStruct">[I/O] 更新する入出庫データヘッダーの情報を設定している構造体</param>
    ''' <param name="PI_MntYmd">[ I ] 処理開始時点の日時(文字列)</param>
    ''' <param name="PO_ErrMsg">[  O] エラーなどが発生した場合に内容を返す文字列</param>
    ''' <returns>0：成功  -255：失敗</returns>
    ''' <remarks></remarks>
    Public Function Update_D41_NYUSYU_HD(ByRef PI_HdStruct As MovementHeader,
                                         ByVal PI_MntYmd As String,
                                         ByRef PO_ErrMsg As String) As Integer

        Const WC_METHOD_NAME As String = "Update_D41_NYUSYU_HD"

        Dim WP_RetCom01 As Com01Def.Com01Err

        Dim WP_SB As New System.Text.StringBuilder
        Dim WP_RetCnt As Integer

        Update_D41_NYUSYU_HD = -255

        Try
            PO_ErrMsg = ""

            WP_SB.Length = 0
            ' Every column except the keys and TRK_YMD is overwritten, so TRK_YMD keeps the first
            ' registration time.
            WP_SB.AppendLine("UPDATE D41_NYUSYU_HD SET ")
            WP_SB.AppendLine(" SETL_YMD = '" & Replace(PI_HdStruct.SETL_YMD, "'", "''") & "', ")
            WP_SB.AppendLine(" MON_SIMYMD = '" & Replace(PI_HdStruct.MON_SIMYMD, "'", "''") & "', ")
            WP_SB.AppendLine(" DEN_YMD = '" & Replace(PI_HdStruct.DEN_YMD, "'", "''") & "', ")
            WP_SB.AppendLine(" OUT_YMD = '" & Replace(PI_HdStruct.OUT_YMD, "'", "''") & "', ")
            WP_SB.AppendLine(" IN_YMD = '" & Replace(PI_HdStruct.IN_YMD, "'", "''") & "', ")
            WP_SB.AppendLine(" DEN_NO = " & PI_HdStruct.DEN_NO & ", ")
            WP_SB.AppendLine(" DENKU_CD = '" & Replace(PI_HdStruct.DENKU_CD, "'", "''") & "', ")
            WP_SB.AppendLine(" NYUSOUKO_CD = '" & Replace(PI_HdStruct.NYUSOUKO_CD, "'", "''") & "', ")
            WP_SB.AppendLine(" SYUSOUKO_CD = '" & Replace(PI_HdStruct.SYUSOUKO_CD, "'", "''") & "', ")
            WP_SB.AppendLine(" IDOSOUKO_CD = '" & Replace(PI_HdStruct.IDOSOUKO_CD, "'", "''") & "', ")
            WP_SB.AppendLine(" TAN_CD = '" & Replace(PI_HdStruct.TAN_CD, "'", "''") & "', ")
            WP_SB.AppendLine(" BUKA_CD = '" & Replace(PI_HdStruct.BUKA_CD, "'", "''") & "', ")
            WP_SB.AppendLine(" JIGYOU_CD = '" & Replace(PI_HdStruct.JIGYOU_CD, "'", "''") & "', ")
            WP_SB.AppendLine(" TEKI_CD = '" & Replace(PI_HdStruct.TEKI_CD, "'", "''") & "', ")
            WP_SB.AppendLine(" TEKI_NM1 = N'" & Com06.Com06_ForSql(PI_HdStruct.TEKI_NM1, False) & "', ")
            WP_SB.AppendLine(" TEKI_NM2 = N'" & Com06.Com06_ForSql(PI_HdStruct.TEKI_NM2, False) & "', ")
            WP_SB.AppendLine(" SYOUNIN = " & PI_HdStruct.SYOUNIN & ", ")
            WP_SB.AppendLine(" CHECK_FL = " & PI_HdStruct.CHECK_FL & ", ")
            WP_SB.AppendLine(" DENH_FL = " & PI_HdStruct.DENH_FL & ", ")
            WP_SB.AppendLine(" IMPORT_FL = " & PI_HdStruct.IMPORT_FL & ", ")
            Dim WP_BdCut As Integer = 0
            Dim WP_BdTotalZeiOff As Decimal = 0
            For iMeisai As Integer = 0 To PI_HdStruct.Bd.Count - 1
                If PI_HdStruct.Bd(iMeisai).DelChk = False Then
                    WP_BdTotalZeiOff += PI_HdStruct.Bd(iMeisai).ZEIOFF
                End If
                If PI_HdStruct.Bd(iMeisai).DelChk = False Then
                    WP_BdCut += 1
                End If
            Next
            WP_SB.AppendLine(" TOTAL_KIN = " & WP_BdTotalZeiOff & ", ")
            WP_SB.AppendLine(" LINE_CNT = " & WP_BdCut & ", ")
            WP_SB.AppendLine(" MNT_PG_ID = '" & Com06.Com06_ForSql(FK01.gstrPgID) & "', ")         'MNT_PG_ID
            WP_SB.AppendLine(" MNT_PC_NM = N'" & FK01.gstrTanmatuName & "', ")
            WP_SB.AppendLine(" MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', ")
            WP_SB.AppendLine(" CHG_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', ")
            WP_SB.AppendLine(" INPMAN = '" & Replace(PI_HdStruct.INPMAN, "'", "''") & "', ")
            ' CNTER is raised in SQL from its stored value, not from PI_HdStruct.CNTER. The struct
            ' keeps the old number, so a second checked update with the same struct returns -100
            ' unless the slip is read again.
            WP_SB.AppendLine(" CNTER = (CNTER + 1) ")
            WP_SB.AppendLine("WHERE ")
            WP_SB.AppendLine(" DATA_NO = " & PI_HdStruct.DATA_NO & " AND ")
            WP_SB.AppendLine(" KAISYA_CD = '" & Replace(PI_HdStruct.KAISYA_CD, "'", "''") & "' ")

            ' WP_RetCnt receives the affected row count. An Ok result that touched 0 rows is
            ' reported as a failure (-255) with its own message.
            WP_RetCom01 = m_Com01.RunSql(WP_SB.ToString(), WP_RetCnt)
            If WP_RetCom01 <> Com01Def.Com01Err.Ok Then
                If WP_RetCom01 = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & "(入出庫データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Function
                Else
                    PO_ErrMsg = "入出庫データヘッダの更新に失敗しました。" & vbCrLf & "(入出庫データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Function
                End If

            ElseIf WP_RetCnt = 0 Then
                '更新レコード数が0件だった場合
                PO_ErrMsg = "更新データがありませんでした。" & vbCrLf & "(入出庫データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                Exit Function
            End If

            Update_D41_NYUSYU_HD = 0


        Catch ex As Exception

            Dim WP_Trace As New System.Diagnostics.StackTrace()
            Dim WP_Method As System.Diagnostics.StackFrame = WP_Trace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                              WP_Method.GetMethod().ReflectedType.ToString() & vbCrLf &
                              WP_Method.GetMethod.Name

        End Try

    End Function

    ''' <summary>
    ''' 入出庫データヘッダーを削除する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[ I ] 削除するレコードの会社コード</param>
    ''' <param name="PI_DataNo">[ I ] 削除するレコードのデータNo</param>
    ''' <param name="PO_ErrMsg">[  O] エラーなどが発生した場合に内容を返す文字列</param>
    ''' <returns>0：成功  -255：失敗</returns>
    ''' <remarks></remarks>
    Public Function Delete_D41_NYUSYU_HD(ByVal PI_KaisyaCd As String,
                                         ByVal PI_DataNo As Integer,
                                         ByRef PO_ErrMsg As String) As Integer

        Const WC_METHOD_NAME As String = "Delete_D41_NYUSYU_HD"

        Delete_D41_NYUSYU_HD = -255

        Try
            PO_ErrMsg = ""

            Dim WP_RetCom01 As Com01Def.Com01Err
            Dim WP_Sql As String
            WP_Sql = ""
            ' No row count is checked, so deleting a header that is already gone still returns 0.
            ' UpdateOneDenpyo and DeleteOneDenpyo lock the row first to catch that case.
            WP_Sql &= "DELETE FROM D41_NYUSYU_HD "
            WP_Sql &= "WHERE "
            WP_Sql &= " DATA_NO = " & PI_DataNo & " AND "
            WP_Sql &= " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            ' Delete発行
            WP_RetCom01 = m_Com01.RunSql(WP_Sql, 0)
            If WP_RetCom01 <> Com01Def.Com01Err.Ok Then
                If WP_RetCom01 = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & "(入出庫データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Function
                Else
                    PO_ErrMsg = "入出庫データヘッダの更新に失敗しました。" & vbCrLf & "(入出庫データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Function
                End If
            End If

            Delete_D41_NYUSYU_HD = 0


        Catch ex As Exception

            Dim WP_Trace As New System.Diagnostics.StackTrace()
            Dim WP_Method As System.Diagnostics.StackFrame = WP_Trace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                              WP_Method.GetMethod().ReflectedType.ToString() & vbCrLf &
                              WP_Method.GetMethod.Name

        End Try

    End Function

    ''' <summary>
    ''' 入出庫データボディを追加する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[ I ] 追加する入出庫データボディの会社コード</param>
    ''' <param name="PI_DataNo">[ I ] 追加する入出庫データボディのデータNo</param>
    ''' <param name="PI_BdStruct">[ I ] 追加する入出庫データボディの情報を設定している構造体</param>
    ''' <param name="PI_MntYmd">[ I ] 処理開始時点の日時(文字列)</param>
    ''' <param name="PO_ErrMsg">[  O] エラーなどが発生した場合に内容を返す文字列</param>
    ''' <returns>0：成功  -255：失敗</returns>
    ''' <remarks></remarks>
    Public Function Insert_D42_NYUSYU_BD(ByVal PI_KaisyaCd As String,
                                         ByVal PI_DataNo As Integer,
                                         ByRef PI_BdStruct As MovementLine,
                                         ByVal PI_MntYmd As String,
                                         ByRef PO_ErrMsg As String) As Integer

        Const WC_METHOD_NAME As String = "Insert_D42_NYUSYU_BD"

        Dim WP_RetCom01 As Com01Def.Com01Err

        Dim WP_SB As New System.Text.StringBuilder

        Insert_D42_NYUSYU_BD = -255

        Try
            PO_ErrMsg = ""
            WP_SB.Length = 0
            WP_SB.AppendLine("INSERT INTO D42_NYUSYU_BD (")
            WP_SB.AppendLine(" KAISYA_CD, ")
            WP_SB.AppendLine(" DATA_NO, ")
            WP_SB.AppendLine(" MEI_SEQ, ")
            WP_SB.AppendLine(" LINE_NO, ")
            WP_SB.AppendLine(" DENKU_CD, ")
            WP_SB.AppendLine(" JDATA_NO, ")
            WP_SB.AppendLine(" JYU_NO, ")
            WP_SB.AppendLine(" JMEI_SEQ, ")
            WP_SB.AppendLine(" HIN_CD, ")
            WP_SB.AppendLine(" LOT_RENBAN, ")
            WP_SB.AppendLine(" LOT_NO, ")
            WP_SB.AppendLine(" SELL_BY_YMD, ")
            WP_SB.AppendLine(" HIN_NM1, ")
            WP_SB.AppendLine(" KIKAKU, ")
            WP_SB.AppendLine(" SOUKO_CD, ")
            WP_SB.AppendLine(" HIN_SYU_CD, ")
            WP_SB.AppendLine(" BIKOU, ")
            WP_SB.AppendLine(" BIKOU2, ")
            WP_SB.AppendLine(" KAZEI_CD, ")
            WP_SB.AppendLine(" G_TANKA_FL, ")
            WP_SB.AppendLine(" IRI_SUR, ")
            WP_SB.AppendLine(" CASE_SUR, ")
            WP_SB.AppendLine(" TANI_JUR, ")
            WP_SB.AppendLine(" SUR, ")
            WP_SB.AppendLine(" TANI_NM, ")
            WP_SB.AppendLine(" JUR, ")
            WP_SB.AppendLine(" TANKA, ")
            WP_SB.AppendLine(" TANKA_JUR, ")
            WP_SB.AppendLine(" KIN, ")
            WP_SB.AppendLine(" ZEIOFF, ")
            WP_SB.AppendLine(" ZEI, ")
            WP_SB.AppendLine(" CHECK_MK, ")
            WP_SB.AppendLine(" TRK_YMD, ")
            WP_SB.AppendLine(" MNT_YMD, ")
            WP_SB.AppendLine(" CHG_YMD, ")
            WP_SB.AppendLine(" INPMAN, ")
            WP_SB.AppendLine(" CNTER ")
            WP_SB.AppendLine(") VALUES (")
            WP_SB.AppendLine(" '" & Replace(PI_KaisyaCd, "'", "''") & "', ")
            WP_SB.AppendLine(" " & PI_DataNo & ", ")
            ' MEI_SEQ and LINE_NO come from the caller; this method assigns neither. DATA_NO is
            ' the parameter, normally the header's newly numbered value.
            WP_SB.AppendLine(" " & PI_BdStruct.MEI_SEQ & ", ")
            WP_SB.AppendLine(" " & PI_BdStruct.LINE_NO & ", ")
            WP_SB.AppendLine(" '" & Replace(PI_BdStruct.DENKU_CD, "'", "''") & "', ")
            WP_SB.AppendLine(" " & PI_BdStruct.JDATA_NO & ", ")
            ' JYU_NO is trimmed and left-padded with spaces to nine characters: "123" is stored as
            ' six spaces followed by 123. Update_D42_NYUSYU_BD pads it the same way.
            WP_SB.AppendLine(" '" & Com06.Com06_ForSql(PI_BdStruct.JYU_NO.Trim.PadLeft(9), False) & "', ")
            WP_SB.AppendLine(" " & PI_BdStruct.JMEI_SEQ & ", ")
            WP_SB.AppendLine(" '" & Replace(PI_BdStruct.HIN_CD, "'", "''") & "', ")
            WP_SB.AppendLine(" " & PI_BdStruct.LOT_RENBAN & ", ")
            WP_SB.AppendLine(" '" & Replace(PI_BdStruct.LOT_NO, "'", "''") & "', ")
            WP_SB.AppendLine(" '" & Replace(PI_BdStruct.SELL_BY_YMD, "'", "''") & "', ")
            WP_SB.AppendLine(" N'" & Com06.Com06_ForSql(PI_BdStruct.HIN_NM1, False) & "', ")
            WP_SB.AppendLine(" N'" & Com06.Com06_ForSql(PI_BdStruct.KIKAKU, False) & "', ")
            WP_SB.AppendLine(" '" & Replace(PI_BdStruct.SOUKO_CD, "'", "''") & "', ")
            WP_SB.AppendLine(" '" & Replace(PI_BdStruct.HIN_SYU_CD, "'", "''") & "', ")
            WP_SB.AppendLine(" N'" & Com06.Com06_ForSql(PI_BdStruct.BIKOU, False) & "', ")
            WP_SB.AppendLine(" N'" & Com06.Com06_ForSql(PI_BdStruct.BIKOU2, False) & "', ")
            WP_SB.AppendLine(" '" & Replace(PI_BdStruct.KAZEI_CD, "'", "''") & "', ")
            WP_SB.AppendLine(" '" & Replace(PI_BdStruct.G_TANKA_FL, "'", "''") & "', ")
            WP_SB.AppendLine(" " & PI_BdStruct.IRI_SUR & ", ")
            WP_SB.AppendLine(" " & PI_BdStruct.CASE_SUR & ", ")
            WP_SB.AppendLine(" " & PI_BdStruct.TANI_JUR & ", ")
            WP_SB.AppendLine(" " & PI_BdStruct.SUR & ", ")
            WP_SB.AppendLine(" N'" & Com06.Com06_ForSql(PI_BdStruct.TANI_NM, False) & "', ")
            ' JUR values above 9999999 are written as 0 instead of their value. The same rule
            ' applies in Update_D42_NYUSYU_BD.
            If PI_BdStruct.JUR <= 9999999 Then
                WP_SB.AppendLine(" " & PI_BdStruct.JUR & ", ")
            Else
                WP_SB.AppendLine(" 0, ")
            End If
            WP_SB.AppendLine(" " & PI_BdStruct.TANKA & ", ")
            WP_SB.AppendLine(" " & PI_BdStruct.TANKA_JUR & ", ")
            WP_SB.AppendLine(" " & PI_BdStruct.KIN & ", ")
            WP_SB.AppendLine(" " & PI_BdStruct.ZEIOFF & ", ")
            WP_SB.AppendLine(" " & PI_BdStruct.ZEI & ", ")
            WP_SB.AppendLine(" " & PI_BdStruct.CHECK_MK & ", ")
            WP_SB.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")
            WP_SB.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")
            WP_SB.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")
            WP_SB.AppendLine(" '" & Replace(PI_BdStruct.INPMAN, "'", "''") & "', ")
            WP_SB.AppendLine(" " & 0 & " ")  'INITIAL CNTER
            WP_SB.AppendLine(") ")

            WP_RetCom01 = m_Com01.RunSql(WP_SB.ToString(), 0)
            If WP_RetCom01 <> Com01Def.Com01Err.Ok Then
                If WP_RetCom01 = Com01Def.Com01Err.PrKeyErr Then
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & "(入出庫データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Function
                ElseIf WP_RetCom01 = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & "(入出庫データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Function
                Else
                    PO_ErrMsg = "入出庫データボディの追加に失敗しました。" & vbCrLf & "(入出庫データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Function
                End If
            End If

            Insert_D42_NYUSYU_BD = 0

        Catch ex As Exception

            Dim WP_Trace As New System.Diagnostics.StackTrace()
            Dim WP_Method As System.Diagnostics.StackFrame = WP_Trace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                              WP_Method.GetMethod().ReflectedType.ToString() & vbCrLf &
                              WP_Method.GetMethod.Name

        End Try

    End Function

    ''' <summary>
    ''' 入出庫データボディを更新する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[ I ] 更新する入出庫データボディの会社コード</param>
    ''' <param name="PI_DataNo">[ I ] 更新する入出庫データボディのデータNo</param>
    ''' <param name="PI_BdStruct">[ I ] 更新する入出庫データボディの情報を設定している構造体</param>
    ''' <param name="PI_MntYmd">[ I ] 処理開始時点の日時(文字列)</param>
    ''' <param name="PO_ErrMsg">[  O] エラーなどが発生した場合に内容を返す文字列</param>
    ''' <returns>0：成功  -255：失敗</returns>
    ''' <remarks></remarks>
    Public Function Update_D42_NYUSYU_BD(ByVal PI_KaisyaCd As String,
                                         ByVal PI_DataNo As Integer,
                                         ByRef PI_BdStruct As MovementLine,
                                         ByVal PI_MntYmd As String,
                                         ByRef PO_ErrMsg As String) As Integer

        Const WC_METHOD_NAME As String = "Update_D42_NYUSYU_BD"

        Dim WP_RetCom01 As Com01Def.Com01Err

        Dim WP_SB As New System.Text.StringBuilder
        Dim WP_RetCnt As Integer

        Update_D42_NYUSYU_BD = -255

        Try
            PO_ErrMsg = ""

            WP_SB.Length = 0
            ' LINE_NO and all data columns are rewritten. The row is found by DATA_NO, MEI_SEQ and
            ' company, so MEI_SEQ itself cannot be changed through this method.
            WP_SB.AppendLine("UPDATE D42_NYUSYU_BD SET ")
            WP_SB.AppendLine(" LINE_NO = " & PI_BdStruct.LINE_NO & ", ")
            WP_SB.AppendLine(" DENKU_CD = '" & Replace(PI_BdStruct.DENKU_CD, "'", "''") & "', ")
            WP_SB.AppendLine(" JDATA_NO = " & PI_BdStruct.JDATA_NO & ", ")
            WP_SB.AppendLine(" JYU_NO = '" & Com06.Com06_ForSql(PI_BdStruct.JYU_NO.Trim.PadLeft(9), False) & "', ")
            WP_SB.AppendLine(" JMEI_SEQ = " & PI_BdStruct.JMEI_SEQ & ", ")
            WP_SB.AppendLine(" HIN_CD = '" & Replace(PI_BdStruct.HIN_CD, "'", "''") & "', ")
            WP_SB.AppendLine(" LOT_RENBAN = " & PI_BdStruct.LOT_RENBAN & ", ")
            WP_SB.AppendLine(" LOT_NO = '" & Replace(PI_BdStruct.LOT_NO, "'", "''") & "', ")
            WP_SB.AppendLine(" SELL_BY_YMD = '" & Replace(PI_BdStruct.SELL_BY_YMD, "'", "''") & "', ")
            WP_SB.AppendLine(" HIN_NM1 = N'" & Com06.Com06_ForSql(PI_BdStruct.HIN_NM1, False) & "', ")
            WP_SB.AppendLine(" KIKAKU = N'" & Com06.Com06_ForSql(PI_BdStruct.KIKAKU, False) & "', ")
            WP_SB.AppendLine(" SOUKO_CD = '" & Replace(PI_BdStruct.SOUKO_CD, "'", "''") & "', ")
            WP_SB.AppendLine(" HIN_SYU_CD = '" & Replace(PI_BdStruct.HIN_SYU_CD, "'", "''") & "', ")
            WP_SB.AppendLine(" BIKOU = N'" & Com06.Com06_ForSql(PI_BdStruct.BIKOU, False) & "', ")
            WP_SB.AppendLine(" BIKOU2 = N'" & Com06.Com06_ForSql(PI_BdStruct.BIKOU2, False) & "', ")
            WP_SB.AppendLine(" KAZEI_CD = '" & Replace(PI_BdStruct.KAZEI_CD, "'", "''") & "', ")
            WP_SB.AppendLine(" G_TANKA_FL = '" & Replace(PI_BdStruct.G_TANKA_FL, "'", "''") & "', ")
            WP_SB.AppendLine(" IRI_SUR = " & PI_BdStruct.IRI_SUR & ", ")
            WP_SB.AppendLine(" CASE_SUR = " & PI_BdStruct.CASE_SUR & ", ")
            WP_SB.AppendLine(" TANI_JUR = " & PI_BdStruct.TANI_JUR & ", ")
            WP_SB.AppendLine(" SUR = " & PI_BdStruct.SUR & ", ")
            WP_SB.AppendLine(" TANI_NM = N'" & Com06.Com06_ForSql(PI_BdStruct.TANI_NM, False) & "', ")
            If PI_BdStruct.JUR <= 9999999 Then
                WP_SB.AppendLine(" JUR = " & PI_BdStruct.JUR & ", ")
            Else
                WP_SB.AppendLine(" JUR = 0, ")
            End If
            WP_SB.AppendLine(" TANKA = " & PI_BdStruct.TANKA & ", ")
            WP_SB.AppendLine(" TANKA_JUR = " & PI_BdStruct.TANKA_JUR & ", ")
            WP_SB.AppendLine(" KIN = " & PI_BdStruct.KIN & ", ")
            WP_SB.AppendLine(" ZEIOFF = " & PI_BdStruct.ZEIOFF & ", ")
            WP_SB.AppendLine(" ZEI = " & PI_BdStruct.ZEI & ", ")
            WP_SB.AppendLine(" CHECK_MK = " & PI_BdStruct.CHECK_MK & ", ")
            WP_SB.AppendLine(" MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', ")
            WP_SB.AppendLine(" CHG_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', ")
            WP_SB.AppendLine(" INPMAN = '" & Replace(PI_BdStruct.INPMAN, "'", "''") & "', ")
            ' The line counter is raised in SQL. No counter comparison is made for lines; only the
            ' header lock guards them.
            WP_SB.AppendLine(" CNTER = (CNTER + 1) ")
            WP_SB.AppendLine("WHERE ")
            WP_SB.AppendLine(" DATA_NO = " & PI_DataNo & " AND ")
            WP_SB.AppendLine(" MEI_SEQ = " & PI_BdStruct.MEI_SEQ & " AND ")
            WP_SB.AppendLine(" KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")

            ' An Ok result that touched 0 rows means no line with this DATA_NO and MEI_SEQ exists,
            ' and it is reported as -255.
            WP_RetCom01 = m_Com01.RunSql(WP_SB.ToString(), WP_RetCnt)
            If WP_RetCom01 <> Com01Def.Com01Err.Ok Then
                If WP_RetCom01 = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & "(入出庫データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Function
                Else
                    PO_ErrMsg = "入出庫データボディの更新に失敗しました。" & vbCrLf & "(入出庫データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Function
                End If

            ElseIf WP_RetCnt = 0 Then
                '更新レコード数が0件だった場合
                PO_ErrMsg = "更新データがありませんでした。" & vbCrLf & "(入出庫データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                Exit Function
            End If


            Update_D42_NYUSYU_BD = 0

        Catch ex As Exception

            Dim WP_Trace As New System.Diagnostics.StackTrace()
            Dim WP_Method As System.Diagnostics.StackFrame = WP_Trace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                              WP_Method.GetMethod().ReflectedType.ToString() & vbCrLf &
                              WP_Method.GetMethod.Name

        End Try

    End Function

    ''' <summary>
    ''' 入出庫データボディを削除する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[ I ] 削除する入出庫データボディの会社コード</param>
    ''' <param name="PI_DataNo">[ I ] 削除する入出庫データボディのデータNo</param>
    ''' <param name="PO_ErrMsg">[  O] エラーなどが発生した場合に内容を返す文字列</param>
    ''' <param name="PI_MeiSeq">[ I ] OPTIONAL:削除するデータボディの明細SEQ(default:-1(全てのSEQ))</param>
    ''' <returns>0：成功  -255：失敗</returns>
    ''' <remarks></remarks>
    Public Function Delete_D42_NYUSYU_BD(ByVal PI_KaisyaCd As String,
                                         ByVal PI_DataNo As Integer,
                                         ByRef PO_ErrMsg As String,
                                         Optional ByVal PI_MeiSeq As Integer = -1) As Integer

        Const WC_METHOD_NAME As String = "Delete_D42_NYUSYU_BD"

        Delete_D42_NYUSYU_BD = -255

        Try
            PO_ErrMsg = ""

            Dim WP_RetCom01 As Com01Def.Com01Err
            Dim WP_Sql As String
            WP_Sql = ""
            WP_Sql &= "DELETE FROM D42_NYUSYU_BD "
            WP_Sql &= "WHERE "
            WP_Sql &= " DATA_NO = " & PI_DataNo & " AND "
            ' -1 leaves out the MEI_SEQ test and deletes every line of the slip; any other value
            ' deletes that one line. No row count is checked in either case.
            If PI_MeiSeq <> -1 Then
                WP_Sql &= " MEI_SEQ = " & PI_MeiSeq & " AND "
            End If
            WP_Sql &= " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            'Delete発行
            WP_RetCom01 = m_Com01.RunSql(WP_Sql, 0)
            If WP_RetCom01 <> Com01Def.Com01Err.Ok Then
                If WP_RetCom01 = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    If PI_MeiSeq <> -1 Then
                        PO_ErrMsg &= vbCrLf & "(入出庫データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_MeiSeq & "])"
                    Else
                        PO_ErrMsg &= vbCrLf & "(入出庫データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て])"
                    End If
                    Exit Function
                Else
                    PO_ErrMsg = "入出庫データボディの更新に失敗しました。"
                    If PI_MeiSeq <> -1 Then
                        PO_ErrMsg &= vbCrLf & "(入出庫データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_MeiSeq & "])"
                    Else
                        PO_ErrMsg &= vbCrLf & "(入出庫データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て])"
                    End If
                    Exit Function
                End If
            End If

            Delete_D42_NYUSYU_BD = 0


        Catch ex As Exception

            Dim WP_Trace As New System.Diagnostics.StackTrace()
            Dim WP_Method As System.Diagnostics.StackFrame = WP_Trace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                              WP_Method.GetMethod().ReflectedType.ToString() & vbCrLf &
                              WP_Method.GetMethod.Name

        End Try

    End Function

    ''' <summary>
    ''' 入出庫ヘッダー履歴データを追加する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[ I ] 追加する入出庫データヘッダー履歴データの会社コード</param>
    ''' <param name="PI_DataNo">[ I ] 追加する入出庫データヘッダー履歴データのデータNo</param>
    ''' <param name="PI_LogKbn">[ I ] 履歴の区分(追加／修正／削除)</param>
    ''' <param name="PI_MntYmd">[ I ] 処理開始時点の日時(文字列)</param>
    ''' <param name="PO_ErrMsg">[  O] エラーなどが発生した場合に内容を返す文字列</param>
    ''' <returns>0：成功  -255：失敗</returns>
    ''' <remarks></remarks>
    Public Function Insert_DR41_NYUSYU_HD_LOG(ByVal PI_KaisyaCd As String,
                                              ByVal PI_DataNo As Integer,
                                              ByVal PI_LogKbn As FKDef.genmLogKbn,
                                              ByVal PI_MntYmd As String,
                                              ByRef PO_ErrMsg As String) As Integer

        Const WC_METHOD_NAME As String = "Insert_DR41_NYUSYU_HD_LOG"

        Dim WP_RetCom01 As Com01Def.Com01Err

        Dim WP_SB As New System.Text.StringBuilder
        Dim WP_RetCnt As Integer

        Insert_DR41_NYUSYU_HD_LOG = -255

        Try
            PO_ErrMsg = ""

            WP_SB.Length = 0
            ' The log row is an INSERT...SELECT from the live header, so it records the row as
            ' stored at the moment of the call. If the header is missing, nothing is inserted and
            ' the result is still 0.
            WP_SB.AppendLine("INSERT INTO DR41_NYUSYU_HD_LOG (")
            WP_SB.AppendLine(" KAISYA_CD, ")
            WP_SB.AppendLine(" DATA_NO, ")
            WP_SB.AppendLine(" SETL_YMD, ")
            WP_SB.AppendLine(" MON_SIMYMD, ")
            WP_SB.AppendLine(" DEN_YMD, ")
            WP_SB.AppendLine(" OUT_YMD, ")
            WP_SB.AppendLine(" IN_YMD, ")
            WP_SB.AppendLine(" DEN_NO, ")
            WP_SB.AppendLine(" DENKU_CD, ")
            WP_SB.AppendLine(" NYUSOUKO_CD, ")
            WP_SB.AppendLine(" SYUSOUKO_CD, ")
            WP_SB.AppendLine(" IDOSOUKO_CD, ")
            WP_SB.AppendLine(" TAN_CD, ")
            WP_SB.AppendLine(" BUKA_CD, ")
            WP_SB.AppendLine(" JIGYOU_CD, ")
            WP_SB.AppendLine(" TEKI_CD, ")
            WP_SB.AppendLine(" TEKI_NM1, ")
            WP_SB.AppendLine(" TEKI_NM2, ")
            WP_SB.AppendLine(" SYOUNIN, ")
            WP_SB.AppendLine(" CHECK_FL, ")
            WP_SB.AppendLine(" DENH_FL, ")
            WP_SB.AppendLine(" IMPORT_FL, ")
            WP_SB.AppendLine(" LOG_FL, ")
            WP_SB.AppendLine(" TOTAL_KIN, ")
            WP_SB.AppendLine(" LINE_CNT, ")
            WP_SB.AppendLine(" MNT_PG_ID, ")
            WP_SB.AppendLine(" MNT_PC_NM, ")
            WP_SB.AppendLine(" TRK_YMD, ")
            WP_SB.AppendLine(" MNT_YMD, ")
            WP_SB.AppendLine(" CHG_YMD, ")
            WP_SB.AppendLine(" INPMAN, ")
            WP_SB.AppendLine(" CNTER ")
            WP_SB.AppendLine(") ")
            WP_SB.AppendLine("SELECT ")
            WP_SB.AppendLine(" NSH.KAISYA_CD, ")
            WP_SB.AppendLine(" NSH.DATA_NO, ")
            WP_SB.AppendLine(" NSH.SETL_YMD, ")
            WP_SB.AppendLine(" NSH.MON_SIMYMD, ")
            WP_SB.AppendLine(" NSH.DEN_YMD, ")
            WP_SB.AppendLine(" NSH.OUT_YMD, ")
            WP_SB.AppendLine(" NSH.IN_YMD, ")
            WP_SB.AppendLine(" NSH.DEN_NO, ")
            WP_SB.AppendLine(" NSH.DENKU_CD, ")
            WP_SB.AppendLine(" NSH.NYUSOUKO_CD, ")
            WP_SB.AppendLine(" NSH.SYUSOUKO_CD, ")
            WP_SB.AppendLine(" NSH.IDOSOUKO_CD, ")
            WP_SB.AppendLine(" NSH.TAN_CD, ")
            WP_SB.AppendLine(" NSH.BUKA_CD, ")
            WP_SB.AppendLine(" NSH.JIGYOU_CD, ")
            WP_SB.AppendLine(" NSH.TEKI_CD, ")
            WP_SB.AppendLine(" NSH.TEKI_NM1, ")
            WP_SB.AppendLine(" NSH.TEKI_NM2, ")
            WP_SB.AppendLine(" NSH.SYOUNIN, ")
            WP_SB.AppendLine(" NSH.CHECK_FL, ")
            WP_SB.AppendLine(" NSH.DENH_FL, ")
            WP_SB.AppendLine(" NSH.IMPORT_FL, ")
            ' LOG_FL receives the numeric value of PI_LogKbn as a quoted literal.
            WP_SB.AppendLine(" '" & PI_LogKbn & "', ")                      'LOG_FL
            WP_SB.AppendLine(" NSH.TOTAL_KIN, ")
            WP_SB.AppendLine(" NSH.LINE_CNT, ")
            WP_SB.AppendLine(" '" & Com06.Com06_ForSql(FK01.gstrPgID) & "', ")             'MNT_PG_ID
            WP_SB.AppendLine(" '" & FK01.gstrTanmatuName & "', ")
            ' TRK_YMD is copied from the header, while MNT_YMD and CHG_YMD take PI_MntYmd. Each
            ' log row therefore carries the time of the change it records.
            WP_SB.AppendLine(" NSH.TRK_YMD, ")
            WP_SB.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")
            WP_SB.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")

            ' For Delete, the log names the current FK01.gstrInpMan as INPMAN instead of the
            ' stored one. For Insert and Update, the stored INPMAN is copied.
            If PI_LogKbn = FKDef.genmLogKbn.Delete Then
                WP_SB.AppendLine(" '" & FK01.gstrInpMan & "', ")
            Else
                WP_SB.AppendLine(" NSH.INPMAN, ")
            End If
            WP_SB.AppendLine(" NSH.CNTER ")
            WP_SB.AppendLine("FROM ")
            WP_SB.AppendLine(" D41_NYUSYU_HD AS NSH ")
            WP_SB.AppendLine("WHERE ")
            WP_SB.AppendLine(" NSH.DATA_NO = " & PI_DataNo & " AND ")
            WP_SB.AppendLine(" NSH.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")

            ' The messages include PI_MntYmd along with DATA_NO, so a duplicate-key failure can be
            ' traced to the change time involved.
            WP_RetCom01 = m_Com01.RunSql(WP_SB.ToString(), WP_RetCnt)
            If WP_RetCom01 <> Com01Def.Com01Err.Ok Then
                If WP_RetCom01 = Com01Def.Com01Err.PrKeyErr Then
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & "(入出庫履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Function
                ElseIf WP_RetCom01 = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & "(入出庫履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Function
                Else
                    PO_ErrMsg = "入出庫履歴データヘッダの追加に失敗しました。" & vbCrLf & "(入出庫履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Function
                End If
            End If

            Insert_DR41_NYUSYU_HD_LOG = 0

        Catch ex As Exception

            Dim WP_Trace As New System.Diagnostics.StackTrace()
            Dim WP_Method As System.Diagnostics.StackFrame = WP_Trace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                              WP_Method.GetMethod().ReflectedType.ToString() & vbCrLf &
                              WP_Method.GetMethod.Name

        End Try
    End Function

    ''' <summary>
    ''' 入出庫ボディ履歴データを追加する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[ I ] 追加する入出庫ボディ履歴データの会社コード</param>
    ''' <param name="PI_DataNo">[ I ] 追加する入出庫ボディ履歴データのデータNo</param>
    ''' <param name="PI_LogKbn">[ I ] 履歴の区分(追加／修正／削除)</param>
    ''' <param name="PI_MntYmd">[ I ] 処理開始時点の日時(文字列)</param>
    ''' <param name="PO_ErrMsg">[  O] エラーなどが発生した場合に内容を返す文字列</param>
    ''' <returns>0：成功  -255：失敗</returns>
    ''' <remarks></remarks>
    Public Function Insert_DR42_NYUSYU_BD_LOG_All(ByVal PI_KaisyaCd As String,
                                                  ByVal PI_DataNo As Integer,
                                                  ByVal PI_LogKbn As FKDef.genmLogKbn,
                                                  ByVal PI_MntYmd As String,
                                                  ByRef PO_ErrMsg As String) As Integer

        Const WC_METHOD_NAME As String = "Insert_DR42_NYUSYU_BD_LOG_All"

        Dim WP_RetCom01 As Com01Def.Com01Err
        Dim WP_SB As New System.Text.StringBuilder
        Dim WP_RetCnt As Integer

        Insert_DR42_NYUSYU_BD_LOG_All = -255

        Try
            PO_ErrMsg = ""

            WP_SB.Length = 0
            ' Every stored line of the slip is logged in one statement. A slip with no lines
            ' inserts nothing and still returns 0.
            WP_SB.AppendLine("INSERT INTO DR42_NYUSYU_BD_LOG (")
            WP_SB.AppendLine(" KAISYA_CD, ")
            WP_SB.AppendLine(" DATA_NO, ")
            WP_SB.AppendLine(" MEI_SEQ, ")
            WP_SB.AppendLine(" LINE_NO, ")
            WP_SB.AppendLine(" DENKU_CD, ")
            WP_SB.AppendLine(" JDATA_NO, ")
            WP_SB.AppendLine(" JYU_NO, ")
            WP_SB.AppendLine(" JMEI_SEQ, ")
            WP_SB.AppendLine(" HIN_CD, ")
            WP_SB.AppendLine(" LOT_RENBAN, ")
            WP_SB.AppendLine(" LOT_NO, ")
            WP_SB.AppendLine(" SELL_BY_YMD, ")
            WP_SB.AppendLine(" HIN_NM1, ")
            WP_SB.AppendLine(" KIKAKU, ")
            WP_SB.AppendLine(" SOUKO_CD, ")
            WP_SB.AppendLine(" HIN_SYU_CD, ")
            WP_SB.AppendLine(" BIKOU, ")
            WP_SB.AppendLine(" BIKOU2, ")
            WP_SB.AppendLine(" KAZEI_CD, ")
            WP_SB.AppendLine(" G_TANKA_FL, ")
            WP_SB.AppendLine(" IRI_SUR, ")
            WP_SB.AppendLine(" CASE_SUR, ")
            WP_SB.AppendLine(" TANI_JUR, ")
            WP_SB.AppendLine(" SUR, ")
            WP_SB.AppendLine(" TANI_NM, ")
            WP_SB.AppendLine(" JUR, ")
            WP_SB.AppendLine(" TANKA, ")
            WP_SB.AppendLine(" TANKA_JUR, ")
            WP_SB.AppendLine(" KIN, ")
            WP_SB.AppendLine(" ZEIOFF, ")
            WP_SB.AppendLine(" ZEI, ")
            WP_SB.AppendLine(" CHECK_MK, ")
            WP_SB.AppendLine(" TRK_YMD, ")
            WP_SB.AppendLine(" MNT_YMD, ")
            WP_SB.AppendLine(" CHG_YMD, ")
            WP_SB.AppendLine(" INPMAN, ")
            WP_SB.AppendLine(" CNTER ")
            WP_SB.AppendLine(") ")
            WP_SB.AppendLine("SELECT ")
            WP_SB.AppendLine(" NSB.KAISYA_CD, ")
            WP_SB.AppendLine(" NSB.DATA_NO, ")
            WP_SB.AppendLine(" NSB.MEI_SEQ, ")
            WP_SB.AppendLine(" NSB.LINE_NO, ")
            WP_SB.AppendLine(" NSB.DENKU_CD, ")
            WP_SB.AppendLine(" NSB.JDATA_NO, ")
            WP_SB.AppendLine(" NSB.JYU_NO, ")
            WP_SB.AppendLine(" NSB.JMEI_SEQ, ")
            WP_SB.AppendLine(" NSB.HIN_CD, ")
            WP_SB.AppendLine(" NSB.LOT_RENBAN, ")
            WP_SB.AppendLine(" NSB.LOT_NO, ")
            WP_SB.AppendLine(" NSB.SELL_BY_YMD, ")
            WP_SB.AppendLine(" NSB.HIN_NM1, ")
            WP_SB.AppendLine(" NSB.KIKAKU, ")
            WP_SB.AppendLine(" NSB.SOUKO_CD, ")
            WP_SB.AppendLine(" NSB.HIN_SYU_CD, ")
            WP_SB.AppendLine(" NSB.BIKOU, ")
            WP_SB.AppendLine(" NSB.BIKOU2, ")
            WP_SB.AppendLine(" NSB.KAZEI_CD, ")
            WP_SB.AppendLine(" NSB.G_TANKA_FL, ")
            WP_SB.AppendLine(" NSB.IRI_SUR, ")
            WP_SB.AppendLine(" NSB.CASE_SUR, ")
            WP_SB.AppendLine(" NSB.TANI_JUR, ")
            WP_SB.AppendLine(" NSB.SUR, ")
            WP_SB.AppendLine(" NSB.TANI_NM, ")
            WP_SB.AppendLine(" NSB.JUR, ")
            WP_SB.AppendLine(" NSB.TANKA, ")
            WP_SB.AppendLine(" NSB.TANKA_JUR, ")
            WP_SB.AppendLine(" NSB.KIN, ")
            WP_SB.AppendLine(" NSB.ZEIOFF, ")
            WP_SB.AppendLine(" NSB.ZEI, ")
            WP_SB.AppendLine(" NSB.CHECK_MK, ")
            WP_SB.AppendLine(" NSB.TRK_YMD, ")
            WP_SB.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")
            WP_SB.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")

            ' The INPMAN rule is the same as for the header log: the current user for Delete, the
            ' stored value otherwise.
            If PI_LogKbn = FKDef.genmLogKbn.Delete Then
                WP_SB.AppendLine(" '" & FK01.gstrInpMan & "', ")
            Else
                WP_SB.AppendLine(" NSB.INPMAN, ")
            End If

            WP_SB.AppendLine(" NSB.CNTER ")
            WP_SB.AppendLine("FROM ")
            WP_SB.AppendLine(" D42_NYUSYU_BD AS NSB ")
            WP_SB.AppendLine("WHERE ")
            WP_SB.AppendLine(" NSB.DATA_NO = " & PI_DataNo & " AND ")
            WP_SB.AppendLine(" NSB.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")

            WP_RetCom01 = m_Com01.RunSql(WP_SB.ToString(), WP_RetCnt)
            If WP_RetCom01 <> Com01Def.Com01Err.Ok Then
                If WP_RetCom01 = Com01Def.Com01Err.PrKeyErr Then
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & "(入出庫履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                    Exit Function
                ElseIf WP_RetCom01 = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & "(入出庫履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                    Exit Function
                Else
                    PO_ErrMsg = "入出庫履歴データボディの追加に失敗しました。" & vbCrLf & "(入出庫履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                    Exit Function
                End If
            End If

            Insert_DR42_NYUSYU_BD_LOG_All = 0

        Catch ex As Exception

            Dim WP_Trace As New System.Diagnostics.StackTrace()
            Dim WP_Method As System.Diagnostics.StackFrame = WP_Trace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & WP_Method.GetMethod().ReflectedType.ToString() & vbCrLf & WP_Method.GetMethod.Name

        End Try

    End Function

    ''' <summary>
    ''' 倉庫商品累計を追加する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[ I ] 追加する倉庫商品累計の会社コード</param>
    ''' <param name="PI_DataNo">[ I ] 追加する倉庫商品累計の入出庫データNo</param>
    ''' <param name="PI_SoukoCd">[ I ] 追加する倉庫商品累計の倉庫コード</param>
    ''' <param name="PI_InOutYmd">[ I ] 追加する倉庫商品累計の伝票日付</param>
    ''' <param name="PI_DenkuCd">[ I ] 追加する倉庫商品累計の伝区コード</param>
    ''' <param name="PI_SurFugo">[ I ] 追加する倉庫商品累計を数量に算入する際の符号(数量の算入時はプラス)</param>
    ''' <param name="PI_ZaikFugo">[ I ] 追加する倉庫商品累計を在庫数量に算入する際の符号(数量の算入時はプラス)</param>
    ''' <param name="PI_MntYmd">[ I ] 処理開始時点の日時(文字列)</param>
    ''' <param name="PO_ErrMsg">[  O] エラーなどが発生した場合に内容を返す文字列</param>
    ''' <param name="PI_DenkuFuri">OPTIONAL:伝区コードが714(転送)の時の振替先の伝区コード</param>
    ''' <returns>0：成功  -255：失敗</returns>
    ''' <remarks></remarks>
    Private Function Insert_R31_SOUKO_HIN(ByVal PI_KaisyaCd As String,
                                          ByVal PI_DataNo As Integer,
                                          ByVal PI_SoukoCd As String,
                                          ByVal PI_InOutYmd As String,
                                          ByVal PI_DenkuCd As String,
                                          ByVal PI_SurFugo As Integer,
                                          ByVal PI_ZaikFugo As Integer,
                                          ByVal PI_MntYmd As String,
                                          ByRef PO_ErrMsg As String,
                                          Optional ByVal PI_DenkuFuri As String = "") As Integer

        Const WC_METHOD_NAME As String = "Insert_R31_SOUKO_HIN"

        Dim WP_RetCom01 As Com01Def.Com01Err

        Dim WP_SB As New System.Text.StringBuilder

        Insert_R31_SOUKO_HIN = -255

        Try
            PO_ErrMsg = ""
            WP_SB.Length = 0
            ' Writes one warehouse-total row per qualifying line in a single INSERT...SELECT. The
            ' arguments set warehouse, date, code and signs, except for 714, where warehouse, code
            ' and signs come from each line.
            WP_SB.AppendLine("INSERT INTO R31_SOUKO_HIN (")
            WP_SB.AppendLine(" KAISYA_CD, ")
            WP_SB.AppendLine(" SOUKO_CD, ")
            WP_SB.AppendLine(" HIN_CD, ")
            WP_SB.AppendLine(" LOT_RENBAN, ")
            WP_SB.AppendLine(" LOT_NO, ")
            WP_SB.AppendLine(" DEN_YMD, ")
            WP_SB.AppendLine(" INOUT_YMD, ")
            WP_SB.AppendLine(" DEN_BNR_CD, ")
            WP_SB.AppendLine(" DATA_NO, ")
            WP_SB.AppendLine(" MEI_SEQ, ")
            WP_SB.AppendLine(" DENKU_CD, ")
            WP_SB.AppendLine(" G_TANKA_FL, ")
            WP_SB.AppendLine(" SUR, ")
            WP_SB.AppendLine(" JUR, ")
            WP_SB.AppendLine(" SUR_GENTANKA, ")
            WP_SB.AppendLine(" JUR_GENTANKA, ")
            WP_SB.AppendLine(" ZEIOFF, ")
            WP_SB.AppendLine(" CALC_SUR_GENTANKA, ")
            WP_SB.AppendLine(" CALC_JUR_GENTANKA, ")
            WP_SB.AppendLine(" TRK_YMD, ")
            WP_SB.AppendLine(" MNT_YMD, ")
            WP_SB.AppendLine(" INPMAN ")
            WP_SB.AppendLine(") ")
            WP_SB.AppendLine("SELECT ")
            WP_SB.AppendLine(" D41.KAISYA_CD, ")
            ' For 714 the warehouse comes from each line's SOUKO_CD. For other codes the
            ' PI_SoukoCd argument is used for every row.
            If PI_DenkuCd = "714" Then
                WP_SB.AppendLine(" D42.SOUKO_CD AS SOUKO_CD, ")
            Else
                WP_SB.AppendLine(" '" & Replace(PI_SoukoCd, "'", "''") & "' AS SOUKO_CD, ")
            End If
            WP_SB.AppendLine(" D42.HIN_CD, ")
            WP_SB.AppendLine(" D42.LOT_RENBAN, ")
            WP_SB.AppendLine(" D42.LOT_NO, ")
            ' DEN_YMD and INOUT_YMD both take PI_InOutYmd, so the caller decides whether the
            ' receipt or the shipment date applies.
            WP_SB.AppendLine(" '" & Replace(PI_InOutYmd, "'", "''") & "' AS DEN_YMD, ")
            WP_SB.AppendLine(" '" & Replace(PI_InOutYmd, "'", "''") & "' AS INOUT_YMD, ")
            ' DEN_BNR_CD is the first character of PI_DenkuCd. Every code passed from this class
            ' therefore gives '7', the value Delete_R31_SOUKO_HIN filters on.
            WP_SB.AppendLine(" '" & Replace(Left(PI_DenkuCd, 1), "'", "''") & "' AS DEN_BNR_CD, ")
            WP_SB.AppendLine(" D41.DATA_NO, ")
            WP_SB.AppendLine(" D42.MEI_SEQ, ")
            ' For 714 each row keeps its line's DENKU_CD, 711 or 712 depending on the call. For
            ' other codes PI_DenkuCd is stored.
            If PI_DenkuCd = "714" Then
                WP_SB.AppendLine(" D42.DENKU_CD AS DENKU_CD, ")
            Else
                WP_SB.AppendLine(" '" & Replace(PI_DenkuCd, "'", "''") & "' AS DENKU_CD, ")
            End If
            WP_SB.AppendLine(" D42.G_TANKA_FL, ")
            ' Quantities are multiplied by both signs: for 714 the signs of each line's own
            ' C06_DENKU row, otherwise the argument signs. SUR 10 with signs 1 and -1 gives -10. A
            ' zero argument sign gives 0.
            If PI_DenkuCd = "714" Then
                WP_SB.AppendLine(" (SUM(D42.SUR) * C06.SUR_FUGO * C06.ZAIK_FUGO) AS SUR, ")
                WP_SB.AppendLine(" (SUM(D42.JUR) * C06.SUR_FUGO * C06.ZAIK_FUGO) AS JUR, ")
            Else
                WP_SB.AppendLine(" (SUM(D42.SUR) * " & PI_SurFugo & " * " & PI_ZaikFugo & ") AS SUR, ")
                WP_SB.AppendLine(" (SUM(D42.JUR) * " & PI_SurFugo & " * " & PI_ZaikFugo & ") AS JUR, ")
            End If
            WP_SB.AppendLine(" D42.TANKA, ")
            WP_SB.AppendLine(" D42.TANKA_JUR, ")

            ' ZEIOFF uses the recalculated amount from the derived table below, with the same sign
            ' rule as the quantities.
            If PI_DenkuCd = "714" Then
                WP_SB.AppendLine(" (SUM(D42.RECALC_ZEIOFF) * C06.SUR_FUGO * C06.ZAIK_FUGO) AS ZEIOFF, ")
            Else
                WP_SB.AppendLine(" (SUM(D42.RECALC_ZEIOFF) * " & PI_SurFugo & " * " & PI_ZaikFugo & ") AS ZEIOFF, ")
            End If

            ' The cost prices are filled only when the line's own C06_DENKU stock sign is -1, and
            ' are 0 otherwise. The test uses the line's code, not PI_DenkuCd or PI_ZaikFugo.
            WP_SB.AppendLine(" CASE C06.ZAIK_FUGO WHEN -1 THEN D42.TANKA ELSE 0 END AS CALC_SUR_GENTANKA,  ")
            WP_SB.AppendLine(" CASE C06.ZAIK_FUGO WHEN -1 THEN D42.TANKA_JUR ELSE 0 END AS CALC_JUR_GENTANKA,  ")


            WP_SB.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "' AS TRK_YMD, ")
            WP_SB.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "' AS MNT_YMD, ")
            ' INPMAN is the current FK01.gstrInpMan, not the user stored on the line.
            WP_SB.AppendLine(" '" & FK01.gstrInpMan & "' AS INPMAN ")
            WP_SB.AppendLine("FROM ")
            WP_SB.AppendLine(" D41_NYUSYU_HD AS D41 ")
            ' The derived table reads only this slip's lines and adds RECALC_ZEIOFF for the
            ' amounts above.
            WP_SB.AppendLine(" INNER JOIN ( ")
            WP_SB.AppendLine("")
            WP_SB.AppendLine("/* ↓ 端数処理前の税抜金額を再計算した入出庫ボディの結果セット ↓ */ ")
            WP_SB.AppendLine("SELECT")
            WP_SB.AppendLine(" D42.KAISYA_CD, D42.DATA_NO, D42.HIN_CD, D42.DENKU_CD, ")
            WP_SB.AppendLine(" D42.SOUKO_CD,")
            WP_SB.AppendLine(" D42.LOT_NO,")
            WP_SB.AppendLine(" D42.LOT_RENBAN,")
            WP_SB.AppendLine(" D42.SUR, D42.JUR,  ")
            WP_SB.AppendLine(" D42.MEI_SEQ, ")
            WP_SB.AppendLine(" D42.TANKA, D42.TANKA_JUR,")
            WP_SB.AppendLine(" D42.G_TANKA_FL,")
            ' RECALC_ZEIOFF with G_TANKA_FL 'K' is JUR × TANKA_JUR; with any other flag it is SUR
            ' × TANKA. Either way it falls back to the stored ZEIOFF when one factor is 0. SUR 3
            ' and TANKA 120.5 give 361.5, while SUR 3 and TANKA 0 give the stored ZEIOFF.
            WP_SB.AppendLine(" (CASE D42.G_TANKA_FL ")
            WP_SB.AppendLine("   WHEN 'K' THEN ")
            WP_SB.AppendLine("    (CASE ")
            WP_SB.AppendLine("      WHEN ((D42.JUR = 0) OR (D42.TANKA_JUR = 0)) THEN D42.ZEIOFF ")
            WP_SB.AppendLine("      ELSE (D42.JUR * D42.TANKA_JUR) ")
            WP_SB.AppendLine("     END) ")
            WP_SB.AppendLine("   ELSE ")
            WP_SB.AppendLine("    (CASE ")
            WP_SB.AppendLine("      WHEN ((D42.SUR = 0) OR (D42.TANKA = 0)) THEN D42.ZEIOFF ")
            WP_SB.AppendLine("      ELSE (D42.SUR * D42.TANKA) ")
            WP_SB.AppendLine("     END) ")
            WP_SB.AppendLine("  END) AS RECALC_ZEIOFF ")
            WP_SB.AppendLine("FROM ")
            WP_SB.AppendLine(" D42_NYUSYU_BD AS D42 ")
            WP_SB.AppendLine("WHERE ")
            ' Lines with a blank product code are left out, since they carry no stock.
            WP_SB.AppendLine(" RTRIM(D42.HIN_CD) <> '' AND ")
            WP_SB.AppendLine(" D42.DATA_NO = " & PI_DataNo & " AND ")
            WP_SB.AppendLine(" D42.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")
            WP_SB.AppendLine("/* ↑ 端数処理前の税抜金額を再計算した入出庫ボディの結果セット ↑ */ ")
            WP_SB.AppendLine("")
            WP_SB.AppendLine(" ) AS D42 ON ")
            WP_SB.AppendLine("  (D41.KAISYA_CD = D42.KAISYA_CD AND ")
            WP_SB.AppendLine("   D41.DATA_NO = D42.DATA_NO) ")
            ' The INNER JOINs drop lines whose code has no C06_DENKU row or whose product has no
            ' M52_HIN row. The WHERE clause also drops codes with a zero sign and products whose
            ' ZAIKO_YOUHI is not 1.
            WP_SB.AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
            WP_SB.AppendLine("  (D42.KAISYA_CD = C06.KAISYA_CD AND ")
            WP_SB.AppendLine("   D42.DENKU_CD = C06.DENKU_CD) ")
            WP_SB.AppendLine(" INNER JOIN M52_HIN AS M52 ON ")
            WP_SB.AppendLine("  (D42.KAISYA_CD = M52.KAISYA_CD AND ")
            WP_SB.AppendLine("   D42.HIN_CD = M52.HIN_CD) ")
            WP_SB.AppendLine("WHERE ")
            WP_SB.AppendLine(" D41.DATA_NO = " & PI_DataNo & " AND ")
            WP_SB.AppendLine(" C06.SUR_FUGO <> 0 AND ")
            WP_SB.AppendLine(" C06.ZAIK_FUGO <> 0 AND ")
            WP_SB.AppendLine(" M52.ZAIKO_YOUHI = " & 1 & " AND ")
            WP_SB.AppendLine(" D41.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")
            ' For 714, PI_DenkuFuri limits each call to lines coded 711 or 712, so each half is
            ' written with its own date.
            If PI_DenkuCd = "714" Then
                WP_SB.AppendLine(" AND D42.DENKU_CD = '" & Replace(PI_DenkuFuri, "'", "''") & "' ")
            End If
            ' MEI_SEQ is in the GROUP BY, so each line gives its own row and SUM covers only that
            ' line. For 714 the line's warehouse and code are grouped too, because they are
            ' selected directly.
            WP_SB.AppendLine("GROUP BY ")
            WP_SB.AppendLine(" D41.KAISYA_CD, ")
            WP_SB.AppendLine(" D42.HIN_CD, ")
            WP_SB.AppendLine(" D41.DATA_NO, ")
            WP_SB.AppendLine(" D42.MEI_SEQ, ")
            WP_SB.AppendLine(" D42.G_TANKA_FL, ")
            WP_SB.AppendLine(" D42.TANKA, ")
            WP_SB.AppendLine(" D42.TANKA_JUR, ")
            WP_SB.AppendLine(" D42.LOT_NO, ")
            WP_SB.AppendLine(" D42.LOT_RENBAN, ")
            If PI_DenkuCd = "714" Then
                WP_SB.AppendLine(" D42.SOUKO_CD, ")
                WP_SB.AppendLine(" D42.DENKU_CD, ")
            End If
            WP_SB.AppendLine(" C06.SUR_FUGO, C06.ZAIK_FUGO ")

            ' The zero passed for the row count means a slip with no qualifying lines still
            ' succeeds, having inserted nothing.
            WP_RetCom01 = m_Com01.RunSql(WP_SB.ToString(), 0)
            If WP_RetCom01 <> Com01Def.Com01Err.Ok Then
                If WP_RetCom01 = Com01Def.Com01Err.PrKeyErr Then
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & "(倉庫商品累計(通常商品分)　入出庫データNo[" & PI_DataNo & "])"
                    Exit Function
                ElseIf WP_RetCom01 = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & "(倉庫商品累計(通常商品分)　入出庫データNo[" & PI_DataNo & "])"
                    Exit Function
                Else
                    PO_ErrMsg = "倉庫商品累計の追加に失敗しました。" & vbCrLf & "(倉庫商品累計(通常商品分)　入出庫データNo[" & PI_DataNo & "])"
                    Exit Function
                End If
            End If


            Insert_R31_SOUKO_HIN = 0

        Catch ex As Exception

            Dim WP_Trace As New System.Diagnostics.StackTrace()
            Dim WP_Method As System.Diagnostics.StackFrame = WP_Trace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                              WP_Method.GetMethod().ReflectedType.ToString() & vbCrLf &
                              WP_Method.GetMethod.Name

        End Try

    End Function

    ''' <summary>
    ''' 倉庫商品累計を削除する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[ I ] 削除する倉庫商品累計の会社コード</param>
    ''' <param name="PI_DataNo">[ I ] 削除する倉庫商品累計の入出庫データNo</param>
    ''' <param name="PO_ErrMsg">[  O] エラーなどが発生した場合に内容を返す文字列</param>
    ''' <returns>0：成功  -255：失敗</returns>
    ''' <remarks></remarks>
    Private Function Delete_R31_SOUKO_HIN(ByVal PI_KaisyaCd As String,
                                          ByVal PI_DataNo As Integer,
                                          ByRef PO_ErrMsg As String) As Integer

        Const WC_METHOD_NAME As String = "Delete_R31_SOUKO_HIN"

        Delete_R31_SOUKO_HIN = -255

        Try
            PO_ErrMsg = ""

            Dim WP_RetCom01 As Com01Def.Com01Err
            Dim WP_Sql As String
            WP_Sql = ""
            ' Removes only rows with DEN_BNR_CD '7' for this DATA_NO, which is the full set
            ' Insert_R31_SOUKO_HIN writes for a slip.
            WP_Sql &= "DELETE FROM R31_SOUKO_HIN "
            WP_Sql &= "WHERE "
            WP_Sql &= " DEN_BNR_CD = '7' AND "
            WP_Sql &= " DATA_NO = " & PI_DataNo & " AND "
            WP_Sql &= " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            WP_RetCom01 = m_Com01.RunSql(WP_Sql, 0)
            If WP_RetCom01 <> Com01Def.Com01Err.Ok Then
                If WP_RetCom01 = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg &= vbCrLf & "(倉庫商品累計　入出庫データNo[" & PI_DataNo & "])"
                    Exit Function
                Else
                    PO_ErrMsg = "倉庫商品累計の更新に失敗しました。"
                    PO_ErrMsg &= vbCrLf & "(倉庫商品累計　入出庫データNo[" & PI_DataNo & "])"
                    Exit Function
                End If
            End If

            Delete_R31_SOUKO_HIN = 0

        Catch ex As Exception

            Dim WP_Trace As New System.Diagnostics.StackTrace()
            Dim WP_Method As System.Diagnostics.StackFrame = WP_Trace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                              WP_Method.GetMethod().ReflectedType.ToString() & vbCrLf &
                              WP_Method.GetMethod.Name

        End Try

    End Function

    ''' <summary>
    ''' 在庫管理テーブルを追加する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[ I ] 追加する在庫管理テーブルの会社コード</param>
    ''' <param name="PI_DataNo">[ I ] 追加する在庫管理テーブルの入出庫データNo</param>
    ''' <param name="PI_MntYmd">[ I ] 処理開始時点の日時(文字列)</param>
    ''' <param name="PO_ErrMsg">[  O] エラーなどが発生した場合に内容を返す文字列</param>
    ''' <returns>0：成功  -255：失敗</returns>
    ''' <remarks></remarks>
    Private Function Insert_R33_LOT(ByVal PI_KaisyaCd As String,
                                    ByVal PI_DataNo As Integer,
                                    ByVal PI_MntYmd As String,
                                    ByRef PO_ErrMsg As String) As Integer

        Const WC_METHOD_NAME As String = "Insert_R33_LOT"

        Dim WP_RetCom01 As Com01Def.Com01Err
        Dim WP_SB As New System.Text.StringBuilder

        Insert_R33_LOT = -255

        Try
            PO_ErrMsg = ""
            WP_SB.Length = 0
            ' Writes one lot row per stored 711 line with a non-zero LOT_RENBAN. Lines of other
            ' codes, or without a lot number, give none.
            WP_SB.AppendLine("INSERT INTO R33_LOT ")
            WP_SB.AppendLine("(KAISYA_CD, ")
            WP_SB.AppendLine("LOT_RENBAN, ")
            WP_SB.AppendLine("ORG_LOT_RENBAN, ")
            WP_SB.AppendLine("DEN_BNR_CD, ")
            WP_SB.AppendLine("DATA_NO, ")
            WP_SB.AppendLine("MEI_SEQ, ")
            WP_SB.AppendLine("LOT_NO, ")
            WP_SB.AppendLine("LOT_IN_YMD, ")
            WP_SB.AppendLine("G_TANKA_FL, ")
            WP_SB.AppendLine("KIKAKU, ")
            WP_SB.AppendLine("BIKOU, ")
            WP_SB.AppendLine("BIKOU2, ")
            WP_SB.AppendLine("SUR_TANI_NM, ")
            WP_SB.AppendLine("JUR_TANI_NM, ")
            WP_SB.AppendLine("SELL_BY_YMD, ")
            WP_SB.AppendLine("LOT_GENTANKA_SUR, ")
            WP_SB.AppendLine("LOT_GENTANKA_JUR, ")
            WP_SB.AppendLine("TRK_YMD, ")
            WP_SB.AppendLine("MNT_YMD, ")
            WP_SB.AppendLine("INPMAN) ")
            WP_SB.AppendLine("SELECT  ")
            WP_SB.AppendLine("B.KAISYA_CD, ")
            WP_SB.AppendLine("B.LOT_RENBAN, ")
            ' ORG_LOT_RENBAN wraps the number in S and E, so LOT_RENBAN 42 gives 'S42E'.
            WP_SB.AppendLine("'S' + CAST(B.LOT_RENBAN AS VARCHAR) + 'E' AS ORG_LOT_RENBAN, ")
            WP_SB.AppendLine("'7' AS DEN_BNR_CD, ")
            WP_SB.AppendLine("B.DATA_NO, ")
            WP_SB.AppendLine("B.MEI_SEQ, ")
            WP_SB.AppendLine("B.LOT_NO, ")
            ' The lot's receipt date is the header's DEN_YMD, not the line's or IN_YMD.
            WP_SB.AppendLine("H.DEN_YMD AS LOT_IN_YMD, ")
            WP_SB.AppendLine("B.G_TANKA_FL, ")
            WP_SB.AppendLine("B.KIKAKU, ")
            WP_SB.AppendLine("B.BIKOU, ")
            WP_SB.AppendLine("B.BIKOU2, ")
            WP_SB.AppendLine("B.TANI_NM, ")
            ' The unit name comes from the product master. The INNER JOIN drops a line whose
            ' product has no M52_HIN row, so that line gets no lot row.
            WP_SB.AppendLine("M52.JUR_TANI_NM, ")
            WP_SB.AppendLine("B.SELL_BY_YMD, ")
            WP_SB.AppendLine("B.TANKA, ")
            WP_SB.AppendLine("B.TANKA_JUR, ")
            WP_SB.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "' AS TRK_YMD, ")
            WP_SB.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "' AS MNT_YMD, ")
            WP_SB.AppendLine(" B.INPMAN ")
            WP_SB.AppendLine("FROM D41_NYUSYU_HD AS H  ")
            WP_SB.AppendLine("INNER JOIN D42_NYUSYU_BD AS B ON ")
            WP_SB.AppendLine("B.DATA_NO = H.DATA_NO AND  ")
            WP_SB.AppendLine("B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            WP_SB.AppendLine("INNER JOIN M52_HIN AS M52 ON ")
            WP_SB.AppendLine("M52.HIN_CD = B.HIN_CD AND  ")
            WP_SB.AppendLine("M52.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            WP_SB.AppendLine("WHERE  ")
            WP_SB.AppendLine("B.DATA_NO = " & PI_DataNo & " AND  ")
            WP_SB.AppendLine("B.DENKU_CD = '711' AND ")
            WP_SB.AppendLine("B.LOT_RENBAN <> 0 AND ")
            WP_SB.AppendLine("H.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")

            ' A duplicate key arises when the same LOT_RENBAN is already present in R33_LOT, for
            ' instance when this runs twice for one slip without Delete_R33_LOT in between.
            WP_RetCom01 = m_Com01.RunSql(WP_SB.ToString(), 0)
            If WP_RetCom01 <> Com01Def.Com01Err.Ok Then
                If WP_RetCom01 = Com01Def.Com01Err.PrKeyErr Then
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & "(Lot管理ﾃｰﾌﾞﾙ　入出庫データNo[" & PI_DataNo & "])"
                    Exit Function
                ElseIf WP_RetCom01 = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & "(Lot管理ﾃｰﾌﾞﾙ　入出庫データNo[" & PI_DataNo & "])"
                    Exit Function
                Else
                    PO_ErrMsg = "在庫管理テーブルの追加に失敗しました。" & vbCrLf & "(Lot管理ﾃｰﾌﾞﾙ　入出庫データNo[" & PI_DataNo & "])"
                    Exit Function
                End If
            End If


            Insert_R33_LOT = 0

        Catch ex As Exception

            Dim WP_Trace As New System.Diagnostics.StackTrace()
            Dim WP_Method As System.Diagnostics.StackFrame = WP_Trace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                              WP_Method.GetMethod().ReflectedType.ToString() & vbCrLf &
                              WP_Method.GetMethod.Name

        End Try

    End Function

    ''' <summary>
    ''' 在庫管理テーブルを削除する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[ I ] 削除する在庫管理テーブルの会社コード</param>
    ''' <param name="PI_DataNo">[ I ] 削除する在庫管理テーブルの入出庫データNo</param>
    ''' <param name="PO_ErrMsg">[  O] エラーなどが発生した場合に内容を返す文字列</param>
    ''' <returns>0：成功  -255：失敗</returns>
    ''' <remarks></remarks>
    Private Function Delete_R33_LOT(ByVal PI_KaisyaCd As String,
                                    ByVal PI_DataNo As Integer,
                                    ByRef PO_ErrMsg As String) As Integer

        Const WC_METHOD_NAME As String = "Delete_R33_LOT"
        Dim WP_RetCom01 As Com01Def.Com01Err
        Dim WP_SB As New System.Text.StringBuilder

        Delete_R33_LOT = -255

        Try
            PO_ErrMsg = ""
            WP_SB.Length = 0
            ' The DEN_BNR_CD '7' and DATA_NO filter matches exactly the rows Insert_R33_LOT writes
            ' for this slip.
            WP_SB.AppendLine("DELETE FROM R33_LOT ")
            WP_SB.AppendLine("WHERE ")
            WP_SB.AppendLine("DEN_BNR_CD = '7' AND ")
            WP_SB.AppendLine("DATA_NO = " & PI_DataNo & " AND ")
            WP_SB.AppendLine("KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")

            WP_RetCom01 = m_Com01.RunSql(WP_SB.ToString(), 0)
            If WP_RetCom01 <> Com01Def.Com01Err.Ok Then
                If WP_RetCom01 = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg &= vbCrLf & "(Lot管理ﾃｰﾌﾞﾙ　入出庫データNo[" & PI_DataNo & "])"
                    Exit Function
                Else
                    PO_ErrMsg = "倉(Lot管理ﾃｰﾌﾞﾙの削除に失敗しました。"
                    PO_ErrMsg &= vbCrLf & "((Lot管理ﾃｰﾌﾞﾙ　入出庫データNo[" & PI_DataNo & "])"
                    Exit Function
                End If
            End If

            Delete_R33_LOT = 0

        Catch ex As Exception

            Dim WP_Trace As New System.Diagnostics.StackTrace()
            Dim WP_Method As System.Diagnostics.StackFrame = WP_Trace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                              WP_Method.GetMethod().ReflectedType.ToString() & vbCrLf &
                              WP_Method.GetMethod.Name

        End Try

    End Function

#Region "型宣言"

    ''' <summary>
    ''' 呼び出し元で入出庫情報抽出時に条件を設定するための型定義
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure gtypSearch

        ''' <summary>
        ''' データNo(大元キー)From
        ''' </summary>
        Public DataNo_Fr As Integer

        ''' <summary>
        ''' データNo(大元キー)To
        ''' </summary>
        Public DataNo_To As Integer

        ''' <summary>
        ''' 伝票番号From
        ''' </summary>
        Public DenNo_Fr As String

        ''' <summary>
        ''' 伝票番号To
        ''' </summary>
        Public DenNo_To As String

        ''' <summary>
        ''' 伝区
        ''' </summary>
        Public DenkuCd As String

        ''' <summary>
        ''' 入庫倉庫
        ''' </summary>
        Public NyuSoukoCd As String

        ''' <summary>
        ''' 出庫倉庫
        ''' </summary>
        Public SyuSoukoCd As String

        ''' <summary>
        ''' 担当者
        ''' </summary>
        Public TanCd As String

        ''' <summary>
        ''' 伝票日付From
        ''' </summary>
        Public DenYmd_Fr As String

        ''' <summary>
        ''' 伝票日付To
        ''' </summary>
        Public DenYmd_To As String

        ''' <summary>
        ''' 入力者
        ''' </summary>
        Public Inpman As String

        ''' <summary>
        ''' 並び順(Order By 句のColumn部分)
        ''' </summary>
        Public OrderBy As String

        ''' <summary>
        ''' 未設定の状態にする
        ''' </summary>
        Public Sub Initialize()
            ' Zero and empty values mean unset for MakeSqlRead. After this call a read returns
            ' every slip of the current company, ordered by DATA_NO and LINE_NO.
            Me.DataNo_Fr = 0
            Me.DataNo_To = 0
            Me.DenNo_Fr = ""
            Me.DenNo_To = ""
            Me.DenkuCd = ""
            Me.NyuSoukoCd = ""
            Me.SyuSoukoCd = ""
            Me.TanCd = ""
            Me.DenYmd_Fr = ""
            Me.DenYmd_To = ""
            Me.Inpman = ""
            Me.OrderBy = ""
        End Sub

    End Structure


    ''' <summary>GetDenpyoLst の結果（0:伝票あり、15:伝票なし）</summary>
    Public Enum enmGetDenRtn As Integer
        ''' <summary>
        ''' GetDenpyoLst and GetOneDenpyo return these numbers as plain Integer; 15 is their
        ''' not-found result.
        ''' </summary>
        Exist_Den = 0
        NotExist_Den = 15
    End Enum

    ''' <summary>InsertOneDenpyo の結果（0:正常、正:登録済みで警告あり）</summary>
    Public Enum enmInsOneRtn As Integer
        ''' <summary>
        ''' InsertOneDenpyo itself returns Integer 0 or -255 and reports the numbering-limit warning
        ''' through PO_SaiWrnMsg.
        ''' </summary>
        INS_OK = 0
        WanningOut = 1
        WanningDenNo = 2
    End Enum

    ''' <summary>
    ''' 入出庫伝票更新区分
    ''' </summary>
    Public Enum UpdateAction As Integer
        ''' <summary>
        ''' Initialize sets Skip, so a header or line does nothing in WriteFromList, InsertOneDenpyo
        ''' or UpdateOneDenpyo until KousinSiji is set.
        ''' </summary>
        Del = -1
        Skip = 0
        Add = 1
        Update = 2
    End Enum

    ''' <summary>
    ''' 入出庫データの情報を格納する構造体
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure MovementHeader
        '入出庫データヘッダー構造体
        Public KAISYA_CD As String
        ''' <summary>
        ''' Assigned by InsertOneDenpyo; together with KAISYA_CD it is the key used by every
        ''' statement in this class.
        ''' </summary>
        Public DATA_NO As Integer
        Public SETL_YMD As String
        Public MON_SIMYMD As String
        Public DEN_YMD As String
        Public OUT_YMD As String
        Public IN_YMD As String
        ''' <summary>
        ''' Kept from the caller or replaced by the numbered value, depending on the numbering
        ''' method in InsertOneDenpyo.
        ''' </summary>
        Public DEN_NO As Integer
        Public DENKU_CD As String
        Public NYUSOUKO_CD As String
        Public SYUSOUKO_CD As String
        Public IDOSOUKO_CD As String
        Public TAN_CD As String
        Public BUKA_CD As String
        Public JIGYOU_CD As String
        Public TEKI_CD As String
        Public TEKI_NM1 As String
        Public TEKI_NM2 As String
        Public SYOUNIN As Integer
        Public CHECK_FL As Integer
        Public DENH_FL As Integer
        Public IMPORT_FL As Integer
        Public TRK_YMD As String
        Public MNT_YMD As String
        Public CHG_YMD As String
        Public INPMAN As String
        ''' <summary>
        ''' Counter read from the stored row. Lock_D41_NYUSYU_HD compares it before an update or
        ''' delete, and -1 skips that comparison.
        ''' </summary>
        Public CNTER As Integer
        '入出庫データボディー構造体Listを保持
        Public Bd As List(Of MovementLine)

        '処理区分用
        Public KousinSiji As UpdateAction

        '画面用 2024/05/14
        Public DENKU_RM As String                 '伝区略名

        '2017-08-02
        Public NYUSOUKO_RM As String              '入庫倉庫名（FKCom.typDataNskHd より移動）
        Public NYUSOUKO_JIGYOU_CD As String       '（FKCom.typDataNskHd より移動）
        Public NYUSOUKO_MAIL As String            '（FKCom.typDataNskHd より移動）
        Public SYUSOUKO_RM As String              '出庫倉庫名（FKCom.typDataNskHd より移動）
        Public SYUSOUKO_JIGYOU_CD As String       '（FKCom.typDataNskHd より移動）
        Public SYUSOUKO_MAIL As String            '（FKCom.typDataNskHd より移動）
        Public IDOSOUKO_RM As String              '移動倉庫名（FKCom.typDataNskHd より移動）
        Public TAN_RM As String                   '担当者名（FKCom.typDataNskHd より移動）
        Public JIGYOU_RM As String                '事業所名（FKCom.typDataNskHd より移動）

        Public INPMAN_RM As String                '入力担当者名(履歴用)

        '明細SEQの最大値
        Public Max_MEI_SEQ As Integer

        ''' <summary>
        ''' Sets CNTER to -1, which turns off the counter check in Lock_D41_NYUSYU_HD, and gives Bd
        ''' a new empty list.
        ''' </summary>
        Public Sub Initialize()
            Me.KAISYA_CD = ""
            Me.DATA_NO = 0
            Me.SETL_YMD = ""
            Me.MON_SIMYMD = ""
            Me.DEN_YMD = ""
            Me.OUT_YMD = ""
            Me.IN_YMD = ""
            Me.DEN_NO = 0
            Me.DENKU_CD = ""
            Me.NYUSOUKO_CD = ""
            Me.SYUSOUKO_CD = ""
            Me.IDOSOUKO_CD = ""
            Me.TAN_CD = ""
            Me.BUKA_CD = ""
            Me.JIGYOU_CD = ""
            Me.TEKI_CD = ""
            Me.TEKI_NM1 = ""
            Me.TEKI_NM2 = ""
            Me.SYOUNIN = 0
            Me.CHECK_FL = 0
            Me.DENH_FL = 0
            Me.IMPORT_FL = 0
            Me.TRK_YMD = ""
            Me.MNT_YMD = ""
            Me.CHG_YMD = ""
            Me.INPMAN = ""
            Me.CNTER = -1
            ' A new list is created rather than clearing the old one, so copies of this header
            ' made earlier keep their own lines.
            Me.Bd = New List(Of MovementLine)
            Me.Bd.Clear()

            '処理区分用
            Me.KousinSiji = UpdateAction.Skip

            '画面用 2024/05/14
            Me.DENKU_RM = ""                 '伝区略名

            '2017-08-02 FKCom.typDataNskHd より追加
            Me.NYUSOUKO_RM = ""
            Me.NYUSOUKO_JIGYOU_CD = ""
            Me.NYUSOUKO_MAIL = ""
            Me.SYUSOUKO_RM = ""
            Me.SYUSOUKO_JIGYOU_CD = ""
            Me.SYUSOUKO_MAIL = ""
            Me.IDOSOUKO_RM = ""
            Me.TAN_RM = ""
            Me.JIGYOU_RM = ""
            Me.INPMAN_RM = ""

            Me.Max_MEI_SEQ = 0

        End Sub


        ''' <summary>
        ''' MemberwiseClone copies the fields, which would leave both headers sharing one Bd list.
        ''' Two fresh lists of copied lines are therefore built: one for the clone, and one that
        ''' replaces the Bd of the instance Clone is called on. Afterwards the two headers share no
        ''' lines, and any other reference to the old list is detached from both.
        ''' </summary>
        Public Function Clone() As MovementHeader

            Dim WP_NskHd As New MovementHeader

            WP_NskHd = CType(Me.MemberwiseClone(), MovementHeader)

            Dim WP_List1 As New List(Of MovementLine)
            Dim WP_List2 As New List(Of MovementLine)

            For iBd As Integer = 0 To Bd.Count - 1

                WP_List1.Add(Me.Bd(iBd).Clone)
                WP_List2.Add(Me.Bd(iBd).Clone)

            Next

            ' Me in a Structure method refers to the variable Clone was called on, so that
            ' variable's Bd is replaced as well.
            Me.Bd = WP_List1

            WP_NskHd.Bd = WP_List2

            Return WP_NskHd

        End Function

    End Structure

    ''' <summary>
    ''' 入出庫データボディーの情報を格納する構造体
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure MovementLine
        ''' <summary>
        ''' Lines with DelChk True are left out of TOTAL_KIN and LINE_CNT. They are still inserted,
        ''' updated or deleted according to KousinSiji.
        ''' </summary>
        Public DelChk As Boolean
        Public MEI_SEQ As Integer
        Public LINE_NO As Integer
        Public DENKU_CD As String
        Public JDATA_NO As Integer
        ''' <summary>
        ''' Stored trimmed and left-padded to nine characters. It must be blank whenever JDATA_NO is
        ''' 0 for Add and Update lines.
        ''' </summary>
        Public JYU_NO As String
        Public JMEI_SEQ As Integer
        Public JLINE_NO As Integer
        Public HIN_CD As String
        ''' <summary>
        ''' 0 means no lot number has been assigned yet. An Add or Update line that has a LOT_NO
        ''' receives one when written.
        ''' </summary>
        Public LOT_RENBAN As Integer
        Public LOT_NO As String
        Public SELL_BY_YMD As String
        Public HIN_NM1 As String
        Public KIKAKU As String
        Public SOUKO_CD As String
        Public SOUKO_RM As String             '入力倉庫


        Public HIN_SYU_CD As String
        Public BIKOU As String
        Public BIKOU2 As String
        Public KAZEI_CD As String
        ''' <summary>
        ''' 'K' makes RECALC_ZEIOFF use JUR and TANKA_JUR. Initialize sets 'P', which takes the SUR
        ''' × TANKA branch.
        ''' </summary>
        Public G_TANKA_FL As String
        Public IRI_SUR As Decimal
        Public CASE_SUR As Decimal
        Public TANI_JUR As Decimal
        Public SUR As Decimal
        Public TANI_NM As String
        ''' <summary>
        ''' Values above 9999999 are stored as 0.
        ''' </summary>
        Public JUR As Decimal
        Public TANKA As Decimal
        Public TANKA_JUR As Decimal
        Public KIN As Decimal
        '20160801 対応↓↓↓↓↓
        Public ZEIOFF As Decimal
        '20160801 対応↑↑↑↑↑
        Public ZEI As Decimal
        Public CHECK_MK As Integer
        Public TRK_YMD As String
        Public MNT_YMD As String
        Public CHG_YMD As String
        Public INPMAN As String
        Public CNTER As Integer
        ''' <summary>
        ''' Filled only by reads through MakeSqlRead; no write method stores these counts.
        ''' </summary>
        Public LotUriCnt As Integer
        Public LotNskCnt As Integer
        Public LotPrdCnt As Integer
        Public LOT_IN_YMD As String


        ''' <summary>
        ''' Chooses whether the line is added, updated, deleted or skipped in InsertOneDenpyo and
        ''' UpdateOneDenpyo.
        ''' </summary>
        Public KousinSiji As UpdateAction

        '画面用 2024/05/14
        Public DENKU_RM As String                 '伝区略名
        Public HIN_SYU_RM As String               '品種略名
        Public HIN_SYU_BNR As FKDef.genmHinSyuBnr       '品種分類

        '商品マスタキャッシュ項目
        Public Hin_JIGYOU_CD As String
        Public Hin_LOT_FL As FKDef.genmLotFl
        Public Hin_HGEN_TNK_NUKI As Decimal
        Public Hin_ZAIKO_TNK_NUKI As Decimal
        Public Hin_ZAIKO_JUR_TNK_NUKI As Decimal
        Public Hin_TANI_JUR As Decimal
        Public Hin_JUR_TANI_NM As String
        Public Hin_HIRI_SUR As Decimal
        Public Hin_ZAIKO_YOUHI As FKDef.genmZaikoYouhi
        Public Hin_GENKA_HOU As FKDef.genmGenkaHou
        Public Hin_TANA_HOU As FKDef.genmTanaHou
        Public Hin_KNG_HSU_FL As FKDef.genmKngHsuFl


        '2024/06/15  原単価(履歴用で更新プログラムでは使用できませんので注意して下さい。)
        Public GenTnk_Standard As Decimal         '標準原単価・売単価(税引)'（PreViewで使用）
        Public GenTnk_LastSir As Decimal          '最終仕入原単価(税引)(履歴用で更新プログラムでは使用できませんので注意して下さい。)
        Public GenTnk_SoukoAvg As Decimal         '倉庫商品原単価(税引)(履歴用で更新プログラムでは使用できませんので注意して下さい。)
        Public GenTnk_Zaiko As Decimal            '在庫原単価(税引)(履歴用で更新プログラムでは使用できませんので注意して下さい。)

        ''' <summary>
        ''' Sets CNTER to -1, G_TANKA_FL to 'P' and KousinSiji to Skip, so a new line does nothing
        ''' until the caller marks it.
        ''' </summary>
        Public Sub Initialize()
            Me.DelChk = False
            Me.MEI_SEQ = 0
            Me.LINE_NO = 0
            Me.DENKU_CD = ""
            Me.JDATA_NO = 0
            Me.JYU_NO = ""
            Me.JMEI_SEQ = 0
            Me.JLINE_NO = 0
            Me.HIN_CD = ""
            Me.LOT_RENBAN = 0
            Me.LOT_NO = ""
            Me.SELL_BY_YMD = ""
            Me.HIN_NM1 = ""
            Me.KIKAKU = ""
            Me.SOUKO_CD = ""
            Me.SOUKO_RM = ""
            Me.HIN_SYU_CD = ""
            Me.BIKOU = ""
            Me.BIKOU2 = ""
            Me.KAZEI_CD = ""
            Me.G_TANKA_FL = "P"
            Me.IRI_SUR = 0
            Me.CASE_SUR = 0
            Me.TANI_JUR = 0
            Me.SUR = 0
            Me.TANI_NM = ""
            Me.JUR = 0
            Me.TANKA = 0
            Me.TANKA_JUR = 0
            Me.KIN = 0
            '20160801 対応↓↓↓↓↓
            Me.ZEIOFF = 0
            '20160801 対応↑↑↑↑↑
            Me.ZEI = 0
            Me.CHECK_MK = 0
            Me.TRK_YMD = ""
            Me.MNT_YMD = ""
            Me.CHG_YMD = ""
            Me.INPMAN = ""
            Me.CNTER = -1
            Me.LotUriCnt = 0
            Me.LotNskCnt = 0
            Me.LotPrdCnt = 0
            Me.LOT_IN_YMD = ""

            Me.KousinSiji = UpdateAction.Skip

            '画面用 2024/05/14
            Me.DENKU_RM = ""               '伝区略名
            Me.HIN_SYU_RM = ""               '品種略名
            ' Assigning Nothing to an enum field gives its zero value.
            Me.HIN_SYU_BNR = Nothing         '品種分類

            '商品マスタキャッシュ項目
            Me.Hin_JIGYOU_CD = ""
            Me.Hin_LOT_FL = FKDef.genmLotFl.Normal
            Me.Hin_HGEN_TNK_NUKI = 0
            Me.Hin_ZAIKO_TNK_NUKI = 0
            Me.Hin_ZAIKO_JUR_TNK_NUKI = 0
            Me.Hin_TANI_JUR = 0
            Me.Hin_JUR_TANI_NM = ""
            Me.Hin_HIRI_SUR = 0
            Me.Hin_ZAIKO_YOUHI = FKDef.genmZaikoYouhi.NotNeed
            Me.Hin_GENKA_HOU = FKDef.genmGenkaHou.StandardCost
            Me.Hin_TANA_HOU = FKDef.genmTanaHou.StandardCost
            Me.Hin_KNG_HSU_FL = FKDef.genmKngHsuFl.Down


            '2024/06/15  原単価(履歴用で更新プログラムでは使用できませんので注意して下さい。)
            Me.GenTnk_Standard = 0         '標準原単価・売単価(税引)'（PreViewで使用）
            Me.GenTnk_LastSir = 0          '最終仕入原単価(税引)(履歴用で更新プログラムでは使用できませんので注意して下さい。)
            Me.GenTnk_SoukoAvg = 0         '倉庫商品原単価(税引)(履歴用で更新プログラムでは使用できませんので注意して下さい。)
            Me.GenTnk_Zaiko = 0            '在庫原単価(税引)(履歴用で更新プログラムでは使用できませんので注意して下さい。)

        End Sub

        ''' <summary>
        ''' MemberwiseClone on a Structure copies every field. All fields are value types or
        ''' strings, so the copy shares nothing that can change.
        ''' </summary>
        Public Function Clone() As MovementLine

            Return CType(Me.MemberwiseClone(), MovementLine)

        End Function

    End Structure


    ''' <summary>
    ''' 伝区符号を格納する構造体
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure typDenkuFugo
        ''' <summary>
        ''' Filled from C06_DENKU.SUR_FUGO and used as the quantity multiplier for warehouse totals.
        ''' </summary>
        Public QuantitySign As Integer
        ''' <summary>
        ''' Filled from C06_DENKU.ZAIK_FUGO and multiplied into quantities together with
        ''' QuantitySign.
        ''' </summary>
        Public StockSign As Integer
    End Structure
#End Region

End Class
