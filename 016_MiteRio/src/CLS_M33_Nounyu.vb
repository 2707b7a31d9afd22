' Reads, inserts, updates and deletes rows of the M33_NOUNYUSAKI table for the company held in
' gstrKaiCd, sending every statement through the Com01 instance given to the constructor. Reads
' are driven by the public m_Joken search conditions. FncMakeSqlRead turns those conditions into
' the one SELECT used by both GetNounyu overloads and by GetOneNounyu, and GetOneNounyu overwrites
' m_Joken, so set m_Joken again before the next list read. Each write method takes a PI_CanCommit
' flag: when it is true the method begins, commits or rolls back its own transaction, and when it
' is false it runs inside whatever transaction the caller holds. Updates and deletes first lock
' the row through FncLockMyRec, and updates also compare the CNTER counter read earlier, so a row
' changed elsewhere in the meantime is refused. The public methods report a status code (0 on
' success, 15 or a negative value otherwise) and put the reason in PO_ErrMsg.
Option Explicit On

Imports System.Text

Public Class CLS_M33_Nounyu

#Region "定数定義 ========================================================================================================"
    Private Const C_CLASS_NAME As String = "CLS_M33_Nounyu"

#End Region

#Region "定型定義(Structure)================================================================================================"

    ''' <summary>
    ''' One M33_NOUNYUSAKI row, plus the display names TOKSK_RM, UNSOU_NM, JIGYOU_RM and TAN_NM that
    ''' the read query brings in through its joins. SetToStruct fills it from a query row, and
    ''' FncInsert and FncUpdate write its table columns back; the joined names are only read, never
    ''' written.
    ''' </summary>
    Public Structure gtypNounyu
        Public CD As String
        Public NM1 As String
        Public NM2 As String
        Public KEISYO_NM As String
        Public RM As String
        Public KM As String
        Public TOKSK_CD As String
        Public TOKSK_RM As String
        Public POST_NO As String
        Public ADR1 As String
        Public ADR2 As String
        Public ADR3 As String
        Public ADR4 As String
        Public TELNO As String
        Public FAXNO As String
        Public MAIL As String
        Public URL As String
        Public GOTANTOU As String
        Public UNSOU_CD As String
        Public UNSOU_NM As String
        Public JIGYOU_CD As String
        Public JIGYOU_RM As String
        Public BIKOU As String
        ''' <summary>
        ''' Written to the table as the enum's numeric value through CStr in both FncInsert and
        ''' FncUpdate.
        ''' </summary>
        Public SIYO_KBN As FKDef.genmSiyoKbn
        ''' <summary>
        ''' TRK_YMD and MNT_YMD hold text in the yyyy/MM/dd HH:mm:ss shape that SetToStruct
        ''' produces. When one is left empty on insert, or MNT_YMD is left empty on update, the
        ''' server time is written instead.
        ''' </summary>
        Public TRK_YMD As String
        Public MNT_YMD As String
        Public INPMAN As String
        Public TAN_NM As String
        ''' <summary>
        ''' The row's update counter as it was read. FncUpdate hands it to FncLockMyRec and refuses
        ''' the update if the table value has moved since. A value of -1 makes the lock check skip
        ''' the comparison.
        ''' </summary>
        Public CNTER As Integer

        Public KousinSiji As MstDef.defKousin
        ''' <summary>
        ''' A structure created with New holds Nothing in its string fields. Initialize gives the
        ''' fields it lists empty strings, so the comparisons against "" and the SQL concatenation
        ''' in the write methods see an empty value.
        ''' </summary>
        Public Sub Initialize()
            CD = ""
            NM1 = ""
            NM2 = ""
            KEISYO_NM = ""
            RM = ""
            KM = ""
            TOKSK_CD = ""
            TOKSK_RM = ""
            POST_NO = ""
            ADR1 = ""
            ADR2 = ""
            ADR3 = ""
            ADR4 = ""
            TELNO = ""
            FAXNO = ""
            MAIL = ""
            URL = ""
            GOTANTOU = ""
            UNSOU_CD = ""
            UNSOU_NM = ""
            JIGYOU_CD = ""
            JIGYOU_RM = ""
            SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn
            TRK_YMD = ""
            MNT_YMD = ""
            INPMAN = ""
            TAN_NM = ""
            ' -1 here means no counter has been read, which turns off the concurrency comparison
            ' in FncLockMyRec.
            CNTER = -1
            KousinSiji = MstDef.defKousin.Skip

        End Sub
    End Structure

    ''' <summary>
    ''' Search conditions read by FncMakeSqlRead. An empty string, Cnter = -1 or SiyoKbn = All
    ''' leaves that condition out of the WHERE clause, so an initialized instance selects every row
    ''' of the company.
    ''' </summary>
    Structure gtypSearch
        Public Cd1 As String
        Public Cd2 As String
        ''' <summary>
        ''' Excludes exactly one code, for example to look for rows other than the one being edited.
        ''' </summary>
        Public Cd_Not As String
        Public Cd_Like As String
        Public Nm_Like As String
        Public Km_Like As String
        Public Rm_Like As String
        Public TokskCd As String
        Public PostNo As String
        Public Adr_Like As String
        Public TelNo As String
        Public FaxNo As String
        Public Mail As String
        Public Url As String
        Public JigyouCd As String
        Public UnsouCd As String
        ''' <summary>
        ''' Any value other than All is compared with SIYO_KBN as its numeric value.
        ''' </summary>
        Public SiyoKbn As MstDef.defFindSiyoKbn
        Public TrkDate1 As String
        Public TrkDate2 As String
        Public MntDate1 As String
        Public MntDate2 As String
        Public Inpman As String
        ''' <summary>
        ''' -1 omits the counter condition; any other value must equal NN.CNTER exactly.
        ''' </summary>
        Public Cnter As Integer
        ''' <summary>
        ''' 1 sorts by NOUNYU_CD descending; 0 or any other value sorts ascending.
        ''' </summary>
        Public Junjo As Integer

        Public Sub Initialize()
            Cd1 = ""
            Cd2 = ""
            Cd_Not = ""
            Cd_Like = ""
            Nm_Like = ""
            Km_Like = ""
            Rm_Like = ""
            PostNo = ""
            Adr_Like = ""
            TelNo = ""
            FaxNo = ""
            Mail = ""
            Url = ""
            JigyouCd = ""
            UnsouCd = ""
            SiyoKbn = MstDef.defFindSiyoKbn.All
            TrkDate1 = ""
            TrkDate2 = ""
            MntDate1 = ""
            MntDate2 = ""
            Inpman = ""
            Cnter = -1
            Junjo = 0

        End Sub

    End Structure

#End Region

#Region "変数定義(Public)================================================================================================="

    ''' <summary>
    ''' Every query, statement and transaction call in this class goes through this object. It is
    ''' set once in the constructor and is never Nothing after construction.
    ''' </summary>
    Public m_Com01 As Com01
    ''' <summary>
    ''' Shared search state consumed by every read. Callers fill it before calling GetNounyu, and
    ''' GetOneNounyu resets it to a single-code search.
    ''' </summary>
    Public m_Joken As gtypSearch

