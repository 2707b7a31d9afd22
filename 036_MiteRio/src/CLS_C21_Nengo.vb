' Reads, locks, inserts and deletes rows of the C21_NENGO era table through a Com01 connection
' object, and converts dates between era-year notation and Western YYYYMMDD strings. Read methods
' set the shared m_Joken condition, build SQL with MakeSqlRead, run it through ExecuteAdapter and
' copy each row into a gtypNengo value with SetToStructNengo. Write methods open, commit and roll
' back their own transaction when PI_CanCommit is True, and otherwise run inside one the caller
' already holds. The three conversion methods share the cached list m_myNengoLst, which
' GetList_InClass fills on first use in START_YMD ascending order. NengoToSeireki, SeirekiToNengo
' and GetList_InClass show errors in a message box, while the other public methods return an
' Integer code and fill PO_ErrMsg.
Option Explicit On

Public Class CLS_C21_Nengo

    Private Const C_CLASS_NAME As String = "CLS_C21_Nengo"

    ''' <summary>
    ''' Connection object used for every query, transaction and statement in this class; the
    ''' constructor rejects Nothing, but the field is public and can be replaced afterwards.
    ''' </summary>
    Public m_Com01 As Com01
    ''' <summary>
    ''' Search condition read by MakeSqlRead. As a structure field it is changed in place by the
    ''' With blocks, and each reader calls Initialize first so a date left over from an earlier call
    ''' cannot filter a later full read.
    ''' </summary>
    Public m_Joken As gtypSearch
    ''' <summary>
    ''' Era cache for the conversion methods, in START_YMD ascending order. An empty list counts as
    ''' not loaded, so if the table has no rows or the read fails, every conversion call queries the
    ''' database again.
    ''' </summary>
    Public m_myNengoLst As New List(Of gtypNengo)


    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="PI_Com01"></param>
    Public Sub New(ByRef PI_Com01 As Com01)

        ' A constructor cannot return an error code, so a missing connection is reported by
        ' throwing, with the class name at the start of the message.
        If PI_Com01 Is Nothing Then Throw New Exception(C_CLASS_NAME & "初期化エラー  PI_Com01がNothingです")

        m_Com01 = PI_Com01

    End Sub

    ''' <summary>
    ''' 年号データから基準日に該当するデータを読み込む
    ''' </summary>
    ''' <param name="PI_Ymd">基準日(YYYYMMDD)</param>
    ''' <param name="PO_Struct">該当データ</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns></returns>
    Public Function GetOneNengo(ByVal PI_Ymd As String, ByRef PO_Struct As gtypNengo, ByRef PO_ErrMsg As String) As Integer

        ' The result starts as RTN_ERR so every Exit Function and the Catch path return an error;
        ' only reaching the end of the Try sets RTN_OK.
        GetOneNengo = RTN_ERR

        Dim wsql As String
        Dim wComErr As Com01Def.Com01Err
        Dim w_ds As DataSet = Nothing

        Try
            ' Cleared first so a caller reusing the variable sees no older message after a
            ' successful call.
            PO_ErrMsg = ""

            ' SearchYmd makes MakeSqlRead add START_YMD <= date AND END_YMD >= date. The
            ' comparison is on text, which follows date order only when both sides are eight-digit
            ' YYYYMMDD.
            With m_Joken
                .Initialize()
                .SearchYmd = PI_Ymd
            End With

            wsql = MakeSqlRead()

            w_ds = New DataSet
            wComErr = m_Com01.ExecuteAdapter(wsql, w_ds, "")
            If wComErr <> Com01Def.Com01Err.Ok Then

                ' Inv comes back as 15 with PO_ErrMsg left empty. Other failures return RTN_ERR
                ' with a message.
                If wComErr = Com01Def.Com01Err.Inv Then
                    Return 15
                End If

                PO_ErrMsg = "年号データの読み込みに失敗しました。"
                Exit Function

            End If

            With w_ds.Tables(0)
                ' Only the first row is used, so if eras overlap the earliest START_YMD wins. An
                ' empty result makes Rows(0) throw, which ends in the Catch with RTN_ERR.
                SetToStructNengo(.Rows(0), PO_Struct)
            End With

            GetOneNengo = RTN_OK

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message gets this class's
            ' type name and the method name under the exception text; each outer Catch in this
            ' class builds its message the same way.
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString() & vbNewLine & sf.GetMethod().Name
        Finally
            Try
                ' Disposing in the Finally also covers the early Exit Function after a failed
                ' query; the inner Try keeps a Dispose error from replacing PO_ErrMsg or the
                ' return value.
                If Not w_ds Is Nothing Then
                    w_ds.Dispose()
                    w_ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    ''' <summary>
    ''' 年号データを読み込む
    ''' </summary>
    ''' <param name="PO_DataList">データリスト</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns></returns>
    Public Function GetNengoLst(ByRef PO_DataList As List(Of gtypNengo), ByRef PO_ErrMsg As String) As Integer

        GetNengoLst = RTN_ERR

        Dim wsql As String
        Dim wComErr As Com01Def.Com01Err
        Dim w_ds As DataSet = Nothing

        ' gtypNengo is a structure, so Add stores a copy and reusing this one variable leaves
        ' earlier list entries unchanged; SetToStructNengo calls Initialize, so no field carries
        ' over from the previous row.
        Dim wStruct As New gtypNengo

        Try
            PO_ErrMsg = ""

            ' A Nothing list is refused before any query. Otherwise the list is cleared first, so
            ' after a later failure the caller gets an empty or partly filled list.
            If (PO_DataList Is Nothing) Then
                PO_ErrMsg = "年号データを設定するリストがNothingです"
                Exit Function
            End If
            PO_DataList.Clear()

            ' Initialize leaves SearchYmd empty, so MakeSqlRead emits no WHERE and every row comes
            ' back in START_YMD order.
            m_Joken.Initialize()
            wsql = MakeSqlRead()

            w_ds = New DataSet
            wComErr = m_Com01.ExecuteAdapter(wsql, w_ds, "")
            If wComErr <> Com01Def.Com01Err.Ok Then

                If wComErr = Com01Def.Com01Err.Inv Then
                    ' This returns 15 with no message, so GetList_InClass shows nothing and the
                    ' cache stays empty in this case.
                    Return 15
                End If

                PO_ErrMsg = "年号データの読み込みに失敗しました。"
                Exit Function

            End If

            With w_ds.Tables(0)
                For i As Integer = 0 To .Rows.Count - 1
                    SetToStructNengo(.Rows(i), wStruct)
                    ' Each row adds one entry, so an empty table gives an empty list with RTN_OK.
                    PO_DataList.Add(wStruct)
                Next i
            End With

            GetNengoLst = RTN_OK

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString() & vbNewLine & sf.GetMethod().Name
        Finally
            Try
                If Not w_ds Is Nothing Then
                    w_ds.Dispose()
                    w_ds = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

    End Function

    ''' <summary>
    ''' DBから年号データを読み込むためのSelect文を取得する
    ''' (条件は常に「WHERE」で始めます)
    ''' </summary>
    ''' <returns></returns>
    Private Function MakeSqlRead() As String
        Dim wSb As New System.Text.StringBuilder
        ' Records whether any condition was written; at the end it decides whether the saved WHERE
        ' text goes into the SELECT.
        Dim bAddAnd As Boolean = False

        With wSb
            .Length = 0

            With m_Joken
                If .SearchYmd <> "" Then
                    If bAddAnd Then
                        ' Doubling single quotes keeps the value inside its SQL string literal.
                        wSb.AppendLine(" AND C21.START_YMD <= '" & Replace(.SearchYmd, "'", "''") & "' ")
                        wSb.AppendLine(" AND C21.END_YMD >= '" & Replace(.SearchYmd, "'", "''") & "' ")
                    Else
                        ' For SearchYmd 20200101 this writes WHERE C21.START_YMD <= '20200101' AND
                        ' C21.END_YMD >= '20200101', which selects the eras whose range includes
                        ' that day.
                        wSb.AppendLine(" WHERE ")
                        wSb.AppendLine(" C21.START_YMD <= '" & Replace(.SearchYmd, "'", "''") & "' AND ")
                        wSb.AppendLine(" C21.END_YMD >= '" & Replace(.SearchYmd, "'", "''") & "' ")
                        bAddAnd = True
                    End If
                End If

            End With

            ' The conditions are built first and saved, then the same builder is cleared and
            ' reused so the WHERE text can sit between FROM and ORDER BY.
            Dim wWhere As String = .ToString

            .Length = 0
            .AppendLine("SELECT ")
            .AppendLine(" C21.NENGO, ")
            .AppendLine(" C21.START_YMD, ")
            .AppendLine(" C21.END_YMD, ")
            .AppendLine(" C21.TRK_YMD, ")
            .AppendLine(" C21.MNT_YMD, ")
            .AppendLine(" C21.CNTER ")
            .AppendLine("FROM C21_NENGO AS C21 ")

            If bAddAnd Then
                .AppendLine(wWhere)
            End If

            ' Ascending START_YMD order is relied on by GetOneNengo, by the cache order and by the
            ' index steps in WarekiYmd_ToSeirekiYmd.
            .AppendLine("ORDER BY ")
            .AppendLine(" C21.START_YMD ASC ")

            Return .ToString
        End With

    End Function

    ''' <summary>
    ''' DataRowの内容を構造体にコピーする
    ''' </summary>
    ''' <param name="PI_dr">コピー元DataRow</param>
    ''' <param name="PO_Struct">コピー先構造体</param>
    ''' <remarks>構造体はあらかじめ初期化される</remarks>
    Private Sub SetToStructNengo(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypNengo)

        With PO_Struct
            ' Initialize resets every field first, so LINE_NO, which no column feeds, ends as 0.
            .Initialize()

            ' CStr throws on a DBNull column, which ends in the caller's Catch. Trim strips
            ' surrounding blanks so the values compare directly with the strings the conversion
            ' methods use.
            .NENGO = CStr(PI_dr("NENGO")).Trim
            .START_YMD = CStr(PI_dr("START_YMD")).Trim
            .END_YMD = CStr(PI_dr("END_YMD")).Trim
            ' The timestamp columns become text in yyyy/MM/dd HH:mm:ss form. InvariantInfo keeps
            ' the slash and colon from being replaced by the current culture's separators, and
            ' Insert_C21_Nengo writes such text back unchanged as a literal.
            .TRK_YMD = CDate(PI_dr("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            .MNT_YMD = CDate(PI_dr("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            ' CInt throws on a NULL or non-numeric CNTER, which ends in the caller's Catch.
            .CNTER = CInt(PI_dr("CNTER"))
        End With

    End Sub

    ''' <summary>
    ''' 構造体の内容を構造体にコピーする
    ''' ※構造体に配列が含まれる場合エラーとする
    ''' </summary>
    ''' <param name="PI_Struct1"></param>
    ''' <param name="PO_Struct2"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks>このモジュールのように構造体に固定配列・可変配列を含む場合、このメソッドを使ってはいけない</remarks>
    Public Function CopyNengoStruct(ByRef PI_Struct1 As gtypNengo, ByRef PO_Struct2 As gtypNengo, ByRef PO_ErrMsg As String) As Integer

        CopyNengoStruct = RTN_ERR

        Try
            PO_ErrMsg = ""

            ' After Initialize only the three copied fields carry data. TRK_YMD and MNT_YMD stay
            ' empty and CNTER stays -1, so inserting the copy with Insert_C21_Nengo fills both
            ' timestamps with server time.
            PO_Struct2.Initialize()

            PO_Struct2.NENGO = PI_Struct1.NENGO
            PO_Struct2.START_YMD = PI_Struct1.START_YMD
            PO_Struct2.END_YMD = PI_Struct1.END_YMD

            CopyNengoStruct = RTN_OK

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString() & vbNewLine & sf.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' 年号データを１件追加する
    ''' </summary>
    ''' <param name="PI_Struct">追加データ</param>
    ''' <param name="PI_CanCommit">commit/rollbackをするかどうかのフラグ</param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Public Function InsertOneNengo(ByRef PI_Struct As gtypNengo, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        InsertOneNengo = RTN_ERR

        ' True only between a successful BeginTrans and Commit; any exit in between leaves it set,
        ' and the Finally then rolls the transaction back.
        Dim bTrn As Boolean = False

        Try
            PO_ErrMsg = ""

            ' With PI_CanCommit False the caller owns the transaction, and nothing here commits or
            ' rolls back.
            If PI_CanCommit Then
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                bTrn = True
            End If

            '-----------------------------------------------------
            ' 年号データ登録
            '-----------------------------------------------------
            If Insert_C21_Nengo(PI_Struct, PO_ErrMsg) <> RTN_OK Then Exit Function

            If PI_CanCommit Then
                ' bTrn is cleared right after Commit so the Finally does not roll back work that
                ' is already committed.
                m_Com01.Commit()
                bTrn = False
            End If

            InsertOneNengo = RTN_OK

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString() & vbNewLine & sf.GetMethod().Name
        Finally
            If PI_CanCommit Then
                If bTrn Then
                    m_Com01.RollBack()
                    bTrn = False
                End If
            End If
        End Try

    End Function

    ''' <summary>
    ''' 全てのデータを削除する
    ''' </summary>
    ''' <param name="PI_CanCommit"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Public Function Delete_C21_Nengo(ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        Delete_C21_Nengo = RTN_ERR

        Dim wComErr As Com01Def.Com01Err
        Dim wLockErr As Integer
        Dim bTrn As Boolean = False
        Dim wsql As String

        Try
            PO_ErrMsg = ""

            If PI_CanCommit Then
                wComErr = m_Com01.BeginTrans
                If wComErr <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                bTrn = True
            End If

            ' Locking every row first means contention is reported with the lock's message about
            ' processing on another terminal before any row is deleted.
            wLockErr = Lock_C21_Nengo(PO_ErrMsg)
            If (wLockErr = -150) OrElse (wLockErr = -100) Then
                ' -150 and -100 are passed back as the return value. Any other lock failure
                ' returns RTN_ERR with the lock's message.
                Delete_C21_Nengo = wLockErr
                Exit Function
            ElseIf wLockErr = RTN_OK Then
            Else
                Exit Function
            End If

            wsql = ""
            ' With no WHERE clause this removes every row of C21_NENGO.
            wsql &= "DELETE FROM C21_NENGO "

            wComErr = m_Com01.RunSql(wsql, 0)
            ' A lock conflict gets its own message about processing on this or another terminal;
            ' any other non-Ok result gets the generic update-failure message.
            If (wComErr = Com01Def.Com01Err.LockErr) Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                Exit Function
            ElseIf (wComErr = Com01Def.Com01Err.Ok) Then
            Else
                PO_ErrMsg = "年号データの更新に失敗しました。"
                Exit Function
            End If

            If wLockErr <> Com01Def.Com01Err.Ok Then Exit Function

            If PI_CanCommit Then
                m_Com01.Commit()
                bTrn = False
            End If

            Delete_C21_Nengo = RTN_OK

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString() & vbNewLine & sf.GetMethod().Name

        Finally
            If PI_CanCommit Then
                If bTrn Then
                    m_Com01.RollBack()
                    bTrn = False
                End If
            End If
        End Try

    End Function

    ''' <summary>
    ''' Takes update locks on every C21_NENGO row. Returns RTN_OK, or RTN_ERR with a message.
    ''' </summary>
    Public Function Lock_C21_Nengo(ByRef PO_ErrMsg As String) As Integer

        Lock_C21_Nengo = RTN_ERR

        Dim wsql As String
        Dim wComErr As Com01Def.Com01Err
        Dim w_ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""


            wsql = ""
            ' UPDLOCK is a SQL Server table hint whose update locks are held until the surrounding
            ' transaction ends; without an open transaction they are released when the statement
            ' finishes.
            wsql &= "SELECT CNTER FROM C21_NENGO WITH (UPDLOCK) "

            '年号データ読み込み
            w_ds = New DataSet
            wComErr = m_Com01.ExecuteAdapter(wsql, w_ds, "")
            If (wComErr = Com01Def.Com01Err.LockErr) Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。"
                Exit Function
            ElseIf (wComErr = Com01Def.Com01Err.Ok) _
                OrElse (wComErr = Com01Def.Com01Err.Inv) Then

            Else
                PO_ErrMsg = "年号データのロックに失敗しました。"
                Exit Function
            End If

            Lock_C21_Nengo = RTN_OK

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString() & vbNewLine & sf.GetMethod().Name
        Finally
            Try
                If Not w_ds Is Nothing Then
                    w_ds.Dispose()
                    w_ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    ''' <summary>
    ''' 年号データを1レコード作成する
    ''' </summary>
    ''' <param name="PI_Struct">登録データ</param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Public Function Insert_C21_Nengo(ByRef PI_Struct As gtypNengo, ByRef PO_ErrMsg As String) As Integer

        Insert_C21_Nengo = RTN_ERR

        Dim wComErr As Com01Def.Com01Err
        Dim wSb As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""

            ' Values are written as SQL literals with single quotes doubled, and CNTER is appended
            ' as bare decimal text through &.
            With wSb
                .Length = 0
                .AppendLine("INSERT INTO C21_NENGO (")
                .AppendLine(" NENGO, ")
                .AppendLine(" START_YMD, ")
                .AppendLine(" END_YMD, ")
                .AppendLine(" TRK_YMD, ")
                .AppendLine(" MNT_YMD, ")
                .AppendLine(" CNTER ")
                .AppendLine(") VALUES (")
                .AppendLine(" '" & Replace(PI_Struct.NENGO, "'", "''") & "', ")
                .AppendLine(" '" & Replace(PI_Struct.START_YMD, "'", "''") & "', ")
                .AppendLine(" '" & Replace(PI_Struct.END_YMD, "'", "''") & "', ")
                ' An empty TRK_YMD or MNT_YMD, including Nothing, which VB compares equal to "",
                ' is replaced with the text from gcnnMain.GetSvrTime(False).
                If PI_Struct.TRK_YMD <> "" Then
                    .AppendLine("'" & Replace(PI_Struct.TRK_YMD, "'", "''") & "', ")
                Else
                    .AppendLine(" '" & gcnnMain.GetSvrTime(False) & "',")
                End If
                If PI_Struct.MNT_YMD <> "" Then
                    .AppendLine("'" & Replace(PI_Struct.MNT_YMD, "'", "''") & "', ")
                Else
                    .AppendLine(" '" & gcnnMain.GetSvrTime(False) & "',")
                End If
                .AppendLine(" " & PI_Struct.CNTER & " ")
                .AppendLine(") ")

                wComErr = m_Com01.RunSql(.ToString(), 0)

                ' A duplicate primary key and a lock conflict each get their own message, and
                ' every failure message ends with the NENGO value of the row.
                If (wComErr = Com01Def.Com01Err.PrKeyErr) Then
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbNewLine &
                                "(年号データ　年号[" & PI_Struct.NENGO & "])"
                    Exit Function

                ElseIf (wComErr = Com01Def.Com01Err.LockErr) Then
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbNewLine &
                                "(年号データ　年号[" & PI_Struct.NENGO & "])"
                    Exit Function

                ElseIf (wComErr <> Com01Def.Com01Err.Ok) Then
                    PO_ErrMsg = "年号データの追加に失敗しました。" & vbNewLine &
                                "(年号データ　年号[" & PI_Struct.NENGO & "])"
                    Exit Function
                End If
            End With

            Insert_C21_Nengo = RTN_OK

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString() & vbNewLine & sf.GetMethod().Name
        End Try

    End Function


    ''' <summary>
    ''' 年号を西暦に変換する
    ''' </summary>
    ''' <param name="PI_Nengo">年号文字列</param>
    ''' <returns>年号指定された元年月日の西暦値</returns>
    Public Function NengoToSeireki(ByVal PI_Nengo As String) As String

        Dim wNengoMoji As String = ""
        Dim wNenNum As Integer = 0
        Dim rtn As String = ""
        Dim wMsg As String = ""

        Try

            NengoToSeireki = ""

            ' Input is a two-character era name followed by an era year or 元, matching
            ' SeirekiToNengo's output when NENGO has two characters; shorter input returns "".
            If PI_Nengo.Length >= 3 Then

                wNengoMoji = PI_Nengo.Substring(0, 2)
                ' A numeric suffix is taken as the era year, and 元 as year 1.
                If IsNumeric(PI_Nengo.Substring(2, PI_Nengo.Length - 2)) Then

                    wNenNum = CInt(PI_Nengo.Substring(2, PI_Nengo.Length - 2))

                ElseIf PI_Nengo.Substring(2, PI_Nengo.Length - 2) = "元" Then

                    wNenNum = 1
                End If
            Else
                Exit Function
            End If

            ' Loads the cache on first use; if loading fails the list stays empty, the loop finds
            ' nothing and "" is returned.
            If m_myNengoLst.Count = 0 Then GetList_InClass()

            For i As Integer = 0 To m_myNengoLst.Count - 1
                If m_myNengoLst(i).NENGO = wNengoMoji Then
                    ' The Western year is the era's start year plus the era year minus one. For a
                    ' START_YMD of 20000401 and the era name followed by 3, 2000 + 3 - 1 gives
                    ' 2002.
                    rtn = CStr(CInt(m_myNengoLst(i).START_YMD.Substring(0, 4)) + wNenNum - 1)
                    Exit For
                End If
            Next

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' Errors, including a Nothing argument whose Length throws, are shown in a message box
            ' rather than returned, and the caller gets "".
            wMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString() & vbNewLine & sf.GetMethod().Name
        Finally
            If wMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(wMsg, C_CLASS_NAME, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try

        ' Assigned after the Finally so the normal path returns rtn; the early Exit Function for
        ' short input returns the "" set at the top.
        NengoToSeireki = rtn

    End Function


    ''' <summary>
    ''' 西暦年月日を年号表記に変換する
    ''' </summary>
    ''' <param name="PI_Ymd">西暦年月日(YYYYMMDD)</param>
    ''' <returns>年号有：平成50　年号無：50</returns>
    Public Function SeirekiToNengo(ByVal PI_Ymd As String, Optional ByVal PI_NengoAri As Boolean = True) As String

        Dim wYear As Long = 0
        Dim wMsg As String = ""

        Try

            SeirekiToNengo = ""

            If m_myNengoLst.Count = 0 Then GetList_InClass()


            For i As Integer = 0 To m_myNengoLst.Count - 1
                ' The first cached era whose START_YMD to END_YMD range contains PI_Ymd is used.
                ' The test compares text, so PI_Ymd must be eight-digit YYYYMMDD; if no era
                ' matches, "" is returned.
                If m_myNengoLst(i).START_YMD <= PI_Ymd And PI_Ymd <= m_myNengoLst(i).END_YMD Then

                    ' DateDiff with DateInterval.Year counts calendar-year boundaries rather than
                    ' elapsed years, and the week arguments do not affect it. For START_YMD
                    ' 20190501, 20191231 gives 0 + 1 = 1 and 20200101 gives 1 + 1 = 2.
                    wYear = DateDiff(DateInterval.Year, CDate(Com06_DayFmt(m_myNengoLst(i).START_YMD)), CDate(Com06_DayFmt(PI_Ymd)), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) + 1

                    ' Year 1 is written as 元; with PI_NengoAri False only the year part is
                    ' returned, without the era name.
                    If wYear = 1 Then
                        If PI_NengoAri Then
                            Return m_myNengoLst(i).NENGO & "元"
                        Else
                            Return "元"
                        End If
                    Else
                        If PI_NengoAri Then
                            Return m_myNengoLst(i).NENGO & CStr(wYear)
                        Else
                            Return CStr(wYear)
                        End If
                    End If
                End If
            Next

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString() & vbNewLine & sf.GetMethod().Name
        Finally
            ' A Return inside the Try still runs this Finally, and wMsg is empty then, so no box
            ' appears.
            If wMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(wMsg, C_CLASS_NAME, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function


    ''' <summary>
    ''' 和暦年月日を西暦年月日に変換する
    ''' </summary>
    ''' <param name="PI_WarekiYMD">和暦年月日（YYMMDD形式）</param>
    ''' <param name="PO_SeirekiYMD">西暦年月日（YYYYMMDD形式）</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>処理結果　呼び出し元でチェックすること</returns>
    ''' <remarks>
    ''' 日は変換後の和暦日付を抽出なので、日付変換に弱い実装がなされている。
    ''' 精度を上げようと思えば和暦・西暦の日付チェックが行われるべきである
    ''' </remarks>
    Public Function WarekiYmd_ToSeirekiYmd(ByVal PI_WarekiYMD As String, ByRef PO_SeirekiYMD As String, ByRef PO_ErrMsg As String) As Integer

        WarekiYmd_ToSeirekiYmd = RTN_ERR

        ' The input carries no era name, so the era is inferred from today: dates up to today's
        ' own era date belong to the current era, and later ones to the era before it.
        Dim wNow As String = ""
        Dim wWareki As String = ""
        Dim wNengoIdx As Integer = -1

        Try
            PO_ErrMsg = ""
            PO_SeirekiYMD = ""

            '長さチェック
            If PI_WarekiYMD.Trim.Length <> 6 Then
                PO_ErrMsg = "指定された日付が和暦年月日（YYMMDD形式）ではありません"
                Exit Function
            End If

            'データ無しの場合は取得
            If m_myNengoLst.Count = 0 Then GetList_InClass()

            '現在日付の和暦変換
            wNow = Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            '年号リストの中で見つかった直近の一つ前の年号を採用する
            For i As Integer = m_myNengoLst.Count - 1 To 0 Step -1

                'データ検索（システム日付時点年以前の最新年号を採用）
                If m_myNengoLst(i).START_YMD <= wNow Then

                    '＋１しながら年計算
                    Dim wNengoCnt As Integer = CInt(wNow.Substring(0, 4)) - CInt(m_myNengoLst(i).START_YMD.Substring(0, 4))
                    ' Era years count from 1 in the start year, so the calendar-year difference
                    ' plus one gives today's era year. Padded with "0#" and joined with today's
                    ' MMDD it forms a comparable YYMMDD: for START_YMD 20190501 and today
                    ' 20240315, 2024 - 2019 + 1 = 6 gives 060315.
                    wNengoCnt = wNengoCnt + 1

                    '和暦日付（0埋め補正含む）作成
                    wWareki = wNengoCnt.ToString("0#") & wNow.Substring(4, 4)

                    '年号リストINDEXを保存
                    wNengoIdx = i
                    ' Stopping at the first hit from the end relies on the cache being sorted by
                    ' START_YMD ascending.
                    Exit For 'for loop
                End If
            Next

            '検索対象であった日付の年号が存在しない場合エラー
            If wNengoIdx = -1 Then
                PO_ErrMsg = "システム日付の和暦変換に失敗しました。年号登録のデータが足りているか確認してください"
                ' Reached when the cache is empty or every era starts after today.
                Exit Function
            End If

            Dim wStt As String

            '現在日付の和暦日付以下（古い日付）であれば和暦変換した日付と同一の年号を採用
            If PI_WarekiYMD <= wWareki Then
                ' Compared as six-character strings, so with today at 060315, input 050101 stays
                ' in the current era and 300101 moves to the previous one.
                wStt = m_myNengoLst(wNengoIdx).START_YMD
            Else
                '和暦日付	が現在の和暦日付より新しい場合は１つ古い年号を採用する
                '（現在と同一の年号タイプがえらばれている場合、ありえない形になる）
                If wNengoIdx = 0 Then
                    '具体的にはwNengoIdxが０の時に現在日付と異なる元号がえらばれている状態＝絶対にありえない場合 
                    PO_ErrMsg = "日付（和暦＝" & PI_WarekiYMD & "）を西暦に変換できません。システム日付の和暦変換値より大きい和暦は１つ前の年号として判断します。年号登録のデータが足りているか確認してください"
                    Exit Function
                End If
                ' Index minus one is the era just before the current one in START_YMD order; at
                ' index 0 there is none, which the check above rejects.
                wStt = m_myNengoLst(wNengoIdx - 1).START_YMD
            End If

            ' Start year plus era year minus one, as in NengoToSeireki. With a previous-era
            ' START_YMD of 19890108 and input 300101, 1989 + 30 - 1 = 2018 gives 20180101.
            ' Non-digit input makes CInt throw into the outer Catch.
            Dim wWY As Integer = CInt(wStt.Substring(0, 4)) + CInt(PI_WarekiYMD.Substring(0, 2))
            wWY = wWY - 1
            PO_SeirekiYMD = wWY.ToString & PI_WarekiYMD.Substring(2, 4)

            '変換後の西暦日付チェック

            Try
                ' Constructing a DateTime throws for an impossible month or day such as 20230230;
                ' PO_SeirekiYMD keeps the unchecked value, which the message quotes.
                Dim dt As New DateTime(CInt(PO_SeirekiYMD.Substring(0, 4)), CInt(PO_SeirekiYMD.Substring(4, 2)), CInt(PO_SeirekiYMD.Substring(6, 2)))
            Catch ex As Exception
                PO_ErrMsg = "変換後の西暦日付（" & PO_SeirekiYMD & "）の日付正誤チェックに失敗しました"
                Exit Function
            End Try

            WarekiYmd_ToSeirekiYmd = RTN_OK

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString() & vbNewLine & sf.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' 年号リストを取得する
    ''' </summary>
    Public Sub GetList_InClass()

        Dim wMsg As String = ""

        Try
            wMsg = ""

            ' GetNengoLst also clears the list and its return code is ignored. Only a message it
            ' fills or an exception here reaches the box, so a 15 result leaves the cache empty
            ' with no message.
            m_myNengoLst.Clear()
            Call GetNengoLst(m_myNengoLst, wMsg)

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString() & vbNewLine & sf.GetMethod().Name
        Finally

            If wMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(wMsg, C_CLASS_NAME, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Holds one C21_NENGO row. START_YMD and END_YMD are YYYYMMDD text compared as strings,
    ''' TRK_YMD and MNT_YMD are formatted timestamps, and LINE_NO is not filled from the table.
    ''' </summary>
    Public Structure gtypNengo
        Dim LINE_NO As Integer
        Dim NENGO As String
        Dim START_YMD As String
        Dim END_YMD As String
        Dim TRK_YMD As String
        Dim MNT_YMD As String
        Dim CNTER As Integer

        ''' <summary>
        ''' A new structure has Nothing strings; SetToStructNengo and CopyNengoStruct call this
        ''' first so strings start as "" and CNTER as -1.
        ''' </summary>
        Public Sub Initialize()
            LINE_NO = 0
            NENGO = ""
            START_YMD = ""
            END_YMD = ""
            TRK_YMD = ""
            MNT_YMD = ""
            CNTER = -1
        End Sub

    End Structure

    ''' <summary>
    ''' Condition read by MakeSqlRead; an empty SearchYmd means no WHERE clause and all rows.
    ''' </summary>
    Public Structure gtypSearch
        Dim SearchYmd As String

        Public Sub Initialize()
            SearchYmd = ""
        End Sub

    End Structure

End Class
