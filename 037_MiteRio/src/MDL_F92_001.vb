' Builds SQL text and runs reads and updates for WebReport linkage of customers. MakeSqlRead turns
' the module-level m_Joken search conditions into a customer master query, so callers must fill
' m_Joken first. MakeSqlRead_WR selects the WebReport users of the current contract. SetToStruct
' copies one prepared DataRow into a gtypWRRenkei record. The Get functions read through
' gcnnWReport and the update functions write M32_TOKSK through gcnnMain; each returns 0 on success
' or a negative code with text in PO_ErrMsg.
Option Explicit On

Imports System.Text
Imports VB = Microsoft.VisualBasic

Module MDL_F92_001

    '更新日      2018/12/17
    Structure gtypWRRenkei

        '連携区分
        Public RenkeiKbn As FKDef.genmWRRenkeiKbn
        '得意先マスタ
        Public TOKSK_CD As String          '得意先コード
        ''' <summary>
        ''' Holds the display name that MakeSqlRead composes in SQL from name 1, name 2 and the
        ''' honorific.
        ''' </summary>
        Public TOKSK_NM12 As String        '得意先名１＋得意先名２＋敬称
        Public TOKSK_NM1 As String         '得意先名１
        Public TOKSK_NM2 As String         '得意先名２
        Public KEISYO_NM As String         '敬称名
        Public TRK_YMD As String           '登録年月日
        Public TOKSK_SIYOKBN As FKDef.genmWRRiyoKbn       '得意先利用区分
        '------- 20180803 WebReport特定得意先利用ユーザー登録除外画面追加
        Public UserMail As String                 'ユーザーマスタ：メールアドレス
        Public TOKSK_RM As String                        'FK建値情報：取引先略称名
        Public UserName As String                        'ユーザーマスタ：氏名
        '------- 20180803 WebReport特定得意先利用ユーザー登録除外画面追加
        '------- 20181024 WR連携区分（登録）対応
        Public WR_TRK_YMD As String     '(WRユーザマスタ)登録年月日
        Public KousinSiji As MstDef.defKousin
        '------- 20181024 WR連携区分（登録）対応


        Public Sub Initialize()
            '連携区分
            RenkeiKbn = FKDef.genmWRRenkeiKbn.All
            '得意先マスタ
            TOKSK_CD = ""
            TOKSK_NM12 = ""
            TOKSK_NM1 = ""
            TOKSK_NM2 = ""
            KEISYO_NM = ""
            TRK_YMD = ""
            TOKSK_SIYOKBN = FKDef.genmWRRiyoKbn.All
            '------- 20180803 WebReport特定得意先利用ユーザー登録除外画面追加
            UserMail = ""
            TOKSK_RM = ""
            UserName = ""
            '------- 20180803 WebReport特定得意先利用ユーザー登録除外画面追加
            '------- 20181024 WR連携区分（登録）対応
            WR_TRK_YMD = ""
            ' A reset record carries the Skip update instruction, so it requests no update until a
            ' caller sets another value.
            KousinSiji = MstDef.defKousin.Skip
            '------- 20181024 WR連携区分（登録）対応
        End Sub

    End Structure

    ''' <summary>
    ''' In MakeSqlRead, an empty TokskCd, TokskNm, TrkYmdFr or TrkYmdTo leaves that condition out of
    ''' the WHERE clause.
    ''' </summary>
    Structure Joken
        '連携区分
        Public RenkeiKbn As Integer
        '得意先
        Public TokskCd As String
        Public TokskNm As String
        Public TrkYmdFr As String
        Public TrkYmdTo As String

        Public WRSiyoKbn As Integer
        Public MailAddress As String
        Public AccountNm As String
        Public TokskRm As String

        '------- 20200721 連携日付範囲条件追加と、メール配信対象外条件追加
        Public RenkeiYmdFr As String
        Public RenkeiYmdTo As String

        ''' <summary>
        ''' When True, MakeSqlRead leaves out customers whose MAIL is empty or only spaces.
        ''' </summary>
        Public blnMailNashiJogai As Boolean

        '------------------------------------------------
        '　関数名    ：Initialize
        '　機能      ：初期化処理
        '------------------------------------------------
        Public Sub Initialize()
            '連携区分
            RenkeiKbn = 0
            '得意先
            TokskCd = ""
            TokskNm = ""
            TrkYmdFr = ""
            TrkYmdTo = ""
            '------- 20180727 WebReport特定得意先利用ユーザー登録除外画面追加
            WRSiyoKbn = 2
            MailAddress = ""
            AccountNm = ""
            TokskRm = ""
            '------- 20200721 連携日付範囲条件追加と、メール配信対象外条件追加
            RenkeiYmdFr = ""
            RenkeiYmdTo = ""
            blnMailNashiJogai = False
        End Sub

    End Structure

    '------- 20180803 WebReport特定得意先利用ユーザー登録除外画面追加
    '制御変数
    Public m_Joken As Joken

    ''' <summary>
    ''' Every optional condition ends with " AND " and the company condition is always appended
    ''' last, so the WHERE clause stays well formed for any mix of filters; rows come back ordered
    ''' by TOKSK_CD.
    ''' </summary>
    Public Function MakeSqlRead() As String

        Dim strsql As StringBuilder
        strsql = New StringBuilder
        strsql.Length = 0

        strsql.AppendLine("SELECT   ")
        strsql.AppendLine(" TOKSK_CD, ")
        ' A blank or space-only honorific falls back to 御中: names "A" and "B" give "A B 御中", and
        ' with honorific 様 they give "A B 様".
        strsql.AppendLine(" CASE WHEN RTRIM(LTRIM(KEISYO_NM)) = '' THEN TOKSK_NM1 + ' ' + TOKSK_NM2 + ' 御中' ")
        strsql.AppendLine("   ELSE TOKSK_NM1 + ' ' + TOKSK_NM2 + ' ' + KEISYO_NM  END  AS TOKSK_NM12, ")
        strsql.AppendLine(" TOKSK_NM1 AS TOKSK_NM1, ")
        strsql.AppendLine(" TOKSK_NM2 AS TOKSK_NM2, ")
        strsql.AppendLine(" KEISYO_NM, ")
        strsql.AppendLine(" TOKSK_RM, ")
        strsql.AppendLine(" MAIL, ")
        strsql.AppendLine(" WR_USER_NAME, ")
        strsql.AppendLine(" TRK_YMD, ")
        strsql.AppendLine(" KAISYA_CD ")
        strsql.AppendLine("FROM ")
        strsql.AppendLine(" M32_TOKSK AS M32 ")
        strsql.AppendLine("WHERE ")
        '------- 20180801 WebReport特定得意先利用ユーザー登録除外画面追加
        If MDL_F92_001.m_Joken.TokskCd <> "" Then
            ' Single quotes are doubled, so a code typed as O'K becomes the literal 'O''K'.
            strsql.AppendLine("M32.TOKSK_CD = '" & Replace(MDL_F92_001.m_Joken.TokskCd, "'", "''") & "' AND ")
        End If
        If MDL_F92_001.m_Joken.TokskNm <> "" Then
            ' The name is a case-insensitive substring match against name 1 or name 2, wrapped in
            ' parentheses so the OR does not bind with the surrounding ANDs.
            strsql.AppendLine(" (LOWER(M32.TOKSK_NM1) LIKE LOWER(N'%" & Com06_ForSql(MDL_F92_001.m_Joken.TokskNm, False) & "%') OR " _
                              & " LOWER(M32.TOKSK_NM2) LIKE LOWER(N'%" & Com06_ForSql(MDL_F92_001.m_Joken.TokskNm, False) & "%')) AND ")
        End If
        If MDL_F92_001.m_Joken.TrkYmdFr <> "" Then
            ' The From date starts at 00:00:00 and the To date ends at 23:59:59, so setting both
            ' to the same day matches every time on that day.
            strsql.AppendLine("M32.TRK_YMD >='" & Com06_DayFmt(MDL_F92_001.m_Joken.TrkYmdFr) & " 00:00:00' AND ")
        End If
        If MDL_F92_001.m_Joken.TrkYmdTo <> "" Then
            strsql.AppendLine("M32.TRK_YMD <='" & Com06_DayFmt(MDL_F92_001.m_Joken.TrkYmdTo) & " 23:59:59' AND ")
        End If

        '------- 20200721 連携日付範囲条件追加と、メール配信対象外条件追加
        If MDL_F92_001.m_Joken.blnMailNashiJogai = True Then
            ' Trimming both sides means a MAIL holding only spaces also counts as empty.
            strsql.AppendLine("LTRIM(RTRIM(M32.MAIL)) <> '' AND ")
        End If

        strsql.AppendLine("M32.KAISYA_CD = '" & gstrKaiCd & "' ")
        strsql.AppendLine("ORDER BY ")
        strsql.AppendLine(" M32.TOKSK_CD ")

        Return strsql.ToString

    End Function

    '------- 20180803 WebReport特定得意先利用ユーザー登録除外画面追加
    Public Function MakeSqlRead_WR() As String

        Dim strsql As StringBuilder
        strsql = New StringBuilder
        strsql.Length = 0

        ' TOKSK_RM and TRK_YMD get a _WR suffix, which keeps them apart from the same-named
        ' columns that MakeSqlRead returns.
        strsql.AppendLine("SELECT   ")
        strsql.AppendLine(" Id, ")

        '------- 20180803 WebReport特定得意先利用ユーザー登録除外画面追加
        strsql.AppendLine(" UserName, ")
        strsql.AppendLine(" UserMail, ")
        strsql.AppendLine(" UserRole, ")

        strsql.AppendLine(" KEIYAKU_ID, ") '20180927 契約ID追加
        strsql.AppendLine(" TOKSK_RM AS TOKSK_RM_WR, ")
        strsql.AppendLine(" TOKSK_SIYO_KBN, ")
        '------- 20181024 WR連携区分（登録）
        strsql.AppendLine(" TRK_YMD AS TRK_YMD_WR, ")
        strsql.AppendLine(" MNT_YMD ")

        strsql.AppendLine("FROM ")
        strsql.AppendLine(" ApplicationWRUsers AS WRUsers ")
        strsql.AppendLine("WHERE ")
        ' Only users of the current contract gunyWR_KEIYAKU_ID are read, with no ORDER BY, so row
        ' order is left to the database.
        strsql.AppendLine("WRUsers.KEIYAKU_ID = '" & gunyWR_KEIYAKU_ID & "' ")

        Return strsql.ToString

    End Function

    '------- 20180803 WebReport特定得意先利用ユーザー登録除外画面追加
    Public Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As MDL_F92_001.gtypWRRenkei)

        Dim drw As DataRow

        'デフォルト値
        PO_Struct.Initialize()

        ' Initialize runs first, so KousinSiji, which this row does not supply, keeps Skip. The
        ' row's column names (RenkeiKbn, TokskCd and so on) differ from the names MakeSqlRead
        ' selects.
        drw = PI_DataRow

        ' The enum fields are assigned with no explicit cast, so the cell must hold a value that
        ' converts to the enum type.
        PO_Struct.RenkeiKbn = drw("RenkeiKbn")
        ' CStr raises InvalidCastException on DBNull, so every string column read here must be
        ' non-null; Trim drops padding.
        PO_Struct.TOKSK_CD = CStr(drw("TokskCd")).Trim
        PO_Struct.TOKSK_NM12 = CStr(drw("TokskNm12")).Trim       '得意先名（画面表示用）
        PO_Struct.TOKSK_NM1 = CStr(drw("TokskNm1")).Trim
        PO_Struct.TOKSK_NM2 = CStr(drw("TokskNm2")).Trim
        PO_Struct.KEISYO_NM = CStr(drw("KeisyoNm")).Trim
        PO_Struct.TRK_YMD = CStr(drw("TrkYmd")).Trim
        PO_Struct.TOKSK_SIYOKBN = drw("TokskSiyoKbn")
        '------- 20180803 WebReport特定得意先利用ユーザー登録除外画面追加
        PO_Struct.UserMail = CStr(drw("UserMail")).Trim
        PO_Struct.TOKSK_RM = CStr(drw("TokskRm")).Trim
        PO_Struct.UserName = CStr(drw("UserName")).Trim
        '------- 20180803 WebReport特定得意先利用ユーザー登録除外画面追加
        '------- 20181024 WR連携区分（登録）対応
        PO_Struct.WR_TRK_YMD = CStr(drw("WrTrkYmd")).Trim
        '------- 20181024 WR連携区分（登録）対応

        drw = Nothing

    End Sub

    ''' <summary>
    ''' (WebReportユーザマスタ)データの存在チェック
    ''' </summary>
    ''' <param name="PI_suID">(入力)Id</param>
    ''' <param name="PO_CountRow">(出力)ヒットした件数</param>
    ''' <param name="PO_ErrMsg">(出力)エラーメセージ</param>
    ''' <returns>0=正常、0より小=異常</returns>
    Public Function GetIdFromWRUserM(ByVal PI_suID As String, _
                                     ByRef PO_CountRow As Integer, _
                                     ByRef PO_ErrMsg As String) As Integer

        Dim strsql As New System.Text.StringBuilder

        ''SQL文
        Dim ds As DataSet = Nothing
        ' -255 stays the result on every failure path; only a completed read sets 0.
        Dim intRst As Integer = -255

        Try

            strsql.Length = 0
            strsql.AppendLine("SELECT  ")
            strsql.AppendLine(" AP.Id ")
            strsql.AppendLine("FROM ")
            strsql.AppendLine(" ApplicationWRUsers As AP ")
            strsql.AppendLine("WHERE ")
            strsql.AppendLine(" AP.Id = '" & Replace(PI_suID, "'", "''") & "'  ")

            '再利用する為に解放
            If Not ds Is Nothing Then
                ds.Dispose()
                ds = Nothing
            End If
            ds = New DataSet

            'SQL文を実行してデータを抽出 
            If gcnnWReport.ExecuteAdapter(strsql.ToString, ds, "") < 0 Then

                ' Exit Try jumps to Finally and the function returns -255 with this message,
                ' leaving PO_CountRow unchanged.
                PO_ErrMsg = "WebReportユーザマスタ（ID）の読み込みに失敗しました。全件登録を中止します。"
                Exit Try

            End If
            'ヒットした件数
            PO_CountRow = ds.Tables(0).Rows.Count

            intRst = 0
            ' Returning inside Try still runs Finally, which disposes ds after the count has
            ' already been copied out.
            Return intRst

        Catch ex As Exception

            Dim trace As New StackTrace
            Dim frame As StackFrame = trace.GetFrame(0)
            ' Frame 0 of a StackTrace built here is this method, so the message ends with the
            ' module type and the method name.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & frame.GetMethod.ReflectedType.ToString & vbCrLf & frame.GetMethod.Name

        Finally

            ' The inner Try swallows dispose errors, so they cannot replace the result already
            ' decided.
            Try

                'ds があればClose
                If Not ds Is Nothing Then
                    ds.Dispose()
                End If

            Catch ex As Exception

            End Try
        End Try

        Return intRst

    End Function

    ''' <summary>
    ''' (WebReportユーザマスタ)ワークユーザー名の取得
    ''' </summary>
    ''' <param name="PO_dt_WRUserM">(出力)データ</param>
    ''' <param name="PO_ErrMsg">(出力)エラーメセージ</param>
    ''' <returns>0=正常、0より小=異常</returns>
    Public Function GetUserNmFromWRUserM(ByRef PO_dt_WRUserM As DataTable, _
                                         ByRef PO_ErrMsg As String) As Integer

        Dim strSql As StringBuilder = New StringBuilder
        Dim ds As DataSet = Nothing
        Dim intRst As Integer = -255

        Try

            strSql.Length = 0
            strSql.AppendLine("SELECT  ")
            ' The WHERE clause fixes one contract and the query groups by it, so at most one row
            ' comes back. It holds the highest UserName among role '0' users: with users "A" and
            ' "B" the result is "B".
            strSql.AppendLine(" AP.KEIYAKU_ID, MAX(AP.UserName) As MAX_USER_NAME ")
            strSql.AppendLine("FROM ")
            strSql.AppendLine(" ApplicationWRUsers As AP ")
            strSql.AppendLine("WHERE ")
            strSql.AppendLine(" AP.UserRole = '0' AND ")
            strSql.AppendLine(" AP.KEIYAKU_ID = '" & gunyWR_KEIYAKU_ID & "' ")
            strSql.AppendLine(" GROUP BY ")
            strSql.AppendLine(" AP.KEIYAKU_ID ")

            '再利用する為に解放
            If Not ds Is Nothing Then
                ds.Dispose()
                ds = Nothing
            End If
            ds = New DataSet

            'SQL文を実行してデータを抽出 
            If gcnnWReport.ExecuteAdapter(strSql.ToString, ds, "") < 0 Then

                ' A negative return with this text lets the caller skip registration instead of
                ' stopping.
                PO_ErrMsg = "WebReportユーザマスタの読み込みに失敗しました。登録スキップして処理を継続します。"
                Exit Try

            End If

            ' If the contract has no role '0' user, the caller receives an empty table and 0, not
            ' an error.
            PO_dt_WRUserM = ds.Tables(0)

            intRst = 0
            Return intRst

        Catch ex As Exception

            Dim trace As New StackTrace
            Dim frame As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & frame.GetMethod.ReflectedType.ToString & vbCrLf & frame.GetMethod.Name

        Finally

            Try

                'ds があればClose
                If Not ds Is Nothing Then
                    ds.Dispose()
                End If

            Catch ex As Exception

            End Try
        End Try

        Return intRst

    End Function

    ''' <summary>
    ''' (得意先マスタ)ユーザー名初期化
    ''' </summary>
    ''' <param name="PI_UserName">(入力)初期化型対象ユーザー名</param>
    ''' <param name="PO_ErrMsg">(出力)エラーメセージ</param>
    ''' <returns>0=正常、0より小=異常</returns>
    Public Function UpdataUserNmToFKTokskM(ByVal PI_UserName As String, _
                                           ByRef PO_ErrMsg As String) As Integer

        Dim stb As StringBuilder = New StringBuilder
        Dim intRet As Integer = -255
        Dim updrows As Integer
        Dim rtn As Com01Def.Com01Err

        Try

            stb.Length = 0
            stb.AppendLine("UPDATE M32_TOKSK SET ")
            ' The name is cleared on every row of this company that holds PI_UserName, so several
            ' customers can change at once. updrows is not checked, so a match on no rows still
            ' returns 0.
            stb.AppendLine(" WR_USER_NAME = '' ") '20201019 取り消し対応
            stb.AppendLine("WHERE ")
            stb.AppendLine(" WR_USER_NAME = '" & Replace(PI_UserName, "'", "''") & "' AND ")
            stb.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
            rtn = gcnnMain.RunSql(stb.ToString, updrows)
            Select Case rtn
                Case Com01Def.Com01Err.LockErr          'ロックエラー 
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(得意先マスタ)"
                    ' A lock failure returns -115, which lets callers tell it apart from other
                    ' failures, which return -255.
                    intRet = -115
                    Exit Try
                ' Only a zero result falls through to success.
                Case 0
                Case Else
                    PO_ErrMsg = "得意先マスタの更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(得意先マスタ)"
                    Exit Try
            End Select

            intRet = 0

        Catch ex As Exception
            Dim trace As New StackTrace
            Dim frame As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & frame.GetMethod.ReflectedType.ToString & vbCrLf & frame.GetMethod.Name

        End Try

        Return intRet

    End Function

    ''' <summary>
    ''' (得意先マスタ)WR連携区分で対象であれば、WebReport連携済みを更新
    ''' </summary>
    ''' <param name="PI_OneData">更新レコードデータ</param>
    ''' <returns>0=正常、0より小=異常</returns>
    Public Function Update_M32_TOKSK(ByVal PI_OneData As CLS_M32_Toksk.gtypToksk, _
                                     ByRef PO_ErrMsg As String) As Integer

        Dim intRst As Integer
        Dim intRet As Integer = -255
        Dim rtn As Com01Def.Com01Err

        Dim strSql As StringBuilder = New StringBuilder

        Try

            ' The message is cleared up front, so a successful call returns an empty message.
            PO_ErrMsg = ""

            '更新対象のレコードを更新
            strSql.Length = 0
            strSql.AppendLine("UPDATE M32_TOKSK ")
            strSql.AppendLine("SET ")
            ' Each call also raises CNTER by one on the row matched by customer code and company.
            strSql.AppendLine(" WR_USER_NAME = '" & Replace(PI_OneData.WR_USER_NAME, "'", "''") & "', ")
            strSql.AppendLine(" CNTER = CNTER + 1 ")
            strSql.AppendLine("WHERE ")
            strSql.AppendLine(" TOKSK_CD = '" & Replace(PI_OneData.CD, "'", "''") & "' AND ")
            strSql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            ' intRst receives the affected row count, which is not checked, so a code matching no
            ' row still returns 0.
            rtn = gcnnMain.RunSql(strSql.ToString, intRst)

            Select Case rtn
                Case Com01Def.Com01Err.LockErr
                    ' Unlike UpdataUserNmToFKTokskM, a lock error here returns -255, the same code
                    ' as any other failure.
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした"
                    Exit Try
                Case 0
                Case Else
                    PO_ErrMsg = "得意先マスタの更新に失敗しました"
                    Exit Try
            End Select

            intRet = 0

        Catch ex As Exception
            Dim trace As New StackTrace
            Dim frame As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & frame.GetMethod.ReflectedType.ToString & vbCrLf & frame.GetMethod.Name

        End Try

        Return intRet

    End Function

End Module