#End Region

#Region "変数定義(Private)================================================================================================"

#End Region

#Region "プロパティ定義(Public)=========================================================================================="
#End Region

#Region "プロパティ定義(Private)=========================================================================================="
#End Region

    '=========================================================================
    '処  理：New
    '備  考：
    '=========================================================================
    Public Sub New(ByRef PI_Com01 As Com01)
        ' Refusing Nothing here means the later methods can use m_Com01 without checking it again.
        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_M33_Nounyu初期化エラー  PI_Com01がNothingです")
        End If

        m_Com01 = PI_Com01

        'パラメータ初期値設定
        '検索条件
        m_Joken.Initialize()

    End Sub

    '=========================================================================
    '処  理：Getメソッド(Liset用)
    '戻  値：ステータスコード
    '       0:正常
    '           15:該当レコード無し
    '  　<0:エラー
    '備  考：
    '=========================================================================
    Public Function GetNounyu(ByRef PO_DataList As List(Of gtypNounyu), _
                              ByRef PO_ErrMsg As String _
                             ) As Integer

        ' Starts at -255, so any exit through Err_Exit that sets no explicit status, including the
        ' Catch block, reports the generic error.
        Dim rtn As Integer = -255
        Dim rtn_com As Com01Def.Com01Err
        Dim sql As String
        Dim objDs As DataSet = Nothing
        Dim typNounyuWk As gtypNounyu

        ' Reused for every row. Because gtypNounyu is a structure, List.Add stores a copy, so each
        ' entry is independent, and SetToStruct re-initializes the variable before filling it.
        typNounyuWk = New gtypNounyu

        Try

            PO_ErrMsg = ""

            '納入先情報を設定するリストが設定されているかチェック
            If PO_DataList Is Nothing Then
                ' With no list to fill, the method returns -255 without touching the database.
                PO_ErrMsg = "納入先データを設定するリストがNothingです"
                GoTo Err_Exit
            End If

            '納入先情報を設定するリストを初期化
            PO_DataList.Clear()

            'データ抽出
            sql = ""
            ' The list has already been cleared at this point, so on any failure from here on the
            ' caller gets an empty or partly filled list, never stale entries.
            sql = FncMakeSqlRead()

            '出力するためのDataSetを作成
            objDs = New DataSet

            ' The result lands in objDs under the default table name. Negative codes are failures,
            ' and Com01Err.Inv is taken to mean the query matched no rows.
            rtn_com = m_Com01.ExecuteAdapter(sql, objDs, "")
            If rtn_com < 0 Then
                PO_ErrMsg = "納入先マスタの読み込みに失敗しました。"
                GoTo Err_Exit
            End If

            '該当データ無し
            If rtn_com = Com01Def.Com01Err.Inv Then
                ' Status 15 means no rows matched. objDs is disposed and set to Nothing so the
                ' Finally block does not dispose it a second time.
                rtn = 15
                objDs.Dispose()
                objDs = Nothing
                GoTo Err_Exit
            End If

            ' Rows are added in the ORDER BY direction chosen by m_Joken.Junjo.
            For i As Integer = 0 To objDs.Tables(0).Rows.Count - 1

                SetToStruct(objDs.Tables(0).Rows(i), typNounyuWk)

                PO_DataList.Add(typNounyuWk)
            Next

            objDs.Dispose()
            objDs = Nothing

            rtn = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message carries the exception
            ' text followed by the declaring type and method name. rtn stays -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            Try
                ' Disposes the DataSet when an exception left it alive. Any error from Dispose is
                ' swallowed so it cannot replace the status already decided.
                If objDs IsNot Nothing Then
                    objDs.Dispose()
                End If
            Catch ex2 As Exception
            End Try
        End Try

Err_Exit:
        ' Reached both by falling out of the Try and by the GoTo jumps. A GoTo that leaves the Try
        ' runs the Finally block first.
        GetNounyu = rtn

    End Function

    '=========================================================================
    '処  理：取得データを構造体に変換する
    '引  数：I      DataRow            :検索データ
    '        O      gtypNounyu      :画面表示用情報構造体
    '戻  値：なし
    '備  考：
    '=========================================================================
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, _
                            ByRef PO_Struct As gtypNounyu)

        ' Initializing first gives fields that are not assigned below, such as KousinSiji, their
        ' defaults. The assignments rely on implicit conversion from Object, so a DBNull in one of
        ' the NN columns throws, and the calling method's Catch turns that into an error status.
        ' The four joined names come through IsNull in the query, so they arrive as empty strings
        ' instead.
        PO_Struct.Initialize()

        With PI_DataRow

            PO_Struct.CD = .Item("NOUNYU_CD")
            PO_Struct.NM1 = .Item("NOUNYU_NM1")
            PO_Struct.NM2 = .Item("NOUNYU_NM2")
            PO_Struct.KEISYO_NM = .Item("KEISYO_NM")
            PO_Struct.KM = .Item("NOUNYU_KM")
            PO_Struct.RM = .Item("NOUNYU_RM")
            PO_Struct.POST_NO = .Item("POST_NO")
            PO_Struct.ADR1 = .Item("ADR1")
            PO_Struct.ADR2 = .Item("ADR2")
            PO_Struct.ADR3 = .Item("ADR3")
            PO_Struct.ADR4 = .Item("ADR4")
            PO_Struct.TELNO = .Item("TELNO")
            PO_Struct.FAXNO = .Item("FAXNO")
            PO_Struct.MAIL = .Item("MAIL")
            PO_Struct.URL = .Item("URL")
            PO_Struct.GOTANTOU = .Item("GOTANTOU")
            PO_Struct.BIKOU = .Item("BIKOU")
            PO_Struct.TOKSK_CD = .Item("TOKSK_CD")
            PO_Struct.TOKSK_RM = .Item("TOKSK_RM")
            PO_Struct.UNSOU_CD = .Item("UNSOU_CD")
            PO_Struct.UNSOU_NM = .Item("UNSOU_NM")
            PO_Struct.JIGYOU_CD = .Item("JIGYOU_CD")
            PO_Struct.JIGYOU_RM = .Item("JIGYOU_RM")
            ' The stored number is cast straight to the enum. A value with no matching member is
            ' still accepted as that number.
            PO_Struct.SIYO_KBN = CType(.Item("SIYO_KBN"), FKDef.genmSiyoKbn)
            ' Formatting with the invariant culture keeps the slash and colon separators
            ' independent of the machine's regional settings, giving the same yyyy/MM/dd HH:mm:ss
            ' text that FncInsert and FncUpdate send back.
            PO_Struct.TRK_YMD = CType(.Item("TRK_YMD"), DateTime).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.MNT_YMD = CType(.Item("MNT_YMD"), DateTime).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.INPMAN = .Item("INPMAN")
            PO_Struct.TAN_NM = .Item("TAN_NM")
            ' CInt converts the counter that FncUpdate later compares in FncLockMyRec.
            PO_Struct.CNTER = CInt(.Item("CNTER"))

        End With

    End Sub

