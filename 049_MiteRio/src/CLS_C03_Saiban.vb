' Reads and updates a two-level numbering master: one parent row per company and slip class code
' in C03_SAIBANOYA, and child rows keyed by settlement date in C04_SAIBANKO. Both read methods run
' one LEFT JOIN query from MakeSqlRead, sorted by class code and settlement date, and fold the
' flat rows into gtypSaibanOya values whose Ko list holds the children. Writes go through
' UpdateOneMst, which locks the parent row, compares its update counter, updates the parent and
' then each child flagged Upd. WriteFromList runs UpdateOneMst over a list inside one transaction.
' All database work goes through the Com01 instance given to the constructor, and every public
' method returns 0 on success and -255 by default on failure, with a message in PO_ErrMsg.
Option Explicit On
Option Strict On

'*******************************************************************************
'*　クラス名　　：CLS_C03_Saiban
'*　処理概要　　：C03_SAIBANマスタ操作クラス
'*　備考　　　　：採番管理マスタは親と子とで形成されています
'*　　　　　　　　これは、会計年度ごとに採番管理される項目を持つためです
'*　　　　　　　　銀行様据付時に、向こう○年分の採番管理マスタを子として
'*　　　　　　　　作成します
'*　　　　　　　　なお、採番管理マスタの親は、新たに伝票分類マスタにデータが
'*　　　　　　　　登録されると同時に作成されます。
'*　　　　　　　　一方、子は銀行様下記時の初期値を作成するプログラムをもとに
'*　　　　　　　　作成されます
'*******************************************************************************
Public Class CLS_C03_Saiban
    '>>>Setup 2015/05/22
    Private Const C_CLASS_NAME As String = "CLS_C03_Saiban"
    '<<<Setup 2015/05/22

    '---------------------------------------------------------------------------------------------
    '採番管理の子供のデータを格納する構造体の定義
    '---------------------------------------------------------------------------------------------
    Public Structure gtypSaibanKo
        ''' <summary>
        ''' Identifies the child row together with the parent's company and class codes;
        ''' Update_C04_SAIBANKO puts this exact string in its WHERE clause, so it must stay as it
        ''' was read.
        ''' </summary>
        Dim SETL_YMD As String                                                      '決算年月日
        Dim NEN_NO  As Integer                                                      '年度番号(明治７年=１)
        Dim TUKI_NO_1  As Integer                                                   '第01期分月度
        Dim TUKI_NO_2  As Integer                                                   '第02期分月度
        Dim TUKI_NO_3  As Integer                                                   '第03期分月度
        Dim TUKI_NO_4  As Integer                                                   '第04期分月度
        Dim TUKI_NO_5  As Integer                                                   '第05期分月度
        Dim TUKI_NO_6  As Integer                                                   '第06期分月度
        Dim TUKI_NO_7  As Integer                                                   '第07期分月度
        Dim TUKI_NO_8  As Integer                                                   '第08期分月度
        Dim TUKI_NO_9  As Integer                                                   '第09期分月度
        Dim TUKI_NO_10 As Integer                                                   '第10期分月度
        Dim TUKI_NO_11 As Integer                                                   '第11期分月度
        Dim TUKI_NO_12 As Integer                                                   '第12期分月度
        ''' <summary>
        ''' Filled by plain CStr of the C04 columns, not by the fixed date format used for the
        ''' parent's dates.
        ''' </summary>
        Dim TRK_YMD    As String                                                    '登録日付
        Dim MNT_YMD    As String                                                    '更新日付
        Dim INPMAN     As String                                                    '入力担当者
        ''' <summary>
        ''' Initialize sets this to -1; the shown code never compares a child's counter, and the
        ''' database value is only incremented on update.
        ''' </summary>
        Dim CNTER      As Integer                                                   '更新カウンタ
        ''' <summary>
        ''' Only children marked Upd are written by UpdateOneMst; the Skip default means a freshly
        ''' read child is never written.
        ''' </summary>
        Dim KousinSiji As enmKouSiji                                                '更新指示
        ''' <summary>
        ''' Resets every field so a reused structure carries nothing over from a previous row.
        ''' </summary>
        Public Sub Initialize()
            SETL_YMD    = ""
            NEN_NO      = 0
            TUKI_NO_1   = 0
            TUKI_NO_2   = 0
            TUKI_NO_3   = 0
            TUKI_NO_4   = 0
            TUKI_NO_5   = 0
            TUKI_NO_6   = 0
            TUKI_NO_7   = 0
            TUKI_NO_8   = 0
            TUKI_NO_9   = 0
            TUKI_NO_10  = 0
            TUKI_NO_11  = 0
            TUKI_NO_12  = 0
            TRK_YMD     = ""
            MNT_YMD     = ""
            INPMAN      = ""
            CNTER       = -1
            KousinSiji  = enmKouSiji.Skip
        End Sub
    End Structure

    ''' <summary>
    ''' Skip is 0, so a structure left at its default value, for example one set to Nothing, counts
    ''' as Skip; Upd takes the next value, 1.
    ''' </summary>
    Public Enum enmKouSiji
        Skip = 0        'スキップ
        Upd             '更新
    End Enum

    '二段構造の採番管理Upd用構造体
    Public Structure gtypSaibanOya
        Dim KAISYA_CD        As String                                              '会社コード
        Dim DEN_BNR_CD       As String                                              '伝票分類コード
        Dim DEN_BNR_NM       As String                                              '伝票分類名称
        Dim SAIBANHOU        As genmSaibanHou                                       '採番方法 
        Dim DATA_NO          As Integer                                             'データ№ＮＯ　伝票№＋リスト№（６バイト結合）
        Dim EIQ_NO           As Integer                                             '英訳№　NO.9999999 EIQ
        Dim MIN_NO           As Integer
        Dim MAX_NO           As Integer
        Dim SIWAKE_KBN       As Integer                                             '仕訳伝票
        Dim SIYO_KBN         As genmSiyoKbn                                         '使用区分
        Dim TRK_YMD          As String                                              '登録日付
        Dim MNT_YMD          As String                                              '更新日付
        Dim INPMAN           As String                                              '入力担当者
        Dim CNTER            As Integer                                             '更新カウンタ
        ''' <summary>
        ''' List is a reference type, so assigning one gtypSaibanOya to another copies only the
        ''' reference and both share the same children; CopyOyaStruct exists to avoid that.
        ''' </summary>
        Dim Ko               As List(Of gtypSaibanKo)                               '採番管理(子)
        ''' <summary>
        ''' WriteFromList only calls UpdateOneMst for parents marked Upd, so children flagged Upd
        ''' under a Skip parent are not written.
        ''' </summary>
        Dim KousinSiji As enmKouSiji                                                '更新指示

        ''' <summary>
        ''' Must run before Ko is used, because a structure set to Nothing has no list and Ko.Add
        ''' would throw.
        ''' </summary>
        Public Sub Initialize()
            KAISYA_CD        = ""
            DEN_BNR_CD       = ""
            DEN_BNR_NM       = ""
            SAIBANHOU        = FKDef.genmSaibanHou.EikyuRenban
            DATA_NO          = 0
            EIQ_NO           = 0
            MIN_NO           = 0
            MAX_NO           = 0
            SIWAKE_KBN       = 0
            SIYO_KBN         = genmSiyoKbn.SiyoOff
            TRK_YMD          = ""
            MNT_YMD          = ""
            INPMAN           = ""
            ' A counter of -1 is what Lock_C03_SAIBANOYA treats as "no check", so a parent not
            ' filled from the database skips the concurrency comparison.
            CNTER            = -1
            ' A new list, not the old one cleared, so any structure copied earlier keeps its own
            ' children.
            Ko = New List(Of gtypSaibanKo)
            Ko.Clear()
            KousinSiji = enmKouSiji.Skip
        End Sub
    End Structure

    '共通領域用クラスの実態 
    Private m_Com01 As Com01

    '*******************************************************************************
    '*  処理概要　　：コンストラクタ
    '*  備　　　考　：
    '*******************************************************************************
    Public Sub New(ByRef PI_Com01 As Com01)
        ' Refuses to build without the database helper, since every method calls m_Com01 without
        ' checking it.
        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_C03_Saiban初期化エラー  PI_Com01がNothingです")
        Else
            ' The reference is kept and shared with the caller; this class opens no connection of
            ' its own.
            m_Com01 = PI_Com01
        End If
    End Sub

    '*******************************************************************************
    '*  処理概要　　：指定された採番管理親データを持つ
    '          ：＊構造体読み込み
    '*  備　　　考　：
    '*******************************************************************************
    Public Function GetOneMst(ByVal PI_DenBnrCd As String, ByRef PO_Struct As gtypSaibanOya, ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 whenever the method leaves through Exit Try or the Catch without reaching a
        ' later assignment.
        GetOneMst = -255
        '-----------------------------------------------------------------------
        '必要な変数定義
        '-----------------------------------------------------------------------
        Dim l_strSQL As String
        Dim l_com01e As Com01Def.Com01Err
        Dim l_dtsSaibanRead As DataSet = Nothing
        Try
            ' Cleared first so an empty message together with 15 tells the caller "not found"
            ' apart from a failure.
            PO_ErrMsg = ""
            '-------------------------------------------------------------------
            'SQL文の調整.指定の伝票分類コードを取得
            '  採番マスタの子のデータは必ず存在する
            '-------------------------------------------------------------------
            l_strSQL = MakeSqlRead(PI_DenBnrCd)
            ' Filled by ExecuteAdapter and released in the Finally block on every path.
            l_dtsSaibanRead = New DataSet
            l_com01e = m_Com01.ExecuteAdapter(l_strSQL, l_dtsSaibanRead, "")
            If l_com01e <> Com01Def.Com01Err.Ok Then
                ' Inv is reported as 15 with no message, meaning no parent row for this class
                ' code; other statuses keep -255 and set the message.
                If l_com01e = Com01Def.Com01Err.Inv Then            '指定がない場合
                    GetOneMst = 15
                Else
                    PO_ErrMsg = "採番管理マスタの読み込みに失敗しました。"
                End If
                ' Jumps to the Finally block, which still disposes the DataSet.
                Exit Try
            End If
            '-------------------------------------------------------------------
            '親の構造体の作成
            '-------------------------------------------------------------------
            With l_dtsSaibanRead.Tables(0)                                  '採番管理マスタデータ
                Dim l_drwMst As DataRow                                     '採番管理マスタ(行)
                ' Every joined row repeats the parent columns, so the first row is enough for the
                ' parent. SetToStructOya initializes PO_Struct first, which drops any children it
                ' held before. If the query reports Ok with no rows, Rows(0) throws and the Catch
                ' returns -255 with that exception text.
                l_drwMst = .Rows(0)
                SetToStructOya(l_drwMst, PO_Struct)                         '構造体へのセット
                '---------------------------------------------------------------
                '子供の構造体の作成
                '---------------------------------------------------------------
                For i As Integer = 0 To .Rows.Count - 1
                    If IsDBNull(.Rows(i).Item("SETL_YMD")) = False Then     '決算年月日が有る場合
                        l_drwMst = .Rows(i)
                        SetToStructKo(l_drwMst, PO_Struct)                  '構造体へのセット
                    End If
                Next i
            End With
            ' Reached only when every row converted without throwing.
            GetOneMst = 0
        Catch oExcept As Exception
            ' Frame 0 of a trace built here is this method itself, so the message ends with this
            ' class's type name and the method name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            '-----------------------------------------------------------------------
            'DataSetオブジェクトの破棄（開放漏れ対策）
            '-----------------------------------------------------------------------
            Try
                ' Dispose errors are swallowed by the inner Try so they cannot replace the
                ' method's result or message.
                If l_dtsSaibanRead IsNot Nothing Then
                    l_dtsSaibanRead.Dispose()
                    l_dtsSaibanRead = Nothing
                End If
            Catch oExcept As Exception
                '特に処置なし
            End Try
        End Try
    End Function
    '*******************************************************************************
    '*  処理概要　　：採番管理マスタから採番管理構造体のListを読み込む
    '*  備　　　考　：
    '*******************************************************************************
    Public Function GetMstLst(ByRef PO_DataList As List(Of gtypSaibanOya), ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 on success, 15 when the read reports Inv, and -255 otherwise; on 15 and on
        ' failure the list has been cleared and stays empty.
        GetMstLst = -255
        '-----------------------------------------------------------------------
        '必要な変数定義
        '-----------------------------------------------------------------------
        Dim l_strSQL As String
        Dim l_com01e As Com01Def.Com01Err
        Dim l_dtsSaibanRead As DataSet = Nothing
        ' Setting a structure to Nothing gives default values, including a Nothing Ko list;
        ' SetToStructOya initializes it before any child is added.
        Dim l_typOya As gtypSaibanOya = Nothing
        Try
            PO_ErrMsg = ""
            '-------------------------------------------------------------------
            '引数のチェック
            '-------------------------------------------------------------------
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "採番管理マスタを設定するリストがNothingです"
                Exit Try
            End If
            '-------------------------------------------------------------------
            'リストの初期化
            '-------------------------------------------------------------------
            PO_DataList.Clear()
            '-------------------------------------------------------------------
            'SQL文の調整.全ての伝票分類コードを取得
            '  採番マスタの子のデータは必ず存在する
            '-------------------------------------------------------------------
            l_strSQL = MakeSqlRead("")
            l_dtsSaibanRead = New DataSet
            l_com01e = m_Com01.ExecuteAdapter(l_strSQL, l_dtsSaibanRead, "")
            If l_com01e <> Com01Def.Com01Err.Ok Then
                If l_com01e = Com01Def.Com01Err.Inv Then            '指定がない場合
                    ' Inv becomes 15 with no message, and the list stays empty because it was
                    ' cleared above.
                    GetMstLst = 15
                Else
                    PO_ErrMsg = "採番管理マスタの読み込みに失敗しました。"
                End If
                Exit Try
            End If
            '-------------------------------------------------------------------
            '親の構造体のリストの作成
            '-------------------------------------------------------------------
            With l_dtsSaibanRead.Tables(0)                               '採番管理マスタデータ　親＆子
                Dim l_drwMst As DataRow
                'まず１行目の構造体作成
                l_drwMst = .Rows(0)
                ' Seeds the first group from row 0, so the loop below starts with a current parent
                ' to compare against.
                SetToStructOya(l_drwMst, l_typOya)                              '構造体へのセット
                ' Control-break grouping that depends on the ORDER BY DEN_BNR_CD: when a row's
                ' trimmed code differs from the current parent's code, which SetToStructOya also
                ' trimmed, that parent is complete and is added. Example: rows A(2015), A(2016),
                ' B(null) give A with two children added at ix = 2, then B is started and is added
                ' after the loop, for two entries in all.
                For ix As Integer = 0 To .Rows.Count - 1
                    If CStr(.Rows(ix).Item("DEN_BNR_CD")).Trim() <> l_typOya.DEN_BNR_CD Then
                        'データリストに追加
                        PO_DataList.Add(l_typOya)
                        '新しい採番管理構造体の作成
                        l_drwMst = .Rows(ix)
                        ' Reinitializing here gives the new parent a new Ko list, so the parent
                        ' already added keeps its own children.
                        SetToStructOya(l_drwMst, l_typOya)
                    End If
                    'SELの１行目の対象データが子なら子の対象データの追加構造体へのセット
                    If IsDBNull(.Rows(ix).Item("SETL_YMD")) = False Then     '決算年月日が有る場合
                        l_drwMst = .Rows(ix)
                        SetToStructKo(l_drwMst, l_typOya)                  '構造体へのセット
                    End If
                Next ix
                ' The last group never meets a code change inside the loop, so it has to be added
                ' here.
                PO_DataList.Add(l_typOya)                                          'データリストに追加
            End With
            GetMstLst = 0
        Catch oExcept As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            '-----------------------------------------------------------------------
            'DataSetオブジェクトの破棄（開放漏れ対策）
            '-----------------------------------------------------------------------
            Try
                If l_dtsSaibanRead IsNot Nothing Then
                    l_dtsSaibanRead.Dispose()
                    l_dtsSaibanRead = Nothing
                End If
            Catch oExcept As Exception
                '特に処置なし
            End Try
        End Try
    End Function
    '*******************************************************************************
    '*  処理概要　　：SQL文の生成
    '*  備　　　考　：
    '*******************************************************************************
    Private Function MakeSqlRead(ByVal PI_DenBnrCd As String) As String
        ' Builds a LEFT JOIN on company and class code: a parent with n children gives n rows, and
        ' one with none gives a single row with null C04 columns. The C04 audit columns get a C04_
        ' prefix because C03 has columns with the same names, and SetToStructKo reads them by
        ' these aliases.
        Dim l_rtn As String = ""
        l_rtn = ""
        l_rtn = l_rtn & "SELECT "
        l_rtn = l_rtn & " C03.KAISYA_CD, "
        l_rtn = l_rtn & " C03.DEN_BNR_CD, "
        l_rtn = l_rtn & " C03.DEN_BNR_NM, "
        l_rtn = l_rtn & " C03.SAIBANHOU, "
        l_rtn = l_rtn & " C03.DATA_NO, "
        l_rtn = l_rtn & " C03.EIQ_NO, "
        l_rtn = l_rtn & " C03.MIN_NO, "
        l_rtn = l_rtn & " C03.MAX_NO, "
        l_rtn = l_rtn & " C03.SIWAKE_KBN, "
        l_rtn = l_rtn & " C03.SIYO_KBN, "
        l_rtn = l_rtn & " C03.TRK_YMD, "
        l_rtn = l_rtn & " C03.MNT_YMD, "
        l_rtn = l_rtn & " C03.INPMAN, "
        l_rtn = l_rtn & " C03.CNTER, "
        l_rtn = l_rtn & " C04.SETL_YMD, "
        l_rtn = l_rtn & " C04.NEN_NO, "
        l_rtn = l_rtn & " C04.TUKI_NO_1, "
        l_rtn = l_rtn & " C04.TUKI_NO_2, "
        l_rtn = l_rtn & " C04.TUKI_NO_3, "
        l_rtn = l_rtn & " C04.TUKI_NO_4, "
        l_rtn = l_rtn & " C04.TUKI_NO_5, "
        l_rtn = l_rtn & " C04.TUKI_NO_6, "
        l_rtn = l_rtn & " C04.TUKI_NO_7, "
        l_rtn = l_rtn & " C04.TUKI_NO_8, "
        l_rtn = l_rtn & " C04.TUKI_NO_9, "
        l_rtn = l_rtn & " C04.TUKI_NO_10, "
        l_rtn = l_rtn & " C04.TUKI_NO_11, "
        l_rtn = l_rtn & " C04.TUKI_NO_12, "
        l_rtn = l_rtn & " C04.TRK_YMD AS C04_TRK_YMD, "
        l_rtn = l_rtn & " C04.MNT_YMD AS C04_MNT_YMD, "
        l_rtn = l_rtn & " C04.INPMAN AS C04_INPMAN, "
        l_rtn = l_rtn & " C04.CNTER AS C04_CNTER "
        l_rtn = l_rtn & "FROM "
        l_rtn = l_rtn & " C03_SAIBANOYA AS C03 "
        l_rtn = l_rtn & " LEFT JOIN C04_SAIBANKO AS C04 ON "
        l_rtn = l_rtn & "  (C03.KAISYA_CD = C04.KAISYA_CD AND "
        l_rtn = l_rtn & "   C03.DEN_BNR_CD = C04.DEN_BNR_CD) "
        l_rtn = l_rtn & "WHERE "
        ' A blank or spaces-only code adds no class filter.
        If Trim(PI_DenBnrCd) <> "" Then
            ' Single quotes are doubled so the code can be embedded as a quoted SQL literal.
            l_rtn = l_rtn & " C03.DEN_BNR_CD = '" & Replace(PI_DenBnrCd, "'", "''") & "' AND "
        End If
        ' The company filter always comes from gstrKaiCd, not from an argument, so reads are
        ' limited to that company. It is always present, so the AND added just above is always
        ' followed by a condition.
        l_rtn = l_rtn & " C03.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
        l_rtn = l_rtn & "ORDER BY "
        ' The order is required: GetMstLst's grouping needs rows of one class code to be adjacent,
        ' and it also makes each Ko list ascend by settlement date.
        l_rtn = l_rtn & " C03.DEN_BNR_CD, C04.SETL_YMD "
        Return l_rtn
    End Function
    '*******************************************************************************
    '*  処理概要　　：採番管理構造体へのデータセット（親）
    '*******************************************************************************
    Private Sub SetToStructOya(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypSaibanOya)
        ' Initialize replaces Ko with an empty list and sets KousinSiji to Skip, so a freshly read
        ' parent is never marked for update. The columns below are converted with no DBNull
        ' checks, so a null in any of them throws, and the calling method's Catch reports it.
        PO_Struct.Initialize()                                                  '構造体の初期化
        PO_Struct.KAISYA_CD    = CStr(PI_dr("KAISYA_CD")).Trim
        PO_Struct.DEN_BNR_CD   = CStr(PI_dr("DEN_BNR_CD")).Trim
        PO_Struct.DEN_BNR_NM   = CStr(PI_dr("DEN_BNR_NM")).Trim
        PO_Struct.SAIBANHOU    = CType(PI_dr("SAIBANHOU"), genmSaibanHou)
        PO_Struct.DATA_NO      = CInt(PI_dr("DATA_NO"))
        PO_Struct.EIQ_NO       = CInt(PI_dr("EIQ_NO"))
        PO_Struct.MIN_NO       = CInt(PI_dr("MIN_NO"))
        PO_Struct.MAX_NO       = CInt(PI_dr("MAX_NO"))
        PO_Struct.SIWAKE_KBN   = CInt(PI_dr("SIWAKE_KBN"))
        PO_Struct.SIYO_KBN     = CType(PI_dr("SIYO_KBN"), genmSiyoKbn)
        ' The invariant format fixes the text whatever the machine culture; for example 2015-05-22
        ' 13:04:05 becomes "2015/05/22 13:04:05". Update_C03_SAIBANOYA writes MNT_YMD back
        ' unchanged when it is not blank.
        PO_Struct.TRK_YMD      = (CDate(PI_dr("TRK_YMD"))).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.MNT_YMD      = (CDate(PI_dr("MNT_YMD"))).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.INPMAN       = CStr(PI_dr("INPMAN")).Trim
        ' This value becomes the expected counter that UpdateOneMst hands to Lock_C03_SAIBANOYA.
        PO_Struct.CNTER        = CInt(PI_dr("CNTER"))
    End Sub

    '*******************************************************************************
    '*  処理概要　　：採番管理構造体へのデータセット（子）
    '*******************************************************************************
    Private Sub SetToStructKo(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypSaibanOya)
        ' Appends to PO_Struct.Ko, which must already exist; both readers therefore call
        ' SetToStructOya on the parent before adding any child.
        Dim l_typKo As gtypSaibanKo = Nothing
        l_typKo.Initialize()                                                  '構造体の初期化
        ' Kept as text and later used verbatim as part of the key in Update_C04_SAIBANKO.
        l_typKo.SETL_YMD    = CStr(PI_dr("SETL_YMD")).Trim
        l_typKo.NEN_NO      = CInt(PI_dr("NEN_NO"))
        l_typKo.TUKI_NO_1   = CInt(PI_dr("TUKI_NO_1"))
        l_typKo.TUKI_NO_2   = CInt(PI_dr("TUKI_NO_2"))
        l_typKo.TUKI_NO_3   = CInt(PI_dr("TUKI_NO_3"))
        l_typKo.TUKI_NO_4   = CInt(PI_dr("TUKI_NO_4"))
        l_typKo.TUKI_NO_5   = CInt(PI_dr("TUKI_NO_5"))
        l_typKo.TUKI_NO_6   = CInt(PI_dr("TUKI_NO_6"))
        l_typKo.TUKI_NO_7   = CInt(PI_dr("TUKI_NO_7"))
        l_typKo.TUKI_NO_8   = CInt(PI_dr("TUKI_NO_8"))
        l_typKo.TUKI_NO_9   = CInt(PI_dr("TUKI_NO_9"))
        l_typKo.TUKI_NO_10  = CInt(PI_dr("TUKI_NO_10"))
        l_typKo.TUKI_NO_11  = CInt(PI_dr("TUKI_NO_11"))
        l_typKo.TUKI_NO_12  = CInt(PI_dr("TUKI_NO_12"))
        ' These use the C04_ aliases from MakeSqlRead; a null in any child column throws here,
        ' because only SETL_YMD is checked for DBNull by the callers.
        l_typKo.TRK_YMD     = CStr(PI_dr("C04_TRK_YMD")).Trim
        l_typKo.MNT_YMD     = CStr(PI_dr("C04_MNT_YMD")).Trim
        l_typKo.INPMAN      = CStr(PI_dr("C04_INPMAN")).Trim
        l_typKo.CNTER       = CInt(PI_dr("C04_CNTER"))
        '追加
        PO_Struct.Ko.Add(l_typKo)
    End Sub
    '*******************************************************************************
    '*  処理概要　　：Oyaの構造体のコピー　＊画面上で構造体をコピーしないと
    '*  　 　　　　：搭載されている配列の内容が変更されてしまう。
    '*******************************************************************************
    Public Function CopyOyaStruct(ByRef PI_OyaStruct1 As gtypSaibanOya, _
                                    ByRef PO_OyaStruct2 As gtypSaibanOya, _
                                    ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 when the copy succeeds and -255 with a message when it does not.
        CopyOyaStruct = -255
        Try
            PO_ErrMsg = ""
            '基本項目のデータコピー
            PO_OyaStruct2.Initialize()
            PO_OyaStruct2.KAISYA_CD    = PI_OyaStruct1.KAISYA_CD
            PO_OyaStruct2.DEN_BNR_CD   = PI_OyaStruct1.DEN_BNR_CD
            PO_OyaStruct2.DEN_BNR_NM   = PI_OyaStruct1.DEN_BNR_NM
            PO_OyaStruct2.SAIBANHOU    = PI_OyaStruct1.SAIBANHOU
            PO_OyaStruct2.DATA_NO      = PI_OyaStruct1.DATA_NO
            PO_OyaStruct2.EIQ_NO       = PI_OyaStruct1.EIQ_NO
            PO_OyaStruct2.MIN_NO       = PI_OyaStruct1.MIN_NO
            PO_OyaStruct2.MAX_NO       = PI_OyaStruct1.MAX_NO
            PO_OyaStruct2.SIWAKE_KBN   = PI_OyaStruct1.SIWAKE_KBN
            PO_OyaStruct2.SIYO_KBN     = PI_OyaStruct1.SIYO_KBN
            PO_OyaStruct2.TRK_YMD      = PI_OyaStruct1.TRK_YMD
            PO_OyaStruct2.MNT_YMD      = PI_OyaStruct1.MNT_YMD
            PO_OyaStruct2.INPMAN       = PI_OyaStruct1.INPMAN
            PO_OyaStruct2.CNTER        = PI_OyaStruct1.CNTER
            'Ko・・決算年月日情報
            For i As Integer = 0 To PI_OyaStruct1.Ko.Count - 1
                PO_OyaStruct2.Ko.Add(PI_OyaStruct1.Ko(i))
            Next
            ' Copied last because Initialize above had reset it to Skip.
            PO_OyaStruct2.KousinSiji   = PI_OyaStruct1.KousinSiji
            CopyOyaStruct = 0
        Catch ex As Exception
            Dim l_st As New StackTrace()
            Dim sf As StackFrame = l_st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function
    '*******************************************************************************
    '*  処理概要　　：採番管理構造体のListデータから更新処理
    '*  　 　　　　：指定のある行のみ更新を行う
    '*******************************************************************************
    Public Function WriteFromList(ByRef PI_OyaList As List(Of gtypSaibanOya), _
                                ByVal PI_CanCommit As Boolean, _
                                ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 when everything is written or there is nothing to write, -150 or -100 passed
        ' through from UpdateOneMst, and -255 for any other failure.
        WriteFromList = -255
        Dim l_intRtn As Integer
        Dim l_blnInTrans As Boolean = False
        Try
            PO_ErrMsg = ""
            '-------------------------------------------------------------------
            '引数のチェック
            '-------------------------------------------------------------------
            If PI_OyaList Is Nothing Then               'リストが無い場合
                WriteFromList = 0
                Exit Try
            End If
            If PI_OyaList.Count = 0 Then                WriteFromList = 0 : Exit Try
            '-------------------------------------------------------------------
            'トランザクションの開始
            '-------------------------------------------------------------------
            If PI_CanCommit = True Then
                If m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                Else
                    ' This flag tells the Finally block that a rollback is still owed.
                    l_blnInTrans = True             'トランザクション開始状態にする
                End If
            End If
            '-------------------------------------------------------------------
            'リストへのリピート開始
            '　対象データの更新
            '-------------------------------------------------------------------
            For i As Integer = 0 To PI_OyaList.Count - 1
                ' Only parents marked Upd are sent to UpdateOneMst; Skip entries are passed over
                ' along with all of their children.
                Select Case PI_OyaList(i).KousinSiji
                    Case enmKouSiji.Upd     'データ更新
                        ' False keeps UpdateOneMst from starting its own transaction, so every
                        ' item shares this one; its PO_ErrMsg reaches the caller directly.
                        l_intRtn = UpdateOneMst(PI_OyaList(i), False, PO_ErrMsg)
                        Select Case l_intRtn
                            ' Stops at the first failure. -150 (row deleted) and -100 (counter
                            ' changed) are returned as they are, and any other non-zero code
                            ' leaves -255. Example: if the second of three items returns -100, the
                            ' method returns -100 and, when it owns the transaction, the first
                            ' item's update is rolled back.
                            Case -150, -100
                                WriteFromList = l_intRtn
                                Exit Try
                            Case 0
                            Case Else
                                Exit Try
                        End Select
                End Select
            Next i
            'トランザクションの終了　Commit
            If PI_CanCommit = True Then             'コミットして良い場合
                ' Commit's return value is not checked. Clearing the flag keeps the Finally block
                ' from rolling back a committed transaction.
                m_Com01.Commit()
                l_blnInTrans = False
            End If

            WriteFromList = 0
        Catch oExcept As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Rolls back whenever a transaction begun here was not committed, which covers every
            ' Exit Try and every exception.
            If PI_CanCommit = True Then             'コミットして良い場合
                If l_blnInTrans = True Then
                    m_Com01.RollBack()
                    l_blnInTrans = False
                End If
            End If
        End Try
    End Function
    '*******************************************************************************
    '*  処理概要　　：指定された採番管理マスタを１件更新する
    '*  　 　　　　：伝票分類コードを指定し、Lock->Update C03->Update C04
    '*  　　　　　　：と行う
    '*******************************************************************************
    Public Function UpdateOneMst(ByRef PI_OyaStruct As gtypSaibanOya, _
                                    ByVal PI_CanCommit As Boolean, _
                                    ByRef PO_ErrMsg As String) As Integer
        ' Runs the steps strictly in this order: lock, then parent update, then child updates.
        ' Returns 0, -150 or -100 from the lock, or -255.
        UpdateOneMst = -255
        Dim l_intRtn As Integer
        Dim l_blnInTrans As Boolean = False
        Try
            PO_ErrMsg = ""
            '-------------------------------------------------------------------
            'トランザクションの開始
            '-------------------------------------------------------------------
            If PI_CanCommit = True Then
                If m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                Else
                    l_blnInTrans = True             'トランザクション開始状態にする
                End If
            End If
            '-------------------------------------------------------------------
            'Lock
            '-------------------------------------------------------------------
            l_intRtn = Lock_C03_SAIBANOYA(PI_OyaStruct.KAISYA_CD, PI_OyaStruct.DEN_BNR_CD, PO_ErrMsg, PI_OyaStruct.CNTER)
            Select Case l_intRtn
                ' Passed through so callers can tell a deleted row (-150) from a counter mismatch
                ' (-100); any other failure keeps -255.
                Case -150, -100
                    UpdateOneMst = l_intRtn
                    Exit Try
                Case 0
                Case Else
                    Exit Try
            End Select
            '-------------------------------------------------------------------
            'UpdateC03
            '-------------------------------------------------------------------
            l_intRtn = Update_C03_SAIBANOYA(PI_OyaStruct, PO_ErrMsg)
            If l_intRtn <> 0 Then
                Exit Try
            End If
            '-------------------------------------------------------------------
            'UpdateC04
            '　対象データの更新
            '-------------------------------------------------------------------
            For i As Integer = 0 To PI_OyaStruct.Ko.Count - 1
                Select Case PI_OyaStruct.Ko(i).KousinSiji
                    Case enmKouSiji.Upd     'データ更新
                        l_intRtn = Update_C04_SAIBANKO(PI_OyaStruct.KAISYA_CD, _
                                                            PI_OyaStruct.DEN_BNR_CD, _
                                                            PI_OyaStruct.Ko(i), _
                                                            PO_ErrMsg)
                        If l_intRtn <> 0 Then
                            Exit Try
                        End If
                End Select
            Next i

            'トランザクションの終了　Commit
            If PI_CanCommit = True Then             'コミットして良い場合
                ' Reached only after the lock and every update returned 0.
                m_Com01.Commit()
                l_blnInTrans = False
            End If
            UpdateOneMst = 0
        Catch oExcept As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Undoes the parent and child updates when this method started the transaction and did
            ' not reach the commit.
            If PI_CanCommit = True Then             'コミットして良い場合
                If l_blnInTrans = True Then
                    m_Com01.RollBack()
                    l_blnInTrans = False
                End If
            End If
        End Try
    End Function
    '*******************************************************************************
    '*  処理概要　　：更新にて必要なマスタのロック処理
    '          :1.採番管理のロック
    '*******************************************************************************
    Public Function Lock_C03_SAIBANOYA(ByVal PI_KaisyaCd As String, _
                                ByVal PI_DenBnrCd As String, _
                                ByRef PO_ErrMsg As String, _
                                Optional ByVal PI_OldCnter As Integer = -1 _
                                ) As Integer
        ' Returns 0 when locked, -150 when the row is missing, -100 on a counter mismatch, and
        ' -255 for lock conflicts and other failures.
        Lock_C03_SAIBANOYA = -255
        '-----------------------------------------------------------------------
        '必要な変数定義
        '-----------------------------------------------------------------------
        Dim l_strSQL As String
        Dim l_com01e As Com01Def.Com01Err
        Dim l_dtsCNTERCheckOrLock As DataSet = Nothing
        Try
            PO_ErrMsg = ""
            l_strSQL = ""
            ' UPDLOCK is a SQL Server hint; the update lock it takes on the matched row is held
            ' until the surrounding transaction ends.
            l_strSQL = l_strSQL & "SELECT CNTER FROM C03_SAIBANOYA WITH (UPDLOCK) "
            l_strSQL = l_strSQL & "WHERE "
            ' Unlike the read query, the company code here comes from the argument; both codes
            ' have their quotes doubled.
            l_strSQL = l_strSQL & " DEN_BNR_CD = '" & Replace(PI_DenBnrCd, "'", "''") & "' AND "
            l_strSQL = l_strSQL & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "
            l_dtsCNTERCheckOrLock = New DataSet
            l_com01e = m_Com01.ExecuteAdapter(l_strSQL, l_dtsCNTERCheckOrLock, "")
            Select Case l_com01e
                ' A lock conflict leaves -255 with this message.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" & vbCrLf & _
                                "(採番管理親マスタ　伝票分類コード[" & PI_DenBnrCd & "])"
                ' Inv is treated as the parent row no longer existing.
                Case Com01Def.Com01Err.Inv              '定義が無い場合
                    Lock_C03_SAIBANOYA = -150
                    PO_ErrMsg = "対象の採番管理マスタは他端末もしくは自端末により削除されています。" _
                                    & vbCrLf & _
                                    "(採番管理親マスタ　伝票分類コード[" & PI_DenBnrCd & "])"
                Case Com01Def.Com01Err.Ok               '成功
                    ' -1, the Optional default, skips the comparison and only locks. Example:
                    ' expected 5 against a stored 7 gives -100.
                    If PI_OldCnter <> -1 Then
                        If CInt(l_dtsCNTERCheckOrLock.Tables(0).Rows(0).Item("CNTER")) <> _
                        PI_OldCnter Then       '更新カウンタのチェックを行う場合
                            Lock_C03_SAIBANOYA = -100
                            PO_ErrMsg = "対象の採番管理マスタに対して" & _
                                "他端末もしくは自端末から更新処理が行われています。" & vbCrLf & _
                                    "(採番管理親マスタ　伝票分類コード[" & PI_DenBnrCd & "])"
                            Exit Try
                        End If
                    End If
                    ' Set only after the optional counter check has passed.
                    Lock_C03_SAIBANOYA = 0 '成功終了
                ' Any other status leaves -255 with a generic lock failure message.
                Case Else
                    PO_ErrMsg = "対象の採番管理マスタのロックに失敗しました。" & vbCrLf & _
                            "(採番管理親マスタ　伝票分類コード[" & PI_DenBnrCd & "])"
            End Select
        Catch oExcept As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            '-----------------------------------------------------------------------
            'DataSetオブジェクトの破棄（開放漏れ対策）
            '-----------------------------------------------------------------------
            Try
                If l_dtsCNTERCheckOrLock IsNot Nothing Then
                    l_dtsCNTERCheckOrLock.Dispose()
                    l_dtsCNTERCheckOrLock = Nothing
                End If
            Catch oExcept As Exception
                '特に処置なし
            End Try
        End Try

    End Function

    '*******************************************************************************
    '*  処理概要　　：採番管理マスタ＿親のUpdate
    '*******************************************************************************
    Public Function Update_C03_SAIBANOYA(ByRef PI_OyaStruct As gtypSaibanOya, ByRef PO_ErrMsg As String) As Integer
        ' Writes every editable parent column at once; TRK_YMD and the key codes are never changed
        ' here.
        Update_C03_SAIBANOYA = -255
        Try
            PO_ErrMsg = ""
            '-------------------------------------------------------------------
            'SQL文の生成
            '-------------------------------------------------------------------
            Dim l_intUpdRecCount As Integer
            Dim l_com01e As Com01Def.Com01Err
            Dim l_strSQL As String = ""
            l_strSQL = l_strSQL & "UPDATE C03_SAIBANOYA SET "
            ' Text values have their quotes doubled; the numeric fields are appended as numbers.
            l_strSQL = l_strSQL & " DEN_BNR_NM = '" & Replace(PI_OyaStruct.DEN_BNR_NM, "'", "''") & "', "
            ' Through CStr an enum is written as its numeric value, which is also how
            ' SetToStructOya reads it back.
            l_strSQL = l_strSQL & " SAIBANHOU = " & CStr(PI_OyaStruct.SAIBANHOU) & ", "
            l_strSQL = l_strSQL & " DATA_NO = " & PI_OyaStruct.DATA_NO & ", "
            l_strSQL = l_strSQL & " EIQ_NO = " & PI_OyaStruct.EIQ_NO & ", "
            l_strSQL = l_strSQL & " MIN_NO = " & PI_OyaStruct.MIN_NO & ", "
            l_strSQL = l_strSQL & " MAX_NO = " & PI_OyaStruct.MAX_NO & ", "
            l_strSQL = l_strSQL & " SIWAKE_KBN = " & PI_OyaStruct.SIWAKE_KBN & ", "
            l_strSQL = l_strSQL & " SIYO_KBN = " & CStr(PI_OyaStruct.SIYO_KBN) & ", "
            ' A non-blank MNT_YMD is written as it stands, so a parent passed in as read keeps its
            ' old date unless the caller sets or blanks it; a blank one takes the time returned by
            ' gcnnMain.GetSvrTime.
            If Trim(PI_OyaStruct.MNT_YMD) <> "" Then
                l_strSQL = l_strSQL & " MNT_YMD = '" & Replace(PI_OyaStruct.MNT_YMD, "'", "''") & "', "
            Else
                l_strSQL = l_strSQL & " MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "',"
            End If
            l_strSQL = l_strSQL & " INPMAN = '" & Replace(PI_OyaStruct.INPMAN, "'", "''") & "', "
            ' The increment is what later makes Lock_C03_SAIBANOYA detect that someone else
            ' changed this row.
            l_strSQL = l_strSQL & " CNTER = (CNTER + 1) " 'CNTERを+1する
            l_strSQL = l_strSQL & "WHERE "
            l_strSQL = l_strSQL & " DEN_BNR_CD = '" & Replace(PI_OyaStruct.DEN_BNR_CD, "'", "''") & "' AND "
            l_strSQL = l_strSQL & " KAISYA_CD = '" & Replace(PI_OyaStruct.KAISYA_CD, "'", "''") & "' "

            '-------------------------------------------------------------------
            'SQL文の実行
            '-------------------------------------------------------------------
            l_com01e = m_Com01.RunSql(l_strSQL, l_intUpdRecCount)
            Select Case l_com01e
                ' A lock conflict keeps -255 with its own message.
                Case Com01Def.Com01Err.LockErr
                    '(他端末もしくは自端末で処理中のため、更新処理ができませんでした。)
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                                "(採番管理親マスタ　伝票分類コード[" & PI_OyaStruct.DEN_BNR_CD & "])"
                Case Else
                    If l_com01e <> Com01Def.Com01Err.Ok Then      'SQL文の実行に失敗した場合
                        PO_ErrMsg = "採番管理マスタの更新に失敗しました。" & vbCrLf & _
                                "(採番管理親マスタ　伝票分類コード[" & PI_OyaStruct.DEN_BNR_CD & "])"
                        Exit Try
                    End If
                    ' No matching row, for example because the keys differ from the stored row, is
                    ' treated as a failure with -255.
                    If l_intUpdRecCount = 0 Then
                        PO_ErrMsg = "更新データがありませんでした。" & vbCrLf & _
                                    "(採番管理親マスタ　伝票分類コード[" & PI_OyaStruct.DEN_BNR_CD & "])"
                        Exit Try
                    End If
                    Update_C03_SAIBANOYA = 0
            End Select
        Catch oExcept As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function
    '*******************************************************************************
    '*  処理概要　　：採番管理マスタ＿子のUpdate
    '*******************************************************************************
    Public Function Update_C04_SAIBANKO(ByVal PI_KaisyaCd As String, _
                                            ByVal PI_DenBnrCd As String, _
                                            ByRef PI_KoStruct As gtypSaibanKo, _
                                            ByRef PO_ErrMsg As String) As Integer
        ' Mirrors Update_C03_SAIBANOYA for one child row; returns 0 or -255.
        Update_C04_SAIBANKO = -255
        Try
            PO_ErrMsg = ""
            '-------------------------------------------------------------------
            'SQL文の生成
            '-------------------------------------------------------------------
            Dim l_intUpdRecCount As Integer
            Dim l_com01e As Com01Def.Com01Err
            Dim l_strSQL As String = ""
            l_strSQL = l_strSQL & "UPDATE C04_SAIBANKO SET "
            l_strSQL = l_strSQL & " NEN_NO = " & PI_KoStruct.NEN_NO & ", "
            l_strSQL = l_strSQL & " TUKI_NO_1 = " & PI_KoStruct.TUKI_NO_1 & ", "
            l_strSQL = l_strSQL & " TUKI_NO_2 = " & PI_KoStruct.TUKI_NO_2 & ", "
            l_strSQL = l_strSQL & " TUKI_NO_3 = " & PI_KoStruct.TUKI_NO_3 & ", "
            l_strSQL = l_strSQL & " TUKI_NO_4 = " & PI_KoStruct.TUKI_NO_4 & ", "
            l_strSQL = l_strSQL & " TUKI_NO_5 = " & PI_KoStruct.TUKI_NO_5 & ", "
            l_strSQL = l_strSQL & " TUKI_NO_6 = " & PI_KoStruct.TUKI_NO_6 & ", "
            l_strSQL = l_strSQL & " TUKI_NO_7 = " & PI_KoStruct.TUKI_NO_7 & ", "
            l_strSQL = l_strSQL & " TUKI_NO_8 = " & PI_KoStruct.TUKI_NO_8 & ", "
            l_strSQL = l_strSQL & " TUKI_NO_9 = " & PI_KoStruct.TUKI_NO_9 & ", "
            l_strSQL = l_strSQL & " TUKI_NO_10 = " & PI_KoStruct.TUKI_NO_10 & ", "
            l_strSQL = l_strSQL & " TUKI_NO_11 = " & PI_KoStruct.TUKI_NO_11 & ", "
            l_strSQL = l_strSQL & " TUKI_NO_12 = " & PI_KoStruct.TUKI_NO_12 & ", "
            ' Same date rule as the parent: a non-blank value is written back as it stands, and a
            ' blank one takes the server time.
            If Trim(PI_KoStruct.MNT_YMD) <> "" Then
                l_strSQL = l_strSQL & " MNT_YMD = '" & Replace(PI_KoStruct.MNT_YMD, "'", "''") & "', "
            Else
                l_strSQL = l_strSQL & " MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "',"
            End If
            l_strSQL = l_strSQL & " INPMAN = '" & Replace(PI_KoStruct.INPMAN, "'", "''") & "', "
            ' Raises the child's counter; the shown code never compares it.
            l_strSQL = l_strSQL & " CNTER = (CNTER + 1) " 'CNTERを+1する
            l_strSQL = l_strSQL & "WHERE "
            l_strSQL = l_strSQL & " DEN_BNR_CD = '" & Replace(PI_DenBnrCd, "'", "''") & "' AND "
            ' The settlement date string read from the database completes the three-part key; a
            ' changed SETL_YMD matches no row.
            l_strSQL = l_strSQL & " SETL_YMD = '" & Replace(PI_KoStruct.SETL_YMD, "'", "''") & "' AND "
            l_strSQL = l_strSQL & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            '-------------------------------------------------------------------
            'SQL文の実行
            '-------------------------------------------------------------------
            l_com01e = m_Com01.RunSql(l_strSQL, l_intUpdRecCount)
            ' LockErr keeps -255 with a message naming the class code and settlement date.
            Select Case l_com01e
                Case Com01Def.Com01Err.LockErr
                    '(他端末もしくは自端末で処理中のため、更新処理ができませんでした。)
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                                "(採番管理子マスタ　伝票分類コード[" & PI_DenBnrCd & "]　" & _
                                "決算年月日[" & PI_KoStruct.SETL_YMD & "])"
                Case Else
                    If l_com01e <> Com01Def.Com01Err.Ok Then      'SQL文の実行に失敗した場合
                        PO_ErrMsg = "採番管理子マスタの更新に失敗しました。" & vbCrLf & _
                                "(採番管理子マスタ　伝票分類コード[" & PI_DenBnrCd & "]　" & _
                                "決算年月日[" & PI_KoStruct.SETL_YMD & "])"
                        Exit Try
                    End If
                    ' Zero affected rows is a failure, so a missing child stops UpdateOneMst and
                    ' leads to a rollback when it owns the transaction.
                    If l_intUpdRecCount = 0 Then
                        PO_ErrMsg = "更新データがありませんでした。" & vbCrLf & _
                                    "(採番管理子マスタ　伝票分類コード[" & PI_DenBnrCd & "]　" & _
                                    "決算年月日[" & PI_KoStruct.SETL_YMD & "])"
                        Exit Try
                    End If
                    Update_C04_SAIBANKO = 0
            End Select
        Catch oExcept As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function
End Class
