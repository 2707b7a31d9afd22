' Reads and saves program permissions per staff code. GetKengen first asks CheckTantoKengenUmu
' whether the staff code has any permission rows, then runs the FncMakeSqlRead query, which lists
' every active program of one category, and expands each row's KYOKA_KBN bitmask into one
' gtypSubKengen per function the program offers. FncUpdate saves a list by locking the staff
' code's rows with FncLockMyRec, deleting them with FncDelete and inserting one row per entry,
' inside one transaction on m_Com01 when PI_CanCommit is True. Read_C12_PROGRAM and GetBunruiNm
' read the program list and the category names from the same program table. Each public function
' returns 0 on success and otherwise -255 or a Com01Err value, and most failures also set
' PO_ErrMsg.
Option Strict On

Imports System.Text
''' <summary>
''' 担当者権限マスタに関するクラス
''' </summary>
''' <remarks></remarks>
Public Class CLS_M30_Kengen
    ''' <summary>クラス名定数。</summary>
    Private Const C_CLASS_NAME As String = "CLS_M30_001"
    ''' <summary>
    ''' Database access object given to the constructor and used for every query and for BeginTrans,
    ''' Commit and RollBack. FncUpdate and FncDelete share it, so a nested FncDelete call with
    ''' PI_CanCommit False runs inside the transaction that FncUpdate opened.
    ''' </summary>
    Private m_Com01 As Com01

    ''' <summary>
    ''' 当クラスで使用する画面表示用プロパティを定義するための構造体
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure gtypKengen
        ''' <summary>
        ''' GetKengen sets this from its argument, not from the query. Rows read for a staff code
        ''' with no permissions still carry that code.
        ''' </summary>
        Dim TAN_CD As String '    '担当者コード 
        Dim PG_ID As String
        ''' <summary>
        ''' The stored permission bitmask, or 0 when the staff code has no row for this program,
        ''' because of the IsNull in the read query.
        ''' </summary>
        Dim KYOKA_KBN As Integer '    '許可区分 
        Dim BUNRUI_NO As Integer '    '分類番号 
        Dim HYOJI_ITI As Integer '    '表示位置 
        Dim PG_NM As String '   'プログラム名 
        Dim KINOU_MAX As Integer '    '機能数 
        Dim TRK_YMD As String
        Dim MNT_YMD As String
        Dim INPMAN As String
        ''' <summary>
        ''' Holds one entry per function the program supports, in the order GetKengen tests them:
        ''' Execute 2, Add 4, Edit 8, Delete 16, Export 32, Print 64, Excel 128, Syokai 256. Missing
        ''' functions are left out, so a given index does not always stand for the same bit.
        ''' </summary>
        Dim SubItem As List(Of gtypSubKengen)
        ''' <summary>
        ''' The new List assigned here gives each row its own SubItem. The structure is copied by
        ''' value into PO_DataList, but the list is a reference, so reusing one list would make
        ''' every row show the last row's entries. TRK_YMD, MNT_YMD and INPMAN are not reset here.
        ''' </summary>
        Public Sub Initialize()
            Me.TAN_CD = ""
            Me.PG_ID = ""
            Me.KYOKA_KBN = 0
            Me.BUNRUI_NO = 0
            Me.HYOJI_ITI = 0
            Me.PG_NM = ""
            Me.KINOU_MAX = 0
            Me.SubItem = New List(Of gtypSubKengen)
        End Sub
    End Structure
    ''' <summary>
    ''' One function checkbox: KYOKA_KBN holds a single permission bit, and KengenOn tells whether
    ''' that bit is set in the parent row's KYOKA_KBN.
    ''' </summary>
    Public Structure gtypSubKengen
        Dim KengenOn As Boolean
        Dim KYOKA_KBN As Integer '    '許可区分
        Public Sub Initialize()
            Me.KengenOn = False
            Me.KYOKA_KBN = 0
        End Sub
    End Structure
    ''' <summary>
    ''' A plain program-table row, filled by Read_C12_PROGRAM without any permission data.
    ''' </summary>
    Public Structure gtypProgram
        Dim PG_ID As String
        Dim PG_NM As String '   'プログラム名
        Dim BUNRUI_NO As Integer '    '分類番号
        Dim HYOJI_ITI As Integer '    '表示位置
        Dim KINOU_MAX As Integer '    '機能数
        Public Sub Initialize()
            Me.PG_ID = ""
            Me.PG_NM = ""
            Me.BUNRUI_NO = 0
            Me.HYOJI_ITI = 0
            Me.KINOU_MAX = 0
        End Sub
    End Structure
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="PI_Com01">当プロジェクトで使用するDbAccessクラスのインスタンスを設定する</param>
    ''' <remarks></remarks>
    Public Sub New(ByRef PI_Com01 As Com01)
        ' Fails at construction so later calls cannot meet a Nothing m_Com01. The argument is only
        ' read, so the caller's variable is left unchanged.
        If PI_Com01 Is Nothing Then Throw New Exception("CLS_M30_001初期化エラー  PI_Com01がNothingです")
        Me.m_Com01 = PI_Com01
    End Sub

    ''' <summary>
    ''' Fills PO_DataList with one gtypKengen per active program of category PI_BunruiNo, ordered by
    ''' BUNRUI_NO and then HYOJI_ITI. It returns 0 on success and Com01Err.Inv when the main query
    ''' reports Inv. It returns -255 on other failures, including a failure in CheckTantoKengenUmu,
    ''' whose own code is not passed on.
    ''' </summary>
    Public Function GetKengen(ByRef PI_BunruiNo As Integer, ByRef PI_TanCd As String, ByRef PO_DataList As List(Of gtypKengen), ByRef PO_ErrMsg As String) As Integer

        Dim strSql As String = ""
        Dim dstKengen As DataSet = Nothing
        Dim typKengen As New gtypKengen
        Dim typSubKengen As New gtypSubKengen
        ' Stays -255 unless a later step sets it, so every Exit Try taken before success reports
        ' failure.
        Dim lngResult As Integer = -255

        Dim lngDtSyokenCnt As Integer

        Try
            PO_ErrMsg = ""

            ' A Nothing list is rejected with a message. Otherwise the list's old contents are
            ' cleared, so it ends up holding only this call's rows.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "担当者権限データを設定するリストがNothingです"
                Exit Try
            Else
                PO_DataList.Clear()
            End If

            strSql = ""
            '権限の有無確認
            lngDtSyokenCnt = Me.CheckTantoKengenUmu(PI_TanCd, PO_ErrMsg)
            If lngDtSyokenCnt < 0 Then
                Exit Try
            End If
            '20140806 ORB1-532沖縄対応 追加-----------------------------------------------------------------------------------------------------------------------------------------------START
            '権限が無い場合はSQL最安初期作成
            If lngDtSyokenCnt = CInt(Com01Def.Com01Err.Inv) Then
                ' When CheckTantoKengenUmu returns Inv, the query joins against an empty staff
                ' code instead of PI_TanCd. Programs without a joined permission row then get
                ' KYOKA_KBN 0 from the IsNull in the query.
                strSql = Me.FncMakeSqlRead(PI_BunruiNo, "")
            Else
                strSql = Me.FncMakeSqlRead(PI_BunruiNo, PI_TanCd)
            End If
            '20140806 ORB1-532沖縄対応 追加-----------------------------------------------------------------------------------------------------------------------------------------------E N D 

            dstKengen = New DataSet
            Dim err As Com01Def.Com01Err
            ' A negative result is a read failure. Inv becomes the return value with PO_ErrMsg
            ' left empty, so callers must handle it apart from -255.
            err = m_Com01.ExecuteAdapter(strSql, dstKengen, "")
            If err < 0 Then
                PO_ErrMsg = "担当者権限マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf err = Com01Def.Com01Err.Inv Then
                lngResult = CInt(Com01Def.Com01Err.Inv)
                dstKengen.Dispose()
                dstKengen = Nothing
                Exit Try
            End If

            Dim routKengen As DataRow
            For Each routKengen In dstKengen.Tables(0).Rows
                ' SetToStruct calls Initialize, which gives typKengen a fresh SubItem list for
                ' this row. The Clear below then runs on that new, empty list.
                Me.SetToStruct(routKengen, typKengen)
                typKengen.TAN_CD = PI_TanCd

                typKengen.SubItem.Clear()

                ' Each block adds a checkbox only when the FK01 test says the program's KINOU_MAX
                ' includes that function. The box is on when the same bit is set in the stored
                ' KYOKA_KBN. Example: KYOKA_KBN 10 (2 + 8), with only Execute, Add and Edit
                ' available, gives three entries: Execute on (2 And 10 = 2), Add off (4 And 10 =
                ' 0), Edit on (8 And 10 = 8).
                If FK01.FK01_Kengen_CanExecute(typKengen.KINOU_MAX) Then
                    typSubKengen.Initialize()
                    typSubKengen.KYOKA_KBN = 2   '  As Integer '    '許可区分
                    If (typSubKengen.KYOKA_KBN And typKengen.KYOKA_KBN) > 0 Then
                        typSubKengen.KengenOn = True
                    End If
                    typKengen.SubItem.Add(typSubKengen)
                End If
                If FK01.FK01_Kengen_CanAdd(typKengen.KINOU_MAX) Then
                    typSubKengen.Initialize()
                    typSubKengen.KYOKA_KBN = 4   '  As Integer '    '許可区分
                    If (typSubKengen.KYOKA_KBN And typKengen.KYOKA_KBN) > 0 Then
                        typSubKengen.KengenOn = True
                    End If
                    typKengen.SubItem.Add(typSubKengen)
                End If
                If FK01.FK01_Kengen_CanEdit(typKengen.KINOU_MAX) Then
                    typSubKengen.Initialize()
                    typSubKengen.KYOKA_KBN = 8  '  As Integer '    '許可区分
                    If (typSubKengen.KYOKA_KBN And typKengen.KYOKA_KBN) > 0 Then
                        typSubKengen.KengenOn = True
                    End If
                    typKengen.SubItem.Add(typSubKengen)
                End If
                If FK01.FK01_Kengen_CanDelete(typKengen.KINOU_MAX) Then
                    typSubKengen.Initialize()
                    typSubKengen.KYOKA_KBN = 16 '  As Integer '    '許可区分
                    If (typSubKengen.KYOKA_KBN And typKengen.KYOKA_KBN) > 0 Then
                        typSubKengen.KengenOn = True
                    End If
                    typKengen.SubItem.Add(typSubKengen)
                End If
                If FK01.FK01_Kengen_CanExport(typKengen.KINOU_MAX) Then
                    typSubKengen.Initialize()
                    typSubKengen.KYOKA_KBN = 32 '  As Integer '    '許可区分
                    If (typSubKengen.KYOKA_KBN And typKengen.KYOKA_KBN) > 0 Then
                        typSubKengen.KengenOn = True
                    End If
                    typKengen.SubItem.Add(typSubKengen)
                End If
                If FK01.FK01_Kengen_CanPrint(typKengen.KINOU_MAX) Then
                    typSubKengen.Initialize()
                    typSubKengen.KYOKA_KBN = 64 '  As Integer '    '許可区分
                    If (typSubKengen.KYOKA_KBN And typKengen.KYOKA_KBN) > 0 Then
                        typSubKengen.KengenOn = True
                    End If
                    typKengen.SubItem.Add(typSubKengen)
                End If
                If FK01.FK01_Kengen_CanExcel(typKengen.KINOU_MAX) Then
                    typSubKengen.Initialize()
                    typSubKengen.KYOKA_KBN = 128 '  As Integer '    '許可区分
                    If (typSubKengen.KYOKA_KBN And typKengen.KYOKA_KBN) > 0 Then
                        typSubKengen.KengenOn = True
                    End If
                    typKengen.SubItem.Add(typSubKengen)
                End If
                If FK01.FK01_Kengen_CanSyokai(typKengen.KINOU_MAX) Then
                    typSubKengen.Initialize()
                    typSubKengen.KYOKA_KBN = 256 '  As Integer '    '許可区分
                    If (typSubKengen.KYOKA_KBN And typKengen.KYOKA_KBN) > 0 Then
                        typSubKengen.KengenOn = True
                    End If
                    typKengen.SubItem.Add(typSubKengen)
                End If
                ' typKengen is a structure, so Add stores a copy of its fields. The variable can
                ' be reused on the next row because SubItem is replaced by a new list each time.
                PO_DataList.Add(typKengen)

            Next
            dstKengen.Dispose()
            dstKengen = Nothing

            lngResult = 0
            Exit Try

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the method that creates it, so the message gives the
            ' exception text followed by this class and method name. Every function below uses the
            ' same pattern.
            Dim objStackTrace As New System.Diagnostics.StackTrace
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                objStackFrame.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                objStackFrame.GetMethod.Name
            Exit Try
        Finally
            Try
                If dstKengen IsNot Nothing Then dstKengen.Dispose()
            Catch ex As Exception

            End Try
        End Try
        Return lngResult
    End Function

    ''' <summary>
    ''' Resets PO_Struct, then copies the six program and permission columns of one row into it.
    ''' CInt and CStr throw on DBNull, so the query must return non-null values for these columns;
    ''' the IsNull covers this for KYOKA_KBN.
    ''' </summary>
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As gtypKengen)
        PO_Struct.Initialize()
        With PI_DataRow
            PO_Struct.PG_ID = CStr(.Item("PG_ID"))
            PO_Struct.KYOKA_KBN = CInt(.Item("KYOKA_KBN"))
            PO_Struct.BUNRUI_NO = CInt(.Item("BUNRUI_NO"))
            PO_Struct.HYOJI_ITI = CInt(.Item("HYOJI_ITI"))
            PO_Struct.PG_NM = CStr(.Item("PG_NM"))
            PO_Struct.KINOU_MAX = CInt(.Item("KINOU_MAX"))
        End With
    End Sub

    ''' <summary>
    ''' Builds the GetKengen query as a LEFT JOIN from the program table. Every program with
    ''' HYOJI_ITI above 0, SIYO_KBN 1 and the current company code appears, even without a
    ''' permission row. Example: category 3 and staff code A'B give C12.BUNRUI_NO = 3 and M30.TAN_CD
    ''' = 'A''B'.
    ''' </summary>
    Private Function FncMakeSqlRead(ByVal PI_BunruiNo As Integer, ByVal PI_TanCd As String) As String
        Dim SQL As New StringBuilder

        SQL.AppendLine("SELECT ")
        SQL.AppendLine(" C12.BUNRUI_NO, ")
        SQL.AppendLine(" C12.HYOJI_ITI, ")
        SQL.AppendLine(" C12.PG_NM, ")
        SQL.AppendLine(" C12.KINOU_MAX, ")
        SQL.AppendLine(" C12.PG_ID, ")
        SQL.AppendLine(" IsNull(M30.KYOKA_KBN,0) AS KYOKA_KBN ")
        SQL.AppendLine("FROM")
        SQL.AppendLine("C12_PROGRAM AS C12 ")

        SQL.AppendLine("LEFT JOIN M30_KENGEN AS M30 ON ")
        SQL.AppendLine(" C12.PG_ID = M30.PG_ID AND ")
        ' The staff condition sits in the ON clause, not in WHERE. Moving it to WHERE would drop
        ' programs that have no permission row instead of returning them with KYOKA_KBN 0.
        SQL.AppendLine(" M30.TAN_CD = '" & Replace(PI_TanCd, "'", "''") & "' AND ")

        SQL.AppendLine(" M30.KAISYA_CD = C12.KAISYA_CD ")

        SQL.AppendLine("WHERE")
        SQL.AppendLine(" C12.BUNRUI_NO = " & PI_BunruiNo & " AND ")
        ' Rows with HYOJI_ITI 0 are the category-name rows that GetBunruiNm reads, so they are
        ' kept out of the program list here.
        SQL.AppendLine(" C12.HYOJI_ITI > 0 AND ")
        SQL.AppendLine(" C12.SIYO_KBN = 1 AND ")
        SQL.AppendLine(" C12.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        SQL.AppendLine("ORDER BY C12.BUNRUI_NO, C12.HYOJI_ITI ")

        Return SQL.ToString
    End Function

    ''' <summary>
    ''' 権限の有無情報の取得を行う
    ''' </summary>
    ''' <param name="PI_TanCd">検索する担当者コードを設定</param>
    ''' <param name="PO_ErrMsg">エラー時にエラーメッセージがセットされる</param>
    ''' <returns>処理成否(0:成功  矢印(0未満):失敗</returns>
    ''' <remarks></remarks>
    Public Function CheckTantoKengenUmu(ByVal PI_TanCd As String, _
                              ByRef PO_ErrMsg As String) As Integer

        '権限の有無確認
        Dim SQL As New StringBuilder    'SQL作成用
        Dim DsMain As DataSet = Nothing '読込データセット
        ' Returns 0 when the query succeeds and Com01Err.Inv when ExecuteAdapter reports Inv. It
        ' returns -255 on a read error or an exception. The selected PG_ID values are discarded;
        ' only the outcome matters.
        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""
            SQL.AppendLine("SELECT ")
            SQL.AppendLine(" M30.PG_ID ")
            SQL.AppendLine("FROM ")
            SQL.AppendLine(" M30_KENGEN AS M30 ")
            SQL.AppendLine("INNER JOIN C12_PROGRAM AS C12 ON ")
            ' A permission row counts only when its program is active (SIYO_KBN 1) for the same
            ' company.
            SQL.AppendLine(" C12.SIYO_KBN = 1 AND ")
            SQL.AppendLine(" C12.PG_ID = M30.PG_ID AND ")
            SQL.AppendLine(" C12.KAISYA_CD = M30.KAISYA_CD ")
            SQL.AppendLine("WHERE")
            SQL.AppendLine(" M30.TAN_CD = '" & Replace(Trim(PI_TanCd), "'", "''") & "' AND ")
            SQL.AppendLine(" M30.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            DsMain = New DataSet
            Dim err As Com01Def.Com01Err
            err = m_Com01.ExecuteAdapter(SQL.ToString, DsMain, "")
            If err < 0 Then
                PO_ErrMsg = "担当者権限マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf err = Com01Def.Com01Err.Inv Then
                intRtn = CInt(Com01Def.Com01Err.Inv)
                DsMain.Dispose()
                DsMain = Nothing
                Exit Try
            End If
            DsMain.Dispose()
            DsMain = Nothing

            intRtn = 0

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                objStackFrame.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                objStackFrame.GetMethod.Name
            Exit Try

        Finally
            Try
                If DsMain IsNot Nothing Then DsMain.Dispose()
            Catch ex As Exception

            End Try

        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' Replaces all permission rows of PI_TanCd with one row per PI_DataList entry. With
    ''' PI_CanCommit True it opens, commits or rolls back its own transaction. With False,
    ''' transaction control is left to the caller, and the update lock, delete and inserts run in
    ''' whatever transaction the caller holds.
    ''' </summary>
    Public Function FncUpdate(ByRef PI_TanCd As String, ByRef PI_DataList As List(Of gtypKengen), ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim err As Com01Def.Com01Err
        Dim blnTran As Boolean = False
        Dim strSql As New StringBuilder
        Dim lngCnt As Integer
        ' A failing FncDelete or a non-lock insert error leaves this at -255, which the Finally
        ' block treats as a reason to roll back.
        Dim lngResult As Integer = -255
        Dim lngTemp As Integer

        Try
            PO_ErrMsg = ""

            '更新系SQL発行準備
            If PI_CanCommit = True Then
                err = Me.m_Com01.BeginTrans()
                If err <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                blnTran = True
            End If

            ' The lock is taken inside the transaction, so it holds until commit or rollback. Any
            ' nonzero lock result is returned as is.
            lngTemp = Me.FncLockMyRec(PI_TanCd, PO_ErrMsg)
            If lngTemp <> 0 Then
                lngResult = lngTemp
                Exit Try
            End If

            ' Passing False keeps FncDelete from starting or committing its own transaction, so
            ' the delete and the inserts below commit or roll back together.
            lngTemp = Me.FncDelete(PI_TanCd, False, PO_ErrMsg)
            If lngTemp < 0 Then
                Exit Try
            End If

            Dim Index As Integer
            For Index = 0 To PI_DataList.Count - 1
                'レコードが存在していないので追加
                strSql.Length = 0
                strSql.AppendLine("INSERT INTO M30_KENGEN ")
                strSql.AppendLine(" (KAISYA_CD, TAN_CD, PG_ID, KYOKA_KBN, TRK_YMD, MNT_YMD, INPMAN) ")
                strSql.AppendLine("VALUES")
                ' Both timestamps come from the server clock. KYOKA_KBN is written as the whole
                ' bitmask from the list entry, and SubItem's KengenOn flags are not read, so the
                ' caller must store the combined bits in KYOKA_KBN. Entries whose KYOKA_KBN is 0
                ' are still inserted.
                strSql.AppendFormat(" ('{0}', '{1}', '{2}',{3},'{4}','{5}','{6}') " _
                                    , FK01.gstrKaiCd _
                                    , Replace(PI_TanCd, "'", "''") _
                                    , PI_DataList(Index).PG_ID _
                                    , PI_DataList(Index).KYOKA_KBN _
                                    , FK01.gcnnMain.GetSvrTime(False) _
                                    , FK01.gcnnMain.GetSvrTime(False) _
                                    , FK01.gstrInpMan)
                err = m_Com01.RunSql(strSql.ToString, lngCnt)
                ' LockErr is returned as its own code so callers can tell contention from other
                ' failures. The message names the staff code.
                If err = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他の端末で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(担当者権限マスタ　担当者コード[" & PI_TanCd & "])"
                    lngResult = CInt(Com01Def.Com01Err.LockErr)
                    Exit Try
                ElseIf err <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "担当者権限マスタの追加に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(担当者権限マスタ　担当者コード[" & PI_TanCd & "])"
                    Exit Try
                End If
            Next

            If PI_CanCommit = True Then
                ' blnTran is cleared after the commit so the Finally block does not roll back.
                Me.m_Com01.Commit()
                blnTran = False
            End If
            lngResult = 0

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                objStackFrame.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                objStackFrame.GetMethod.Name
            Exit Try

        Finally
            ' Rolls back only when this call opened the transaction and did not reach success.
            ' With PI_CanCommit False, nothing is undone here, even on failure.
            If lngResult <> 0 And PI_CanCommit = True And blnTran = True Then
                Me.m_Com01.RollBack()
                blnTran = False
            End If

        End Try

        Return lngResult

    End Function

    ''' <summary>
    ''' Removes every permission row of PI_TanCd for the current company. Success depends only on
    ''' RunSql returning Ok. Transaction handling follows the same PI_CanCommit pattern as
    ''' FncUpdate.
    ''' </summary>
    Public Function FncDelete(ByVal PI_TanCd As String, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        Dim err As Com01Def.Com01Err
        Dim blnTran As Boolean = False
        Dim strSql As New StringBuilder
        Dim lngResult As Integer = -255

        Try
            PO_ErrMsg = ""

            If PI_CanCommit = True Then
                err = Me.m_Com01.BeginTrans()
                If err <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                blnTran = True
            End If

            strSql.AppendLine("DELETE FROM M30_KENGEN WHERE ")
            strSql.AppendLine(" TAN_CD ='" & Replace(PI_TanCd, "'", "''") & "' AND ")
            strSql.AppendLine(" KAISYA_CD ='" & FK01.gstrKaiCd & "'")

            err = Me.m_Com01.RunSql(strSql.ToString, 0)
            If err = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末で処理中のため、削除処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(担当者権限マスタ　担当者コード[" & PI_TanCd & "])"
                lngResult = CInt(Com01Def.Com01Err.LockErr)
                Exit Try
            ElseIf err <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "担当者権限マスタの削除に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(担当者権限マスタ　担当者コード[" & PI_TanCd & "])"
                Exit Try
            End If

            If PI_CanCommit = True Then
                Me.m_Com01.Commit()
                blnTran = False
            End If
            lngResult = 0

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                objStackFrame.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                objStackFrame.GetMethod.Name
            Exit Try

        Finally
            If lngResult <> 0 And PI_CanCommit = True And blnTran = True Then
                Me.m_Com01.RollBack()
                blnTran = False
            End If

        End Try

        Return lngResult

    End Function

    ''' <summary>
    ''' Takes update locks with UPDLOCK on the staff code's permission rows, so another session
    ''' cannot change them until the surrounding transaction ends. Without an open transaction, the
    ''' lock lasts only for the statement. Returns 0 on success, including an Inv result, and -255
    ''' on lock contention or any other failure.
    ''' </summary>
    Public Function FncLockMyRec(ByVal PI_TanCd As String, ByRef PO_ErrMsg As String) As Integer
        Dim err As Com01Def.Com01Err
        Dim strSql As String
        Dim dstMain As DataSet = Nothing
        Dim lngResult As Integer = -255

        Try
            PO_ErrMsg = ""

            strSql = ""
            strSql = "SELECT CNTER FROM M30_KENGEN WITH (UPDLOCK) "
            strSql = strSql & "WHERE "
            strSql = strSql & " TAN_CD = '" & Replace(PI_TanCd, "'", "''") & "' AND "
            strSql = strSql & " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            dstMain = New DataSet
            err = Me.m_Com01.ExecuteAdapter(strSql, dstMain, "")
            If err = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末で処理中のため更新できません。"
                PO_ErrMsg = PO_ErrMsg & "(担当者権限マスタ　担当者コード[" & PI_TanCd & "])"
                Exit Try
            ElseIf err <> Com01Def.Com01Err.Ok And err <> Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "ロックに失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(担当者権限マスタ　担当者コード[" & PI_TanCd & "])"
                Exit Try

            Else

                dstMain.Dispose()
                dstMain = Nothing

            End If
            lngResult = 0

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                objStackFrame.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                objStackFrame.GetMethod.Name
            Exit Try

        Finally
            Try
                If dstMain IsNot Nothing Then dstMain.Dispose()
            Catch ex As Exception
            End Try

        End Try

        Return lngResult
    End Function

    ''' <summary>
    ''' C12_PROGRAMから設定プログラム一覧の取得を行います
    ''' </summary>
    ''' <param name="PO_DataList">取得したデータを設定するリストを指定</param>
    ''' <param name="PO_ErrMsg">エラー時にエラーメッセージがセットされる</param>
    ''' <returns>処理成否(0:成功  矢印(0未満):失敗)</returns>
    ''' <remarks></remarks>
    Public Function Read_C12_PROGRAM(ByRef PO_DataList As List(Of gtypProgram), ByRef PO_ErrMsg As String) As Integer

        Dim dstMain As DataSet = Nothing
        Dim typData As New gtypProgram
        Dim SQL As New StringBuilder
        ' Rows are appended to PO_DataList without clearing it first. Inv is returned as is, with
        ' no message.
        Dim lngResult As Integer = -255

        Try
            PO_ErrMsg = ""

            If PO_DataList Is Nothing Then
                PO_ErrMsg = "プログラムテーブルの取得先がNothingです"
                Exit Try
            End If

            SQL.AppendLine("SELECT ")
            SQL.AppendLine(" BUNRUI_NO, ")
            SQL.AppendLine(" HYOJI_ITI, ")
            SQL.AppendLine(" PG_ID, ")
            SQL.AppendLine(" PG_NM, ")
            SQL.AppendLine(" KINOU_MAX ")
            SQL.AppendLine("FROM")
            SQL.AppendLine(" C12_PROGRAM ")
            SQL.AppendLine("WHERE")
            SQL.AppendLine(" SIYO_KBN = 1 AND ")
            ' Unlike FncMakeSqlRead, there is no HYOJI_ITI > 0 condition. Active rows of every
            ' category with HYOJI_ITI up to 36 are returned, including those with HYOJI_ITI 0.
            SQL.AppendLine(" HYOJI_ITI <= 36 AND ")
            SQL.AppendLine(" KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            SQL.AppendLine("ORDER BY BUNRUI_NO, HYOJI_ITI ")

            dstMain = New DataSet
            Dim err As Com01Def.Com01Err
            err = m_Com01.ExecuteAdapter(SQL.ToString, dstMain, "")
            If err < 0 Then
                PO_ErrMsg = "プログラムテーブルの読み込みに失敗しました。"
                Exit Try
            ElseIf err = Com01Def.Com01Err.Inv Then
                lngResult = CInt(Com01Def.Com01Err.Inv)
                Exit Try
            End If

            Dim routData As DataRow
            For Each routData In dstMain.Tables(0).Rows
                ' Initialize clears the previous row's values before the fields are set. Add
                ' stores a copy, so reusing typData across rows does not link the entries.
                typData.Initialize()
                With routData
                    typData.PG_ID = CStr(.Item("PG_ID"))
                    typData.PG_NM = CStr(.Item("PG_NM"))
                    typData.BUNRUI_NO = CInt(.Item("BUNRUI_NO"))
                    typData.HYOJI_ITI = CInt(.Item("HYOJI_ITI"))
                    typData.KINOU_MAX = CInt(.Item("KINOU_MAX"))
                End With
                PO_DataList.Add(typData)
            Next
            dstMain.Dispose()
            dstMain = Nothing
            lngResult = 0

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                objStackFrame.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                objStackFrame.GetMethod.Name
            Exit Try

        Finally
            Try
                If dstMain IsNot Nothing Then dstMain.Dispose()
            Catch ex As Exception

            End Try

        End Try

        Return lngResult

    End Function
    ''' <summary>
    ''' プログラムテーブルから分類情報の取得を行う
    ''' </summary>
    ''' <param name="PO_BunruiNm">分類名の保存先。要素数は９個</param>
    ''' <param name="PO_ErrMsg">エラー時にエラーメッセージがセットされる</param>
    ''' <returns>処理成否(0:成功  矢印(0未満):失敗</returns>
    ''' <remarks></remarks>
    Public Function GetBunruiNm(ByRef PO_BunruiNm() As String, ByRef PO_ErrMsg As String) As Integer

        Dim SQL As New StringBuilder
        Dim DsMain As DataSet = Nothing '読込データセット
        ' Returns 0 on success. The Inv case and every other failure return -255 with a message.
        Dim lngResult As Integer = -255
        Dim lngBunrui As Integer    '分類番号保存用

        Try
            PO_ErrMsg = ""

            ' An upper bound of 8 means indexes 0 to 8, which BUNRUI_NO addresses directly below.
            If UBound(PO_BunruiNm) <> 8 Then
                PO_ErrMsg = "分類名の取得先の数が８ではありません。システムエラーです。管理者に連絡してください"
                Exit Try
            End If

            SQL.AppendLine("SELECT BUNRUI_NO, PG_NM FROM C12_PROGRAM")
            SQL.AppendLine("WHERE ")
            SQL.AppendLine(" HYOJI_ITI = 0 AND ")
            SQL.AppendLine(" KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            SQL.AppendLine("ORDER BY BUNRUI_NO ")

            DsMain = New DataSet
            Dim err As Com01Def.Com01Err
            err = m_Com01.ExecuteAdapter(SQL.ToString, DsMain, "")
            If err < 0 Then
                PO_ErrMsg = "プログラムテーブルから分類名の取得に失敗しました。"
                Exit Try
            ElseIf err = Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "プログラムテーブルに分類名が１つもありませんでした。"
                DsMain.Dispose()
                DsMain = Nothing
                Exit Try
            End If
            Dim Index As Integer
            For Index = 0 To DsMain.Tables(0).Rows.Count - 1
                ' BUNRUI_NO is the array index: a row with BUNRUI_NO 3 and PG_NM X sets
                ' PO_BunruiNm(3) to X. Slots without a matching row keep whatever the caller put
                ' there. A number outside 0 to 8 raises an exception, which the Catch turns into a
                ' message after the earlier slots have already been written.
                lngBunrui = CInt(DsMain.Tables(0).Rows(Index).Item("BUNRUI_NO"))
                PO_BunruiNm(lngBunrui) = DsMain.Tables(0).Rows(Index).Item("PG_NM").ToString
            Next
            DsMain.Dispose()
            DsMain = Nothing

            lngResult = 0

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                objStackFrame.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                objStackFrame.GetMethod.Name
            Exit Try

        Finally
            Try
                If DsMain IsNot Nothing Then DsMain.Dispose()
            Catch ex As Exception

            End Try

        End Try

        Return lngResult

    End Function

End Class