#Region "DataSetへデータ設定 関数"

    '=========================================================================
    '処  理：Getメソッド(Liset用)
    '戻  値：ステータスコード
    '       0:正常
    '           15:該当レコード無し
    '  　<0:エラー
    '備  考：
    '=========================================================================
    Public Function GetNounyu(ByRef PO_Ds As DataSet, _
                              ByRef PI_TableNm As String, _
                              ByRef PO_ErrMsg As String _
                             ) As Integer

        ' This overload leaves the result in the caller's DataSet under the table name PI_TableNm,
        ' for binding, so nothing is disposed here and the caller owns the data. It uses the same
        ' query and the same 0 / 15 / -255 statuses as the list overload.
        Dim rtn As Integer = -255
        Dim rtn_com As Com01Def.Com01Err
        Dim sql As String

        Try

            PO_ErrMsg = ""

            '納入先情報を設定するリストが設定されているかチェック
            If PO_Ds Is Nothing Then
                PO_ErrMsg = "納入先データを設定するDataSetがNothingです"
                GoTo Err_Exit
            End If


            'データ抽出
            sql = ""
            sql = FncMakeSqlRead()

            ' ExecuteAdapter fills the caller's DataSet directly. Status 15 and error statuses are
            ' decided from its return code alone.
            rtn_com = m_Com01.ExecuteAdapter(sql, PO_Ds, PI_TableNm)
            If rtn_com < 0 Then
                PO_ErrMsg = "納入先マスタの読み込みに失敗しました。"
                GoTo Err_Exit
            End If

            '該当データ無し
            If rtn_com = Com01Def.Com01Err.Inv Then
                rtn = 15
                GoTo Err_Exit
            End If

            rtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        End Try

