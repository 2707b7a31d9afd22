' Reads and maintains rows of the M24_KOZA table for the company value in FK01.gstrKaiCd, and
' hands them to callers either as gtypKoza structures or as a DataSet. Searches use the shared
' m_Joken conditions: FncMakeSqlRead turns them into one SELECT, and SetToStruct copies each
' result row into a structure. FncInsert, FncUpdate and FncDelete run their SQL through m_Com01.
' When asked to commit, they open and close their own transaction. Update and delete first call
' FncLockMyRec, which locks the row and compares its CNTER counter; delete also runs
' FncDeleteCheck beforehand and FncDeleteOtherMst afterwards. The public methods catch exceptions,
' return a status code and put readable failure text into PO_ErrMsg.
Imports System.Text

Public Class CLS_M24_Koza
    '********************************************************************************
    '口座マスタクラス
    '作成日：2017/08/16
    '********************************************************************************
    Private Const C_CLASS_NAME As String = "CLS_M24_Koza"
    '--------------------------------------------------------------------------------
    ' 変数定義
    '--------------------------------------------------------------------------------
    ''' <summary>Com01クラス</summary>
    Public m_Com01 As Com01
    ''' <summary>検索条件</summary>
    Public m_Joken As gtypSearch

    '------------------------------------------------------
    'コンストラクタ
    '------------------------------------------------------
    Public Sub New(ByRef PI_Com01 As Com01)
        ' Every query and statement in the class runs through m_Com01, so a missing object is
        ' refused here at construction instead of surfacing as a failure in a later call.
        If PI_Com01 Is Nothing Then
            Throw New Exception(C_CLASS_NAME & "初期化エラー  PI_Com01がNothingです")
        End If
        ' The Is Nothing test above only compiles for a reference type, so m_Com01 refers to the
        ' caller's own object and any state it keeps is shared with the caller. The following
        ' Initialize puts every search condition at its no-filter value, so GetKoza called
        ' straight after construction reads every row for the company.
        m_Com01 = PI_Com01
        '基本情報項目を初期化
        m_Joken.Initialize()
    End Sub

    '------------------------------------------------------
    ' 口座データを検索して返す
    '------------------------------------------------------
    ''' <summary>
    ''' 口座データを検索して返す
    ''' </summary>
    ''' <param name="PO_DataList">検索されたデータを返すリスト</param>
    ''' <param name="PO_ErrMsg">PIエラー時のエラーメッセージ返還用</param>
    ''' <returns>0=正常、0以外=異常</returns>
    Public Function GetKoza(ByRef PO_DataList As List(Of gtypKoza), ByRef PO_ErrMsg As String) As Integer

        ' RtnSts starts as the system-error code. Any Exit Try that leaves it unchanged (null
        ' list, failed read, exception) therefore returns RTN_ERR_SYSTEM; only the no-data and
        ' success branches overwrite it.
        Dim RtnSts As Integer = Com01.RTN_ERR_SYSTEM   'メソッドの戻り値
        Dim SqlSt As String                             'SQL文
        Dim KotnData As gtypKoza                        '口座データ
        Dim Kotnds As DataSet = Nothing                 'データセット

        Dim cErr As Com01Def.Com01Err

        ' One gtypKoza variable is reused for every row. Because gtypKoza is a Structure, List.Add
        ' stores a copy, so filling the variable again for the next row does not alter entries
        ' already in the list.
        KotnData = New gtypKoza

        Try
            PO_ErrMsg = ""

            '口座データ取得データ検証 *********************
            If PO_DataList Is Nothing Then
                ' A null list gets a message but keeps the system-error status; the list is never
                ' created here and must be supplied by the caller.
                PO_ErrMsg = "口座データを設定するリストがNothingです"
                Exit Try
            End If

            ' Old contents are removed before the read, so after a failed or empty read the caller
            ' holds an empty list rather than rows from an earlier call.
            PO_DataList.Clear()

            '入力チェック **********************************

            ''条件式 作成 ##########################################################################################################
            SqlSt = ""

            ' The SQL depends entirely on the current m_Joken values, so callers set their
            ' conditions on m_Joken before calling GetKoza.
            SqlSt = FncMakeSqlRead()

            '業務データセットを宣言
            Kotnds = New DataSet

            ' The code reads the result three ways: a negative value is a read failure, Inv is an
            ' empty result, and anything else means Tables(0) holds at least one row. The table
            ' name passed here is the empty string; the DataSet overload passes the caller's name.
            cErr = m_Com01.ExecuteAdapter(SqlSt, Kotnds, "")
            If cErr < 0 Then
                PO_ErrMsg = "口座マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf cErr = Com01Def.Com01Err.Inv Then
                RtnSts = Com01.RTN_ERR_NO_DATA
                ' Setting Kotnds to Nothing right after Dispose keeps the Finally block from
                ' disposing the same DataSet a second time.
                Kotnds.Dispose()
                Kotnds = Nothing
                Exit Try
            End If
            ' Rows arrive ordered by KOZA_CD ascending, and the loop keeps that order in
            ' PO_DataList.
            For I As Integer = 0 To Kotnds.Tables(0).Rows.Count - 1
                SetToStruct(Kotnds.Tables(0).Rows(I), KotnData)
                PO_DataList.Add(KotnData)
            Next

            ' The structures hold their own strings and numbers, so the DataSet can be released as
            ' soon as the rows are copied.
            Kotnds.Dispose()
            Kotnds = Nothing

            ' Success is reported even when the conditions matched rows that were all copied; an
            ' empty result never reaches here because Inv exits above with RTN_ERR_NO_DATA.
            RtnSts = Com01.RTN_SUCCESS
            Exit Try

        Catch ex As Exception
            ' A StackTrace created inside the Catch starts at the current method, so frame 0
            ' yields this class and method name. They are appended under the exception message to
            ' show where the failure occurred.
            Dim StMsg As New StackTrace
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & StMsg.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & StMsg.GetFrame(0).GetMethod.Name
            Exit Try
        Finally
            ' Exceptions thrown by Dispose are swallowed so that cleanup cannot replace the status
            ' and message already decided in the Try or Catch.
            Try
                If Kotnds IsNot Nothing Then
                    Kotnds.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try

        Return RtnSts

    End Function

    '------------------------------------------------------
    ' 取得した口座データを任意のStructにうつす
    '------------------------------------------------------
    ''' <summary>
    ''' 取得した口座データを任意のStruct(gtypKoza)にうつす
    ''' </summary>
    ''' <param name="PI_DataRow">読み込まれているDataRow</param>
    ''' <param name="PO_Struct">移し替え先のgtypKoza</param>
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As gtypKoza)
        ' Initialize resets every field before the copy. Every field except KousinSiji is then
        ' overwritten from the row, and KousinSiji is left at Skip, so nothing from the previous
        ' row survives in the reused structure.
        PO_Struct.Initialize()
        With PI_DataRow
            ' Each column is assigned through VB's implicit conversion from Object. A column
            ' holding DBNull would raise an exception that ends in the caller's Catch as an error
            ' message, so the columns read here are expected to hold values.
            PO_Struct.CD = .Item("KOZA_CD")
            PO_Struct.NM = .Item("KOZA_NM")
            PO_Struct.BANK_CD = .Item("BANK_CD")
            PO_Struct.SITEN_CD = .Item("SITEN_CD")
            ' KOZA_SYU, and SIYO_KBN below, are converted from the stored number into the FKDef
            ' enum fields, so the stored numbers are taken as enum values directly.
            PO_Struct.KOZA_SYU = .Item("KOZA_SYU")
            PO_Struct.KOZA_NO = .Item("KOZA_NO")
            PO_Struct.BANK_KM = .Item("BANK_KM")
            PO_Struct.SITEN_KM = .Item("SITEN_KM")
            PO_Struct.KANAMEIGI = .Item("KANAMEIGI")
            PO_Struct.FB_IRAI_CD = .Item("FB_IRAI_CD")
            PO_Struct.ITAKU_CD = .Item("ITAKU_CD")
            PO_Struct.ITAKU_NM = .Item("ITAKU_NM")
            PO_Struct.HIKI_FILE_NM = .Item("HIKI_FILE_NM")
            PO_Struct.YAYOI_HJO = .Item("YAYOI_HJO")
            PO_Struct.BUGYO_HJO = .Item("BUGYO_HJO")
            PO_Struct.DAIJIN_HJO = .Item("DAIJIN_HJO")
            PO_Struct.SIYO_KBN = .Item("SIYO_KBN")
            ' Both dates become text with the fixed pattern yyyy/MM/dd HH:mm:ss and the invariant
            ' culture, so the string has the same shape on any machine locale. FncInsert and
            ' FncUpdate send non-empty date strings back through Com06.Com06_ForSql as given.
            PO_Struct.TRK_YMD = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            ' CNTER carries the row's update counter as read. FncUpdate passes it to FncLockMyRec,
            ' which refuses the update if the stored counter has changed since this read.
            PO_Struct.INPMAN = .Item("INPMAN")
            PO_Struct.CNTER = .Item("CNTER")
        End With
    End Sub

    '------------------------------------------------------
    ' 口座データを検索して返す
    '------------------------------------------------------
    ''' <summary>
    ''' 口座データを検索してDataSetとして返す
    ''' </summary>
    ''' <param name="PO_Ds">検索結果を返すDataSet</param>
    ''' <param name="PI_TableNm">DataSetに作成するテーブル名</param>
    ''' <param name="PO_ErrMsg">PIエラー時のエラーメッセージ返還用</param>
    ''' <returns>0=正常、0以外=異常</returns>
    Public Function GetKoza(ByRef PO_Ds As DataSet, ByRef PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer

        Dim RtnSts As Integer = Com01.RTN_ERR_SYSTEM    'メソッドの戻り値
        Dim SqlSt As String                             'SQL文

        Dim cErr As Com01Def.Com01Err

        Try
            PO_ErrMsg = ""

            ''データ検証 ##########################################################################################################
            If PO_Ds Is Nothing Then
                ' Unlike the list overload, this DataSet belongs to the caller: it is filled in
                ' place and never disposed here.
                PO_ErrMsg = "口座データを設定するDataSetがNothingです"
                Exit Try
            End If

            ''条件式 作成 ##########################################################################################################
            SqlSt = ""

            ' The same m_Joken conditions and the same SQL as the list overload are used, so both
            ' overloads return identical rows in identical order.
            SqlSt = FncMakeSqlRead()

            ' PI_TableNm is handed to ExecuteAdapter as the name of the table to create in PO_Ds,
            ' so the caller can find the result by that name.
            cErr = m_Com01.ExecuteAdapter(SqlSt, PO_Ds, PI_TableNm)
            If cErr < 0 Then
                PO_ErrMsg = "口座マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf cErr = Com01Def.Com01Err.Inv Then
                ' An empty result is reported as RTN_ERR_NO_DATA, distinct from a read failure,
                ' which keeps RTN_ERR_SYSTEM.
                RtnSts = Com01.RTN_ERR_NO_DATA
                Exit Try
            End If

            RtnSts = Com01.RTN_SUCCESS


        Catch ex As Exception
            Dim StMsg As New StackTrace
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & StMsg.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & StMsg.GetFrame(0).GetMethod.Name
            Exit Try
        Finally
        End Try

        Return RtnSts

    End Function

    '------------------------------------------------------
    ' 口座データの読み込み用SQLを作成して返す
    '------------------------------------------------------
    ''' <summary>
    ''' 口座データの読み込み用SQLを作成して返す
    ''' </summary>
    ''' <remarks></remarks>
    Private Function FncMakeSqlRead() As String

        ' A single SELECT is built from m_Joken. AppendLine ends every fragment with a line break,
        ' which SQL treats as whitespace, so adjacent fragments never run together.
        Dim sb As New StringBuilder

        sb.Length = 0
        sb.AppendLine("SELECT ")
        sb.AppendLine(" KZ.*  ")
        ' TAN_NM is taken from the M29_TANTO row whose TAN_CD equals the account's INPMAN. IsNull
        ' turns a missing match into an empty string, and the LEFT JOIN keeps accounts with no
        ' such row.
        sb.AppendLine(" , IsNull(TN.TAN_NM, '') AS TAN_NM ")
        ''FROM ##############################################################################################################################
        sb.AppendLine("FROM ")
        sb.AppendLine(" M24_KOZA AS KZ ")
        sb.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
        ' The company test on TN sits in the ON clause, so it only narrows which M29_TANTO rows
        ' join. Placed in WHERE, it would drop accounts whose INPMAN has no matching row.
        sb.AppendLine("  TN.TAN_CD = KZ.INPMAN AND TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        ' Each optional condition below ends in AND, and the unconditional KAISYA_CD test closes
        ' the list. The WHERE clause is therefore valid whichever conditions are set, including
        ' none.
        With m_Joken
            ''WHERE #############################################################################################################################
            sb.AppendLine("WHERE ")

            '口座コードFrom
            If .KozaCd1.Trim <> "" Then
                ' KozaCd1 and KozaCd2 form an inclusive range. Either end may be empty for an open
                ' range, and equal values give an exact match, as GetOneKoza uses. Both are
                ' trimmed, so neither may be Nothing; Initialize sets both to empty strings.
                sb.AppendLine(" KZ.KOZA_CD >= '" & Com06.Com06_ForSql(.KozaCd1.Trim, False) & "' AND ")
            End If
            '口座コードTo
            If .KozaCd2.Trim <> "" Then
                sb.AppendLine(" KZ.KOZA_CD <= '" & Com06.Com06_ForSql(.KozaCd2.Trim, False) & "' AND ")
            End If

            '口座名称
            If .KozaNm_Like <> "" Then
                ' The name and kana filters are substring matches: the value is wrapped in % on
                ' both sides, so 'ABC' matches any name containing ABC. These values are not
                ' trimmed before use.
                sb.AppendLine(" KZ.KOZA_NM LIKE '%" & Com06.Com06_ForSql(.KozaNm_Like, False) & "%' AND ")
            End If
            '銀行コード
            If .BankCd <> "" Then
                ' Bank and branch codes are exact matches and are also used untrimmed; an empty
                ' string omits the condition.
                sb.AppendLine(" KZ.BANK_CD = '" & Com06.Com06_ForSql(.BankCd, False) & "' AND ")
            End If
            '支店コード
            If .SitenCd <> "" Then
                sb.AppendLine(" KZ.SITEN_CD = '" & Com06.Com06_ForSql(.SitenCd, False) & "' AND ")
            End If
            '口座種類
            If .KozaSyu <> enmFindKozaSyu.All Then
                ' enmFindKozaSyu.All (-1) leaves the account type unfiltered. Futu and Toza are
                ' written into the SQL as their numbers, 1 and 2.
                sb.AppendLine(" KZ.KOZA_SYU = " & CInt(.KozaSyu) & " AND ")
            End If
            '口座番号
            If .KozaNo <> "" Then
                ' KozaNo is matched in two forms. strChk left-pads the trimmed value with zeros
                ' and keeps the last seven characters: '123' becomes '0000000000123', then
                ' '0000123'.
                Dim strChk As String = "0000000000" & .KozaNo.Trim()
                strChk = strChk.Substring(strChk.Length - 7, 7)
                ' strChk2 strips leading zeros, giving '123' from both '123' and '0000123'. With
                ' the OR below, a stored number matches whether it was saved zero-padded to seven
                ' digits or without leading zeros.
                Dim strChk2 As String = .KozaNo.Trim.TrimStart("0"c)
                sb.AppendLine(" (KZ.KOZA_NO = '" & Com06.Com06_ForSql(strChk, False) & "' OR KZ.KOZA_NO = '" & Com06.Com06_ForSql(strChk2, False) & "') AND ")
            End If
            '銀行カナ名
            If .BankKm_Like <> "" Then
                sb.AppendLine(" KZ.BANK_KM LIKE '%" & Com06.Com06_ForSql(.BankKm_Like, False) & "%' AND ")
            End If
            '支店カナ名
            If .SitenKm_Like <> "" Then
                sb.AppendLine(" KZ.SITEN_KM LIKE '%" & Com06.Com06_ForSql(.SitenKm_Like, False) & "%' AND ")
            End If
            '仮名(カタカナ名義) 
            If .Kanameigi_Like <> "" Then
                sb.AppendLine(" KZ.KANAMEIGI LIKE '%" & Com06.Com06_ForSql(.Kanameigi_Like, False) & "%' AND ")
            End If
            '弥生システム補助科目
            If .YayoiHjo <> "" Then
                ' The three subaccount filters compare exactly and untrimmed, unlike the FncCheck
                ' methods, which trim before their first comparison.
                sb.AppendLine(" KZ.YAYOI_HJO = '" & Com06.Com06_ForSql(.YayoiHjo, False) & "' AND ")
            End If
            '奉行システム補助科目
            If .BugyoHjo <> "" Then
                sb.AppendLine(" KZ.BUGYO_HJO = '" & Com06.Com06_ForSql(.BugyoHjo, False) & "' AND ")
            End If
            '大蔵大臣設定
            If .DaijinHjo <> "" Then
                sb.AppendLine(" KZ.DAIJIN_HJO = '" & Com06.Com06_ForSql(.DaijinHjo, False) & "' AND ")
            End If
            '使用区分
            Select Case .SiyoKbn
                ' SiyoKbn selects rows with SIYO_KBN 0 or 1; any other value, such as All, adds no
                ' condition.
                Case MstDef.defFindSiyoKbn.SiyoOff
                    sb.AppendLine(" KZ.SIYO_KBN = 0 AND ")
                Case MstDef.defFindSiyoKbn.SiyoOn
                    sb.AppendLine(" KZ.SIYO_KBN = 1 AND ")
            End Select
            '登録日付From
            If .TrkDate1 <> "" Then
                ' The date bounds are inserted as given, so they must be text the database can
                ' compare with TRK_YMD and MNT_YMD. The From and To pairs are inclusive.
                sb.AppendLine(" KZ.TRK_YMD >= '" & Com06.Com06_ForSql(.TrkDate1, False) & "' AND ")
            End If
            '登録日付To
            If .TrkDate2 <> "" Then
                sb.AppendLine(" KZ.TRK_YMD <= '" & Com06.Com06_ForSql(.TrkDate2, False) & "' AND ")
            End If
            '変更日付From
            If .MntDate1 <> "" Then
                sb.AppendLine(" KZ.MNT_YMD >= '" & Com06.Com06_ForSql(.MntDate1, False) & "' AND ")
            End If
            '変更日付To
            If .MntDate2 <> "" Then
                sb.AppendLine(" KZ.MNT_YMD <= '" & Com06.Com06_ForSql(.MntDate2, False) & "' AND ")
            End If
            '入力担当者
            If .Inpman <> "" Then
                ' Inpman filters on the account's last input person code, not on the joined name.
                sb.AppendLine(" KZ.INPMAN = '" & Com06.Com06_ForSql(.Inpman, False) & "' AND ")
            End If
            'カウンター
            If .Cnter <> -1 Then
                ' -1 is the no-condition value set by Initialize. Any other number, including 0,
                ' filters on CNTER and is written as a bare integer.
                sb.AppendLine(" KZ.CNTER = " & .Cnter & " AND ")
            End If
            ' This final test has no trailing AND and always applies, so no query here can return
            ' rows of another company.
            sb.AppendLine(" KZ.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        End With

        ''ORDER BY ##########################################################################################################################
        sb.AppendLine("ORDER BY KZ.KOZA_CD ASC ")


        ' The ORDER BY KOZA_CD ascending added above is what GetKoza's list order and GetOneKoza's
        ' use of Rows(0) depend on.
        Return sb.ToString()

    End Function

    '------------------------------------------------------
    '任意のコードの口座データを返す
    '------------------------------------------------------
    ''' <summary>
    ''' 任意のコードの口座データを"PO_Data"に返す
    ''' </summary>
    ''' <param name="PI_Cd">口座コード</param>
    ''' <param name="PO_Data">返す口座データ</param>
    ''' <param name="PO_ErrMsg">エラー時のエラーメッセージ格納用</param>
    ''' <returns>0=正常、0以外=異常</returns>
    Public Function GetOneKoza(ByVal PI_Cd As String, ByRef PO_Data As gtypKoza, ByRef PO_ErrMsg As String) As Integer

        Dim RtnSts As Integer = Com01.RTN_ERR_SYSTEM    'メソッドの戻り値
        Dim SqlSt As String                             'SQL文
        Dim Kotnds As DataSet = Nothing                 'データセット

        Dim cErr As Com01Def.Com01Err

        Try
            PO_ErrMsg = ""

            '検索条件をクリア
            m_Joken.Initialize()

            ' m_Joken has just been reset, so any conditions the caller had set on it are lost,
            ' and a later GetKoza still filters on this code until m_Joken is changed. Setting
            ' both ends of the range to PI_Cd turns it into an exact match on the trimmed code.
            m_Joken.KozaCd1 = PI_Cd
            m_Joken.KozaCd2 = PI_Cd
            '検索された口座データを入れる構造体を宣言
            PO_Data.Initialize()

            ''条件式 作成 ##########################################################################################################'
            SqlSt = ""

            ' The same SQL builder as GetKoza is used, so the company filter and the TAN_NM join
            ' apply here too.
            SqlSt = FncMakeSqlRead()

            '業務データセットを宣言
            Kotnds = New DataSet

            cErr = m_Com01.ExecuteAdapter(SqlSt, Kotnds, "")
            If cErr < 0 Then
                PO_ErrMsg = "口座マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf cErr = Com01Def.Com01Err.Inv Then
                ' A code with no row yields RTN_ERR_NO_DATA, and PO_Data keeps its initialized
                ' values, including CNTER -1.
                RtnSts = Com01.RTN_ERR_NO_DATA
                Kotnds.Dispose()
                Kotnds = Nothing
                Exit Try
            End If
            ' Only the first row is copied into PO_Data; the exact code range and the company
            ' filter narrow the result to that code.
            SetToStruct(Kotnds.Tables(0).Rows(0), PO_Data)
            Kotnds.Dispose()
            Kotnds = Nothing
            RtnSts = Com01.RTN_SUCCESS
            Exit Try

        Catch ex As Exception
            Dim StMsg As New StackTrace
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & StMsg.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & StMsg.GetFrame(0).GetMethod.Name
            Exit Try
        Finally
            Try
                If Kotnds IsNot Nothing Then
                    Kotnds.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try

        Return RtnSts

    End Function

    '--------------------------------------------------------------------------------
    ' 口座レコードの追加
    '--------------------------------------------------------------------------------
    ''' <summary>
    ''' 口座レコードの追加
    ''' </summary>
    ''' <param name="PI_AddStruct">追加するレコードの内容</param>
    ''' <param name="PI_CanCommit">トランザクションのCommitを行うかどうか</param>
    ''' <param name="PO_ErrMsg">エラー時のエラーメッセージ格納用</param>
    ''' <returns>0=正常、0以外=異常</returns>
    Public Function FncInsert(ByRef PI_AddStruct As gtypKoza, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' As in the read methods, every exit that does not set RtnSts returns RTN_ERR_SYSTEM, and
        ' the Finally block uses that to decide on a rollback.
        Dim RtnSts As Integer = Com01.RTN_ERR_SYSTEM    'メソッドの戻り値
        Dim cErr As Com01Def.Com01Err
        ' StartTrn records that this call opened the transaction itself, so the Finally block
        ' rolls back only its own transaction and never one begun by the caller.
        Dim StartTrn As Boolean = False                 'トランザクション開始したかどうか
        Dim SqlSt As String                             'SQL文

        Try
            PO_ErrMsg = ""

            'トランザクション処理
            If PI_CanCommit = True Then

                ' With PI_CanCommit True, the insert is bracketed in its own transaction. With
                ' False, the method neither begins, commits nor rolls back; that is left to the
                ' caller, so several calls can share one transaction.
                cErr = m_Com01.BeginTrans()
                If cErr <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If

                StartTrn = True

            End If

            '口座マスタの挿入値を作成
            SqlSt = ""
            ' The column list and the VALUES list below must stay in the same order and count,
            ' twenty-two columns. A new column has to be added in both places.
            SqlSt = "INSERT INTO M24_KOZA ("
            SqlSt &= " KAISYA_CD, "
            SqlSt &= " KOZA_CD, "
            SqlSt &= " KOZA_NM, "
            SqlSt &= " BANK_CD, "
            SqlSt &= " SITEN_CD, "
            SqlSt &= " KOZA_SYU, "
            SqlSt &= " KOZA_NO, "
            SqlSt &= " BANK_KM, "
            SqlSt &= " SITEN_KM, "
            SqlSt &= " KANAMEIGI, "
            SqlSt &= " FB_IRAI_CD, "
            SqlSt &= " ITAKU_CD, "
            SqlSt &= " ITAKU_NM, "
            SqlSt &= " HIKI_FILE_NM, "
            SqlSt &= " YAYOI_HJO, "
            SqlSt &= " BUGYO_HJO, "
            SqlSt &= " DAIJIN_HJO, "
            SqlSt &= " SIYO_KBN, "
            SqlSt &= " TRK_YMD, "
            SqlSt &= " MNT_YMD, "
            SqlSt &= " INPMAN, "
            SqlSt &= " CNTER "
            SqlSt &= ") VALUES ("
            ' KAISYA_CD comes from FK01.gstrKaiCd, not from the structure, which has no company
            ' field.
            SqlSt &= "'" & FK01.gstrKaiCd & "', "
            SqlSt &= "'" & Com06.Com06_ForSql(PI_AddStruct.CD, False) & "', "
            ' KOZA_NM, HIKI_FILE_NM and YAYOI_HJO are written as N'' literals, which SQL Server
            ' reads as Unicode text; the other text columns use plain quotes.
            SqlSt &= "N'" & Com06.Com06_ForSql(PI_AddStruct.NM, False) & "', "
            SqlSt &= "'" & Com06.Com06_ForSql(PI_AddStruct.BANK_CD, False) & "', "
            SqlSt &= "'" & Com06.Com06_ForSql(PI_AddStruct.SITEN_CD, False) & "', "
            ' The enum is written as its number, the same number SetToStruct converts back when
            ' reading.
            SqlSt &= CInt(PI_AddStruct.KOZA_SYU) & ", "
            SqlSt &= "'" & Com06.Com06_ForSql(PI_AddStruct.KOZA_NO, False) & "', "
            SqlSt &= "'" & Com06.Com06_ForSql(PI_AddStruct.BANK_KM, False) & "', "
            SqlSt &= "'" & Com06.Com06_ForSql(PI_AddStruct.SITEN_KM, False) & "', "
            SqlSt &= "'" & Com06.Com06_ForSql(PI_AddStruct.KANAMEIGI, False) & "', "
            SqlSt &= "'" & Com06.Com06_ForSql(PI_AddStruct.FB_IRAI_CD, False) & "', "
            SqlSt &= "'" & Com06.Com06_ForSql(PI_AddStruct.ITAKU_CD, False) & "', "
            SqlSt &= "'" & Com06.Com06_ForSql(PI_AddStruct.ITAKU_NM, False) & "', "
            SqlSt &= "N'" & Com06.Com06_ForSql(PI_AddStruct.HIKI_FILE_NM, False) & "', "
            SqlSt &= "N'" & Com06.Com06_ForSql(PI_AddStruct.YAYOI_HJO, False) & "', "
            SqlSt &= "'" & Com06.Com06_ForSql(PI_AddStruct.BUGYO_HJO, False) & "', "
            SqlSt &= "'" & Com06.Com06_ForSql(PI_AddStruct.DAIJIN_HJO, False) & "', "
            SqlSt &= CInt(PI_AddStruct.SIYO_KBN) & ", "
            ' An empty TRK_YMD or MNT_YMD is replaced by the value of
            ' FK01.gcnnMain.GetSvrTime(False), so a structure fresh from Initialize gets both
            ' dates filled. A non-empty value, such as one read by SetToStruct, is stored as
            ' given.
            If PI_AddStruct.TRK_YMD <> "" Then
                SqlSt &= "'" & Com06.Com06_ForSql(PI_AddStruct.TRK_YMD, False) & "', " '登録日付
            Else
                SqlSt &= " '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            End If
            If PI_AddStruct.MNT_YMD <> "" Then
                SqlSt &= "'" & Com06.Com06_ForSql(PI_AddStruct.MNT_YMD, False) & "', " '変更日付
            Else
                SqlSt &= " '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            End If
            SqlSt &= "'" & Com06.Com06_ForSql(PI_AddStruct.INPMAN, False) & "', " '入力担当者
            ' CNTER always starts at 0 for a new row, whatever PI_AddStruct.CNTER holds; each
            ' successful FncUpdate raises it by one.
            SqlSt &= "0 "
            SqlSt &= ") "

            'SQL実行
            cErr = m_Com01.RunSql(SqlSt, 0)
            ' PrKeyErr is reported as RTN_ERR_PRKEY and LockErr as RTN_ERR_LOCK, so the caller can
            ' tell these apart. Every other non-Ok result keeps RTN_ERR_SYSTEM; all three messages
            ' name the account code.
            If cErr = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(口座マスタ　口座コード[" & PI_AddStruct.CD & "])"
                RtnSts = Com01.RTN_ERR_PRKEY
                Exit Try
            ElseIf cErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(口座マスタ　口座コード[" & PI_AddStruct.CD & "])"
                RtnSts = Com01.RTN_ERR_LOCK
                Exit Try
            ElseIf cErr <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "口座マスタの追加に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(口座マスタ　口座コード[" & PI_AddStruct.CD & "])"
                Exit Try
            End If

            '最後まで成功し続けたのならCommit
            If PI_CanCommit = True Then
                ' StartTrn is cleared right after Commit so that the Finally block cannot roll
                ' back work that is already committed.
                m_Com01.Commit()
                StartTrn = False
            End If

            RtnSts = Com01.RTN_SUCCESS
            Exit Try

        Catch ex As Exception
            Dim StMsg As New StackTrace
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & StMsg.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & StMsg.GetFrame(0).GetMethod.Name
            Exit Try
        Finally
            ' A rollback needs all three conditions: the insert did not succeed, this call was
            ' asked to commit, and it actually opened the transaction. A failure inside a caller's
            ' transaction is left for the caller to undo.
            If RtnSts <> Com01.RTN_SUCCESS And PI_CanCommit = True And StartTrn = True Then
                m_Com01.RollBack()
                StartTrn = False
            End If

        End Try

        Return RtnSts

    End Function

    '--------------------------------------------------------------------------------
    ' 口座レコードの変更
    '--------------------------------------------------------------------------------
    ''' <summary>
    ''' 口座レコードの変更
    ''' </summary>
    ''' <param name="PI_UpdStruct">変更後のレコードの内容</param>
    ''' <param name="PI_CanCommit">トランザクションのCommitを行うかどうか</param>
    ''' <param name="PO_ErrMsg">エラー時のエラーメッセージ格納用</param>
    ''' <returns>0=正常、0以外=異常</returns>
    Public Function FncUpdate(ByRef PI_UpdStruct As gtypKoza, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        Dim RtnSts As Integer = Com01.RTN_ERR_SYSTEM    'メソッドの戻り値
        Dim cErr As Com01Def.Com01Err
        Dim StartTrn As Boolean = False                 'トランザクション開始したかどうか
        Dim SqlSt As String                             'SQL文
        ' EfftRow receives the number of rows the UPDATE changed, and the check after RunSql
        ' requires exactly one.
        Dim EfftRow As Integer                          '処理されたレコードの件数取得
        Dim SubSts As Integer                           '呼び出した処理の戻り値

        Try
            PO_ErrMsg = ""

            'トランザクション処理
            If PI_CanCommit = True Then

                cErr = m_Com01.BeginTrans()
                If cErr <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If

                StartTrn = True

            End If

            '更新対象のレコードを確保
            SubSts = FncLockMyRec(PI_UpdStruct.CD, PO_ErrMsg, PI_UpdStruct.CNTER)
            ' FncLockMyRec runs after BeginTrans, so its lock lasts until this method commits or
            ' rolls back. Its status is returned unchanged. For example, a row read with CNTER 3
            ' and sent back with 3 passes, and the UPDATE stores 4. Another user still holding 3
            ' then gets RTN_ERR_UPDATE. A CNTER of -1, as after Initialize, skips the comparison.
            If SubSts <> Com01.RTN_SUCCESS Then
                RtnSts = SubSts
                Exit Try
            End If

            '口座マスタの更新値を作成
            SqlSt = ""
            ' KOZA_CD, KAISYA_CD and TRK_YMD are not in the SET list, so an update never changes
            ' the code, the company or the registration date; every other stored column is
            ' overwritten from PI_UpdStruct.
            SqlSt = "UPDATE M24_KOZA SET "
            SqlSt &= " KOZA_NM = N'" & Com06.Com06_ForSql(PI_UpdStruct.NM, False) & "', "
            SqlSt &= " BANK_CD = '" & Com06.Com06_ForSql(PI_UpdStruct.BANK_CD, False) & "', "
            SqlSt &= " SITEN_CD = '" & Com06.Com06_ForSql(PI_UpdStruct.SITEN_CD, False) & "', "
            SqlSt &= " KOZA_SYU = " & CInt(PI_UpdStruct.KOZA_SYU) & ", "
            SqlSt &= " KOZA_NO = '" & Com06.Com06_ForSql(PI_UpdStruct.KOZA_NO, False) & "', "
            SqlSt &= " BANK_KM = '" & Com06.Com06_ForSql(PI_UpdStruct.BANK_KM, False) & "', "
            SqlSt &= " SITEN_KM = '" & Com06.Com06_ForSql(PI_UpdStruct.SITEN_KM, False) & "', "
            SqlSt &= " KANAMEIGI = '" & Com06.Com06_ForSql(PI_UpdStruct.KANAMEIGI, False) & "', "
            SqlSt &= " FB_IRAI_CD = '" & Com06.Com06_ForSql(PI_UpdStruct.FB_IRAI_CD, False) & "', "
            SqlSt &= " ITAKU_CD = '" & Com06.Com06_ForSql(PI_UpdStruct.ITAKU_CD, False) & "', "
            SqlSt &= " ITAKU_NM = '" & Com06.Com06_ForSql(PI_UpdStruct.ITAKU_NM, False) & "', "
            SqlSt &= " HIKI_FILE_NM = N'" & Com06.Com06_ForSql(PI_UpdStruct.HIKI_FILE_NM, False) & "', "
            SqlSt &= " YAYOI_HJO = N'" & Com06.Com06_ForSql(PI_UpdStruct.YAYOI_HJO, False) & "', "
            SqlSt &= " BUGYO_HJO = '" & Com06.Com06_ForSql(PI_UpdStruct.BUGYO_HJO, False) & "', "
            SqlSt &= " DAIJIN_HJO = '" & Com06.Com06_ForSql(PI_UpdStruct.DAIJIN_HJO, False) & "', "
            SqlSt &= " SIYO_KBN = " & CInt(PI_UpdStruct.SIYO_KBN) & ", "
            ' As in FncInsert, an empty MNT_YMD is replaced by the value of GetSvrTime(False),
            ' while a non-empty one is written as given.
            If PI_UpdStruct.MNT_YMD <> "" Then
                SqlSt &= " MNT_YMD = '" & Com06.Com06_ForSql(PI_UpdStruct.MNT_YMD, False) & "', "
            Else
                SqlSt &= " MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            End If
            SqlSt &= " INPMAN = '" & Com06.Com06_ForSql(PI_UpdStruct.INPMAN, False) & "', "
            ' The counter is raised by the database from its stored value rather than taken from
            ' PI_UpdStruct.CNTER, so each successful update adds exactly one.
            SqlSt &= " CNTER = (CNTER + 1) "
            SqlSt &= "WHERE "
            ' The WHERE uses the same code and company keys as FncLockMyRec, so the statement
            ' targets the row that was just locked.
            SqlSt &= " KOZA_CD = '" & Com06.Com06_ForSql(PI_UpdStruct.CD, False) & "' AND "
            SqlSt &= " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            'SQL実行
            cErr = m_Com01.RunSql(SqlSt, EfftRow)
            If cErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(口座マスタ　口座コード[" & PI_UpdStruct.CD & "])"
                RtnSts = Com01.RTN_ERR_LOCK
                Exit Try
            ElseIf cErr <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "口座マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(口座マスタ　口座コード[" & PI_UpdStruct.CD & "])"
                Exit Try
            ElseIf EfftRow <> 1 Then
                PO_ErrMsg = "更新データがありませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(口座マスタ　口座コード[" & PI_UpdStruct.CD & "])"
                Exit Try
            End If

            '最後まで成功し続けたのならCommit
            If PI_CanCommit = True Then
                ' As in FncInsert, clearing StartTrn after Commit keeps the Finally block from
                ' rolling back.
                m_Com01.Commit()
                StartTrn = False
            End If

            RtnSts = Com01.RTN_SUCCESS
            Exit Try

        Catch ex As Exception
            Dim StMsg As New StackTrace
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & StMsg.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & StMsg.GetFrame(0).GetMethod.Name
            Exit Try
        Finally
            If RtnSts <> Com01.RTN_SUCCESS And PI_CanCommit = True And StartTrn = True Then
                m_Com01.RollBack()
                StartTrn = False
            End If

        End Try

        Return RtnSts

    End Function

    '--------------------------------------------------------------------------------
    ' 口座レコードの削除
    '--------------------------------------------------------------------------------
    ''' <summary>
    ''' レコードの削除
    ''' </summary>
    ''' <param name="PI_Cd">削除するレコードの主キー</param>
    ''' <param name="PI_CanCommit">トランザクションのCommitを行うかどうか</param>
    ''' <param name="PO_ErrMsg">エラー時のエラーメッセージ格納用</param>
    ''' <returns>0=正常、0以外=異常</returns>
    Public Function FncDelete(ByRef PI_Cd As String, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        Dim RtnSts As Integer = Com01.RTN_ERR_SYSTEM    'メソッドの戻り値
        Dim cErr As Com01Def.Com01Err
        Dim StartTrn As Boolean = False                 'トランザクション開始したかどうか
        Dim SqlSt As String                             'SQL文
        Dim SubSts As Integer                           '呼び出した処理の戻り値

        Try
            PO_ErrMsg = ""
            '削除できるかをチェック
            SubSts = FncDeleteCheck(PI_Cd, PO_ErrMsg)
            ' FncDeleteCheck runs before any transaction begins, and its message is already in
            ' PO_ErrMsg. A negative status keeps RTN_ERR_SYSTEM, 15 becomes RTN_ERR_USING, and any
            ' other value goes on to the delete.
            If SubSts < 0 Then
                Exit Try
            ElseIf SubSts = 15 Then
                '使用されている場合削除できない
                RtnSts = Com01.RTN_ERR_USING
                Exit Try
            End If

            'トランザクション処理
            If PI_CanCommit = True Then

                ' The transaction handling matches FncInsert: begun only when PI_CanCommit is
                ' True, and StartTrn marks it as this call's own.
                cErr = m_Com01.BeginTrans()
                If cErr <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If

                StartTrn = True

            End If

            '削除対象のレコードを確保
            SubSts = FncLockMyRec(PI_Cd, PO_ErrMsg, -1)
            ' Passing -1 skips the CNTER comparison, so a delete only needs the row to exist and
            ' be lockable. A row removed in the meantime gives RTN_ERR_DELETE, and any other
            ' failure status is passed straight back.
            If SubSts <> Com01.RTN_SUCCESS Then
                RtnSts = SubSts
                Exit Try
            End If

            '口座マスタの削除文を作成
            SqlSt = ""
            ' The delete uses the same code and company keys that FncLockMyRec just locked.
            SqlSt = "DELETE FROM M24_KOZA "
            SqlSt &= "WHERE "
            SqlSt &= " KOZA_CD = '" & Com06.Com06_ForSql(PI_Cd, False) & "' AND "
            SqlSt &= " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            'SQL実行
            cErr = m_Com01.RunSql(SqlSt, 0)
            ' LockErr is returned as RTN_ERR_LOCK; any other non-Ok result keeps RTN_ERR_SYSTEM
            ' and rolls back an own transaction.
            If cErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(口座マスタ　口座コード[" & PI_Cd & "])"
                RtnSts = Com01.RTN_ERR_LOCK
                Exit Try
            ElseIf cErr <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "口座マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(口座マスタ　口座コード[" & PI_Cd & "])"
                Exit Try
            End If

            ''関連マスタからの削除 
            SubSts = FncDeleteOtherMst(PI_Cd, PO_ErrMsg)
            ' FncDeleteOtherMst runs in the same transaction after the M24_KOZA row is gone. When
            ' it fails and this call owns the transaction, the rollback in Finally restores the
            ' account row as well.
            If SubSts < 0 Then
                Exit Try
            End If

            '最後まで成功し続けたのならCommit
            If PI_CanCommit = True Then
                m_Com01.Commit()
                StartTrn = False
            End If

            RtnSts = Com01.RTN_SUCCESS
            Exit Try

        Catch ex As Exception
            Dim StMsg As New StackTrace
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & StMsg.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & StMsg.GetFrame(0).GetMethod.Name
            Exit Try
        Finally
            If RtnSts <> Com01.RTN_SUCCESS And PI_CanCommit = True And StartTrn = True Then
                m_Com01.RollBack()
                StartTrn = False
            End If

        End Try

        Return RtnSts

    End Function

    '--------------------------------------------------------------------------------
    ' レコードのロック
    '--------------------------------------------------------------------------------
    ''' <summary>
    ''' レコードのロック
    ''' </summary>
    ''' <param name="PI_Cd">ロックするレコードの主キー</param>
    ''' <param name="PO_ErrMsg">エラー時のエラーメッセージ格納用</param>
    ''' <param name="PI_OldCnter">現在のカウンター</param>
    ''' <returns>0=正常、0以外=異常</returns>
    Public Function FncLockMyRec(ByRef PI_Cd As String, ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = -1) As Integer

        ' Returns RTN_SUCCESS only when the row exists and its counter passes the check. Deletion
        ' by others gives RTN_ERR_DELETE, a counter mismatch RTN_ERR_UPDATE, and every other
        ' outcome RTN_ERR_SYSTEM.
        Dim RtnSts As Integer = Com01.RTN_ERR_SYSTEM    'メソッドの戻り値
        Dim SqlSt As String                             'SQL文
        Dim Kotnds As DataSet = Nothing                 '口座マスタデータセット
        Dim cErr As Com01Def.Com01Err

        Try
            PO_ErrMsg = ""

            SqlSt = ""
            ' WITH (UPDLOCK) is a SQL Server hint that takes an update lock on the selected row
            ' and keeps it until the surrounding transaction ends. Other sessions that try to lock
            ' the same row wait or fail until commit or rollback. Without a transaction, the lock
            ' ends with the statement.
            SqlSt = "SELECT CNTER FROM M24_KOZA WITH (UPDLOCK) "
            SqlSt &= "WHERE "
            SqlSt &= " KOZA_CD = '" & Com06.Com06_ForSql(PI_Cd, False) & "' AND "
            SqlSt &= " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            '口座マスタデータセットを宣言
            Kotnds = New DataSet

            cErr = m_Com01.ExecuteAdapter(SqlSt, Kotnds, "")
            ' LockErr keeps RTN_ERR_SYSTEM with its own message. Ok means the row exists, so its
            ' CNTER is compared. Inv means no row matched, and any other code is a general lock
            ' failure.
            If cErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                PO_ErrMsg = PO_ErrMsg & "(銀行マスタ　口座コード[" & PI_Cd & "])"
                Exit Try
            ElseIf cErr = Com01Def.Com01Err.Ok Then
                'キーが一致するレコードがある場合カウンタをチェック
                If PI_OldCnter = -1 OrElse CInt(Kotnds.Tables(0).Rows(0).Item("CNTER")) = PI_OldCnter Then
                    'カウンタが一致する場合はOK
                Else
                    'カウンタが一致しない場合はNG
                    PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                    PO_ErrMsg = PO_ErrMsg & "(口座マスタ　口座コード[" & PI_Cd & "])"
                    ' A CNTER different from PI_OldCnter means the row has been updated since the
                    ' caller read it; RTN_ERR_UPDATE lets the caller tell that apart from other
                    ' failures.
                    RtnSts = Com01.RTN_ERR_UPDATE
                    Exit Try
                End If
            ElseIf cErr = Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "他の端末または他の処理により削除されています。"
                PO_ErrMsg = PO_ErrMsg & "(口座マスタ　口座コード[" & PI_Cd & "])"
                RtnSts = Com01.RTN_ERR_DELETE
                Exit Try
            Else
                PO_ErrMsg = "ロックに失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(口座マスタ　口座コード[" & PI_Cd & "])"
                Exit Try
            End If

            ' The DataSet is needed only for the counter check; releasing it does not release the
            ' database lock, which belongs to the transaction.
            Kotnds.Dispose()
            Kotnds = Nothing

            RtnSts = Com01.RTN_SUCCESS
            Exit Try

        Catch ex As Exception
            Dim StMsg As New StackTrace
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & StMsg.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & StMsg.GetFrame(0).GetMethod.Name
            Exit Try
        Finally
            Try
                If Kotnds IsNot Nothing Then
                    Kotnds.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try

        Return RtnSts

    End Function

    '------------------------------------------------------
    ' 口座コード削除可能チェック
    '------------------------------------------------------
    ''' <summary>
    ''' 口座コード削除可能チェック
    ''' </summary>
    ''' <param name="PI_DelCd">口座コード</param>
    ''' <param name="PO_ErrMsg">エラー時のエラーメッセージ格納用</param>
    ''' <returns>0=可、0以外=不可またはシステムエラー</returns>
    Public Function FncDeleteCheck(ByVal PI_DelCd As String, ByRef PO_ErrMsg As String) As Integer

        ' Looks for the code in each table and column of the list below. The first table with a
        ' matching row stops the check, and its name goes into PO_ErrMsg. Success is returned only
        ' when every query returns no rows; an in-use result returns 15, and a failed query keeps
        ' the system-error status.
        Dim RtnSts As Integer = Com01.RTN_ERR_SYSTEM    'メソッドの戻り値
        Dim cErr As Com01Def.Com01Err                   'com01から受け取るエラーコード
        Dim SqlSt As String                             'SQL文
        Dim Kotnds As DataSet = Nothing                 '使用チェック用データセット
        Dim typDelChk As typDelCheck                    '使用チェック対象テーブル情報
        Dim typDelLst As New List(Of typDelCheck)       '使用チェック対象テーブル一覧

        Try

            PO_ErrMsg = ""

            ' The entries are D72_NYUKN_BD, D82_SHA_BD, M02_KAISYA, four columns of M20_JIGYOUSYO,
            ' M32_TOKSK and M42_SIRSK, nine in all, each with a display name for the message.
            typDelChk = New typDelCheck
            typDelChk.SetValue("D72_NYUKN_BD", "入金", "KOZA_CD")
            typDelLst.Add(typDelChk)

            typDelChk = New typDelCheck
            typDelChk.SetValue("D82_SHA_BD", "支払データ", "KOZA_CD")
            typDelLst.Add(typDelChk)

            typDelChk = New typDelCheck
            typDelChk.SetValue("M02_KAISYA", "会社マスタ", "KOZA_CD")
            typDelLst.Add(typDelChk)

            typDelChk = New typDelCheck
            ' M20_JIGYOUSYO is listed four times, once for each of KOZA_CD_1 to KOZA_CD_4, so a
            ' code in any of those columns blocks the delete. The message names only the table,
            ' not the column.
            typDelChk.SetValue("M20_JIGYOUSYO", "事業所マスタ", "KOZA_CD_1")
            typDelLst.Add(typDelChk)

            typDelChk = New typDelCheck
            typDelChk.SetValue("M20_JIGYOUSYO", "事業所マスタ", "KOZA_CD_2")
            typDelLst.Add(typDelChk)

            typDelChk = New typDelCheck
            typDelChk.SetValue("M20_JIGYOUSYO", "事業所マスタ", "KOZA_CD_3")
            typDelLst.Add(typDelChk)

            typDelChk = New typDelCheck
            typDelChk.SetValue("M20_JIGYOUSYO", "事業所マスタ", "KOZA_CD_4")
            typDelLst.Add(typDelChk)

            typDelChk = New typDelCheck
            typDelChk.SetValue("M32_TOKSK", "得意先マスタ", "KOZA_CD")
            typDelLst.Add(typDelChk)

            typDelChk = New typDelCheck
            typDelChk.SetValue("M42_SIRSK", "仕入先マスタ", "KOZA_CD")
            typDelLst.Add(typDelChk)

            For I As Integer = 0 To typDelLst.Count - 1

                SqlSt = ""
                ' For the first entry, the query reads SELECT KOZA_CD FROM D72_NYUKN_BD WHERE
                ' KOZA_CD = '<code>' AND KAISYA_CD = '<company>'. Every checked table must
                ' therefore have a KAISYA_CD column, and only rows of the current company count.
                SqlSt = "SELECT " & typDelLst(I).ColNm & " FROM " & typDelLst(I).tblNm & " WHERE "
                SqlSt &= typDelLst(I).ColNm & " = '" & Com06.Com06_ForSql(PI_DelCd, False) & "' "
                SqlSt &= " AND KAISYA_CD = '" & FK01.gstrKaiCd & "' "

                '使用チェック用データセットを宣言
                Kotnds = New DataSet

                cErr = m_Com01.ExecuteAdapter(SqlSt, Kotnds, "")
                ' Ok is read as a row found and Inv as none found. PI_DelCd is used untrimmed
                ' here, while FncDeleteOtherMst trims it before deleting.
                If cErr = Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "この口座は使用されているため削除できません(" & typDelLst(I).tblJpnNm _
                              & "　口座コード[" & PI_DelCd & "])"
                    'データあり(削除不可)
                    RtnSts = 15
                    Exit Try
                ElseIf cErr <> Com01Def.Com01Err.Inv Then
                    PO_ErrMsg = "使用チェックに失敗しました(" & typDelLst(I).tblJpnNm _
                              & "　口座コード[" & PI_DelCd & "])"
                    Exit Try
                End If

                ' Each pass disposes its DataSet before the next query creates a new one.
                Kotnds.Dispose()
            Next

            'ここまで来たらすべてのテーブルに削除対象データなし(削除可)
            RtnSts = Com01.RTN_SUCCESS

        Catch ex As Exception
            Dim StMsg As New StackTrace
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & StMsg.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & StMsg.GetFrame(0).GetMethod.Name
        End Try

        Return RtnSts

    End Function

    '--------------------------------------------------------------------------------
    ' 弥生補助のチェック  ''ver30
    '--------------------------------------------------------------------------------
    ''' <summary>
    ''' 弥生補助のチェック
    ''' </summary>
    ''' <param name="PI_KozaCd">口座コード</param>
    ''' <param name="PI_Hjo">チェックする弥生補助</param>
    ''' <param name="PO_SiyoKozaCdRm">既に使用している口座コード(名称)返却用</param>
    ''' <param name="PO_ErrMsg">エラー時のエラーメッセージ格納用</param>
    ''' <returns>0=正常、-100=補助重複</returns>
    Public Function FncCheckYayoiHjo(ByRef PI_KozaCd As String, ByRef PI_Hjo As String, ByRef PO_SiyoKozaCdRm As String, ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 when PI_Hjo may be stored for PI_KozaCd, and -100 when another active account
        ' already holds it, with that account's code and name in PO_SiyoKozaCdRm. A failed query
        ' leaves RTN_ERR_SYSTEM.
        Dim RtnSts As Integer = Com01.RTN_ERR_SYSTEM    'メソッドの戻り値
        Dim SqlSt As String                             'SQL文
        Dim Kotnds As DataSet = Nothing                 '口座マスタデータセット
        Dim cErr As Com01Def.Com01Err

        Try
            PO_SiyoKozaCdRm = ""
            PO_ErrMsg = ""
            SqlSt = ""
            '弥生補助を持っているコードを取得
            SqlSt = ""
            ' The first step reads the value this account already holds. If it equals PI_Hjo after
            ' trimming both, the method returns 0 at once, so an account keeping its current value
            ' is never reported even when other accounts share it.
            SqlSt += "SELECT YAYOI_HJO FROM M24_KOZA WHERE "
            SqlSt += " KOZA_CD = '" & Com06.Com06_ForSql(PI_KozaCd, False) & "' AND "
            SqlSt += " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            '口座データセットを宣言
            Kotnds = New DataSet

            cErr = m_Com01.ExecuteAdapter(SqlSt, Kotnds, "")
            Select Case cErr
                ' Both a changed value and Inv, where no row exists yet as for an account about to
                ' be added, fall through to the duplicate search.
                Case Com01Def.Com01Err.Ok
                    If PI_Hjo.Trim = CStr(Kotnds.Tables(0).Rows(0).Item("YAYOI_HJO")).Trim Then
                        RtnSts = 0
                        Exit Try
                    End If
                    '一致しない場合は重複をみる
                Case Com01Def.Com01Err.Inv
                    '登録前の値がない場合も重複をみる
                Case Else
                    PO_ErrMsg = "弥生補助の登録前の値取得に失敗しました"
                    Exit Try
            End Select

            '重複データの取得
            '一致しない（既に補助を持っているコードじゃない）場合、登録済データで重複をみる
            Kotnds.Dispose()
            ' The second step looks for other rows of the company, excluding this code, that hold
            ' the same value and have SIYO_KBN 1. Rows with SIYO_KBN 0 may share the value freely.
            ' PI_Hjo is compared untrimmed here.
            SqlSt = ""
            SqlSt += "SELECT"
            SqlSt += " KOZA_CD, KOZA_NM "
            SqlSt += "FROM "
            SqlSt += " M24_KOZA "
            SqlSt += "WHERE "
            SqlSt += " KAISYA_CD = '" & FK01.gstrKaiCd & "' AND "
            SqlSt += " KOZA_CD <> '" & Com06.Com06_ForSql(PI_KozaCd, False) & "' AND "
            SqlSt += " YAYOI_HJO = '" & Com06.Com06_ForSql(PI_Hjo, False) & "' AND "
            SqlSt += " SIYO_KBN = " & 1 & " "
            SqlSt += "ORDER BY KOZA_CD "
            '口座マスタデータセットを宣言
            Kotnds = New DataSet

            cErr = m_Com01.ExecuteAdapter(SqlSt, Kotnds, "")
            Select Case cErr
                Case Com01Def.Com01Err.Ok
                    ' For example, PI_KozaCd '001' holds 'A' and PI_Hjo is 'B'. If active accounts
                    ' '005' and '007' hold 'B', the ORDER BY puts '005' first, so the output is
                    ' '005 : ' plus its name and the result is -100.
                    PO_SiyoKozaCdRm = CStr(Kotnds.Tables(0).Rows(0).Item("KOZA_CD")) & " : " & CStr(Kotnds.Tables(0).Rows(0).Item("KOZA_NM"))
                    RtnSts = -100
                    Exit Try
                Case Com01Def.Com01Err.Inv
                    'ヒットしなかった場合は重複してない
                    RtnSts = 0
                    Exit Try
                Case Else

                    PO_ErrMsg = "弥生補助の重複データ取得に失敗しました"
                    Exit Try

            End Select

            Exit Try

        Catch ex As Exception
            Dim StMsg As New StackTrace
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & StMsg.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & StMsg.GetFrame(0).GetMethod.Name
            Exit Try
        Finally
            Try
                If Kotnds IsNot Nothing Then
                    Kotnds.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try

        Return RtnSts

    End Function

    '--------------------------------------------------------------------------------
    ' 奉行補助のチェック  ''ver30
    '--------------------------------------------------------------------------------
    ''' <summary>
    ''' 奉行補助のチェック
    ''' </summary>
    ''' <param name="PI_KozaCd">口座コード</param>
    ''' <param name="PI_Hjo">チェックする奉行補助</param>
    ''' <param name="PO_SiyoKozaCdNm">既に使用している口座コード(名称)返却用</param>
    ''' <param name="PO_ErrMsg">エラー時のエラーメッセージ格納用</param>
    ''' <returns>0=正常、-100=補助重複</returns>
    Public Function FncCheckBugyoHjo(ByRef PI_KozaCd As String, ByRef PI_Hjo As String, ByRef PO_SiyoKozaCdNm As String, ByRef PO_ErrMsg As String) As Integer

        ' Runs the same two-step test as FncCheckYayoiHjo, applied to BUGYO_HJO: 0 when allowed,
        ' -100 with the first conflicting account in PO_SiyoKozaCdNm.
        Dim RtnSts As Integer = Com01.RTN_ERR_SYSTEM    'メソッドの戻り値
        Dim SqlSt As String                             'SQL文
        Dim Kotnds As DataSet = Nothing                 '口座マスタデータセット
        Dim cErr As Com01Def.Com01Err

        Try
            PO_SiyoKozaCdNm = ""
            PO_ErrMsg = ""
            SqlSt = ""
            '奉行補助を持っているコードを取得
            SqlSt = ""
            SqlSt += "SELECT BUGYO_HJO FROM M24_KOZA WHERE "
            SqlSt += " KOZA_CD = '" & Com06.Com06_ForSql(PI_KozaCd, False) & "' AND "
            SqlSt += " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            '口座データセットを宣言
            Kotnds = New DataSet

            cErr = m_Com01.ExecuteAdapter(SqlSt, Kotnds, "")
            Select Case cErr
                Case Com01Def.Com01Err.Ok
                    ' Trimmed equality with the account's current BUGYO_HJO ends the check with 0,
                    ' before any duplicate search.
                    If PI_Hjo.Trim = CStr(Kotnds.Tables(0).Rows(0).Item("BUGYO_HJO")).Trim Then
                        RtnSts = 0
                        Exit Try
                    End If
                    '一致しない場合は重複をみる
                Case Com01Def.Com01Err.Inv
                    '登録前の値がない場合も重複をみる
                Case Else
                    PO_ErrMsg = "奉行補助の登録前の値取得に失敗しました"
                    Exit Try
            End Select

            '重複データの取得
            '一致しない（既に補助を持っているコードじゃない）場合、登録済データで重複をみる
            Kotnds.Dispose()
            SqlSt = ""
            SqlSt += "SELECT"
            SqlSt += " KOZA_CD, KOZA_NM "
            SqlSt += "FROM "
            SqlSt += " M24_KOZA "
            SqlSt += "WHERE "
            SqlSt += " KAISYA_CD = '" & FK01.gstrKaiCd & "' AND "
            SqlSt += " KOZA_CD <> '" & Com06.Com06_ForSql(PI_KozaCd, False) & "' AND "
            ' Only other codes with SIYO_KBN 1 count as duplicates; the first by KOZA_CD is
            ' reported.
            SqlSt += " BUGYO_HJO = '" & Com06.Com06_ForSql(PI_Hjo, False) & "' AND "
            SqlSt += " SIYO_KBN = " & 1 & " "
            SqlSt += "ORDER BY KOZA_CD "
            '口座マスタデータセットを宣言
            Kotnds = New DataSet

            cErr = m_Com01.ExecuteAdapter(SqlSt, Kotnds, "")
            Select Case cErr
                Case Com01Def.Com01Err.Ok
                    PO_SiyoKozaCdNm = CStr(Kotnds.Tables(0).Rows(0).Item("KOZA_CD")) & " : " & CStr(Kotnds.Tables(0).Rows(0).Item("KOZA_NM"))
                    RtnSts = -100
                    Exit Try
                Case Com01Def.Com01Err.Inv
                    'ヒットしなかった場合は重複してない
                    RtnSts = 0
                    Exit Try
                Case Else

                    PO_ErrMsg = "奉行補助の重複データ取得に失敗しました"
                    Exit Try

            End Select

            Exit Try

        Catch ex As Exception
            Dim StMsg As New StackTrace
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & StMsg.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & StMsg.GetFrame(0).GetMethod.Name
            Exit Try
        Finally
            Try
                If Kotnds IsNot Nothing Then
                    Kotnds.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try

        Return RtnSts

    End Function

    '--------------------------------------------------------------------------------
    ' 大蔵大臣補助のチェック  ''ver30
    '--------------------------------------------------------------------------------
    ''' <summary>
    ''' 大蔵大臣補助のチェック
    ''' </summary>
    ''' <param name="PI_KozaCd">口座コード</param>
    ''' <param name="PI_Hjo">チェックする大蔵大臣補助</param>
    ''' <param name="PO_SiyoKozaCdNm">既に使用している口座コード(名称)返却用</param>
    ''' <param name="PO_ErrMsg">エラー時のエラーメッセージ格納用</param>
    ''' <returns>0=正常、-100=補助重複</returns>
    Public Function FncCheckDaijinHjo(ByRef PI_KozaCd As String, ByRef PI_Hjo As String, ByRef PO_SiyoKozaCdNm As String, ByRef PO_ErrMsg As String) As Integer

        ' Runs the same two-step test again, this time on DAIJIN_HJO, with identical return values
        ' and output format.
        Dim RtnSts As Integer = Com01.RTN_ERR_SYSTEM    'メソッドの戻り値
        Dim SqlSt As String                             'SQL文
        Dim Kotnds As DataSet = Nothing                 '口座マスタデータセット
        Dim cErr As Com01Def.Com01Err

        Try
            PO_SiyoKozaCdNm = ""
            PO_ErrMsg = ""
            SqlSt = ""
            '大蔵大臣補助を持っているコードを取得
            SqlSt = ""
            SqlSt += "SELECT DAIJIN_HJO FROM M24_KOZA WHERE "
            SqlSt += " KOZA_CD = '" & Com06.Com06_ForSql(PI_KozaCd, False) & "' AND "
            SqlSt += " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            '口座データセットを宣言
            Kotnds = New DataSet

            cErr = m_Com01.ExecuteAdapter(SqlSt, Kotnds, "")
            Select Case cErr
                Case Com01Def.Com01Err.Ok
                    ' An account that keeps its current DAIJIN_HJO, compared after trimming,
                    ' passes with 0 without the duplicate query.
                    If PI_Hjo.Trim = CStr(Kotnds.Tables(0).Rows(0).Item("DAIJIN_HJO")).Trim Then
                        RtnSts = 0
                        Exit Try
                    End If
                    '一致しない場合は重複をみる
                Case Com01Def.Com01Err.Inv
                    '登録前の値がない場合も重複をみる
                Case Else
                    PO_ErrMsg = "奉行補助の登録前の値取得に失敗しました"
                    Exit Try
            End Select

            '重複データの取得
            '一致しない（既に補助を持っているコードじゃない）場合、登録済データで重複をみる
            Kotnds.Dispose()
            SqlSt = ""
            SqlSt += "SELECT"
            SqlSt += " KOZA_CD, KOZA_NM "
            SqlSt += "FROM "
            SqlSt += " M24_KOZA "
            SqlSt += "WHERE "
            SqlSt += " KAISYA_CD = '" & FK01.gstrKaiCd & "' AND "
            SqlSt += " KOZA_CD <> '" & Com06.Com06_ForSql(PI_KozaCd, False) & "' AND "
            ' The duplicate search excludes this code and inactive rows, as in the other two
            ' checks.
            SqlSt += " DAIJIN_HJO = '" & Com06.Com06_ForSql(PI_Hjo, False) & "' AND "
            SqlSt += " SIYO_KBN = " & 1 & " "
            SqlSt += "ORDER BY KOZA_CD "
            '口座マスタデータセットを宣言
            Kotnds = New DataSet

            cErr = m_Com01.ExecuteAdapter(SqlSt, Kotnds, "")
            Select Case cErr
                Case Com01Def.Com01Err.Ok
                    ' The reported account is the lowest KOZA_CD among the active duplicates,
                    ' formatted as code, ' : ', name.
                    PO_SiyoKozaCdNm = CStr(Kotnds.Tables(0).Rows(0).Item("KOZA_CD")) & " : " & CStr(Kotnds.Tables(0).Rows(0).Item("KOZA_NM"))
                    RtnSts = -100
                    Exit Try
                Case Com01Def.Com01Err.Inv
                    'ヒットしなかった場合は重複してない
                    RtnSts = 0
                    Exit Try
                Case Else

                    PO_ErrMsg = "大蔵大臣補助の重複データ取得に失敗しました"
                    Exit Try

            End Select

            Exit Try

        Catch ex As Exception
            Dim StMsg As New StackTrace
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & StMsg.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & StMsg.GetFrame(0).GetMethod.Name
            Exit Try
        Finally
            Try
                If Kotnds IsNot Nothing Then
                    Kotnds.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try

        Return RtnSts

    End Function

    '--------------------------------------------------------------------------------
    ' 口座マスタを削除した際の処理
    '--------------------------------------------------------------------------------
    ''' <summary>
    ''' 口座マスタを削除した際の処理
    ''' </summary>
    ''' <param name="PI_DelCd">削除対象コード</param>
    ''' <param name="PO_ErrMsg">エラー時のエラーメッセージ格納用</param>
    ''' <returns>0=正常、0以外=異常</returns>
    Public Function FncDeleteOtherMst(ByRef PI_DelCd As String, ByRef PO_ErrMsg As String) As Integer

        ' No transaction is started here, so the deletes join whatever transaction the caller has
        ' open; FncDelete calls this after removing the account row.
        Dim RtnSts As Integer = Com01.RTN_ERR_SYSTEM    'メソッドの戻り値
        Dim SqlSt As String                             'SQL文
        Dim typDelChk As typDelCheck                    '関連マスタ一覧から削除する情報
        Dim typDelLst As New List(Of typDelCheck)       '関連マスタ一覧

        Try
            PO_ErrMsg = ""
            ' PI_DelCd is ByRef, so trimming it here also trims the caller's variable. When called
            ' from FncDelete, that method's ByRef PI_Cd, and so its caller's argument, is trimmed
            ' as well.
            PI_DelCd = PI_DelCd.Trim
            '振込手数料マスタ
            typDelChk = New typDelCheck
            ' M25_FURI_TESURYO is the only related table. Its rows for this code are removed along
            ' with the account, rather than blocking the delete as the tables in FncDeleteCheck
            ' do.
            typDelChk.SetValue("M25_FURI_TESURYO", "振込手数料マスタ", "KOZA_CD")
            typDelLst.Add(typDelChk)

            For I As Integer = 0 To typDelLst.Count - 1

                SqlSt = ""
                ' The statement reads DELETE FROM M25_FURI_TESURYO WHERE KOZA_CD = '<code>' AND
                ' KAISYA_CD = '<company>', so only the current company's rows are removed.
                SqlSt = "DELETE FROM " & typDelLst(I).tblNm & " WHERE "
                SqlSt &= " " & typDelLst(I).ColNm & " = '" & Com06.Com06_ForSql(PI_DelCd, False) & "' AND "
                SqlSt &= " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

                'SQL実行
                If m_Com01.RunSql(SqlSt, 0) < 0 Then
                    ' Only a negative RunSql result is treated as failure. Because this method
                    ' opens no transaction, undoing the earlier deletes is up to the caller, and
                    ' FncDelete rolls back when it owns the transaction.
                    PO_ErrMsg = typDelLst(I).tblJpnNm & "からの削除に失敗しました(口座コード[" & PI_DelCd & "])"
                    Exit Try
                End If

            Next

            ' Success is returned once every listed table has been processed without a negative
            ' result.
            RtnSts = Com01.RTN_SUCCESS

        Catch ex As Exception
            Dim StMsg As New StackTrace
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & StMsg.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & StMsg.GetFrame(0).GetMethod.Name
            Exit Try
        Finally
        End Try

        Return RtnSts

    End Function

#Region "構造体、列挙体定義"

    ''' <summary>
    ''' 口座マスタのデータを格納しておく構造体
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure gtypKoza
        ''' <summary>口座コード</summary>
        Public CD As String
        ''' <summary>口座名称</summary>
        Public NM As String
        ''' <summary>銀行コード</summary>
        Public BANK_CD As String
        ''' <summary>支店コード</summary>
        Public SITEN_CD As String
        ''' <summary>口座種類</summary>
        Public KOZA_SYU As FKDef.genmKozaSyu
        ''' <summary>口座番号</summary>
        Public KOZA_NO As String
        ''' <summary>銀行カナ名</summary>
        Public BANK_KM As String
        ''' <summary>支店カナ名</summary>
        Public SITEN_KM As String
        ''' <summary>仮名(カタカナ)名義</summary>
        Public KANAMEIGI As String
        ''' <summary>FB依頼人コード</summary>
        Public FB_IRAI_CD As String
        ''' <summary>委託者コード</summary>
        Public ITAKU_CD As String
        ''' <summary>委託者名</summary>
        Public ITAKU_NM As String
        ''' <summary>引落しファイル名</summary>
        Public HIKI_FILE_NM As String
        ''' <summary>弥生システム補助科目</summary>
        Public YAYOI_HJO As String
        ''' <summary>奉行システム補助科目</summary>
        Public BUGYO_HJO As String
        ''' <summary>大蔵大臣設定</summary>
        Public DAIJIN_HJO As String
        ''' <summary>使用区分</summary>
        Public SIYO_KBN As FKDef.genmSiyoKbn
        ''' <summary>登録日付</summary>
        Public TRK_YMD As String
        ''' <summary>最終変更日付</summary>
        Public MNT_YMD As String
        ''' <summary>最終入力担当者コード</summary>
        Public INPMAN As String
        ''' <summary>更新カウンタ</summary>
        Public CNTER As Integer


        ''' <summary>1行更新時の更新指示(通常は「Skip」)</summary>
        Public KousinSiji As MstDef.defKousin


        ''' <summary>
        ''' 構造体の初期化メソッド
        ''' </summary>
        Public Sub Initialize()
            '口座コード
            CD = ""
            '口座名称
            NM = ""
            '銀行コード
            BANK_CD = ""
            '支店コード
            SITEN_CD = ""
            '口座種類
            KOZA_SYU = FKDef.genmKozaSyu.Toza
            '口座番号
            KOZA_NO = ""
            '銀行カナ名
            BANK_KM = ""
            '支店カナ名
            SITEN_KM = ""
            '仮名(カタカナ)名義
            KANAMEIGI = ""
            'FB依頼人コード
            FB_IRAI_CD = ""
            '委託者コード
            ITAKU_CD = ""
            '委託者名
            ITAKU_NM = ""
            '引落しファイル名
            HIKI_FILE_NM = ""
            '弥生システム補助科目
            YAYOI_HJO = ""
            '奉行システム補助科目
            BUGYO_HJO = ""
            '大蔵大臣設定
            DAIJIN_HJO = ""
            '使用区分
            SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn
            '登録日付
            TRK_YMD = ""
            '最終変更日付
            MNT_YMD = ""
            '最終入力担当者
            INPMAN = ""
            '更新カウンタ
            CNTER = -1

            '1行更新時の更新指示
            KousinSiji = MstDef.defKousin.Skip

        End Sub

    End Structure

    ''' <summary>
    ''' 口座マスタの口座を取得する際の口座の指定条件
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure gtypSearch
        ''' <summary>口座コードFrom</summary>
        Public KozaCd1 As String
        ''' <summary>口座コードTo</summary>
        Public KozaCd2 As String
        ''' <summary>口座名称の検索条件</summary>
        Public KozaNm_Like As String
        ''' <summary>銀行コード</summary>
        Public BankCd As String
        ''' <summary>支店コード</summary>
        Public SitenCd As String
        ''' <summary>口座種類</summary>
        Public KozaSyu As CLS_M24_Koza.enmFindKozaSyu
        ''' <summary>口座番号</summary>
        Public KozaNo As String
        ''' <summary>銀行カナ名の検索条件</summary>
        Public BankKm_Like As String
        ''' <summary>支店カナ名の検索条件</summary>
        Public SitenKm_Like As String
        ''' <summary>仮名(カタカナ)名義の検索条件</summary>
        Public Kanameigi_Like As String
        ''' <summary>弥生システム補助科目</summary>
        Public YayoiHjo As String
        ''' <summary>奉行システム補助科目</summary>
        Public BugyoHjo As String
        ''' <summary>大蔵大臣設定</summary>
        Public DaijinHjo As String
        ''' <summary>使用区分</summary>
        Public SiyoKbn As MstDef.defFindSiyoKbn
        ''' <summary>登録日付From</summary>
        Public TrkDate1 As String
        ''' <summary>登録日付To</summary>
        Public TrkDate2 As String
        ''' <summary>最終変更日付From</summary>
        Public MntDate1 As String
        ''' <summary>最終変更日付To</summary>
        Public MntDate2 As String
        ''' <summary>最終入力担当者コード</summary>
        Public Inpman As String
        ''' <summary>更新カウンタ</summary>
        ''' <remarks>※-1の場合はこの値を条件にしません</remarks>
        Public Cnter As Integer

        ''' <summary>
        ''' 構造体の初期化メソッド
        ''' </summary>
        Public Sub Initialize()
            '口座コード
            KozaCd1 = ""
            ' Empty strings, All and -1 are the no-condition markers that FncMakeSqlRead tests, so
            ' an initialized structure selects every row of the company. KozaCd1 and KozaCd2 must
            ' be strings, not Nothing, because the builder trims them.
            KozaCd2 = ""
            KozaNm_Like = ""
            BankCd = ""
            SitenCd = ""
            ' All (-1) omits the account-type condition; Futu and Toza are written into the SQL as
            ' 1 and 2.
            KozaSyu = enmFindKozaSyu.All
            KozaNo = ""
            BankKm_Like = ""
            SitenKm_Like = ""
            Kanameigi_Like = ""
            YayoiHjo = ""
            BugyoHjo = ""
            DaijinHjo = ""
            ' SiyoKbn All adds no SIYO_KBN condition; only SiyoOff and SiyoOn filter, to 0 and 1.
            SiyoKbn = MstDef.defFindSiyoKbn.All
            TrkDate1 = ""
            TrkDate2 = ""
            MntDate1 = ""
            MntDate2 = ""
            Inpman = ""
            '更新カウンタ
            Cnter = -1
        End Sub
    End Structure

    ''' <summary>
    ''' 口座マスタの口座を取得する際の口座の指定種類
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum enmFindKozaSyu
        ''' <summary>すべて</summary>
        All = -1
        ''' <summary>普通</summary>
        Futu = 1
        ''' <summary>当座</summary>
        Toza = 2
    End Enum

    '使用チェックのための構造体
    Private Structure typDelCheck
        ''' <summary>テーブル名</summary>
        Public tblNm As String
        ''' <summary>テーブル日本語名</summary>
        Public tblJpnNm As String
        ''' <summary>検索対象カラム</summary>
        Public ColNm As String
        ''' <summary>
        ''' Fills all three fields in one call. FncDeleteCheck and FncDeleteOtherMst build their
        ''' table lists with it, using tblNm and ColNm in the SQL and tblJpnNm in messages.
        ''' </summary>
        Public Sub SetValue(ByVal PI_tblNm As String, ByVal PI_JpnNm As String, ByVal PI_ColNm As String)
            tblNm = PI_tblNm
            tblJpnNm = PI_JpnNm
            ColNm = PI_ColNm
        End Sub
    End Structure

#End Region
End Class