Err_Exit:
        GetNounyu = rtn

    End Function

    '=========================================================================
    '処  理：リスト&コンボボックス用SQL文
    '戻  値：作成したSQL文
    '=========================================================================
    Private Function FncMakeSqlRead() As String

        '********************************************************************
        'SQL文作成
        '********************************************************************
        Dim strSQL As New StringBuilder
        strSQL.Length = 0
        strSQL.AppendLine("SELECT ")
        ' NN.* supplies every table column that SetToStruct reads by name. The four aliased
        ' columns below supply the names from the other masters.
        strSQL.AppendLine(" NN.* , ")
        strSQL.AppendLine(" IsNull(TK.TOKSK_RM, '') AS TOKSK_RM, ")
        strSQL.AppendLine(" IsNull(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
        strSQL.AppendLine(" IsNull(UN.UNSOU_NM, '') AS UNSOU_NM, ")
        strSQL.AppendLine(" IsNull(TN.TAN_NM, '') AS TAN_NM ")
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(" M33_NOUNYUSAKI AS NN")
        ' The LEFT JOINs keep a row even when its referenced code has no match in the other
        ' master, and the IsNull wrappers then return '' rather than NULL. Each join also matches
        ' KAISYA_CD, so a name is only taken from the same company's master.
        strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
        strSQL.AppendLine("  TK.TOKSK_CD = NN.TOKSK_CD AND ")
        strSQL.AppendLine("  TK.KAISYA_CD = NN.KAISYA_CD ")
        strSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
        strSQL.AppendLine("  JG.JIGYOU_CD = NN.JIGYOU_CD AND ")
        strSQL.AppendLine("  JG.KAISYA_CD = NN.KAISYA_CD ")
        strSQL.AppendLine(" LEFT JOIN M35_UNSOU AS UN ON ")
        strSQL.AppendLine("  UN.UNSOU_CD = NN.UNSOU_CD AND ")
        strSQL.AppendLine("  UN.KAISYA_CD = NN.KAISYA_CD ")
        ' The entry user's name is looked up by matching INPMAN to TAN_CD.
        strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
        strSQL.AppendLine("  TN.TAN_CD = NN.INPMAN AND ")
        strSQL.AppendLine("  TN.KAISYA_CD = NN.KAISYA_CD ")

        With Me.m_Joken

            ' Every optional condition ends in AND, and the unconditional KAISYA_CD test closes
            ' the chain, so the WHERE clause stays valid whatever is set. For example, Cd1 = "100"
            ' and Cd2 = "199" with the rest empty produce NN.NOUNYU_CD >= '100' AND NN.NOUNYU_CD
            ' <= '199' AND NN.KAISYA_CD = '...'.
            strSQL.AppendLine("WHERE ")

            If .Cd1 <> "" Then
                ' Code, date and user values are quoted with each single quote doubled by Replace,
                ' so an input of O'K becomes the literal 'O''K'. Both range bounds are inclusive.
                strSQL.AppendLine(" NN.NOUNYU_CD >= '" & Replace(.Cd1, "'", "''") & "' AND ")
            End If
            If .Cd2 <> "" Then
                strSQL.AppendLine(" NN.NOUNYU_CD <= '" & Replace(.Cd2, "'", "''") & "' AND ")
            End If
            If .Cd_Not <> "" Then
                strSQL.AppendLine(" NN.NOUNYU_CD <> '" & Replace(.Cd_Not, "'", "''") & "' AND ")
            End If
            If .Cd_Like <> "" Then
                ' Partial-match conditions wrap the value in % so it matches anywhere in the
                ' column. The value goes through Com06_ForSql first, and name and address literals
                ' carry the N prefix as Unicode strings.
                strSQL.AppendLine(" NN.NOUNYU_CD LIKE '%" & Com06_ForSql(.Cd_Like, False) & "%' AND ")
            End If
            If .Nm_Like <> "" Then
                ' A row matches when either of its two name columns contains the text.
                strSQL.AppendLine(" (NN.NOUNYU_NM1 LIKE N'%" & Com06_ForSql(.Nm_Like, False) & "%' OR NN.NOUNYU_NM2 LIKE N'%" & Com06_ForSql(.Nm_Like, False) & "%') AND ")
            End If
            If .Km_Like <> "" Then
                strSQL.AppendLine(" NN.NOUNYU_KM LIKE N'%" & Com06_ForSql(.Km_Like, False) & "%' AND ")
            End If
            If .Rm_Like <> "" Then
                ' This tests the joined TK.TOKSK_RM, not the row's own NOUNYU_RM. A row with no
                ' matching TK row has NULL there, so it never satisfies this LIKE.
                strSQL.AppendLine(" TK.TOKSK_RM LIKE N'%" & Com06_ForSql(.Rm_Like, False) & "%' AND ")
            End If
            If .TokskCd <> "" Then
                strSQL.AppendLine(" NN.TOKSK_CD = '" & Replace(.TokskCd, "'", "''") & "' AND ")
            End If
            If .PostNo <> "" Then
                ' Postal code, phone, fax, mail and URL must match exactly, not partially.
                strSQL.AppendLine(" NN.POST_NO = N'" & Com06_ForSql(.PostNo, False) & "' AND ")
            End If
            If .Adr_Like <> "" Then
                strSQL.AppendLine(" (NN.ADR1 LIKE N'%" & Com06_ForSql(.Adr_Like, False) & "%' OR NN.ADR2 LIKE N'%" & Com06_ForSql(.Adr_Like, False) & "%' OR NN.ADR3 LIKE N'%" & Com06_ForSql(.Adr_Like, False) & "%' OR NN.ADR4 LIKE N'%" & Com06_ForSql(.Adr_Like, False) & "%') AND ")
            End If
            If .TelNo <> "" Then
                strSQL.AppendLine(" NN.TELNO = N'" & Com06_ForSql(.TelNo, False) & "' AND ")
            End If
            If .FaxNo <> "" Then
                strSQL.AppendLine(" NN.FAXNO = N'" & Com06_ForSql(.FaxNo, False) & "' AND ")
            End If
            If .Mail <> "" Then
                strSQL.AppendLine(" NN.MAIL = N'" & Com06_ForSql(.Mail, False) & "' AND ")
            End If
            If .Url <> "" Then
                strSQL.AppendLine(" NN.URL = N'" & Com06_ForSql(.Url, False) & "' AND ")
            End If
            If .UnsouCd <> "" Then
                strSQL.AppendLine(" NN.UNSOU_CD = '" & Replace(.UnsouCd, "'", "''") & "' AND ")
            End If
            If .JigyouCd <> "" Then
                strSQL.AppendLine(" NN.JIGYOU_CD = '" & Replace(.JigyouCd, "'", "''") & "' AND ")
            End If

            If .SiyoKbn <> MstDef.defFindSiyoKbn.All Then
                ' CStr of the enum writes its numeric value into the SQL.
                strSQL.AppendLine(" NN.SIYO_KBN = " & CStr(.SiyoKbn) & " AND ")
            End If
            If .TrkDate1 <> "" Then
                ' Registration and maintenance dates are compared as quoted text bounds, inclusive
                ' on both ends.
                strSQL.AppendLine(" NN.TRK_YMD >= '" & Replace(.TrkDate1, "'", "''") & "' AND ")
            End If
            If .TrkDate2 <> "" Then
                strSQL.AppendLine(" NN.TRK_YMD <= '" & Replace(.TrkDate2, "'", "''") & "' AND ")
            End If
            If .MntDate1 <> "" Then
                strSQL.AppendLine(" NN.MNT_YMD >= '" & Replace(.MntDate1, "'", "''") & "' AND ")
            End If
            If .MntDate2 <> "" Then
                strSQL.AppendLine(" NN.MNT_YMD <= '" & Replace(.MntDate2, "'", "''") & "' AND ")
            End If
            If .Inpman <> "" Then
                strSQL.AppendLine(" NN.INPMAN = '" & Replace(.Inpman, "'", "''") & "' AND ")
            End If
            If .Cnter <> -1 Then
                ' The integer counter is concatenated unquoted.
                strSQL.AppendLine(" NN.CNTER = " & .Cnter & " AND ")
            End If

            ' The company code closes every WHERE clause, so reads never cross companies.
            strSQL.AppendLine(" NN.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' NOUNYU_CD is the only sort key, and its direction is chosen by Junjo.
            Select Case .Junjo
                Case 1  '逆順
                    strSQL.AppendLine("ORDER BY NN.NOUNYU_CD DESC ")
                Case Else   '順
                    strSQL.AppendLine("ORDER BY NN.NOUNYU_CD ASC ")
            End Select

        End With

        Return strSQL.ToString

    End Function

    '=========================================================================
    '処  理：納入先マスタにレコードがあればそのデータを返す
    '戻  値：ステータスコード
    '          0:該当データあり
    '         15:該当データなし
    '  　<0:エラー
    '備  考：
    '=========================================================================
    Public Function GetOneNounyu(ByVal PI_Cd As String, _
                                 ByRef PO_Data As gtypNounyu, _
                                 ByRef PO_ErrMsg As String, _
                          Optional ByRef PI_SiyoKbn As MstDef.defFindSiyoKbn = MstDef.defFindSiyoKbn.All _
                                ) As Integer
        ' PO_Data is initialized before anything can fail, so on every error path the caller gets
        ' empty fields with CNTER = -1.
        Dim rtn As Integer = -255
        Dim rtn_com As Com01Def.Com01Err
        Dim sql As String
        Dim objDs As DataSet = Nothing

        Try

            PO_ErrMsg = ""
            PO_Data.Initialize()

            '検索条件初期化
            m_Joken.Initialize()

            '検索条件設定
            m_Joken.Cd1 = PI_Cd
            ' Setting both range bounds to the same code makes the range an exact match. Because
            ' m_Joken was reset just before, any conditions a caller had set are gone after this
            ' call. With PI_Cd empty, both bounds are skipped and the first row of the company in
            ' ascending code order is returned.
            m_Joken.Cd2 = PI_Cd
            ' The default All finds the code whatever its SIYO_KBN. Passing a specific value makes
            ' a code with another SIYO_KBN return 15.
            m_Joken.SiyoKbn = PI_SiyoKbn

            'データ抽出
            sql = ""
            sql = FncMakeSqlRead()

            objDs = New DataSet

            rtn_com = m_Com01.ExecuteAdapter(sql, objDs, "")
            If rtn_com < 0 Then
                PO_ErrMsg = "納入先マスタの読み込みに失敗しました。"
                GoTo Err_Exit
            End If

            '該当データ無し
            If rtn_com = Com01Def.Com01Err.Inv Then
                rtn = 15
                objDs.Dispose()
                objDs = Nothing
                GoTo Err_Exit
            End If

            ' Only the first returned row is copied.
            SetToStruct(objDs.Tables(0).Rows(0), PO_Data)

            objDs.Dispose()
            objDs = Nothing

            rtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            Try
                If objDs IsNot Nothing Then
                    objDs.Dispose()
                End If
            Catch ex2 As Exception
            End Try
        End Try

Err_Exit:
        GetOneNounyu = rtn

    End Function

#End Region

#Region "データ追加 メソッド"

    '=========================================================================
    '処  理：納入先マスタ追加処理
    '戻  値：ステータスコード
    '          0:正常
    '       -100:重複エラー
    '       -115:ロックエラー
    '       その他 エラー
    '備  考：
    '=========================================================================
    Public Function FncInsert(ByRef PI_AddStruct As gtypNounyu, _
                              ByRef PI_CanCommit As Boolean, _
                              ByRef PO_ErrMsg As String _
                             ) As Integer
        Dim rtn_com As Com01Def.Com01Err
        Dim blnTransStart As Boolean = False
        Dim sql As New System.Text.StringBuilder    'SQL文
        ' -255 is what a Case Else result from RunSql and any exception report.
        Dim rtn As Integer = -255

        Try

            PO_ErrMsg = ""

            ' When PI_CanCommit is true this method owns the transaction, and blnTransStart
            ' records that it began one, so the Finally block rolls back only a transaction opened
            ' here. When it is false, the caller's transaction is left for the caller to end, even
            ' after a failure.
            If PI_CanCommit Then
                'トランザクション開始
                rtn_com = m_Com01.BeginTrans
                If rtn_com <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    GoTo Err_Exit
                End If
                blnTransStart = True
            End If

            sql.Length = 0
            sql.AppendLine("INSERT INTO M33_NOUNYUSAKI (")      '納入先マスタ
            sql.AppendLine(" KAISYA_CD, ")                      '会社コード
            sql.AppendLine(" NOUNYU_CD, ")                      '納入先コード
            sql.AppendLine(" NOUNYU_KM, ")                      '納入先カナ名
            sql.AppendLine(" NOUNYU_NM1, ")                     '納入先名1
            sql.AppendLine(" NOUNYU_NM2, ")                     '納入先名2
            sql.AppendLine(" KEISYO_NM, ")
            sql.AppendLine(" NOUNYU_RM, ")                      '納入先略名
            sql.AppendLine(" TOKSK_CD, ")                       '得意先コード
            sql.AppendLine(" POST_NO, ")                        '郵便番号
            sql.AppendLine(" ADR1, ")                           '住所1
            sql.AppendLine(" ADR2, ")                           '住所2
            sql.AppendLine(" ADR3, ")                           '住所3
            sql.AppendLine(" ADR4, ")                           '住所4
            sql.AppendLine(" TELNO, ")                          '電話番号
            sql.AppendLine(" FAXNO, ")                          'FAX番号
            sql.AppendLine(" MAIL, ")                           'メール
            sql.AppendLine(" URL, ")                            'URL
            sql.AppendLine(" GOTANTOU, ")                       '御担当者
            sql.AppendLine(" UNSOU_CD, ")                       '運送コード
            sql.AppendLine(" JIGYOU_CD, ")                      '事業所コード
            sql.AppendLine(" SIYO_KBN, ")                       '使用区分
            sql.AppendLine(" BIKOU, ")                          '備考
            sql.AppendLine(" TRK_YMD, ")                        '登録年月日
            sql.AppendLine(" MNT_YMD, ")                        '最終更新年月日
            sql.AppendLine(" INPMAN, ")                         '最終入力者
            sql.AppendLine(" CNTER ")                           '更新カウンタ
            sql.AppendLine(") VALUES (")
            ' The VALUES entries must stay in the same order as the column list above. KAISYA_CD
            ' comes from gstrKaiCd, not from the structure.
            sql.AppendLine("'" & gstrKaiCd & "', ")
            sql.AppendLine("'" & Replace(PI_AddStruct.CD, "'", "''") & "', ")
            ' Text columns are written as N'...' literals through Com06_ForSql. Code columns use
            ' Replace to double single quotes.
            sql.AppendLine("N'" & Com06_ForSql(PI_AddStruct.KM, False) & "', ")
            sql.AppendLine("N'" & Com06_ForSql(PI_AddStruct.NM1, False) & "', ")
            sql.AppendLine("N'" & Com06_ForSql(PI_AddStruct.NM2, False) & "', ")
            sql.AppendLine("N'" & Com06_ForSql(PI_AddStruct.KEISYO_NM, False) & "', ")
            sql.AppendLine("N'" & Com06_ForSql(PI_AddStruct.RM, False) & "', ")
            sql.AppendLine("'" & Replace(PI_AddStruct.TOKSK_CD, "'", "''") & "', ")
            sql.AppendLine("N'" & Com06_ForSql(PI_AddStruct.POST_NO, False) & "', ")
            sql.AppendLine("N'" & Com06_ForSql(PI_AddStruct.ADR1, False) & "', ")
            sql.AppendLine("N'" & Com06_ForSql(PI_AddStruct.ADR2, False) & "', ")
            sql.AppendLine("N'" & Com06_ForSql(PI_AddStruct.ADR3, False) & "', ")
            sql.AppendLine("N'" & Com06_ForSql(PI_AddStruct.ADR4, False) & "', ")
            sql.AppendLine("N'" & Com06_ForSql(PI_AddStruct.TELNO, False) & "', ")
            sql.AppendLine("N'" & Com06_ForSql(PI_AddStruct.FAXNO, False) & "', ")
            sql.AppendLine("N'" & Com06_ForSql(PI_AddStruct.MAIL, False) & "', ")
            sql.AppendLine("N'" & Com06_ForSql(PI_AddStruct.URL, False) & "', ")
            sql.AppendLine("N'" & Com06_ForSql(PI_AddStruct.GOTANTOU, False) & "', ")
            sql.AppendLine("'" & Replace(PI_AddStruct.UNSOU_CD, "'", "''") & "', ")
            sql.AppendLine("'" & Replace(PI_AddStruct.JIGYOU_CD, "'", "''") & "', ")
            ' SIYO_KBN is written unquoted as the enum's number.
            sql.AppendLine(CStr(PI_AddStruct.SIYO_KBN) & ", ")
            sql.AppendLine("N'" & Com06_ForSql(PI_AddStruct.BIKOU, False) & "', ")
            ' A supplied TRK_YMD is written as given. An empty one is replaced by the quoted value
            ' of gcnnMain.GetSvrTime(False). MNT_YMD below follows the same rule.
            If PI_AddStruct.TRK_YMD <> "" Then
                sql.AppendLine("'" & Replace(PI_AddStruct.TRK_YMD, "'", "''") & "', ")          '登録年月日
            Else
                sql.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "',")
            End If
            If PI_AddStruct.MNT_YMD <> "" Then
                sql.AppendLine("'" & Replace(PI_AddStruct.MNT_YMD, "'", "''") & "', ")          '最終更新年月日
            Else
                sql.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "',")
            End If
            sql.AppendLine("'" & Replace(PI_AddStruct.INPMAN, "'", "''") & "', ")       '最終入力者
            ' New rows start with CNTER 0. The first FncUpdate made with a structure read
            ' afterwards therefore expects 0, and the row moves to 1.
            sql.AppendLine("0 ")                                    '更新カウンタ
            sql.AppendLine(") ")

            ' The affected-row count is not needed for an insert, so 0 is passed.
            rtn_com = m_Com01.RunSql(sql.ToString, 0)

            Select Case rtn_com

                ' A primary-key violation means the code already exists for this company, and it
                ' is reported as -100.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                    PO_ErrMsg += "(納入先マスタ　納入先コード[" & PI_AddStruct.CD & "])"
                    rtn = -100
                    GoTo Err_Exit

                ' A lock conflict is reported as -115.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg += "(納入先マスタ　納入先コード[" & PI_AddStruct.CD & "])"
                    rtn = -115
                    GoTo Err_Exit

                Case Com01Def.Com01Err.Ok
                    '処理なし

                Case Else
                    ' Any other result leaves rtn at -255.
                    PO_ErrMsg = "納入先マスタの追加に失敗しました。"
                    PO_ErrMsg += "(納入先マスタ　納入先コード[" & PI_AddStruct.CD & "])"
                    GoTo Err_Exit

            End Select

            'コミット
            If PI_CanCommit Then
                ' blnTransStart is cleared after the commit so the Finally block does not try to
                ' roll back a committed transaction.
                m_Com01.Commit()
                blnTransStart = False
            End If

            rtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
            ' Leaving the Catch with GoTo still runs the Finally block, so the rollback happens
            ' before the status is returned.
            GoTo Err_Exit

        Finally
            'エラー時はロールバック
            If rtn <> 0 And PI_CanCommit = True And blnTransStart = True Then
                ' Rolls back on any nonzero status, -255 included, but only when this method began
                ' the transaction.
                m_Com01.RollBack()
                blnTransStart = False
            End If
        End Try

Err_Exit:
        FncInsert = rtn

    End Function

#End Region

#Region "データ更新 メソッド"

    '=========================================================================
    '処  理：納入先マスタ更新処理
    '戻  値：ステータスコード
    '          0:正常
    '       -100:重複エラー
    '       -115:ロックエラー
    '       その他 エラー
    '備  考：
    '=========================================================================
    Public Function FncUpdate(ByRef PI_UpdStruct As gtypNounyu, _
                              ByRef PI_CanCommit As Boolean, _
                              ByRef PO_ErrMsg As String _
                             ) As Integer
        Dim rtn_com As Com01Def.Com01Err
        Dim blnTransStart As Boolean = False
        Dim rtn_lock As Integer
        Dim sql As New System.Text.StringBuilder    'SQL文
        Dim rtn As Integer = -255
        ' Receives, from RunSql, the number of rows the UPDATE changed. That number is checked
        ' below.
        Dim PI_CntUpdate As Integer

        Try

            PO_ErrMsg = ""

            If PI_CanCommit Then
                'トランザクション開始
                rtn_com = m_Com01.BeginTrans
                If rtn_com <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    GoTo Err_Exit
                End If
                blnTransStart = True
            End If

            'レコードのロックをかける
            rtn_lock = FncLockMyRec(PI_UpdStruct.CD, PO_ErrMsg, PI_UpdStruct.CNTER)
            ' The lock is taken inside the transaction and held until the commit or rollback.
            ' Passing CNTER makes this an optimistic check: if the row was read with CNTER 3 and
            ' another terminal has since saved it (CNTER now 4), FncLockMyRec returns -100 and no
            ' UPDATE runs. Its status, -100, -150 or -255, is passed through unchanged.
            If rtn_lock <> 0 Then
                rtn = rtn_lock
                GoTo Err_Exit
            End If

            sql.Length = 0
            ' Every editable column is rewritten from the structure. NOUNYU_CD, KAISYA_CD and
            ' TRK_YMD are never changed by an update.
            sql.AppendLine("UPDATE M33_NOUNYUSAKI SET ")            '納入先マスタ
            sql.AppendLine(" NOUNYU_KM = N'" & Com06_ForSql(PI_UpdStruct.KM, False) & "', ")
            sql.AppendLine(" NOUNYU_NM1 = N'" & Com06_ForSql(PI_UpdStruct.NM1, False) & "', ")
            sql.AppendLine(" NOUNYU_NM2 = N'" & Com06_ForSql(PI_UpdStruct.NM2, False) & "', ")
            sql.AppendLine(" KEISYO_NM = N'" & Com06_ForSql(PI_UpdStruct.KEISYO_NM, False) & "', ")
            sql.AppendLine(" NOUNYU_RM = N'" & Com06_ForSql(PI_UpdStruct.RM, False) & "', ")
            sql.AppendLine(" TOKSK_CD = '" & Replace(PI_UpdStruct.TOKSK_CD, "'", "''") & "', ")
            sql.AppendLine(" POST_NO = N'" & Com06_ForSql(PI_UpdStruct.POST_NO, False) & "', ")
            sql.AppendLine(" ADR1 = N'" & Com06_ForSql(PI_UpdStruct.ADR1, False) & "', ")
            sql.AppendLine(" ADR2 = N'" & Com06_ForSql(PI_UpdStruct.ADR2, False) & "', ")
            sql.AppendLine(" ADR3 = N'" & Com06_ForSql(PI_UpdStruct.ADR3, False) & "', ")
            sql.AppendLine(" ADR4 = N'" & Com06_ForSql(PI_UpdStruct.ADR4, False) & "', ")
            sql.AppendLine(" TELNO = N'" & Com06_ForSql(PI_UpdStruct.TELNO, False) & "', ")
            sql.AppendLine(" FAXNO = N'" & Com06_ForSql(PI_UpdStruct.FAXNO, False) & "', ")
            sql.AppendLine(" MAIL = N'" & Com06_ForSql(PI_UpdStruct.MAIL, False) & "', ")
            sql.AppendLine(" URL = N'" & Com06_ForSql(PI_UpdStruct.URL, False) & "', ")
            sql.AppendLine(" GOTANTOU = N'" & Com06_ForSql(PI_UpdStruct.GOTANTOU, False) & "', ")
            sql.AppendLine(" UNSOU_CD = '" & Replace(PI_UpdStruct.UNSOU_CD, "'", "''") & "', ")
            sql.AppendLine(" JIGYOU_CD = '" & Replace(PI_UpdStruct.JIGYOU_CD, "'", "''") & "', ")
            sql.AppendLine(" BIKOU = N'" & Com06_ForSql(PI_UpdStruct.BIKOU, False) & "', ")
            sql.AppendLine(" SIYO_KBN = " & CStr(PI_UpdStruct.SIYO_KBN) & ", ")
            ' An empty MNT_YMD is replaced by the server time from gcnnMain.GetSvrTime(False).
            If PI_UpdStruct.MNT_YMD <> "" Then
                sql.AppendLine(" MNT_YMD = '" & Replace(PI_UpdStruct.MNT_YMD, "'", "''") & "', ")          '最終更新年月日
            Else
                sql.AppendLine(" MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "',")
            End If

            sql.AppendLine(" INPMAN = '" & Replace(PI_UpdStruct.INPMAN, "'", "''") & "', ")             '最終入力者
            ' The counter is raised inside the statement itself, so anyone still holding the old
            ' value fails their next lock check. The CNTER in PI_UpdStruct is not changed, so the
            ' row must be read again (for example with GetOneNounyu) before the same data is
            ' updated a second time.
            sql.AppendLine(" CNTER = (CNTER + 1) ")                                 '更新カウンタ
            sql.AppendLine("WHERE ")
            sql.AppendLine(" NOUNYU_CD = '" & Replace(PI_UpdStruct.CD, "'", "''") & "' AND ")
            sql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            ' PI_CntUpdate receives the count of changed rows from RunSql.
            rtn_com = m_Com01.RunSql(sql.ToString, PI_CntUpdate)

            Select Case rtn_com
                Case Com01Def.Com01Err.Ok

                    ' Exactly one row must change. Any other count ends with the message below and
                    ' rtn still at -255.
                    If PI_CntUpdate = 1 Then
                        GoTo JumpIn
                    End If

                    PO_ErrMsg = "更新データがありませんでした。"
                    PO_ErrMsg += "(納入先マスタ　納入先コード[" & PI_UpdStruct.CD & "])"
                    GoTo Err_Exit

                Case Com01Def.Com01Err.LockErr

                    PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg += "(納入先マスタ　納入先コード[" & PI_UpdStruct.CD & "])"
                    rtn = -115
                    GoTo Err_Exit

                Case Else

                    PO_ErrMsg = "納入先マスタの更新に失敗しました。"
                    PO_ErrMsg += "(納入先マスタ　納入先コード[" & PI_UpdStruct.CD & "])"
                    GoTo Err_Exit

            End Select

' The only success path leaves the Select through this label.
JumpIn:
            'コミット
            If PI_CanCommit Then
                m_Com01.Commit()
                blnTransStart = False
            End If

            rtn = 0

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
            GoTo Err_Exit

        Finally
            'エラー時はロールバック
            If rtn <> 0 And PI_CanCommit = True And blnTransStart = True Then
                ' Rolls back only a transaction this call opened, and only on a nonzero status.
                m_Com01.RollBack()
                blnTransStart = False
            End If
        End Try

Err_Exit:
        FncUpdate = rtn

    End Function

    ''' <summary>
    ''' 自レコードをロックし、更新カウンタをチェック
    ''' </summary>
    Public Function FncLockMyRec(ByVal PI_Cd As String, _
                                  ByRef PO_ErrMsg As String, _
                                  Optional ByVal PI_OldCnter As Integer = -1 _
                                  ) As Integer

        Dim rtn_com As Com01Def.Com01Err
        Dim sql As String
        Dim objDs As DataSet = Nothing
        Dim rtn As Integer = -255

        Try

            PO_ErrMsg = ""

            sql = ""
            ' The SQL Server UPDLOCK hint takes an update lock on the selected row and keeps it
            ' until the enclosing transaction ends, so other sessions cannot lock or change the
            ' row before then. Both callers therefore call this after BeginTrans.
            sql = "SELECT CNTER FROM M33_NOUNYUSAKI WITH (UPDLOCK) "
            sql += "WHERE "
            sql += " NOUNYU_CD = '" & Replace(PI_Cd, "'", "''") & "' AND "
            sql += " KAISYA_CD = '" & gstrKaiCd & "' "
            objDs = New DataSet
            rtn_com = m_Com01.ExecuteAdapter(sql, objDs, "")

            Select Case rtn_com
                Case Com01Def.Com01Err.Ok

                    '更新カウンタが違う場合は他の端末にてデータが変更されている
                    If PI_OldCnter <> -1 Then
                        ' PI_OldCnter = -1 skips the comparison; FncDelete calls without it. An Ok
                        ' result means Rows(0) exists, so it can be read directly.
                        If CInt(objDs.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
                            PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                            PO_ErrMsg += "(納入先マスタ　納入先コード[" & PI_Cd & "])"
                            ' -100 means the counter no longer matches, so the row was changed
                            ' after the caller read it.
                            rtn = -100
                            GoTo Err_Exit
                        End If
                    End If

                Case Com01Def.Com01Err.Inv

                    PO_ErrMsg = "他の端末または他の処理により削除されています。"
                    PO_ErrMsg += "(納入先マスタ　納入先コード[" & PI_Cd & "])"
                    ' -150 means no row exists for this code and company, for example because it
                    ' was deleted after being read.
                    rtn = -150
                    GoTo Err_Exit

                Case Com01Def.Com01Err.LockErr

                    ' A lock conflict gets its own message but returns the generic -255, not -115.
                    PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                    PO_ErrMsg += "(納入先マスタ　納入先コード[" & PI_Cd & "])"
                    GoTo Err_Exit

                Case Else

                    PO_ErrMsg = "ロックに失敗しました。"
                    PO_ErrMsg += "(納入先マスタ　納入先コード[" & PI_Cd & "])"
                    GoTo Err_Exit

            End Select

            ' objDs is disposed and set to Nothing here so the Finally block does not dispose it
            ' again.
            objDs.Dispose()
            objDs = Nothing

            rtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            Try
                If objDs IsNot Nothing Then
                    objDs.Dispose()
                End If
            Catch ex2 As Exception
            End Try
        End Try

Err_Exit:
        FncLockMyRec = rtn

    End Function

#End Region

#Region "データ削除 メソッド"

    '=========================================================================
    '処  理：納入先マスタ 削除処理
    '戻  値：ステータスコード
    '          0:正常
    '        -115:ロックエラー
    '        -105:他で使用中のデータがありますの警告
    '       その他 エラー
    '備  考：
    '=========================================================================
    Public Function FncDelete(ByVal PI_Cd As String, _
                              ByRef PI_CanCommit As Boolean, _
                              ByRef PO_ErrMsg As String _
                            ) As Integer

        Dim rtn_com As Com01Def.Com01Err
        Dim blnTransStart As Boolean = False
        Dim sql As String
        Dim rtn As Integer = -255
        Dim rtn_Tk As Integer

        Try

            PO_ErrMsg = ""

            '使用チェック
            rtn_Tk = FncDeleteCheck(PI_Cd, PO_ErrMsg)
            ' The usage check runs before any transaction or lock. A negative result returns -255
            ' with the check's message. Status 15 means another table still refers to this code
            ' and is returned as -105, keeping the check's message that names that table.
            If rtn_Tk < 0 Then
                GoTo Err_Exit
            End If

            If rtn_Tk = 15 Then
                rtn = -105
                GoTo Err_Exit
            End If


            ' Same transaction ownership rule as FncInsert: this method begins the transaction
            ' only when PI_CanCommit is true.
            If PI_CanCommit Then
                'トランザクション開始
                rtn_com = m_Com01.BeginTrans
                If rtn_com <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    GoTo Err_Exit
                End If
                blnTransStart = True
            End If

            ' The row is locked without a counter check, so it is deleted whatever its CNTER. If
            ' it has already gone, -150 is returned.
            rtn_Tk = FncLockMyRec(PI_Cd, PO_ErrMsg)
            If rtn_Tk <> 0 Then
                rtn = rtn_Tk
                GoTo Err_Exit
            End If

            sql = ""
            sql = "DELETE FROM M33_NOUNYUSAKI "
            sql += "WHERE "
            sql += " NOUNYU_CD = '" & Replace(PI_Cd, "'", "''") & "' AND "
            sql += " KAISYA_CD = '" & gstrKaiCd & "' "

            ' The affected-row count is not checked, because the lock above has already confirmed
            ' that the row exists.
            rtn_com = m_Com01.RunSql(sql, 0)
            Select Case rtn_com
                Case Com01Def.Com01Err.Ok
                    '処理なし

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、削除処理ができませんでした。"
                    PO_ErrMsg += "(納入先マスタ　納入先コード[" & PI_Cd & "])"
                    rtn = -115
                    GoTo Err_Exit

                Case Else
                    PO_ErrMsg = "納入先マスタの削除に失敗しました。"
                    PO_ErrMsg += "(納入先マスタ　納入先コード[" & PI_Cd & "])"
                    GoTo Err_Exit

            End Select

            ' Runs inside the same transaction, so a failure here leaves rtn at -255 and the
            ' Finally block also rolls back the main DELETE.
            rtn_Tk = FncDeleteOtherMst(PI_Cd, PO_ErrMsg)
            If rtn_Tk < 0 Then
                GoTo Err_Exit
            End If

            'コミット
            If PI_CanCommit Then
                ' blnTransStart is cleared so the Finally block skips the rollback after a
                ' successful commit.
                m_Com01.Commit()
                blnTransStart = False
            End If

            rtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
            GoTo Err_Exit
        Finally
            'エラー時はロールバック
            If rtn <> 0 And PI_CanCommit = True And blnTransStart = True Then
                ' Undoes the lock, the main DELETE and the related deletions together, and only
                ' for a transaction this call began.
                m_Com01.RollBack()
                blnTransStart = False
            End If
        End Try

Err_Exit:
        FncDelete = rtn

    End Function

    ''' <summary>
    ''' Describes one table that may hold this code: the table name, a display name used in
    ''' messages, and the column that holds the code.
    ''' </summary>
    Private Structure typDelCheck
        Public tblNm As String
        Public tblJpnNm As String
        Public ColNm As String

        ''' <summary>
        ''' Fills all three fields in one call so each list entry is built in a single line.
        ''' </summary>
        Public Sub SetValue(ByVal PI_tblNm As String, _
                            ByVal PI_JpnNm As String, _
                            ByVal PI_ColNm As String)

            Me.tblNm = PI_tblNm
            Me.tblJpnNm = PI_JpnNm
            Me.ColNm = PI_ColNm

        End Sub

    End Structure

    '=========================================================================
    '処  理：対象Mstの使用チェック
    '戻  値：ステータスコード
    '       0:使用されているデータなし
    '15:使用されているデータあり
    '  　<0:エラー
    '備  考：
    '=========================================================================
    Public Function FncDeleteCheck(ByVal PI_DelCd As String, _
                                   ByRef PO_ErrMsg As String _
                                 ) As Integer

        Dim rtn_com As Com01Def.Com01Err
        Dim sql As String
        Dim objDs As DataSet = Nothing
        Dim DelCheck As typDelCheck
        Dim arrChk As New List(Of typDelCheck)
        Dim rtn As Integer = -255

        Try

            PO_ErrMsg = ""

            ' Three tables are checked in this order, and the first table with any matching row
            ' stops the search.
            DelCheck = New typDelCheck
            DelCheck.SetValue("D01_MIT_HD", "見積データ", "NOUNYU_CD")
            arrChk.Add(DelCheck)

            DelCheck = New typDelCheck
            DelCheck.SetValue("D06_JYU_HD", "受注データ", "NOUNYU_CD")
            arrChk.Add(DelCheck)

            DelCheck = New typDelCheck
            DelCheck.SetValue("D11_URI_HD", "売上データ", "NOUNYU_CD")
            arrChk.Add(DelCheck)

            For i As Integer = 0 To arrChk.Count - 1

                sql = ""
                ' Builds a SELECT of the code column for this code and company. Only whether rows
                ' exist matters: Ok means at least one row was found and Inv means none.
                sql = "SELECT " & arrChk(i).ColNm & " FROM " & arrChk(i).tblNm & " WHERE "
                sql += arrChk(i).ColNm & " = '" & Replace(PI_DelCd, "'", "''") & "' "
                sql += " AND KAISYA_CD = '" & gstrKaiCd & "' "

                objDs = New DataSet
                rtn_com = m_Com01.ExecuteAdapter(sql, objDs, "")

                If rtn_com = Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "この納入先は使用されているため削除できません(" & arrChk(i).tblJpnNm & "　納入先コード[" & PI_DelCd & "])"
                    ' Status 15 tells FncDelete the code is in use, and the message names the
                    ' table where it was found.
                    rtn = 15
                    GoTo Err_Exit

                ElseIf rtn_com <> Com01Def.Com01Err.Inv Then
                    ' Any result other than Ok or Inv ends the search with rtn still at -255.
                    PO_ErrMsg = "使用チェックに失敗しました(" & arrChk(i).tblJpnNm & "　納入先コード[" & PI_DelCd & "])"
                    GoTo Err_Exit
                End If

                ' Each iteration's DataSet is disposed before the next one is created.
                objDs.Dispose()

            Next

            ' 0 is returned only after every table in arrChk has reported no rows.
            rtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        End Try

Err_Exit:
        FncDeleteCheck = rtn

    End Function


    '=========================================================================
    '処  理：納入先マスタ以外の使用先からのレコードを削除する
    '戻  値：ステータスコード
    '          0:正常
    '  　<0:エラー
    '備  考：
    '=========================================================================
    Public Function FncDeleteOtherMst(ByRef PI_DelCd As String, _
                                      ByRef PO_ErrMsg As String _
                                    ) As Integer
        Dim sql As String
        Dim rtn As Integer = -255
        Dim DelMst As typDelCheck
        Dim arrMst As New List(Of typDelCheck)

        Try

            PO_ErrMsg = ""


            ' Runs one DELETE for each entry in arrMst, matching the code column and KAISYA_CD.
            ' The first statement for which RunSql returns a negative value stops the loop with
            ' -255 and a message naming that table.
            For i As Integer = 0 To arrMst.Count - 1

                sql = ""
                sql += "DELETE FROM " & arrMst(i).tblNm & " WHERE "
                sql += arrMst(i).ColNm & " = '" & Replace(PI_DelCd, "'", "''") & "' AND "
                sql += " KAISYA_CD = '" & gstrKaiCd & "' "
                If m_Com01.RunSql(sql, 0) < 0 Then
                    PO_ErrMsg = arrMst(i).tblJpnNm & "からの削除に失敗しました(納入先コード[" & PI_DelCd & "])"
                    GoTo Err_Exit
                End If

            Next

            ' Reached only when every statement in the loop has succeeded.
            rtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        End Try

Err_Exit:
        FncDeleteOtherMst = rtn

    End Function

#End Region

End Class
