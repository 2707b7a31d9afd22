' Reads a tab- or comma-separated text file of customer records and writes each chosen line to the
' customer master, either as a new row or as an update of a stored one. SetListTokskItem fills the
' screen list of importable items, and each list item carries a MyId value as its tag. The IDs
' picked from that list arrive in m_arrID, where position i names the item held in file column i.
' Import_Toksk loads the lookup lists through GetMasterList_NeedAlways and GetOtherMaster, then
' runs CheckDataLine and Kousin for each line. CheckDataLine sets m_existMyRec for the line, and
' Kousin reads it to choose between insert and update, so the two must run as a pair.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread

''' <summary>
''' Import state lives in module-level fields that Import_Toksk and its helpers reset for each run.
''' Each line then passes CheckDataLine, FncErrCheck and Kousin inside one transaction.
''' </summary>
Module MDL_F01_Toksk
    ''' <summary>
    ''' Every helper here returns 0 for success and a negative code otherwise. Callers compare each
    ''' result with this constant, and the error-list count from FncErrCheck is compared with it
    ''' too.
    ''' </summary>
    Private Const gcNORMAL As Integer = 0      '正常終了

    '2021/11/09 Ⅰコース対応 add ----------------------------------------- START
    Private m_existMyRec As Boolean '得意先レコード存在フラグ
    '2021/11/09 Ⅰコース対応 add ----------------------------------------- END

    Private m_existIdRm As Boolean          '略名がインポート項目に指定されているか
    ''' <summary>
    ''' Both flags are cleared and then set from m_arrID in GetOtherMaster. CheckDataLine reads them
    ''' in the name-1 case to decide whether name 1 may be copied into the short name and the Yayoi
    ''' sub-account.
    ''' </summary>
    Private m_existIdYayoiHjo As Boolean    '弥生補助がインポート項目に指定されているか

    '------------------------------------------------------------------
    'マスタテーブルアクセスクラス
    '------------------------------------------------------------------
    Private m_clsToksk As CLS_M32_Toksk = Nothing
    ''' <summary>
    ''' GetOtherMaster creates this only when the office code is among the imported items, because
    ''' only that column looks codes up in it.
    ''' </summary>
    Private m_clsJigyou As OfficeRepository = Nothing
    ''' <summary>
    ''' Built in GetMasterList_NeedAlways. CheckDataLine's auto-debit loop uses it again to fetch
    ''' the rows of a single collection code, so it must exist before the first line is checked.
    ''' </summary>
    Private m_clsKaisyu As CLS_M23_Kaisyu = Nothing
    ''' <summary>
    ''' Created only when the trade account column is imported.
    ''' </summary>
    Private m_clsKoza As CLS_M24_Koza = Nothing
    ''' <summary>
    ''' Created only when the district column is imported.
    ''' </summary>
    Private m_clsTiku As CLS_M27_Tiku = Nothing
    ''' <summary>
    ''' Built in GetMasterList_NeedAlways on every run, because the sales staff column is checked
    ''' against its list.
    ''' </summary>
    Private m_clsTanto As CLS_M29_Tanto = Nothing
    ''' <summary>
    ''' One instance loads all five customer classification lists.
    ''' </summary>
    Private m_clsTokskBnr As CLS_M31_TokskBnr = Nothing
    ''' <summary>
    ''' Created only when the offset supplier column is imported.
    ''' </summary>
    Private m_clsSirsk As CLS_M42_Sirsk = Nothing
    ''' <summary>
    ''' This can be created twice in one run: once by GetMasterList_NeedAlways and again by
    ''' GetOtherMaster when the currency column is imported.
    ''' </summary>
    Private m_clsTuka As CLS_M65_Tuka = Nothing

    '---------------------------------------------------
    '各マスタのデータ取得List
    '---------------------------------------------------
    Private m_lstJigyou As New List(Of OfficeRepository.OfficeRecord)
    ''' <summary>
    ''' Every collection code column is searched here by trimmed KAISYU_CD. The rows of this list
    ''' also supply m_defaultKaisyuCd.
    ''' </summary>
    Private m_lstKaisyu As New List(Of CLS_M23_Kaisyu.gtypKaisyu)
    Private m_lstKoza As New List(Of CLS_M24_Koza.gtypKoza)
    ''' <summary>
    ''' Filled only when the district column is imported. CheckDataLine reads it only in that
    ''' column's case, so it is never searched while empty for lack of loading.
    ''' </summary>
    Private m_lstTiku As New List(Of MstDef.gtypBnr)
    Private m_lstTanto As New List(Of CLS_M29_Tanto.gtypTanto)
    ''' <summary>
    ''' Lists 1 to 5 line up with TOKSK_BNR_CD1 to CD5 and with the strings "1" to "5" passed to
    ''' GetTokskBnr. Each column searches only its own list.
    ''' </summary>
    Private m_lstTokskBnr1 As New List(Of MstDef.gtypBnr)
    Private m_lstTokskBnr2 As New List(Of MstDef.gtypBnr)
    Private m_lstTokskBnr3 As New List(Of MstDef.gtypBnr)
    Private m_lstTokskBnr4 As New List(Of MstDef.gtypBnr)
    Private m_lstTokskBnr5 As New List(Of MstDef.gtypBnr)
    ''' <summary>
    ''' Searched only for the offset supplier column, which is the only case that makes
    ''' GetOtherMaster load it.
    ''' </summary>
    Private m_lstSirsk As New List(Of CLS_M42_Sirsk.gtypSirsk)
    ''' <summary>
    ''' Always loaded, because the currency list is read in GetMasterList_NeedAlways whether or not
    ''' the currency column is imported.
    ''' </summary>
    Private m_lstTuka As New List(Of CLS_M65_Tuka.gtypTuka)

    ''' <summary>
    ''' This is set in GetMasterList_NeedAlways and copied into the five collection slots of every
    ''' new line.
    ''' </summary>
    Private m_defaultKaisyuCd As String = ""


    '-----------------------------------------------------------------------
    '機能      :得意先インポート
    '
    '返り値    :0=正常終了、0以外=異常終了
    '
    '機能説明  :
    '
    '引数      :PI_FilePath     ：  (INPUT)ファイルパス
    '          :PI_IdLineNo     ：  (INPUT)取込開始行
    '          :PO_ErrMsg  　   :  (OUTPUT)エラーメッセージ
    '-----------------------------------------------------------------------
    Public Function Import_Toksk(PI_FilePath As String, PI_IdLineNo As Integer, ByRef PO_ErrMsg As String) As Integer

        Const FNC_NAME As String = "Import_Toksk"                       'ファンクション名

        ' intRtn holds each callee's result. intFuncRtn starts at -255 and becomes 0 only after
        ' the commit, and that value is what the Finally block tests.
        Dim intRtn As Integer
        Dim intFuncRtn As Integer = -255
        ' Records whether BeginTrans succeeded, so the Finally block rolls back only a transaction
        ' that was actually opened.
        Dim blnTrnStart As Boolean = False

        Try

            ' The counters are reset first, so an import that fails early reports zero added and
            ' zero updated.
            PO_ErrMsg = ""
            m_insCnt = 0        '(AL表示用) 追加件数
            m_updCnt = 0        '(AL表示用) 更新件数

            ' An empty path stops before the file is touched. The function then returns -255 with
            ' this message, and no transaction has been opened.
            If PI_FilePath = "" Then
                PO_ErrMsg = "得意先マスタインポートのファイルパスが指定されていません"
                GoTo PROC_EXIT
            End If

            ' The bar is first sized for the single file-read step. GetMasterList_NeedAlways
            ' resizes it to 5, and it is resized again to the file's line count before the loop.
            m_frmSyori.SetBarValue(1, 0, 0)
            '---------------------------------------------------
            '■インポートファイルをデータラインの文字列配列の取得
            '---------------------------------------------------
            Dim strLine() As String
            ' Code page 932 is Shift_JIS and 65001 is UTF-8. CheckDataLine measures full-width
            ' characters with Shift_JIS whichever file encoding is chosen here.
            If m_txtCharactorCode = 0 Then
                ' ReadAllLines loads the whole file into memory and drops the line breaks, whether
                ' they are CR, LF or CRLF. strLine(i) is therefore file line i + 1.
                strLine = System.IO.File.ReadAllLines(PI_FilePath, System.Text.Encoding.GetEncoding(932))
            Else
                ' When a UTF-8 byte-order mark is present, ReadAllLines detects it and does not
                ' return it as part of the first line's text.
                strLine = System.IO.File.ReadAllLines(PI_FilePath, System.Text.Encoding.GetEncoding(65001))
            End If
            m_frmSyori.CountUp(0)
            ' DoEvents lets a click on the cancel button reach the form before CancelClicked is
            ' read. Cancel is checked again after every written line.
            System.Windows.Forms.Application.DoEvents()
            ' A cancel here returns -255 before any master list is loaded or any transaction is
            ' begun, so nothing has to be undone.
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo PROC_EXIT
            End If

            '----------------------------------------------------------
            'マスタクラス初期化、各マスタのデータ取得
            'リストに取得できないエラーがあった場合 登録処理中止
            '----------------------------------------------------------
            intRtn = GetMasterList_NeedAlways(PO_ErrMsg)
            ' GetMasterList_NeedAlways writes its own message into PO_ErrMsg, so the message
            ' reaches the caller unchanged, with no line number added.
            If intRtn <> gcNORMAL Then
                GoTo PROC_EXIT
            End If

            '他のマスタをデータ取得
            intRtn = GetOtherMaster(PO_ErrMsg)
            ' GetOtherMaster also resets m_existIdRm and m_existIdYayoiHjo, which CheckDataLine
            ' reads. It therefore has to finish before the line loop starts.
            If intRtn <> gcNORMAL Then
                GoTo PROC_EXIT
            End If

            ' The progress range covers every file line, including lines before PI_IdLineNo that
            ' are never read.
            m_frmSyori.SetBarValue(strLine.Length, 0, 0)
            ' The transaction opens only after all master lists are read, so a failure or cancel
            ' while loading them leaves nothing to roll back.
            If gcnnMain.BeginTrans <> gcNORMAL Then
                ' BeginTrans reports failure through its return value. blnTrnStart stays False, so
                ' the Finally block makes no rollback call for a transaction that never started.
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo PROC_EXIT 'トランザクション失敗
            Else
                blnTrnStart = True
            End If

            '---------------------------------------------------
            '■インポートファイル内の各データラインについてループ処理
            '---------------------------------------------------
            '   ループの開始行は呼び出し元の画面にて指定された行開始位置によって変化
            For i As Integer = PI_IdLineNo To strLine.Length - 1

                ' A fresh record for every line, so nothing from the previous line carries over.
                Dim ClsToksk As New CLS_M32_Toksk.gtypToksk

                '---------------------------------------------------
                '①データラインの文字列を構造体に設定
                '---------------------------------------------------
                intRtn = CheckDataLine(i + 1, strLine(i), ClsToksk, PO_ErrMsg)
                If intRtn < gcNORMAL Then
                    ' -100 comes only from the duplicate prompts below when the user answers No.
                    ' Their message is cleared, so no line prefix is added and the caller gets an
                    ' empty message, but the import still stops and every earlier line is rolled
                    ' back.
                    If intRtn <> -100 Then
                        ' The one-based line number goes in front of the callee's message. For
                        ' example, a failure at i = 4 is reported under "5行目".
                        PO_ErrMsg = (i + 1).ToString & "行目" & vbCrLf & PO_ErrMsg
                    End If
                    GoTo PROC_EXIT
                End If

                '---------------------------------------------------
                '②登録前エラーチェック
                '---------------------------------------------------
                Dim lstError As List(Of MstDef.gtypMstErrCheck)
                ' The pre-insert check sees the finished record, including values taken from the
                ' stored customer.
                lstError = m_clsToksk.FncErrCheck(ClsToksk, PO_ErrMsg)

                ' Any returned entry rejects the line, and every message from the list is shown.
                If lstError.Count <> gcNORMAL Then
                    ' The message FncErrCheck placed in PO_ErrMsg is replaced here by a header
                    ' line, followed by one bullet line per returned entry.
                    PO_ErrMsg = (i + 1).ToString & "行目" & vbCrLf & "登録前チェックでエラー"
                    For sub1 As Integer = 0 To lstError.Count - 1
                        PO_ErrMsg &= vbCrLf & "・" & lstError(sub1).ErrMsg
                    Next
                    GoTo PROC_EXIT
                End If

                '---------------------------------------------------
                '③データ登録
                '---------------------------------------------------
                intRtn = Kousin(ClsToksk, PO_ErrMsg)
                If intRtn <> gcNORMAL Then
                    ' Kousin's own message is kept and prefixed with the line number, in the same
                    ' way as a CheckDataLine failure.
                    PO_ErrMsg = (i + 1).ToString & "行目" & vbCrLf &
                                PO_ErrMsg
                    GoTo PROC_EXIT
                End If

                m_frmSyori.CountUp(3)
                System.Windows.Forms.Application.DoEvents()
                ' The line just written is already inside the open transaction. Leaving through
                ' PROC_EXIT here never reaches the commit, so that line is undone together with
                ' the earlier ones.
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo PROC_EXIT
                End If

            Next

            '---------------------------------------------------
            '■終了処理
            '---------------------------------------------------
            'コミット 
            gcnnMain.Commit()
            ' If Commit throws, this line and the next never run. The Finally block then still
            ' sees an open transaction with intFuncRtn at -255 and rolls it back.
            blnTrnStart = False
            ' Success is recorded only here, after every line has been written and the commit has
            ' returned.
            intFuncRtn = gcNORMAL
            'トランザクション終了
PROC_EXIT:
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this function
            ' whichever callee threw.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' The exception text replaces any message set earlier in this method, and the method
            ' still returns -255.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally

            ' Any exit that did not reach the commit rolls back every line written so far. That
            ' includes a rejected line, a cancel or an exception, so the import is all or nothing.
            If intFuncRtn <> gcNORMAL Then
                If blnTrnStart = True Then
                    gcnnMain.RollBack()
                    blnTrnStart = False
                End If
            End If

        End Try

        ' Returns 0 on success and -255 on every failure path. That includes a declined duplicate
        ' prompt, whose -100 is not passed on to the caller.
        Return intFuncRtn

    End Function

    '-----------------------------------------------------------------------
    '機能      :マスタクラス初期化、マスタの値をインポート処理中は常に必要なマスタを取得
    '
    '返り値    :0=正常終了、0以外=異常終了
    '
    '機能説明  :
    '
    '引数      :PO_ErrMsg  　   :  (OUTPUT)エラーメッセージ
    '-----------------------------------------------------------------------
    Private Function GetMasterList_NeedAlways(ByRef PO_ErrMsg As String) As Integer

        Const FNC_NAME As String = "GetMasterList_NeedAlways"       'ファンクション名

        Dim intRtn As Integer
        ' Stays -255 unless every list loads and the default collection code is chosen.
        Dim intFuncRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            ' A bar maximum of 5 matches the five CountUp(1) calls below.
            m_frmSyori.SetBarValue(5, 0, 0)
            '---------------------------------------------------
            'マスタクラス初期化、各マスタのデータ取得
            'リストに取得できないエラーがあった場合 登録処理中止
            '---------------------------------------------------
            m_clsToksk = New CLS_M32_Toksk(gcnnMain)

            ' The customer class built just above is the one CheckDataLine uses to lock, read and
            ' check duplicates, and the one Kousin uses to write. It has to exist before the first
            ' line.
            m_frmSyori.CountUp(1)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo PROC_EXIT
            End If

            m_clsKaisyu = New CLS_M23_Kaisyu(gcnnMain)
            ' Here the third argument is blank. CheckDataLine's auto-debit check calls the same
            ' method with a single collection code in that position, to fetch only that code's
            ' rows.
            intRtn = m_clsKaisyu.GetKaisyu(m_lstKaisyu, PO_ErrMsg, "", 0D)
            ' A negative result is an error whose message GetKaisyu has already set.
            If intRtn < gcNORMAL Then
                GoTo PROC_EXIT
            ElseIf intRtn = 15 Then
                ' A result of 15 is treated as an empty collection master. Stopping here also
                ' keeps m_lstKaisyu(0) further down from being read on an empty list.
                PO_ErrMsg = "回収方法が１つも登録されていないので得意先登録はできません"
                GoTo PROC_EXIT
            End If

            m_frmSyori.CountUp(1)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo PROC_EXIT
            End If

            m_clsTanto = New CLS_M29_Tanto(gcnnMain)
            ' Every staff code in the sales staff column must be found in this list, and
            ' CheckDataLine does not load it again.
            intRtn = m_clsTanto.GetTanto(m_lstTanto, PO_ErrMsg)
            If intRtn < gcNORMAL Then
                GoTo PROC_EXIT
            ElseIf intRtn = 15 Then
                ' An empty staff master stops the import in the same way as an empty collection
                ' master.
                PO_ErrMsg = "担当者が１つも登録されていないので得意先登録はできません"
                GoTo PROC_EXIT
            End If

            m_frmSyori.CountUp(1)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo PROC_EXIT
            End If


            m_clsTokskBnr = New CLS_M31_TokskBnr(gcnnMain)

            ' All five classification lists load whether or not their columns are imported. The
            ' strings "1" to "5" select list number i, matching TOKSK_BNR_CD1 to CD5.
            For i As Integer = 1 To 5
                Select Case i
                    Case 1 : intRtn = m_clsTokskBnr.GetTokskBnr("1", m_lstTokskBnr1, PO_ErrMsg)
                    Case 2 : intRtn = m_clsTokskBnr.GetTokskBnr("2", m_lstTokskBnr2, PO_ErrMsg)
                    Case 3 : intRtn = m_clsTokskBnr.GetTokskBnr("3", m_lstTokskBnr3, PO_ErrMsg)
                    Case 4 : intRtn = m_clsTokskBnr.GetTokskBnr("4", m_lstTokskBnr4, PO_ErrMsg)
                    Case 5 : intRtn = m_clsTokskBnr.GetTokskBnr("5", m_lstTokskBnr5, PO_ErrMsg)
                End Select
                ' A failure on any classification list ends the loop at that list, so later lists
                ' are not read. No result of 15 is tested here, so an empty classification list
                ' does not stop the import, although any non-blank code in its column then fails
                ' the lookup.
                If intRtn < gcNORMAL Then
                    GoTo PROC_EXIT
                End If
            Next

            ' This is the fourth of the five progress steps, taken only after all five
            ' classification lists have loaded.
            m_frmSyori.CountUp(1)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo PROC_EXIT
            End If


            ' The currency list always loads here. GetOtherMaster builds a new instance and reads
            ' it again when TUKA_CD is imported.
            m_clsTuka = New CLS_M65_Tuka(gcnnMain)
            ' Only a negative result is tested, so an empty currency list does not stop the
            ' import. A non-blank currency column then finds no match.
            intRtn = m_clsTuka.GetTuka(m_lstTuka, PO_ErrMsg)
            If intRtn < gcNORMAL Then
                GoTo PROC_EXIT
            End If

            m_frmSyori.CountUp(1)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo PROC_EXIT
            End If


            '各区分の省略値(マスタ先頭レコードの値)設定　回収方法は０を持つので注意
            Dim blnFind As Boolean = False
            ' The default collection code is blank when the master has a row whose trimmed code is
            ' blank; otherwise it is the first row's code, so the order of m_lstKaisyu decides the
            ' fallback. For example, codes {"", "1"} give "", while codes {"1", "2"} give "1".
            m_defaultKaisyuCd = ""

            For i As Integer = 0 To m_lstKaisyu.Count - 1
                If m_lstKaisyu(i).KAISYU_CD.Trim = m_defaultKaisyuCd Then '画面側の空欄選択を許止したため常に回収方法の0を参照する
                    blnFind = True
                    Exit For
                End If
            Next
            If blnFind = False Then
                ' The code is trimmed, so a stored "01 " becomes "01". This matches the trimmed
                ' comparison every collection code column uses.
                m_defaultKaisyuCd = m_lstKaisyu(0).KAISYU_CD.Trim
            End If


            ' Reached only after all five lists have loaded, every cancel check has passed and
            ' m_defaultKaisyuCd has been chosen.
            intFuncRtn = gcNORMAL

PROC_EXIT:
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return intFuncRtn

    End Function

    '-----------------------------------------------------------------------
    '機能      :マスタクラス初期化、各マスタの値をインポート処理中取得（得意先のデータ取得クラスとは別途取得）
    '
    '返り値    :0=正常終了、0以外=異常終了
    '
    '機能説明  :
    '
    '引数      :PO_ErrMsg  　   :  (OUTPUT)エラーメッセージ
    '-----------------------------------------------------------------------
    Private Function GetOtherMaster(ByRef PO_ErrMsg As String) As Integer

        Const FNC_NAME As String = "GetOtherMaster"                 'ファンクション名

        Dim intRtn As Integer
        Dim intFuncRtn As Integer = -255

        Try

            ' Both flags are cleared before the scan, so the item choices of an earlier run do not
            ' carry into this one.
            PO_ErrMsg = ""
            m_existIdRm = False
            m_existIdYayoiHjo = False
            ' m_arrID holds the item IDs chosen on the screen, in column order. Only the IDs it
            ' contains decide which optional masters are read below.
            For i As Integer = 0 To m_arrID.Count - 1
                ' 5 and 6 are the values of MyId.TOKSK_RM and MyId.YAYOI_HJO; renumbering the enum
                ' means changing these two literals too.
                If m_arrID(i) = 5 Then m_existIdRm = True
                If m_arrID(i) = 6 Then m_existIdYayoiHjo = True


                ' These masters are read only when their column is imported, because only those
                ' columns look codes up in them.
                Select Case m_arrID(i)
                    Case MyId.TIKU_CD
                        ' A repeated district ID in m_arrID builds the class and loads the list
                        ' again.
                        m_clsTiku = New CLS_M27_Tiku(gcnnMain)
                        intRtn = m_clsTiku.GetTiku(m_lstTiku, PO_ErrMsg)
                        If intRtn < gcNORMAL Then
                            GoTo PROC_EXIT
                        End If

                    Case MyId.JIGYOU_CD
                        ' The office list is needed only for the office column. Without that
                        ' column, JIGYOU_CD keeps gstrInpJigyou and is never looked up.
                        m_clsJigyou = New OfficeRepository(gcnnMain)
                        intRtn = m_clsJigyou.GetJigyou(m_lstJigyou, PO_ErrMsg)
                        If intRtn < gcNORMAL Then
                            GoTo PROC_EXIT
                        End If

                    Case MyId.KOZA_CD
                        ' The trade account list is loaded only for the account column. The
                        ' auto-debit check does not search it; it only tests that KOZA_CD is not
                        ' blank.
                        m_clsKoza = New CLS_M24_Koza(gcnnMain)
                        intRtn = m_clsKoza.GetKoza(m_lstKoza, PO_ErrMsg)
                        If intRtn < gcNORMAL Then
                            GoTo PROC_EXIT
                        End If

                    Case MyId.SOUSAI_SIRSK_CD
                        ' The supplier list is loaded only for the offset supplier column, which
                        ' is the only place it is searched.
                        m_clsSirsk = New CLS_M42_Sirsk(gcnnMain)
                        intRtn = m_clsSirsk.GetSirsk(m_lstSirsk, PO_ErrMsg)
                        If intRtn < gcNORMAL Then
                            GoTo PROC_EXIT
                        End If

                    Case MyId.TUKA_CD
                        ' This replaces the instance made in GetMasterList_NeedAlways, and the
                        ' same list field is passed to GetTuka again.
                        m_clsTuka = New CLS_M65_Tuka(gcnnMain)
                        intRtn = m_clsTuka.GetTuka(m_lstTuka, PO_ErrMsg)
                        If intRtn < gcNORMAL Then
                            GoTo PROC_EXIT
                        End If

                End Select
            Next

            ' Reached only when every selected optional master has loaded without a negative
            ' result.
            intFuncRtn = gcNORMAL
PROC_EXIT:
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return intFuncRtn

    End Function


    '-----------------------------------------------------------------------
    '機能      :データラインの文字列を構造体に設定
    '
    '返り値    :0=正常終了、0以外=異常終了
    '
    '機能説明  :
    '
    '引数      :PI_LineNo       :  (INPUT)ラインNo
    '          :PI_Line         :  (INPUT)ファイル内の１レコードの文字列データ
    '          :PO_Struct       :  (OUTPUT)得意先構造体
    '          :PO_ErrMsg  　   :  (OUTPUT)エラーメッセージ
    '-----------------------------------------------------------------------
    Private Function CheckDataLine( _
                    ByVal PI_LineNo As Integer, _
                    ByVal PI_Line As String, _
                    ByRef PO_Struct As CLS_M32_Toksk.gtypToksk, _
                    ByRef PO_ErrMsg As String _
                    ) As Integer

        Const FNC_NAME As String = "CheckDataLine"                 'ファンクション名

        ' Stays -255 unless the end of the checks is reached (0) or a duplicate prompt is declined
        ' (-100). Import_Toksk treats the two failure codes differently when it builds the
        ' message.
        Dim intFuncRtn As Integer = -255

        Dim intRtn As Integer

        ' Holds the column label for messages. The auto-debit loop near the end reuses it to hold
        ' a field name.
        Dim strItemName As String

        'エンコードを取得する
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
        ' Receives the split columns. Only the first m_arrID.Count entries are read.
        Dim arrDatLine() As String

        Try
            PO_ErrMsg = ""
            '-------------------------------------------------
            '■取込データのマスタへの初期値(省略値)設定
            '-------------------------------------------------
            PO_Struct.Initialize(True)

            '名称がNullの場合 制約で登録エラーになる
            PO_Struct.NM1 = "(名称なし)"
            ' The placeholder in RM is what later lets the name-1 column replace it with a copy of
            ' the name when no short-name column is imported.
            PO_Struct.RM = "(名称なし)"
            '【会計05修正】
            '画面初期値で回収方法をSet-----------Start
            '　未選択を許止したため常に回収方法の0(初期値)を参照する
            PO_Struct.KAISYU_CD1 = m_defaultKaisyuCd  '未選択を許止したため常に回収方法の0(初期値)を参照する
            PO_Struct.KAISYU_CD2 = m_defaultKaisyuCd  '未選択を許止したため常に回収方法の0(初期値)を参照する
            PO_Struct.KAISYU_CD3 = m_defaultKaisyuCd  '未選択を許止したため常に回収方法の0(初期値)を参照する
            PO_Struct.CHUKET_KAISYU_CD = m_defaultKaisyuCd '未選択を許止したため常に回収方法の0(初期値)を参照する
            PO_Struct.HONKET_KAISYU_CD = m_defaultKaisyuCd '未選択を許止したため常に回収方法の0(初期値)を参照する

            '画面初期値で回収方法をSet-------End
            PO_Struct.JIGYOU_CD = gstrInpJigyou
            ' JIGYOU_CD and EIG_TNT_CD start from the global values gstrInpJigyou and gstrInpMan.
            ' A file without those columns still fills them, and the matching columns replace them
            ' when present.
            PO_Struct.EIG_TNT_CD = gstrInpMan
            ' JPY stays unless a non-blank currency column replaces it. A blank currency column
            ' keeps this default.
            PO_Struct.TUKA_CD = "JPY"

            '-------------------------------------------------
            '■データ行の項目数が不足などした場合のエラーチェック
            '-------------------------------------------------
            arrDatLine = Nothing

            ' m_txtSeparator = 0 selects tab; any other value selects comma.
            If m_txtSeparator = 0 Then
                ' String.Split does not honour quotes, so a separator inside a quoted value still
                ' splits it and shifts every later column by one.
                arrDatLine = PI_Line.Split(CChar(vbTab))
            Else
                ' A line with no separator in it gives a one-element array holding the whole line.
                arrDatLine = PI_Line.Split(CChar(","))
            End If

            ' Columns map by position, so column i holds the item m_arrID(i). Extra trailing
            ' columns are ignored, and a line with fewer columns than items is rejected.
            If arrDatLine.Length < m_arrID.Count Then
                ' Example: with three items chosen, the line "A,B" splits into two parts, fewer
                ' than three, so it is rejected. An empty line splits into one empty field, so
                ' with a single item it passes this test and fails later on its blank value.
                PO_ErrMsg = "ファイルの項目数が足りません"
                GoTo PROC_EXIT
            End If

            '-------------------------------------------------
            '■取込データのマスタへの設定
            '-------------------------------------------------
            '得意先をループし各項目IDの処理を実行---------------------START
            For i As Integer = 0 To m_arrID.Count - 1

                ' The value is trimmed before the quotes are removed, so spaces inside the quotes
                ' stay. For example, " A " in quotes gives a value with its spaces kept.
                arrDatLine(i) = arrDatLine(i).Trim

                ' strVal is the working copy that each case checks, cuts and stores.
                Dim strVal As String = arrDatLine(i).Trim

                '値がブランクでない場合ダブルクォーテーションが入っていたら除去する
                If strVal <> "" Then
                    ' One leading and one trailing double quote are removed independently. A value
                    ' wrapped in quotes loses both, and a value with only an opening quote loses
                    ' just that one; quotes inside the value stay.
                    If strVal.Substring(0, 1) = """" Then
                        ' Example: a value wrapped in quotes, such as "ABC" with its quotes,
                        ' becomes ABC. A value that is a single quote becomes empty after this
                        ' step.
                        strVal = strVal.Substring(1)
                    End If

                    ' The empty test matters for a value that was a single quote. Without it,
                    ' Substring(-1, 1) would throw and end the import through the exception path.
                    If strVal <> "" AndAlso strVal.Substring(strVal.Length - 1, 1) = """" Then
                        strVal = strVal.Substring(0, strVal.Length - 1)
                    End If
                End If

                '項目ID毎項目チェック
                Select Case m_arrID(i)
                    '----------------------------------------------------
                    '■得意先CD
                    '----------------------------------------------------
                    Case MyId.TOKSK_CD
                        strItemName = "得意先コード (" & (i + 1).ToString & "列目) "
                        ' A blank code is rejected because the code keys both the lock and the
                        ' insert of this line.
                        If strVal = "" Then
                            PO_ErrMsg = strItemName & "が指定されていません"
                            GoTo PROC_EXIT
                        End If

                        '-----------------------------------------------------
                        '２バイト文字チェック
                        '-----------------------------------------------------
                        If enc.GetByteCount(strVal) <> strVal.Length Then
                            ' Under Shift_JIS a half-width character takes one byte and a
                            ' full-width character takes two, so the byte count equals the length
                            ' only when every character is single-byte. For example, "AB" gives 2
                            ' bytes for 2 characters, while a full-width "Ａ" gives 2 bytes for 1
                            ' character. Half-width katakana count as one byte and pass.
                            PO_ErrMsg = strItemName & "に全角文字が入っています     値 = " & strVal
                            GoTo PROC_EXIT
                        End If

                        ' The single quote is checked on its own, ahead of the symbol list, so its
                        ' message names it directly.
                        If strVal.IndexOf("'") >= 0 Then
                            PO_ErrMsg = strItemName & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています     値 = " & strVal
                            GoTo PROC_EXIT
                        End If

                        '使用禁止記号チェック
                        '*  /  !  #  &  ?  @  ()  <>  [] 「」{}  【】|  ~  `  ^  _  =  :  ;
                        If strVal.IndexOf("*") >= 0 Or
                            strVal.IndexOf("/") >= 0 Or
                            strVal.IndexOf("!") >= 0 Or
                            strVal.IndexOf("#") >= 0 Or
                            strVal.IndexOf("&") >= 0 Or
                            strVal.IndexOf("?") >= 0 Or
                            strVal.IndexOf("@") >= 0 Or
                            strVal.IndexOf("(") >= 0 Or
                            strVal.IndexOf(")") >= 0 Or
                            strVal.IndexOf("<") >= 0 Or
                            strVal.IndexOf(">") >= 0 Or
                            strVal.IndexOf("[") >= 0 Or
                            strVal.IndexOf("]") >= 0 Or
                            strVal.IndexOf("「") >= 0 Or
                            strVal.IndexOf("」") >= 0 Or
                            strVal.IndexOf("{") >= 0 Or
                            strVal.IndexOf("}") >= 0 Or
                            strVal.IndexOf("【") >= 0 Or
                            strVal.IndexOf("】") >= 0 Or
                            strVal.IndexOf("|") >= 0 Or
                            strVal.IndexOf("~") >= 0 Or
                            strVal.IndexOf("`") >= 0 Or
                            strVal.IndexOf("^") >= 0 Or
                            strVal.IndexOf("_") >= 0 Or
                            strVal.IndexOf("=") >= 0 Or
                            strVal.IndexOf(":") >= 0 Or
                            strVal.IndexOf(";") >= 0 Then
                            ' The full-width brackets in this list already fail the byte-count
                            ' test above. Only the half-width symbols can therefore produce this
                            ' message.
                            PO_ErrMsg = strItemName & "に下記いずれかの使用禁止記号が入っています" & vbCrLf &
                                            "* / ! # & ? @  () <> [] 「」{} 【】| ~ ` ^ _ = : ; " & vbCrLf &
                                            "値 = " & strVal
                            GoTo PROC_EXIT
                        End If

                        '-----------------------------------------------------
                        ' Com06_IsCdVal チェック
                        '(半角英数 、 記号 + - $ % \ , .  以外使用NG)
                        '-----------------------------------------------------
                        If Com06_IsCdVal(strVal) = False Then
                            ' Com06_IsCdVal runs after the symbol list, so a character caught
                            ' earlier reports the more specific message instead of this one.
                            PO_ErrMsg = strItemName & "に a～z、A～Z、0～9および、半角記号（+ - $ % \ , .）以外の文字が入っています     値 = " & strVal
                            GoTo PROC_EXIT
                        End If

                        ' After the one-byte check, characters and bytes are equal, so this
                        ' 14-character limit is the byte limit the message names.
                        If strVal.Length > 14 Then
                            PO_ErrMsg = strItemName & "が" & CStr(14) & "ﾊﾞｲﾄを超えています     値 = " & strVal
                            GoTo PROC_EXIT
                        End If

                        ' The code is stored exactly as validated. SEQSK_CD is set to the same
                        ' value just below, so a line without a billing column becomes its own
                        ' billing parent. For an existing customer, the stored record then
                        ' replaces both values.
                        PO_Struct.CD = strVal

                        '請求先コードに得意先コードと同じ値を設定
                        PO_Struct.SEQSK_CD = PO_Struct.CD

                        '2021/11/09 Ⅰコース対応 add ----------------------------------------- START

                        'ロックして得意先マスタデータ部分読込み

                        m_existMyRec = False

                        ' A normal result means the customer already exists and is now locked for
                        ' the rest of the transaction. -150 is taken to mean no stored row, so the
                        ' line will be inserted. Any other result stops the line with the message
                        ' from the lock call.
                        intRtn = m_clsToksk.FncLockMyRec(PO_Struct.CD, PO_ErrMsg, -1)
                        If intRtn = gcNORMAL Then
                            ' The flag is set before the read. If GetOneToksk then fails, the line
                            ' returns an error and is never written, so the flag is not acted on.
                            m_existMyRec = True

                            ' defFindSiyoKbn.All is passed so that the stored row is read whatever
                            ' its use status.
                            intRtn = m_clsToksk.GetOneToksk(PO_Struct.CD, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
                            ' A failed read keeps the message GetOneToksk set, and Import_Toksk
                            ' adds the line number in front of it.
                            If intRtn < gcNORMAL Then GoTo PROC_EXIT
                            ' For an existing customer the stored record replaces everything built
                            ' so far for this line: the defaults set above are lost, and so is any
                            ' column that came before the code column. Only columns after it
                            ' overwrite stored values, so the customer code must be the first
                            ' entry of m_arrID.
                            PO_Struct = m_clsToksk.myData

                        ElseIf intRtn = -150 Then
                            ' An insert also keeps the placeholders and defaults set at the top of
                            ' this function for every column the file does not supply.
                            m_existMyRec = False

                        Else
                            ' Any other lock result ends the line with the message from
                            ' FncLockMyRec still in PO_ErrMsg.
                            GoTo PROC_EXIT
                        End If

                        '2021/11/09 Ⅰコース対応 add ----------------------------------------- END

                        '----------------------------------------------------
                        '■得意先ｶﾅ名
                        '----------------------------------------------------
                    Case MyId.TOKSK_KM
                        '２バイト文字判定を行わない（カナ以外のゴミが入っていても可）
                        strVal = Com06_StrCut(strVal, 100, "L", False)
                        ' No content check applies, so any text is kept after the cut to 100, the
                        ' size the tooltip states for this item.
                        PO_Struct.KM = strVal

                        '----------------------------------------------------
                        '■得意先名１
                        '----------------------------------------------------
                    Case MyId.TOKSK_NM1
                        strItemName = "得意先名１ (" & (i + 1).ToString & "列目) "

                        If strVal = "" Then
                            ' When this column is chosen, a blank name is rejected rather than
                            ' falling back to the placeholder set at the top.
                            PO_ErrMsg = "インポート項目に指定する場合、" & strItemName & "は必ず値を指定してください"
                            GoTo PROC_EXIT
                        End If

                        strVal = Com06_StrCut(strVal, 100, "L", False)
                        ' This is the value the copies into RM and YAYOI_HJO just below are cut
                        ' from.
                        PO_Struct.NM1 = strVal

                        ' The short name is copied from name 1 only when no short-name column is
                        ' imported and the short name is still the placeholder or blank. An
                        ' existing customer's stored short name therefore survives. The copy is
                        ' cut to 20, the same length as the short-name column.
                        If m_existIdRm = False And (PO_Struct.RM.Trim = "(名称なし)" Or
                                                    PO_Struct.RM.Trim = "") Then
                            PO_Struct.RM = Com06_StrCut(strVal, 20, "L", False)
                        End If

                        ' This is the same rule for the Yayoi sub-account, applied only when the
                        ' accounting software is Yayoi. The copy is cut to 24, the same length as
                        ' the YAYOI_HJO column.
                        If m_existIdYayoiHjo = False And PO_Struct.YAYOI_HJO.Trim = "" And gunyKAIKEI_SOFT = genmKaikeiSoft.Yayoi Then
                            PO_Struct.YAYOI_HJO = Com06_StrCut(strVal, 24, "L", False)
                        End If

                        '----------------------------------------------------
                        '■得意先名２
                        '----------------------------------------------------
                    Case MyId.TOKSK_NM2
                        strVal = Com06_StrCut(strVal, 100, "L", False)
                        ' The second name may be blank; a blank value clears a stored second name.
                        PO_Struct.NM2 = strVal

                        '----------------------------------------------------
                        '■敬称
                        '----------------------------------------------------
                    Case MyId.KEISYO_NM
                        strVal = Com06_StrCut(strVal, 4, "L", False)
                        ' Cut to 4, the length the tooltip in SetListTokskItem states for this
                        ' item.
                        PO_Struct.KEISYO_NM = strVal

                        '----------------------------------------------------
                        '■得意先略名
                        '----------------------------------------------------
                    Case MyId.TOKSK_RM
                        strItemName = "得意先略名 (" & (i + 1).ToString & "列目) "

                        If strVal = "" Then
                            ' As with name 1, a chosen short-name column must have a value. A
                            ' blank value is not replaced by the placeholder.
                            PO_ErrMsg = "インポート項目に指定する場合、" & strItemName & "は必ず値を指定してください"
                            GoTo PROC_EXIT
                        End If

                        strVal = Com06_StrCut(strVal, 20, "L", False)
                        ' Choosing this column sets m_existIdRm, which stops the name-1 case from
                        ' copying its name over this value.
                        PO_Struct.RM = strVal

                        '----------------------------------------------------
                        '■弥生補助
                        '----------------------------------------------------
                    Case MyId.YAYOI_HJO
                        ' Receives the other customer's name from the duplicate check, for use in
                        ' the question text.
                        Dim strItemName2 As String = ""
                        ' The value is cut to 24 before the duplicate check, so the check compares
                        ' the value that will be stored.
                        strVal = Com06_StrCut(strVal, 24, "L", False)

                        'チェック:弥生会計を使用し、値が入力されている場合
                        If gunyKAIKEI_SOFT = genmKaikeiSoft.Yayoi And strVal <> "" Then
                            '同じマスタ値がほかの得意先コードで使用されているかチェックする
                            intRtn = m_clsToksk.FncCheckYayoiHjo(PO_Struct.CD, strVal, strItemName2, PO_ErrMsg)
                            ' The question is asked while the transaction is open, once for each
                            ' affected line. Any answer other than No keeps the value. No returns
                            ' -100 with an empty message, and that ends the whole import.
                            If intRtn = -100 Then '登録するとエラーになるため最初の段階で登録するかをユーザーに問う
                                If MessageBox.Show((PI_LineNo).ToString & "行目" & vbCrLf & "弥生補助「" & strVal & "」は他の得意先「" & strItemName2 & "」で既に使用されていますがよろしいですか？" & vbCrLf & vbCrLf & "続行する場合は「はい」をクリックしてください", "マスタインポート", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.No Then
                                    '登録を続行する
                                Else
                                    '登録しない
                                    PO_ErrMsg = ""
                                    intFuncRtn = -100
                                    GoTo PROC_EXIT
                                End If
                            ElseIf intRtn < gcNORMAL Then
                                GoTo PROC_EXIT
                            End If
                        End If

                        ' When the software is not Yayoi, or the value is blank, the value is
                        ' stored without any check. A blank value clears a stored sub-account.
                        PO_Struct.YAYOI_HJO = strVal


                        '----------------------------------------------------
                        '■奉行取引先
                        ' 20160811
                        ' 奉行取引先の入力チェック漏れの為、追加いたしました。
                        '----------------------------------------------------
                    Case MyId.BUGYO_TORISK

                        ' The same half-width and quote checks as the customer code apply here,
                        ' but none of the symbol or character-set rules.
                        strItemName = "奉行取引先 (" & (i + 1).ToString & "列目) "

                        '----------------------------------------------------
                        '２バイト文字チェック
                        '----------------------------------------------------
                        If enc.GetByteCount(strVal) <> strVal.Length Then
                            PO_ErrMsg = strItemName & "に全角文字が入っています     値 = " & strVal
                            GoTo PROC_EXIT
                        End If

                        If strVal.IndexOf("'") >= 0 Then
                            PO_ErrMsg = strItemName & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています     値 = " & strVal
                            GoTo PROC_EXIT
                        End If

                        ' Filled by the duplicate check with the other customer's name for the
                        ' prompt.
                        Dim strItemName2 As String = ""

                        'チェック:奉行を使用し、値が入力されている場合
                        If gunyKAIKEI_SOFT = genmKaikeiSoft.Bugyo_i And strVal <> "" Then
                            '同じマスタ値がほかの得意先コードで使用されているかチェックする
                            intRtn = m_clsToksk.FncCheckBugyoTorisk(PO_Struct.CD, strVal, strItemName2, PO_ErrMsg)
                            ' This is the same question flow as for the Yayoi sub-account. No ends
                            ' the whole import with -100, and any other answer continues with this
                            ' value.
                            If intRtn = -100 Then
                                If MessageBox.Show((PI_LineNo).ToString & "行目" & vbCrLf & "奉行取引先「" & strVal & "」は他の得意先「" & strItemName2 & "」で既に使用されていますがよろしいですか？" & vbCrLf & vbCrLf & "続行する場合は「はい」をクリックしてください", "マスタインポート", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.No Then
                                    '登録を続行する
                                Else
                                    '登録しない
                                    PO_ErrMsg = ""
                                    intFuncRtn = -100
                                    GoTo PROC_EXIT
                                End If
                            ElseIf intRtn < gcNORMAL Then
                                GoTo PROC_EXIT
                            End If
                        End If

                        strVal = Com06_StrCut(strVal, 13, "L", False)
                        ' The cut to 13 matches the length the tooltip shows for this item.
                        PO_Struct.BUGYO_TORISK = strVal


                        '----------------------------------------------------
                        '■大臣補助
                        '----------------------------------------------------
                    Case MyId.DAIJIN_HJO
                        ' The half-width and quote checks below run whatever the accounting
                        ' software is; only the duplicate check depends on it.
                        strItemName = "大臣補助 (" & (i + 1).ToString & "列目) "

                        '----------------------------------------------------
                        '２バイト文字チェック
                        '----------------------------------------------------
                        If enc.GetByteCount(strVal) <> strVal.Length Then
                            PO_ErrMsg = strItemName & "に全角文字が入っています     値 = " & strVal
                            GoTo PROC_EXIT
                        End If

                        If strVal.IndexOf("'") >= 0 Then
                            PO_ErrMsg = strItemName & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています     値 = " & strVal
                            GoTo PROC_EXIT
                        End If

                        ' The value is cut to 4 before the duplicate check, so the check and the
                        ' stored value are the same text.
                        strVal = Com06_StrCut(strVal, 4, "L", False)
                        Dim strItemName2 As String = ""

                        'チェック:大臣会計を使用し、値が入力されている場合
                        If gunyKAIKEI_SOFT = genmKaikeiSoft.Daijin And strVal <> "" Then
                            '同じマスタ値がほかの得意先コードで使用されているかチェックする
                            intRtn = m_clsToksk.FncCheckDaijinHjo(PO_Struct.CD, strVal, strItemName2, PO_ErrMsg)
                            If intRtn = -100 Then
                                If MessageBox.Show((PI_LineNo).ToString & "行目" & vbCrLf & "大臣補助「" & strVal & "」は他の得意先「" & strItemName2 & "」で既に使用されていますがよろしいですか？" & vbCrLf & vbCrLf & "続行する場合は「はい」をクリックしてください", "マスタインポート", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.No Then
                                    '登録を続行する
                                Else
                                    '登録しない
                                    PO_ErrMsg = ""
                                    intFuncRtn = -100
                                    GoTo PROC_EXIT
                                End If
                            ElseIf intRtn < gcNORMAL Then
                                GoTo PROC_EXIT
                            End If
                        End If

                        ' Stored for every software setting. The duplicate check above runs only
                        ' when the software is Daijin.
                        PO_Struct.DAIJIN_HJO = strVal

                        '----------------------------------------------------
                        '■地区コード
                        '----------------------------------------------------
                    Case MyId.TIKU_CD
                        Dim flgFind As Boolean = False

                        If strVal <> "" Then
                            For sub1 As Integer = 0 To m_lstTiku.Count - 1
                                ' Master codes are trimmed before comparing. A blank column skips
                                ' the lookup and stores blank, clearing any stored district for an
                                ' existing customer.
                                If m_lstTiku(sub1).CD.Trim = strVal Then
                                    flgFind = True
                                    Exit For
                                End If
                            Next

                            If flgFind = False Then
                                ' The district list was loaded in GetOtherMaster because this
                                ' column is among the imported items.
                                PO_ErrMsg = "地区コード (" & (i + 1).ToString & "列目) に未登録のコードが指定されています     値 = " & strVal
                                GoTo PROC_EXIT
                            End If
                        End If


                        PO_Struct.TIKU_CD = strVal

                        '----------------------------------------------------
                        '■郵便番号
                        '----------------------------------------------------
                    Case MyId.POST_NO
                        ' No format test applies. The value is only cut to 8, so for example a
                        ' hyphenated postal code is kept as written.
                        strVal = Com06_StrCut(strVal, 8, "L", False)
                        PO_Struct.POST_NO = strVal

                        '----------------------------------------------------
                        '■住所１
                        '----------------------------------------------------
                    Case MyId.ADR1
                        ' Address fields 1 to 4 are cut to 100 each and have no content check. A
                        ' blank value clears the stored address.
                        strVal = Com06_StrCut(strVal, 100, "L", False)
                        PO_Struct.ADR1 = strVal

                        '----------------------------------------------------
                        '■住所２
                        '----------------------------------------------------
                    Case MyId.ADR2
                        strVal = Com06_StrCut(strVal, 100, "L", False)
                        PO_Struct.ADR2 = strVal

                        '----------------------------------------------------
                        '■住所３
                        '----------------------------------------------------
                    Case MyId.ADR3
                        ' SetListTokskItem offers ADR3 and ADR4 only when gunyGAIKOKU_RIYO is not
                        ' 0. An ID in m_arrID is handled here either way.
                        strVal = Com06_StrCut(strVal, 100, "L", False)
                        PO_Struct.ADR3 = strVal

                        '----------------------------------------------------
                        '■住所４
                        '----------------------------------------------------
                    Case MyId.ADR4
                        strVal = Com06_StrCut(strVal, 100, "L", False)
                        PO_Struct.ADR4 = strVal

                        '----------------------------------------------------
                        '■電話番号
                        '----------------------------------------------------
                    Case MyId.TELNO
                        ' Phone and fax numbers are cut to 20 with no format test.
                        strVal = Com06_StrCut(strVal, 20, "L", False)
                        PO_Struct.TELNO = strVal

                        '----------------------------------------------------
                        '■FAX番号
                        '----------------------------------------------------
                    Case MyId.FAXNO
                        strVal = Com06_StrCut(strVal, 20, "L", False)
                        PO_Struct.FAXNO = strVal

                        '----------------------------------------------------
                        '■メールアドレス
                        '----------------------------------------------------
                    Case MyId.MAIL
                        ' Mail address and URL are cut to 50 with no format test.
                        strVal = Com06_StrCut(strVal, 50, "L", False)
                        PO_Struct.MAIL = strVal

                        '----------------------------------------------------
                        '■ホームページURL
                        '----------------------------------------------------
                    Case MyId.URL
                        strVal = Com06_StrCut(strVal, 50, "L", False)
                        PO_Struct.URL = strVal

                        '----------------------------------------------------
                        '■先方担当者
                        '----------------------------------------------------
                    Case MyId.GOTANTOU
                        strVal = Com06_StrCut(strVal, 100, "L", False)
                        ' Cut to 100, the size the tooltip states for this item.
                        PO_Struct.GOTANTOU = strVal

                        '----------------------------------------------------
                        '■締切形式
                        '----------------------------------------------------
                    Case MyId.SIME_TYPE
                        ' 0:月締め、1:週締め、2:都度請求

                        '数値範囲チェック
                        If strVal <> CStr(0) And strVal <> CStr(1) And _
                            strVal <> CStr(2) Then
                            ' The comparison is on text. For example, "1" passes but "01" is
                            ' rejected even though both equal 1 as numbers. A blank value is
                            ' rejected too.
                            PO_ErrMsg = "締切形式 (" & (i + 1).ToString & "列目) に " & CStr(0) & "," & CStr(1) & "," & CStr(2) & " 以外の値が指定されています     値 = " & strVal
                            GoTo PROC_EXIT
                        End If

                        ' SIME_TYPE also decides whether the per-invoice collection slot is tested
                        ' by the auto-debit check after the loop.
                        PO_Struct.SIME_TYPE = CInt(strVal)

                        '----------------------------------------------------
                        '■都度請求時回収方法
                        '----------------------------------------------------
                    Case MyId.KAISYU_CD_TUDO
                        'コードチェック
                        Dim flgFind As Boolean = False

                        If strVal <> "" Then
                            For sub1 As Integer = 0 To m_lstKaisyu.Count - 1
                                If m_lstKaisyu(sub1).KAISYU_CD.Trim = strVal Then
                                    flgFind = True
                                    Exit For
                                End If
                            Next

                            If flgFind = False Then
                                ' The code is compared with each trimmed KAISYU_CD in the list
                                ' loaded at the start of the import.
                                PO_ErrMsg = "回収方法コード都度請求用 (" & (i + 1).ToString & "列目) に未登録のコードが指定されています     値 = " & strVal
                                GoTo PROC_EXIT
                            End If
                        End If

                        ' A blank value passes and is stored, so an imported blank replaces the
                        ' default or stored collection code.
                        PO_Struct.KAISYU_CD_TUDO = strVal


                        '----------------------------------------------------
                        '■締日1
                        '----------------------------------------------------
                    Case MyId.SIME_YMD1
                        strItemName = "締日1 (" & (i + 1).ToString & "列目) "

                        '数値チェック
                        If Not IsNumeric(strVal) Then
                            ' IsNumeric("") is False, so a chosen day column cannot be left empty.
                            PO_ErrMsg = strItemName & "が数値ではありません     値 = " & strVal
                            GoTo PROC_EXIT
                        End If

                        ' The value feeds the auto-debit loop, where a day of 0 means this slot is
                        ' unused and its collection code is not checked.
                        PO_Struct.SIME_YMD1 = CInt(strVal)

                        '----------------------------------------------------
                        '■回収方法１（月締め時）
                        '----------------------------------------------------
                    Case MyId.KAISYU_CD1
                        'コードチェック
                        Dim flgFind As Boolean = False

                        If strVal <> "" Then
                            For sub1 As Integer = 0 To m_lstKaisyu.Count - 1
                                If m_lstKaisyu(sub1).KAISYU_CD.Trim = strVal Then
                                    flgFind = True
                                    Exit For
                                End If
                            Next

                            If flgFind = False Then
                                ' This uses the same trimmed lookup as every other collection code
                                ' column.
                                PO_ErrMsg = "回収方法コード１ (" & (i + 1).ToString & "列目) に未登録のコードが指定されています     値 = " & strVal
                                GoTo PROC_EXIT
                            End If
                        End If

                        ' A blank value replaces the default collection code set at the top of
                        ' this function.
                        PO_Struct.KAISYU_CD1 = strVal

                        '----------------------------------------------------
                        '■締日2
                        '----------------------------------------------------
                    Case MyId.SIME_YMD2
                        strItemName = "締日2 (" & (i + 1).ToString & "列目) "

                        '数値チェック
                        If Not IsNumeric(strVal) Then
                            PO_ErrMsg = strItemName & "が数値ではありません     値 = " & strVal
                            GoTo PROC_EXIT
                        End If

                        '数値範囲チェック
                        If (CInt(strVal) < 0 Or CInt(strVal) > 27) And CInt(strVal) <> 99 Then
                            ' Bounds are inclusive apart from the single extra value 99. For
                            ' example, 0 and 27 pass, 99 passes, and 28 or -1 fails.
                            PO_ErrMsg = strItemName & "が範囲外(0～27または99)です     値 = " & strVal
                            GoTo PROC_EXIT
                        End If

                        ' A day of 0 leaves slot 2 out of the auto-debit check.
                        PO_Struct.SIME_YMD2 = CInt(strVal)

                        '----------------------------------------------------
                        '■回収方法２（月締め時）
                        '----------------------------------------------------
                    Case MyId.KAISYU_CD2
                        'コードチェック
                        Dim flgFind As Boolean = False

                        If strVal <> "" Then
                            For sub1 As Integer = 0 To m_lstKaisyu.Count - 1
                                If m_lstKaisyu(sub1).KAISYU_CD.Trim = strVal Then
                                    flgFind = True
                                    Exit For
                                End If
                            Next

                            If flgFind = False Then
                                PO_ErrMsg = "回収方法コード２ (" & (i + 1).ToString & "列目) に未登録のコードが指定されています     値 = " & strVal
                                GoTo PROC_EXIT
                            End If
                        End If

                        ' A blank value replaces the default collection code for slot 2.
                        PO_Struct.KAISYU_CD2 = strVal

                        '----------------------------------------------------
                        '■締日3
                        '----------------------------------------------------
                    Case MyId.SIME_YMD3
                        strItemName = "締日3 (" & (i + 1).ToString & "列目) "

                        '数値チェック
                        If Not IsNumeric(strVal) Then
                            PO_ErrMsg = strItemName & "が数値ではありません     値 = " & strVal
                            GoTo PROC_EXIT
                        End If

                        '数値範囲チェック
                        If (CInt(strVal) < 0 Or CInt(strVal) > 27) And
                            CInt(strVal) <> 99 Then
                            ' The range is the same as for day 2: 0 to 27, or 99.
                            PO_ErrMsg = strItemName & "が範囲外です(指定可能範囲　0～27または99)     値 = " & strVal
                            GoTo PROC_EXIT
                        End If

                        ' A day of 0 leaves slot 3 out of the auto-debit check.
                        PO_Struct.SIME_YMD3 = CInt(strVal)

                        '----------------------------------------------------
                        '■回収方法３（月締め時）
                        '----------------------------------------------------
                    Case MyId.KAISYU_CD3
                        'コードチェック
                        Dim flgFind As Boolean = False

                        If strVal <> "" Then
                            For sub1 As Integer = 0 To m_lstKaisyu.Count - 1
                                If m_lstKaisyu(sub1).KAISYU_CD.Trim = strVal Then
                                    flgFind = True
                                    Exit For
                                End If
                            Next

                            If flgFind = False Then
                                PO_ErrMsg = "回収方法コード３ (" & (i + 1).ToString & "列目) に未登録のコードが指定されています     値 = " & strVal
                                GoTo PROC_EXIT
                            End If
                        End If

                        ' A blank value replaces the default collection code for slot 3.
                        PO_Struct.KAISYU_CD3 = strVal

                        '----------------------------------------------------
                        '■中間決算月日
                        '----------------------------------------------------
                    Case MyId.CHUKET_MD
                        ' A blank date is stored as blank, and a blank date also removes this slot
                        ' from the auto-debit check at the end.
                        If strVal <> "" Then
                            strItemName = "中間決算月日 (" & (i + 1).ToString & "列目) "

                            '数値チェック
                            If Not IsNumeric(strVal) Then
                                PO_ErrMsg = strItemName & "が数値ではありません     値 = " & strVal
                                GoTo PROC_EXIT
                            End If

                            '桁数チェック
                            If strVal.Length <> 4 Then
                                ' IsNumeric runs first, then the length test. For example, "0315"
                                ' passes as four characters, while "315" fails here.
                                PO_ErrMsg = strItemName & "が4桁(mmdd)ありません     値 = " & strVal
                                GoTo PROC_EXIT
                            End If

                            ' The first two characters are the month and the last two the day. For
                            ' example, "0315" gives month 3 and day 15, and "1299" gives month 12
                            ' and day 99; both are accepted.
                            Dim intMM As Integer = CInt(strVal.Substring(0, 2))
                            Dim intDD As Integer = CInt(strVal.Substring(2, 2))

                            '数値範囲チェック
                            If intMM < 1 Or intMM > 12 Then
                                PO_ErrMsg = strItemName & "の月部分が1～12ではありません     値 = " & strVal
                                GoTo PROC_EXIT
                            End If

                            ' Day 99 is the only value allowed above 27.
                            If (intDD < 1 Or intDD > 27) And
                                intDD <> 99 Then
                                PO_ErrMsg = strItemName & "の日部分が1～27または99ではありません     値 = " & strVal
                                GoTo PROC_EXIT
                            End If
                        End If

                        ' The text is stored as given, with its leading zero kept, for example
                        ' "0315".
                        PO_Struct.CHUKET_MD = strVal


                        '----------------------------------------------------
                        '■中間決算回収方法
                        '----------------------------------------------------
                    Case MyId.CHUKET_KAISYU_CD
                        'コードチェック
                        Dim flgFind As Boolean = False

                        If strVal <> "" Then
                            For sub1 As Integer = 0 To m_lstKaisyu.Count - 1
                                If m_lstKaisyu(sub1).KAISYU_CD.Trim = strVal Then
                                    flgFind = True
                                    Exit For
                                End If
                            Next

                            If flgFind = False Then
                                PO_ErrMsg = "中間決算　回収方法コード (" & (i + 1).ToString & "列目) に未登録のコードが指定されています     値 = " & strVal
                                GoTo PROC_EXIT
                            End If
                        End If

                        ' A blank value replaces the default code. A blank interim date skips this
                        ' slot in the auto-debit check, but a set date with a blank code does not.
                        PO_Struct.CHUKET_KAISYU_CD = strVal

                        '----------------------------------------------------
                        '■本決算月日
                        '----------------------------------------------------
                    Case MyId.HONKET_MD
                        ' A blank date is stored as blank, and the final-settlement slot is then
                        ' skipped by the auto-debit check.
                        If strVal <> "" Then
                            strItemName = "本決算月日 (" & (i + 1).ToString & "列目) "

                            '数値チェック
                            If Not IsNumeric(strVal) Then
                                PO_ErrMsg = strItemName & "が数値ではありません     値 = " & strVal
                                GoTo PROC_EXIT
                            End If

                            '桁数チェック
                            If strVal.Length <> 4 Then
                                PO_ErrMsg = strItemName & "が4桁(mmdd)ありません     値 = " & strVal
                                GoTo PROC_EXIT
                            End If

                            ' This uses the same layout as the interim date: two month digits
                            ' followed by two day digits.
                            Dim intMM As Integer = CInt(strVal.Substring(0, 2))
                            Dim intDD As Integer = CInt(strVal.Substring(2, 2))

                            '数値範囲チェック
                            If intMM < 1 Or intMM > 12 Then
                                PO_ErrMsg = strItemName & "の月部分が1～12ではありません     値 = " & strVal
                                GoTo PROC_EXIT
                            End If

                            If (intDD < 1 Or intDD > 27) And
                               intDD <> 99 Then
                                PO_ErrMsg = strItemName & "の日部分が1～27または99ではありません     値 = " & strVal
                                GoTo PROC_EXIT
                            End If
                        End If

                        ' A non-blank final-settlement date puts HONKET_KAISYU_CD into the
                        ' auto-debit check.
                        PO_Struct.HONKET_MD = strVal

                    '----------------------------------------------------
                    '■本決算回収方法
                    '----------------------------------------------------
                    Case MyId.HONKET_KAISYU_CD
                        'コードチェック
                        Dim blnFind As Boolean = False

                        If strVal <> "" Then
                            For sub1 As Integer = 0 To m_lstKaisyu.Count - 1
                                If m_lstKaisyu(sub1).KAISYU_CD.Trim = strVal Then
                                    blnFind = True
                                    Exit For
                                End If
                            Next

                            If blnFind = False Then
                                PO_ErrMsg = "本決算　回収方法コード (" & (i + 1).ToString & "列目) に未登録のコードが指定されています     値 = " & strVal
                                GoTo PROC_EXIT
                            End If
                        End If

                        ' A blank value replaces the default collection code for the final
                        ' settlement.
                        PO_Struct.HONKET_KAISYU_CD = strVal

                        '----------------------------------------------------
                        '■手数料負担区分
                        '----------------------------------------------------
                    Case MyId.TESUURYO_FL
                        ' 0:当方、1:先方

                        '数値範囲チェック
                        If strVal <> CStr(0) And strVal <> CStr(1) Then
                            ' Only the exact text "0" or "1" passes, so a blank value is rejected.
                            PO_ErrMsg = "手数料負担区分 (" & (i + 1).ToString & "列目) に " & CStr(0) & "," & CStr(1) & " 以外の値が指定されています     値 = " & strVal
                            GoTo PROC_EXIT
                        End If

                        PO_Struct.TESUURYO_FL = CInt(strVal)

                        '----------------------------------------------------
                        '■手形サイト
                        '----------------------------------------------------
                    Case MyId.TEGATA_SITE
                        strItemName = "手形サイト (" & (i + 1).ToString & "列目) "

                        '数値チェック
                        If Not IsNumeric(strVal) Then
                            PO_ErrMsg = strItemName & "が数値ではありません     値 = " & strVal
                            GoTo PROC_EXIT
                        End If

                        '数値範囲チェック
                        If CInt(strVal) < 0 Or CInt(strVal) > 999 Then
                            ' Bounds are inclusive: 0 and 999 pass, 1000 fails.
                            PO_ErrMsg = strItemName & "が範囲外です(指定可能範囲　0～999)     値 = " & strVal
                            GoTo PROC_EXIT
                        End If

                        PO_Struct.TEGATA_SITE = CInt(strVal)

                    '----------------------------------------------------
                    '■納品書種類
                    '----------------------------------------------------
                    Case MyId.NHN_PRN_FL
                        ' 0:不要、1:標準

                        '数値範囲チェック
                        If strVal <> CStr(0) And strVal <> CStr(1) Then
                            ' Only the exact text "0" or "1" passes.
                            PO_ErrMsg = "納品書種類 (" & (i + 1).ToString & "列目) に " & CStr(0) & "," & CStr(1) & ", 以外の値が指定されています     値 = " & strVal
                            GoTo PROC_EXIT
                        End If

                        PO_Struct.NHN_PRN_FL = CInt(strVal)

                    '----------------------------------------------------
                    '■請求書種類
                    '----------------------------------------------------
                    Case MyId.SEK_PRN_FL
                        ' 0:不要、1:標準

                        '数値範囲チェック
                        If strVal <> CStr(0) And strVal <> CStr(1) Then
                            ' Only the exact text "0" or "1" passes.
                            PO_ErrMsg = "請求書種類 (" & (i + 1).ToString & "列目) に " & CStr(0) & "," & CStr(1) & " 以外の値が指定されています     値 = " & strVal
                            GoTo PROC_EXIT
                        End If

                        PO_Struct.SEK_PRN_FL = CInt(strVal)


                    '----------------------------------------------------
                    '■得意先種別
                    '----------------------------------------------------
                    Case MyId.TOKSK_SYUBETU
                        ' 0:通常得意先、1:自社

                        '数値範囲チェック
                        If strVal <> CStr(0) And strVal <> CStr(1) Then
                            ' Only the exact text "0" or "1" passes.
                            PO_ErrMsg = "得意先種別 (" & (i + 1).ToString & "列目) に " & CStr(0) & "," & CStr(1) & " 以外の値が指定されています     値 = " & strVal
                            GoTo PROC_EXIT
                        End If

                        PO_Struct.TOKSK_SYUBETU = CInt(strVal)

                    '----------------------------------------------------
                    '■　得意先区分1
                    '----------------------------------------------------
                    Case MyId.TOKSK_KBN1
                        strItemName = "得意先区分１  (" & (i + 1).ToString & "列目)  "
                        '２バイト文字を許可しない（文字の種類はチェックなし）
                        If enc.GetByteCount(strVal) <> strVal.Length Then
                            PO_ErrMsg = strItemName & "に全角文字が入っています     値 = " & strVal
                            GoTo PROC_EXIT
                        End If

                        If strVal.IndexOf("'") >= 0 Then
                            PO_ErrMsg = strItemName & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています     値 = " & strVal
                            GoTo PROC_EXIT
                        End If
                        ' The value is cut to one character after the half-width check; no other
                        ' content rule applies.
                        strVal = Com06_StrCut(strVal, 1, "L", False)
                        ' A blank value passes both checks and is stored as blank.
                        PO_Struct.TOKSK_KBN1 = strVal

                    '----------------------------------------------------
                    '■　得意先区分2
                    '----------------------------------------------------
                    Case MyId.TOKSK_KBN2
                        strItemName = "得意先区分２  (" & (i + 1).ToString & "列目)  "
                        If enc.GetByteCount(strVal) <> strVal.Length Then
                            PO_ErrMsg = strItemName & "に全角文字が入っています     値 = " & strVal
                            GoTo PROC_EXIT
                        End If

                        If strVal.IndexOf("'") >= 0 Then
                            PO_ErrMsg = strItemName & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています     値 = " & strVal
                            GoTo PROC_EXIT
                        End If
                        strVal = Com06_StrCut(strVal, 1, "L", False)
                        ' This uses the same rules as classification 1: half-width, no single
                        ' quote, one character.
                        PO_Struct.TOKSK_KBN2 = strVal

                    '----------------------------------------------------
                    '■　得意先区分3
                    '----------------------------------------------------
                    Case MyId.TOKSK_KBN3
                        strItemName = "得意先区分３  (" & (i + 1).ToString & "列目)  "
                        If enc.GetByteCount(strVal) <> strVal.Length Then
                            PO_ErrMsg = strItemName & "に全角文字が入っています     値 = " & strVal
                            GoTo PROC_EXIT
                        End If

                        If strVal.IndexOf("'") >= 0 Then
                            PO_ErrMsg = strItemName & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています     値 = " & strVal
                            GoTo PROC_EXIT
                        End If
                        strVal = Com06_StrCut(strVal, 1, "L", False)
                        ' This uses the same rules as classification 1.
                        PO_Struct.TOKSK_KBN3 = strVal

                    '----------------------------------------------------
                    '■　得意先区分4
                    '----------------------------------------------------
                    Case MyId.TOKSK_KBN4
                        strItemName = "得意先区分４  (" & (i + 1).ToString & "列目)  "
                        If enc.GetByteCount(strVal) <> strVal.Length Then
                            PO_ErrMsg = strItemName & "に全角文字が入っています     値 = " & strVal
                            GoTo PROC_EXIT
                        End If

                        If strVal.IndexOf("'") >= 0 Then
                            PO_ErrMsg = strItemName & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています     値 = " & strVal
                            GoTo PROC_EXIT
                        End If
                        strVal = Com06_StrCut(strVal, 1, "L", False)
                        ' This uses the same rules as classification 1.
                        PO_Struct.TOKSK_KBN4 = strVal

                    '----------------------------------------------------
                    '■　得意先区分5
                    '----------------------------------------------------
                    Case MyId.TOKSK_KBN5
                        strItemName = "得意先区分５  (" & (i + 1).ToString & "列目)  "
                        If enc.GetByteCount(strVal) <> strVal.Length Then
                            PO_ErrMsg = strItemName & "に全角文字が入っています     値 = " & strVal
                            GoTo PROC_EXIT
                        End If

                        If strVal.IndexOf("'") >= 0 Then
                            PO_ErrMsg = strItemName & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています     値 = " & strVal
                            GoTo PROC_EXIT
                        End If
                        strVal = Com06_StrCut(strVal, 1, "L", False)
                        ' This uses the same rules as classification 1.
                        PO_Struct.TOKSK_KBN5 = strVal

                    '----------------------------------------------------
                    '■金額端数区分
                    '----------------------------------------------------
                    Case MyId.KNG_HSU_FL
                        ' 0:切捨、1:切上、2:四捨五入、11:切捨、12:切上

                        '数値範囲チェック
                        If strVal <> CStr(0) And strVal <> CStr(1) And strVal <> CStr(2) And
                                    strVal <> CStr(11) And strVal <> CStr(12) Then
                            PO_ErrMsg = "金額端数区分 (" & (i + 1).ToString & "列目) に " & CStr(0) & "," & CStr(1) & "," & CStr(2) & "," & CStr(11) & "," & CStr(12) & " 以外の値が指定されています     値 = " & strVal
                            GoTo PROC_EXIT
                        End If


                        ' The text test above already restricts the value to 0, 1, 2, 11 or 12, so
                        ' CInt always succeeds here.
                        PO_Struct.KNG_HSU_FL = CInt(strVal)

                    '----------------------------------------------------
                    '■事業所コード
                    '----------------------------------------------------
                    Case MyId.JIGYOU_CD
                        strItemName = "事業所コード (" & (i + 1).ToString & "列目)  "

                        If strVal = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" & strItemName & "は必ず値を指定してください"
                            GoTo PROC_EXIT
                        End If


                        If strVal <> "" Then
                            Dim flgFind As Boolean = False
                            For sub1 As Integer = 0 To m_lstJigyou.Count - 1
                                ' m_lstJigyou is loaded by GetOtherMaster whenever this column is
                                ' imported, which is always the case when this branch runs.
                                If m_lstJigyou(sub1).Code.Trim = strVal Then
                                    flgFind = True
                                    Exit For
                                End If
                            Next
                            If flgFind = False Then
                                PO_ErrMsg = strItemName & "に未登録のコードが指定されています     値 = " & strVal
                                GoTo PROC_EXIT
                            End If
                        End If

                        ' This replaces the default gstrInpJigyou set at the top of the function.
                        PO_Struct.JIGYOU_CD = strVal

                    '----------------------------------------------------
                    '■営業担当コード
                    '----------------------------------------------------
                    Case MyId.EIG_TNT_CD
                        strItemName = "営業担当コード (" & (i + 1).ToString & "列目)  "

                        ' Unlike the office code, a blank value is always rejected here, and the
                        ' code must appear in the staff list.
                        If strVal = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" & strItemName & "は必ず値を指定してください"
                            GoTo PROC_EXIT
                        End If

                        Dim flgFind As Boolean = False

                        For sub1 As Integer = 0 To m_lstTanto.Count - 1
                            If m_lstTanto(sub1).Code.Trim = strVal Then
                                flgFind = True
                                Exit For
                            End If
                        Next
                        If flgFind = False Then
                            PO_ErrMsg = strItemName & "に未登録のコードが指定されています     値 = " & strVal
                            GoTo PROC_EXIT
                        End If

                        ' This replaces the sales staff default only. INPMAN is still set from
                        ' gstrInpMan at the end of the function.
                        PO_Struct.EIG_TNT_CD = strVal


                    '----------------------------------------------------
                    '■国内/海外区分
                    '----------------------------------------------------
                    Case MyId.GAIKOKU_FL
                        ' 0:国内、1:海外

                        '数値範囲チェック
                        If strVal <> CStr(0) And strVal <> CStr(1) Then
                            ' Only the exact text "0" or "1" passes.
                            PO_ErrMsg = "国内/海外区分 (" & (i + 1).ToString & "列目) に " & CStr(0) & "," & CStr(1) & " 以外の値が指定されています     値 = " & strVal
                            GoTo PROC_EXIT
                        End If


                        PO_Struct.GAIKOKU_FL = CInt(strVal)

                    '----------------------------------------------------
                    '■得意先分類コード１
                    '----------------------------------------------------
                    Case MyId.TOKSK_BNR_CD1
                        strItemName = "得意先分類コード (" & (i + 1).ToString & "列目)  "

                        If strVal <> "" Then
                            Dim flgFind As Boolean = False
                            For sub1 As Integer = 0 To m_lstTokskBnr1.Count - 1
                                ' Each classification column searches its own list, so a code
                                ' valid in list 1 can be unknown in list 2.
                                If m_lstTokskBnr1(sub1).CD.Trim = strVal Then
                                    flgFind = True
                                    Exit For
                                End If
                            Next
                            If flgFind = False Then
                                PO_ErrMsg = strItemName & "に未登録のコードが指定されています     値 = " & strVal
                                GoTo PROC_EXIT
                            End If
                        End If

                        ' A blank value passes and clears any stored classification code.
                        PO_Struct.TOKSK_BNR_CD1 = strVal

                    '----------------------------------------------------
                    '■得意先分類コード２
                    '----------------------------------------------------
                    Case MyId.TOKSK_BNR_CD2
                        strItemName = "得意先分類コード２ (" & (i + 1).ToString & "列目)  "

                        If strVal <> "" Then
                            Dim flgFind As Boolean = False
                            For sub1 As Integer = 0 To m_lstTokskBnr2.Count - 1
                                If m_lstTokskBnr2(sub1).CD.Trim = strVal Then
                                    flgFind = True
                                    Exit For
                                End If
                            Next
                            If flgFind = False Then
                                PO_ErrMsg = strItemName & "に未登録のコードが指定されています     値 = " & strVal
                                GoTo PROC_EXIT
                            End If
                        End If

                        ' A blank value passes and clears any stored second classification code.
                        PO_Struct.TOKSK_BNR_CD2 = strVal

                    '----------------------------------------------------
                    '■得意先分類コード３
                    '----------------------------------------------------
                    Case MyId.TOKSK_BNR_CD3
                        strItemName = "得意先分類コード３ (" & (i + 1).ToString & "列目)  "

                        If strVal <> "" Then
                            Dim flgFind As Boolean = False
                            For sub1 As Integer = 0 To m_lstTokskBnr3.Count - 1
                                If m_lstTokskBnr3(sub1).CD.Trim = strVal Then
                                    flgFind = True
                                    Exit For
                                End If
                            Next
                            If flgFind = False Then
                                PO_ErrMsg = strItemName & "に未登録のコードが指定されています     値 = " & strVal
                                GoTo PROC_EXIT
                            End If
                        End If

                        ' A blank value passes and clears any stored third classification code.
                        PO_Struct.TOKSK_BNR_CD3 = strVal

                    '----------------------------------------------------
                    '■得意先分類コード４
                    '----------------------------------------------------
                    Case MyId.TOKSK_BNR_CD4
                        strItemName = "得意先分類コード４ (" & (i + 1).ToString & "列目)  "

                        If strVal <> "" Then
                            Dim flgFind As Boolean = False
                            For sub1 As Integer = 0 To m_lstTokskBnr4.Count - 1
                                If m_lstTokskBnr4(sub1).CD.Trim = strVal Then
                                    flgFind = True
                                    Exit For
                                End If
                            Next
                            If flgFind = False Then
                                PO_ErrMsg = strItemName & "に未登録のコードが指定されています     値 = " & strVal
                                GoTo PROC_EXIT
                            End If
                        End If

                        ' A blank value passes and clears any stored fourth classification code.
                        PO_Struct.TOKSK_BNR_CD4 = strVal

                    '----------------------------------------------------
                    '■得意先分類コード５
                    '----------------------------------------------------
                    Case MyId.TOKSK_BNR_CD5
                        strItemName = "得意先分類コード５ (" & (i + 1).ToString & "列目)  "

                        If strVal <> "" Then
                            Dim flgFind As Boolean = False
                            For sub1 As Integer = 0 To m_lstTokskBnr5.Count - 1
                                If m_lstTokskBnr5(sub1).CD.Trim = strVal Then
                                    flgFind = True
                                    Exit For
                                End If
                            Next
                            If flgFind = False Then
                                PO_ErrMsg = strItemName & "に未登録のコードが指定されています     値 = " & strVal
                                GoTo PROC_EXIT
                            End If
                        End If

                        ' A blank value passes and clears any stored fifth classification code.
                        PO_Struct.TOKSK_BNR_CD5 = strVal

                    '----------------------------------------------------
                    '■請求先コード
                    '----------------------------------------------------
                    Case MyId.SEQSK_CD
                        strItemName = "請求先コード (" & (i + 1).ToString & "列目)  "

                        If strVal = "" Then
                            ' A chosen billing column must have a value. Without the column,
                            ' SEQSK_CD stays equal to the customer code.
                            PO_ErrMsg = "インポート項目に指定する場合、" & strItemName & "は必ず値を指定してください"
                            GoTo PROC_EXIT

                        End If

                        '自得意先コードに指定の場合はコードチェック省略
                        If strVal <> PO_Struct.CD.Trim Then
                            ' A code other than the line's own customer code is looked up through
                            ' FK02_Search_Seqsk, and only a result of 0 counts as found.
                            ' PO_Struct.CD holds the code only if the code column comes before
                            ' this one in m_arrID.
                            intRtn = FK02_Search_Seqsk(strVal, False, FK02.FK02Siyokbn.SiyoAll, "", 0, 0)
                            If intRtn <> gcNORMAL Then
                                PO_ErrMsg = strItemName & "に未登録のコードが指定されています     値 = " & strVal
                                GoTo PROC_EXIT
                            End If
                        End If

                        ' A code different from the customer code makes OYA_FL Ko after the loop.
                        PO_Struct.SEQSK_CD = strVal
                    '----------------------------------------------------
                    '■入金グループ
                    '----------------------------------------------------
                    Case MyId.NYUKIN_GRP_KBN
                        strItemName = "入金グループ (" & (i + 1).ToString & "列目)  "

                        ' The value is only cut to 10; there is no code lookup or content check.
                        strVal = Com06_StrCut(strVal, 10, "L", False)

                        PO_Struct.NYUKIN_GRP_KBN = strVal

                    '----------------------------------------------------
                    '■単価種類
                    '----------------------------------------------------
                    Case MyId.TKA_SYURUI
                        ' 0:標準売上単価、1～4:売上単価1～4

                        '数値範囲チェック
                        If strVal <> CStr(0) And strVal <> CStr(1) And
                            strVal <> CStr(2) And strVal <> CStr(3) And
                            strVal <> CStr(4) Then

                            ' Only the exact texts "0" to "4" pass.
                            PO_ErrMsg = "単価種類 (" & (i + 1).ToString & "列目) に " & CStr(0) &
                                        "," & CStr(1) & "," & CStr(2) & "," & CStr(3) & "," & CStr(4) & " 以外の値が指定されています     値 = " & strVal
                            GoTo PROC_EXIT
                        End If

                        PO_Struct.TKA_SYURUI = CInt(strVal)

                    '----------------------------------------------------
                    '■単価掛率
                    '----------------------------------------------------
                    Case MyId.TKA_KAKE_RATE
                        strItemName = "単価掛率 (" & (i + 1).ToString & "列目) "

                        '数字チェック
                        If Not IsNumeric(strVal) Then
                            PO_ErrMsg = strItemName & "が数値ではありません     値 = " & strVal
                            GoTo PROC_EXIT
                        End If

                        '数値範囲チェック(文字ｻｲｽﾞ以内)--DBｻｲｽﾞ
                        If CInt(strVal) < 0 Or CInt(strVal) > 255 Then
                            ' Example: 100 passes and 256 fails. A decimal text such as "1.5"
                            ' passes IsNumeric and is turned into 2 by CInt before the range test.
                            PO_ErrMsg = strItemName & "が範囲外です(指定可能範囲 0～255)     値 = " & strVal
                            GoTo PROC_EXIT
                        End If


                        ' Stored as the converted integer, so "007" is saved as 7.
                        PO_Struct.TKA_KAKE_RATE = CInt(strVal)

                    '----------------------------------------------------
                    '■税処理区分
                    '----------------------------------------------------
                    Case MyId.TAX_PROC_FL
                        ' 0:請求時外税、1:伝票毎外税、2:伝票毎内税、9: 税計算なし

                        '数値範囲チェック
                        If strVal <> CStr(0) And strVal <> CStr(1) And
                            strVal <> CStr(2) And strVal <> CStr(9) Then
                            ' Only 0, 1, 2 and 9 pass; 3 to 8 are rejected.
                            PO_ErrMsg = "税処理区分 (" & (i + 1).ToString & "列目) に " & CStr(0) & "," & CStr(1) & "," & CStr(2) & "," & CStr(9) & " 以外の値が指定されています     値 = " & strVal
                            GoTo PROC_EXIT
                        End If

                        PO_Struct.TAX_PROC_FL = CInt(strVal)

                    '----------------------------------------------------
                    '■税端数区分
                    '----------------------------------------------------
                    Case MyId.TAX_HSU_FL
                        ' 0:切捨、1:切上、2:四捨五入

                        '数値範囲チェック
                        If strVal <> CStr(0) And strVal <> CStr(1) And
                            strVal <> CStr(2) Then
                            ' Only the exact texts "0", "1" and "2" pass.
                            PO_ErrMsg = "税端数区分 (" & (i + 1).ToString & "列目) に " & CStr(0) & "," & CStr(1) & "," & CStr(2) & " 以外の値が指定されています     値 = " & strVal
                            GoTo PROC_EXIT
                        End If

                        PO_Struct.TAX_HSU_FL = CInt(strVal)

                    '----------------------------------------------------
                    '■口座コード
                    '----------------------------------------------------
                    Case MyId.KOZA_CD
                        If strVal <> "" Then
                            'コードチェック
                            Dim flgFind As Boolean = False

                            For sub1 As Integer = 0 To m_lstKoza.Count - 1
                                ' m_lstKoza is loaded only when this column is imported, which is
                                ' always the case when this branch runs.
                                If m_lstKoza(sub1).CD.Trim = strVal Then
                                    flgFind = True
                                    Exit For
                                End If
                            Next

                            If flgFind = False Then
                                PO_ErrMsg = "口座コード (" & (i + 1).ToString & "列目) に未登録のコードが指定されています     値 = " & strVal
                                GoTo PROC_EXIT
                            End If

                        End If

                        ' When JIDO_HIKI_KOZA_FL is 0, the auto-debit check after the loop
                        ' requires this code to be non-blank.
                        PO_Struct.KOZA_CD = strVal


                    '----------------------------------------------------
                    '■相殺仕入先コード
                    '----------------------------------------------------
                    Case MyId.SOUSAI_SIRSK_CD
                        If strVal <> "" Then

                            '======== 仕入先マスタコードチェック Start =================================
                            Dim flgFind As Boolean = False

                            For sub1 As Integer = 0 To m_lstSirsk.Count - 1
                                If m_lstSirsk(sub1).CD.Trim = strVal Then
                                    flgFind = True
                                    Exit For
                                End If
                            Next

                            If flgFind = False Then
                                PO_ErrMsg = "相殺仕入先コード (" & (i + 1).ToString & "列目) に未登録のコードが指定されています     値 = " & strVal
                                GoTo PROC_EXIT
                            End If
                            '======== 仕入先マスタコードチェック End ===================================

                        End If
                        ' A blank value passes and clears any stored offset supplier.
                        PO_Struct.SOUSAI_SIRSK_CD = strVal


                    '----------------------------------------------------
                    '■振込依頼人名
                    '----------------------------------------------------
                    Case MyId.IRAININ_NM
                        If strVal <> "" Then

                            ' Only the character set is checked here; this value is not cut to any
                            ' length.
                            If Com06_IsZenginString(strVal) = False Then
                                PO_ErrMsg = "振込依頼人名 (" & (i + 1).ToString & "列目) に全銀フォーマットで使用できない値が指定されています     値 = " & strVal
                                GoTo PROC_EXIT
                            End If

                        End If
                        PO_Struct.IRAININ_NM = strVal

                    '----------------------------------------------------
                    '■FB振替依頼
                    '----------------------------------------------------
                    Case MyId.JIDO_HIKI_YOUHI
                        ' Only the exact text "0" or "1" passes, so the column cannot be left
                        ' blank.
                        If strVal <> "0" And strVal <> "1" Then
                            PO_ErrMsg = "FB振替依頼 (" & (i + 1).ToString & "列目) に 0,1  以外の値が指定されています"
                            GoTo PROC_EXIT
                        Else
                            ' A value of 1 turns on the debit checks after the loop.
                            PO_Struct.JIDO_HIKI_YOUHI = CInt(strVal)
                        End If

                    '----------------------------------------------------
                    '■引落口座指定
                    '----------------------------------------------------
                    Case MyId.JIDO_HIKI_KOZA_FL
                        If strVal <> "0" And strVal <> "1" Then
                            PO_ErrMsg = "引落口座指定 (" & (i + 1).ToString & "列目) に 0,1  以外の値が指定されています"
                            GoTo PROC_EXIT
                        Else
                            ' After the loop, 0 requires a trade account code and 1 requires all
                            ' six bank fields.
                            PO_Struct.JIDO_HIKI_KOZA_FL = CInt(strVal)
                        End If

                    '----------------------------------------------------
                    '■引落銀行コード
                    '----------------------------------------------------
                    Case MyId.JIDO_BANK_CD
                        strItemName = "引落銀行コード (" & (i + 1).ToString & "列目) "

                        If strVal.Trim <> "" Then
                            '全角文字チェック
                            If enc.GetByteCount(strVal) <> strVal.Length Then
                                ' A blank value skips every check and is stored as blank. Whether
                                ' it is needed is decided after the loop.
                                PO_ErrMsg = strItemName & "に全角文字が入っています     値 = " & strVal
                                GoTo PROC_EXIT
                            End If

                            '数字チェック
                            If Not IsNumeric(strVal) Then
                                ' IsNumeric runs after the half-width test, so full-width digits
                                ' are reported as full-width rather than as non-numeric.
                                PO_ErrMsg = strItemName & "に数字以外が含まれています     値 = " & strVal
                                GoTo PROC_EXIT
                            End If

                            '桁数チェック
                            If enc.GetByteCount(strVal) <> 4 Then
                                ' After the half-width test, the byte count equals the length, so
                                ' this asks for exactly four characters. For example, "0001"
                                ' passes and "001" fails.
                                PO_ErrMsg = "指定された" & strItemName & "が" & CStr(4) & "桁ではありません     値 = " & strVal
                                GoTo PROC_EXIT
                            End If

                        End If

                        ' The length is checked again after the loop, because an existing
                        ' customer's stored value may be used instead.
                        PO_Struct.JIDO_BANK_CD = strVal

                    '----------------------------------------------------
                    '■引落銀行名
                    '----------------------------------------------------
                    Case MyId.JIDO_BANK_NM
                        If strVal <> "" Then
                            '全銀文字チェック
                            If Com06_IsZenginString(strVal) = False Then
                                ' Characters are checked on the full value before it is cut.
                                PO_ErrMsg = "引落銀行名 (" & (i + 1).ToString & "列目) に全銀フォーマットで使用できない値が指定されています     値 = " & strVal
                                GoTo PROC_EXIT
                            End If

                            ' Characters are checked before the value is cut to 15.
                            strVal = Com06_StrCut(strVal, 15, "L", False)
                        End If
                        ' A blank value passes and is stored, and the post-loop check then
                        ' requires it when debit is set up from the customer.
                        PO_Struct.JIDO_BANK_NM = strVal

                    '----------------------------------------------------
                    '■引落支店コード
                    '----------------------------------------------------
                    Case MyId.JIDO_SITEN_CD
                        strItemName = "引落支店コード (" & (i + 1).ToString & "列目) "

                        If strVal.Trim <> "" Then
                            '全角文字チェック
                            If enc.GetByteCount(strVal) <> strVal.Length Then
                                PO_ErrMsg = strItemName & "に全角文字が入っています     値 = " & strVal
                                GoTo PROC_EXIT
                            End If

                            '数字チェック
                            If Not IsNumeric(strVal) Then
                                PO_ErrMsg = strItemName & "に数字以外が含まれています     値 = " & strVal
                                GoTo PROC_EXIT
                            End If

                            '桁数チェック
                            If enc.GetByteCount(strVal) <> 3 Then
                                ' Exactly three characters. For example, "123" passes and "12"
                                ' fails.
                                PO_ErrMsg = "指定された" & strItemName & "が" & CStr(3) & "桁ではありません     値 = " & strVal
                                GoTo PROC_EXIT
                            End If
                        End If

                        ' The three-character rule is checked again after the loop for the
                        ' finished record.
                        PO_Struct.JIDO_SITEN_CD = strVal

                    '----------------------------------------------------
                    '■引落支店名
                    '----------------------------------------------------
                    Case MyId.JIDO_SITEN_NM
                        If strVal <> "" Then
                            '全銀文字チェック
                            If Com06_IsZenginString(strVal) = False Then
                                PO_ErrMsg = "引落支店名 (" & (i + 1).ToString & "列目) に全銀フォーマットで使用できない値が指定されています     値 = " & strVal
                                GoTo PROC_EXIT
                            End If
                            strVal = Com06_StrCut(strVal, 15, "L", False)
                        End If
                        ' The character check runs before the value is cut to 15, as for the bank
                        ' name.
                        PO_Struct.JIDO_SITEN_NM = strVal

                    '----------------------------------------------------
                    '■引落口座種別
                    '----------------------------------------------------
                    Case MyId.JIDO_KOZA_SYU
                        If strVal.Trim <> "" Then
                            If strVal <> CStr(2) And
                               strVal <> CStr(1) Then
                                ' Only "1" or "2" pass when a value is given.
                                PO_ErrMsg = "引落口座種別 (" & (i + 1).ToString & "列目) に " & CStr(2) & "," & CStr(1) & " 以外の値が指定されています"
                                GoTo PROC_EXIT
                            End If
                        End If

                        ' A blank value leaves the account type from Initialize or from the stored
                        ' record.
                        If strVal <> "" Then
                            ' CInt always succeeds here, because only "1" or "2" reaches this
                            ' line.
                            PO_Struct.JIDO_KOZA_SYU = CInt(strVal)
                        End If
                    '----------------------------------------------------
                    '■引落口座番号
                    '----------------------------------------------------
                    Case MyId.JIDO_KOZA_NO
                        If strVal.Trim <> "" Then
                            strItemName = "引落口座番号" &
                                                        " (" & (i + 1).ToString & "列目) "

                            '全角文字チェック
                            If enc.GetByteCount(strVal) <> strVal.Length Then
                                PO_ErrMsg = strItemName & "に全角文字が入っています     値 = " & strVal
                                GoTo PROC_EXIT
                            End If

                            '数字チェック
                            If Not IsNumeric(strVal) Then
                                PO_ErrMsg = strItemName & "に数字以外が含まれています     値 = " & strVal
                                GoTo PROC_EXIT
                            End If


                            '桁数チェック
                            If enc.GetByteCount(strVal) <> 7 Then
                                ' Seven characters exactly. For example, "1234567" passes and
                                ' "123456" fails.
                                PO_ErrMsg = "指定された" & strItemName & "が" & CStr(7) & "桁ではありません     値 = " & strVal
                                GoTo PROC_EXIT
                            End If
                        End If

                        ' The seven-character rule is checked again after the loop for the
                        ' finished record.
                        PO_Struct.JIDO_KOZA_NO = strVal

                    '----------------------------------------------------
                    '■引落口座名義
                    '----------------------------------------------------
                    Case MyId.JIDO_MEIGI
                        If strVal <> "" Then
                            '全銀文字チェック
                            If Com06_IsZenginString(strVal) = False Then
                                PO_ErrMsg = "引落口座名義 (" & (i + 1).ToString & "列目) に全銀フォーマットで使用できない値が指定されています     値 = " & strVal
                                GoTo PROC_EXIT
                            End If

                            strVal = Com06_StrCut(strVal, 30, "L", False)
                        End If
                        ' Cut to 30 after the character check.
                        PO_Struct.JIDO_MEIGI = strVal


                    '----------------------------------------------------
                    '■通貨コード
                    '----------------------------------------------------
                    Case MyId.TUKA_CD
                        ' A blank value keeps JPY for a new customer, or the stored currency for
                        ' an existing one.
                        If strVal <> "" Then
                            'コードチェック
                            Dim flgFind As Boolean = False

                            For sub1 As Integer = 0 To m_lstTuka.Count - 1
                                ' The currency list is always loaded, and loaded again when this
                                ' column is imported, so the lookup never runs against an unloaded
                                ' list.
                                If m_lstTuka(sub1).CD.Trim = strVal Then
                                    flgFind = True
                                    Exit For
                                End If
                            Next

                            If flgFind = False Then
                                ' An unknown code stops the line. Only a blank value falls back to
                                ' the default.
                                PO_ErrMsg = "通貨コード (" & (i + 1).ToString & "列目) に未登録のコードが指定されています     値 = " & strVal
                                GoTo PROC_EXIT
                            End If
                            PO_Struct.TUKA_CD = strVal 'TUKA_CDがNullになっていたら制約で落ちるため値がある時だけセット
                        End If


                    '----------------------------------------------------
                    '■与信常備終了日
                    '----------------------------------------------------
                    Case MyId.YSN_T_DAY
                        '2019/11/20 Ⅰコース対応 add
                        If strVal <> "" Then
                            ' A blank value skips the check and is stored as blank.
                            If Com06_CheckYmd(strVal) <> gcNORMAL Then
                                ' Com06_CheckYmd decides what counts as a valid date. The tooltip
                                ' asks for yyyymmdd.
                                PO_ErrMsg = "与信常備終了日 (" & (i + 1).ToString & "列目) が正しい日付ではありません     値 = " & strVal
                                GoTo PROC_EXIT
                            End If
                        End If

                        ' Stored as the text given, with no reformatting.
                        PO_Struct.YSN_T_DAY = strVal

                    '----------------------------------------------------
                    '■与信常備限度額
                    '----------------------------------------------------
                    Case MyId.YSN_T_GAK
                        strItemName = "予信常備限度額 (" & (i + 1).ToString & "列目) "

                        '数字チェック
                        If Not IsNumeric(strVal) Then
                            ' A blank value fails IsNumeric, so this column needs a value whenever
                            ' it is chosen.
                            PO_ErrMsg = strItemName & "が数値ではありません     値 = " & strVal
                            GoTo PROC_EXIT
                        End If

                        '数値範囲チェック(文字ｻｲｽﾞ以内)--DBｻｲｽﾞNUMBER(14)とする
                        If CDec(strVal) < 0 Or CDec(strVal) > 999999999999 Then
                            ' The bound test uses CDec because the upper bound 999999999999 is
                            ' beyond the Integer range that CInt could hold.
                            PO_ErrMsg = strItemName & "が範囲外です(指定可能範囲 0～" & CStr(999999999D) & ")     値 = " & strVal
                            GoTo PROC_EXIT
                        End If


                        ' Stored as a Decimal, so a fractional text such as "100.5" keeps its
                        ' fraction.
                        PO_Struct.YSN_T_GAK = CDec(strVal)

                    '----------------------------------------------------
                    '■与信臨時終了日
                    '----------------------------------------------------
                    Case MyId.YSN_R_DAY
                        '2019/11/20 Ⅰコース対応 add
                        If strVal <> "" Then
                            If Com06_CheckYmd(strVal) <> gcNORMAL Then
                                ' This uses the same date rule as the standing-limit end date, and
                                ' a blank value skips it.
                                PO_ErrMsg = "与信臨時終了日 (" & (i + 1).ToString & "列目) が正しい日付ではありません     値 = " & strVal
                                GoTo PROC_EXIT
                            End If
                        End If

                        ' Stored as the text given.
                        PO_Struct.YSN_R_DAY = strVal

                    '----------------------------------------------------
                    '■与信臨時限度額
                    '----------------------------------------------------
                    Case MyId.YSN_R_GAK
                        strItemName = "予信臨時限度額 (" & (i + 1).ToString & "列目) "

                        '数字チェック
                        If Not IsNumeric(strVal) Then
                            ' A blank value fails IsNumeric, as it does for the standing limit.
                            PO_ErrMsg = strItemName & "が数値ではありません     値 = " & strVal
                            GoTo PROC_EXIT
                        End If

                        '数値範囲チェック(文字ｻｲｽﾞ以内)--DBｻｲｽﾞNUMBER(14)とする
                        If CDec(strVal) < 0 Or CDec(strVal) > 999999999999 Then
                            ' The bound test uses CDec for the same reason as the standing limit.
                            PO_ErrMsg = strItemName & "が範囲外です(指定可能範囲 0～" & CStr(999999999D) & ")     値 = " & strVal
                            GoTo PROC_EXIT
                        End If


                        ' Stored as a Decimal, exactly as the standing limit is.
                        PO_Struct.YSN_R_GAK = CDec(strVal)

                    '----------------------------------------------------
                    '■備考
                    '----------------------------------------------------
                    Case MyId.BIKOU
                        ' The three remark fields are cut to 100 each with no content check.
                        strVal = Com06_StrCut(strVal, 100, "L", False)
                        PO_Struct.BIKOU = strVal

                    '----------------------------------------------------
                    '■備考2
                    '----------------------------------------------------
                    Case MyId.BIKOU2
                        strVal = Com06_StrCut(strVal, 100, "L", False)
                        PO_Struct.BIKOU2 = strVal

                    '----------------------------------------------------
                    '■備考3
                    '----------------------------------------------------
                    Case MyId.BIKOU3
                        strVal = Com06_StrCut(strVal, 100, "L", False)
                        PO_Struct.BIKOU3 = strVal

                    '----------------------------------------------------
                    '■使用区分
                    '----------------------------------------------------
                    Case MyId.SIYO_KBN
                        ' 0:使用しない、1:使用する、2:売上停止

                        '数値範囲チェック
                        If strVal <> CStr(0) And strVal <> CStr(1) And
                            strVal <> CStr(2) Then
                            ' Only the exact texts "0", "1" and "2" pass.
                            PO_ErrMsg = "使用区分 (" & (i + 1).ToString & "列目) に " & CStr(0) & "," & CStr(1) & "," & CStr(2) & " 以外の値が指定されています"
                            GoTo PROC_EXIT
                        End If

                        ' For an existing customer this overwrites the stored use status. Without
                        ' this column, the stored status is kept.
                        PO_Struct.SIYO_KBN = CInt(strVal)

                    ' Any ID not handled above stops the line. m_arrID may therefore hold only the
                    ' MyId values listed in this Select.
                    Case Else
                        ' The unknown ID is shown in the message so the mismatch between the
                        ' screen list and this Select can be traced.
                        PO_ErrMsg = "指定された項目IDが見つかりません ID=" & m_arrID(i)
                        GoTo PROC_EXIT
                End Select
            Next
            '得意先をループし各項目IDの処理を実行---------------------END

            '-------------------------------------------------
            '■ＯＹＡフラグの設定（得意先コードと請求先コードを比較）
            '-------------------------------------------------
            If PO_Struct.CD.Trim() = PO_Struct.SEQSK_CD.Trim() Then
                ' Both codes are trimmed before comparing. For example, CD "A100" with SEQSK_CD
                ' "A100" gives Oya, and SEQSK_CD "B200" gives Ko.
                PO_Struct.OYA_FL = genmOyaFl.Oya
            Else
                PO_Struct.OYA_FL = genmOyaFl.Ko
            End If

            '-------------------------------------------------
            '■一部項目の前チェックと同じ指定必須条件のチェック
            '-------------------------------------------------
            '自動引落しするかつ、引落口座指定が得意先で設定_
            'の場合、金融機関情報が必須------------------------------START

            If PO_Struct.JIDO_HIKI_YOUHI = 1 Then
                ' 0 means the trade account is used for debit, so KOZA_CD must be set.
                If PO_Struct.JIDO_HIKI_KOZA_FL = 0 Then  '　引落口座に取引口座を使用
                    '「引落口座が取引口座を使用する」にも関わらず_
                    '取引口座が未設定の場合エラー（取引口座必須入力NG）---Start
                    If PO_Struct.KOZA_CD.Trim = "" Then
                        ' The account code may come from the file or from the stored record,
                        ' because the test runs on the finished record.
                        PO_ErrMsg = "振替依頼をする、かつ、引落口座に取引口座を使用する場合は取引口座の設定が必要です"
                        GoTo PROC_EXIT
                    End If
                    '「引落口座が取引口座を使用する」にも関わらず_
                    '取引口座が未設定の場合エラー（取引口座必須入力NG）---End
                Else
                    '口座指定「得意先で設定」に設定されているのに_
                    '振替口座情報が設定されていない場合（入力必須チェックNG)---Start
                    If PO_Struct.JIDO_BANK_CD.Trim = "" OrElse
                       PO_Struct.JIDO_BANK_NM.Trim = "" OrElse
                       PO_Struct.JIDO_SITEN_CD.Trim = "" OrElse
                       PO_Struct.JIDO_SITEN_NM.Trim = "" OrElse
                       PO_Struct.JIDO_KOZA_NO.Trim = "" OrElse
                       PO_Struct.JIDO_MEIGI.Trim = "" Then
                        ' Any of the six text fields left blank fails. The account type is not
                        ' among them, since it is numeric.
                        PO_ErrMsg = "振替依頼をする、かつ、得意先で口座情報を指定する場合は引落銀行コードから引落口座名義まで指定が必要です"
                        GoTo PROC_EXIT
                    End If
                    '口座指定「得意先で設定」に設定されているのに_
                    '振替口座情報が設定されていない場合（入力必須チェックNG)---End

                    '銀行コードの桁数チェック
                    If PO_Struct.JIDO_BANK_CD.Trim.Length <> 4 Then
                        ' The lengths are checked again on the finished record because these
                        ' values may come from the stored customer rather than from the file,
                        ' where the per-column checks ran.
                        PO_ErrMsg = "引落口座の銀行ｺｰﾄﾞは" & CStr(4) & "桁を指定してください"
                        GoTo PROC_EXIT
                    End If

                    '支店コードの桁数チェック
                    If PO_Struct.JIDO_SITEN_CD.Trim.Length <> 3 Then
                        ' The branch code must be exactly three characters after trimming.
                        PO_ErrMsg = "引落口座の支店ｺｰﾄﾞは" & CStr(3) & "桁を指定してください"
                        GoTo PROC_EXIT
                    End If

                    If PO_Struct.JIDO_KOZA_NO.Trim.Length <> 7 Then
                        ' The account number must be exactly seven characters after trimming.
                        PO_ErrMsg = "引落口座の口座番号は" & CStr(7) & "桁を指定してください"
                        GoTo PROC_EXIT
                    End If


                End If

                '自動引落しする場合、使用する回収方法は回収種別が口振のもののみ許す-----------START
                For i As Integer = 0 To 5
                    ' Six slots are tested: i = 0 to 2 are the monthly cut-off slots, 3 and 4 the
                    ' interim and final settlements, and 5 the per-invoice collection.
                    Dim strKaisyuKind As String = ""
                    Select Case i
                        Case 0
                            ' A day of 0 means the slot is unused, so its collection code is not
                            ' checked.
                            If PO_Struct.SIME_YMD1 = 0 Then Continue For
                            strItemName = "KAISYU_CD1"
                            strKaisyuKind = PO_Struct.KAISYU_CD1.Trim
                        Case 1
                            If PO_Struct.SIME_YMD2 = 0 Then Continue For
                            strItemName = "KAISYU_CD2"
                            strKaisyuKind = PO_Struct.KAISYU_CD2.Trim
                        Case 2
                            If PO_Struct.SIME_YMD3 = 0 Then Continue For
                            strItemName = "KAISYU_CD3"
                            strKaisyuKind = PO_Struct.KAISYU_CD3.Trim
                        Case 3
                            ' A blank settlement date means the slot is unused.
                            If PO_Struct.CHUKET_MD.Trim = "" Then Continue For
                            strItemName = "CHUKET_KAISYU_CD"
                            strKaisyuKind = PO_Struct.CHUKET_KAISYU_CD.Trim
                        Case 4
                            If PO_Struct.HONKET_MD.Trim = "" Then Continue For
                            strItemName = "HONKET_KAISYU_CD"
                            strKaisyuKind = PO_Struct.HONKET_KAISYU_CD.Trim
                        Case 5
                            ' The per-invoice code matters only when SIME_TYPE is Tudo.
                            If PO_Struct.SIME_TYPE <> genmSimeType.Tudo Then Continue For
                            strItemName = "KAISYU_CD_TUDO"
                            strKaisyuKind = PO_Struct.KAISYU_CD_TUDO.Trim
                    End Select

                    '回収方法が2件以上登録されているケースを考慮
                    Dim lstRet As New List(Of CLS_M23_Kaisyu.gtypKaisyu)
                    ' The code is looked up again because one collection code can have several
                    ' rows. Only a code with exactly one row, whose first kind is Koufuri, is
                    ' accepted.
                    intRtn = m_clsKaisyu.GetKaisyu(lstRet, "", strKaisyuKind, 0D)
                    ' The second argument is a blank message rather than PO_ErrMsg, so this method
                    ' writes its own message on failure.
                    If intRtn <> gcNORMAL Then
                        PO_ErrMsg = "回収方法マスタのチェックに失敗しました。（回収方法ｺｰﾄﾞ＝" & strKaisyuKind & ")"
                        GoTo PROC_EXIT
                    End If
                    ' Example: a code stored with two rows is rejected here even if both rows are
                    ' Koufuri.
                    If lstRet.Count > 1 Then
                        PO_ErrMsg = "自動引落をする得意先の場合、回収方法コードには回収方法が１行のみのコードを指定してください"
                        GoTo PROC_EXIT
                    End If
                    If lstRet(0).KAISYU_SYU_FL_1 <> genmKaisyuSyuFl.Koufuri Then
                        PO_ErrMsg = "自動引落をする得意先の場合、回収種別が「口振」の回収方法コードを指定してください"
                        GoTo PROC_EXIT
                    End If
                Next
                '自動引落しする場合、使用する回収方法は回収種別が口振のもののみ許す-----------END
            End If

            '自動引落しするかつ、引落口座指定が得意先で設定_
            'の場合、金融機関情報が必須------------------------------END

            If m_existMyRec Then
                ' Times come from the server. TRK_YMD is set only for new rows, so an update keeps
                ' the original registration date while MNT_YMD and INPMAN change.
                PO_Struct.MNT_YMD = gcnnMain.GetSvrTime(False)
                ' The registration date is not touched, so an update keeps the stored TRK_YMD.
                PO_Struct.INPMAN = gstrInpMan
            Else
                ' A new row gets both the maintenance time and the registration time from the
                ' server.
                PO_Struct.MNT_YMD = gcnnMain.GetSvrTime(False)
                PO_Struct.TRK_YMD = gcnnMain.GetSvrTime(False)
                PO_Struct.INPMAN = gstrInpMan
            End If

            ' Reached only when every column and the after-loop checks have passed.
            intFuncRtn = gcNORMAL
PROC_EXIT:
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return intFuncRtn

    End Function


    '-----------------------------------------------------------------------
    '機能      :更新処理
    '
    '返り値    :0=正常終了、0以外=異常終了
    '
    '機能説明  :
    '
    '引数      :
    '          :PI_Struct       :   チェック対象データの構造体
    '          :PO_ErrMsg  　   :  (OUTPUT)エラーメッセージ
    '-----------------------------------------------------------------------
    Private Function Kousin(ByRef PI_Struct As CLS_M32_Toksk.gtypToksk, ByRef PO_ErrMsg As String) As Integer

        Const FNC_NAME As String = "Kousin"                 'ファンクション名

        ' Stays -255 on any failed write, which makes Import_Toksk roll back.
        Dim intFuncRtn As Integer = -255

        Dim intRtn As Integer

        Try
            PO_ErrMsg = ""
            '2021/11/09 Ⅰコース対応 add ----------------------------------------- START

            If m_existMyRec = False Then
                ' Insert or update follows m_existMyRec from this line's code column. Exit Try
                ' leaves intFuncRtn at -255, which makes the caller roll back, and the counters
                ' only count completed writes.
                intRtn = m_clsToksk.FncInsert(PI_Struct, False, PO_ErrMsg)
                If intRtn < gcNORMAL Then Exit Try

                ' The counters are reset at the start of Import_Toksk. After a rollback they still
                ' show what was attempted before the failure.
                m_insCnt += 1   '(AL表示用) 追加件数
            Else
                ' The record began as the stored row, so columns the file does not supply keep
                ' their stored values after the update.
                intRtn = m_clsToksk.FncUpdate(PI_Struct, False, PO_ErrMsg)
                If intRtn < gcNORMAL Then Exit Try

                ' Counts the update only after FncUpdate has returned without a negative result.
                m_updCnt += 1   '(AL表示用) 更新件数
            End If

            ' Success means exactly one of the two counters was increased for this line.
            intFuncRtn = gcNORMAL
PROC_EXIT:
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return intFuncRtn

    End Function


    '-----------------------------------------------------------------------
    '機能      :インポート項目リストの値設定（登録）
    '
    '返り値    :0=正常終了、0以外=異常終了
    '
    '機能説明  :マスタインポート項目ＩＤを追加
    '
    '引数      :PO_ListView     : インポート項目リストビューオブジェクト
    '          :PO_ErrMsg  　   :  (OUTPUT)エラーメッセージ
    '-----------------------------------------------------------------------
    Public Function SetListTokskItem(ByRef PO_ListView As System.Windows.Forms.ListView,
                                ByRef PO_ErrMsg As String) As Integer

        Const FNC_NAME As String = "SetListTokskItem"             'ファンクション名

        Dim intFuncRtn As Integer = -255
        Try
            PO_ErrMsg = ""

            ' A Nothing list returns -255 with a system message, and nothing is added.
            If PO_ListView Is Nothing Then
                PO_ErrMsg = "システムエラーです。インポート項目の設定先がNothingです"
                GoTo PROC_EXIT
            End If

            ' The list is cleared first, so calling this again does not add duplicate items.
            PO_ListView.Items.Clear()

            Dim item As System.Windows.Forms.ListViewItem

            ' i runs over every MyId value from 0 to ListEnd - 1, so the list order follows the
            ' enum order.
            For i As Integer = 0 To MyId.ListEnd - 1

                '一覧への追加
                item = New System.Windows.Forms.ListViewItem

                Select Case i
                    Case MyId.TOKSK_CD
                        ' The customer code is never offered in the list.
                        Continue For

                    Case MyId.TOKSK_KM : item.Text = "得意先カナ名"
                        item.ToolTipText = vbCrLf & CStr(100) & " ﾊﾞｲﾄまで"
                    Case MyId.TOKSK_NM1 : item.Text = "得意先名１"
                        item.ToolTipText = vbCrLf & CStr(100) & " ﾊﾞｲﾄまで"
                    Case MyId.TOKSK_NM2 : item.Text = "得意先名２"
                        item.ToolTipText = vbCrLf & CStr(100) & " ﾊﾞｲﾄまで"
                    Case MyId.KEISYO_NM : item.Text = "敬称"
                        item.ToolTipText = vbCrLf & CStr(4) & " ﾊﾞｲﾄまで"
                    Case MyId.TOKSK_RM : item.Text = "得意先略名"
                        item.ToolTipText = vbCrLf & CStr(20) & " ﾊﾞｲﾄまで"
                    Case MyId.YAYOI_HJO
                        ' This item is hidden unless the accounting software matches; BUGYO_TORISK
                        ' and DAIJIN_HJO follow the same rule.
                        If gunyKAIKEI_SOFT <> genmKaikeiSoft.Yayoi Then Continue For
                        item.Text = "弥生補助"
                        item.ToolTipText = vbCrLf & CStr(24) & " ﾊﾞｲﾄまで"
                        ' Yayoi, Bugyo and Daijin items are shown only for their own accounting
                        ' software, so at most one of the three appears.
                        item.ToolTipText = vbCrLf & "弥生補助はシフトJISで入力可能な文字しか設定できません。シフトJIS以外の文字が指定された場合は文字化けする可能性があります"
                    Case MyId.BUGYO_TORISK
                        If gunyKAIKEI_SOFT <> genmKaikeiSoft.Bugyo_i Then Continue For
                        item.Text = "奉行取引先"
                        item.ToolTipText = vbCrLf & "半角文字のみ"
                        item.ToolTipText &= vbCrLf & CStr(13) & " ﾊﾞｲﾄまで"
                    Case MyId.DAIJIN_HJO
                        If gunyKAIKEI_SOFT <> genmKaikeiSoft.Daijin Then Continue For
                        item.Text = "大臣補助"
                        item.ToolTipText = vbCrLf & "半角文字のみ"
                        item.ToolTipText &= vbCrLf & CStr(4) & " ﾊﾞｲﾄまで"
                    Case MyId.TIKU_CD : item.Text = "地区コード"
                        item.ToolTipText &= vbCrLf & "地区マスタに登録済みのコードを指定"
                    Case MyId.POST_NO : item.Text = "郵便番号"
                        item.ToolTipText &= vbCrLf & CStr(8) & " ﾊﾞｲﾄまで"
                    Case MyId.ADR1 : item.Text = "住所１"
                        item.ToolTipText &= vbCrLf & CStr(100) & " ﾊﾞｲﾄまで"
                    Case MyId.ADR2 : item.Text = "住所２"
                        item.ToolTipText &= vbCrLf & CStr(100) & " ﾊﾞｲﾄまで"
                    Case MyId.ADR3
                        ' ADR3, ADR4, GAIKOKU_FL and TUKA_CD appear only when gunyGAIKOKU_RIYO is
                        ' not 0.
                        If gunyGAIKOKU_RIYO = 0 Then Continue For
                        item.Text = "住所３"
                        item.ToolTipText &= vbCrLf & CStr(100) & " ﾊﾞｲﾄまで"
                    Case MyId.ADR4
                        If gunyGAIKOKU_RIYO = 0 Then Continue For
                        item.Text = "住所４"
                        item.ToolTipText &= vbCrLf & CStr(100) & " ﾊﾞｲﾄまで"
                    Case MyId.TELNO : item.Text = "電話番号"
                        item.ToolTipText &= vbCrLf & CStr(20) & " ﾊﾞｲﾄまで"
                    Case MyId.FAXNO : item.Text = "ＦＡＸ番号"
                        item.ToolTipText &= vbCrLf & CStr(20) & " ﾊﾞｲﾄまで"
                    Case MyId.MAIL : item.Text = "メールアドレス"
                        item.ToolTipText &= vbCrLf & CStr(50) & " ﾊﾞｲﾄまで"
                    Case MyId.URL : item.Text = "URL"
                        item.ToolTipText &= vbCrLf & CStr(50) & " ﾊﾞｲﾄまで"
                    Case MyId.GOTANTOU : item.Text = "先方担当者"
                        item.ToolTipText &= vbCrLf & CStr(100) & " ﾊﾞｲﾄまで"
                    Case MyId.SIME_TYPE : item.Text = "締切形式"
                        item.ToolTipText &= vbCrLf & "数字を指定"
                        item.ToolTipText &= vbCrLf & "0:月締め　1:週締め　2:都度請求"
                    Case MyId.KAISYU_CD_TUDO : item.Text = "回収方法都度請求用"
                        item.ToolTipText &= vbCrLf & "回収・決済方法マスタに登録済みのコードを指定"
                    Case MyId.SIME_YMD1 : item.Text = "締日1"
                        item.ToolTipText &= vbCrLf & "数字を指定"
                        item.ToolTipText &= vbCrLf & "月締めの場合1～27または99（末日）、週締めの場合、91～97、都度の場合は0"
                    Case MyId.KAISYU_CD1 : item.Text = "回収方法コード1"
                        item.ToolTipText &= vbCrLf & "回収・決済方法マスタに登録済みのコードを指定"
                    Case MyId.SIME_YMD2 : item.Text = "締日2"
                        item.ToolTipText &= vbCrLf & "数字を指定"
                        item.ToolTipText &= vbCrLf & "月締めの場合1～27または99（末日）、週締めの場合、91～97、都度の場合は0"
                    Case MyId.KAISYU_CD2 : item.Text = "回収方法コード2"
                        item.ToolTipText &= vbCrLf & "回収・決済方法マスタに登録済みのコードを指定"
                    Case MyId.SIME_YMD3 : item.Text = "締日3"
                        item.ToolTipText &= vbCrLf & "数字を指定"
                        item.ToolTipText &= vbCrLf & "月締めの場合1～27または99（末日）、週締めの場合、91～97、都度の場合は0"
                    Case MyId.KAISYU_CD3 : item.Text = "回収方法コード3"
                        item.ToolTipText &= vbCrLf & "回収・決済方法マスタに登録済みのコードを指定"
                    Case MyId.CHUKET_MD : item.Text = "中間決算月日"
                        item.ToolTipText &= vbCrLf & "数字4桁　yymm形式　で指定"
                    Case MyId.CHUKET_KAISYU_CD : item.Text = "中間決算　回収方法コード"
                        item.ToolTipText &= vbCrLf & "回収・決済方法マスタに登録済みのコードを指定"
                    Case MyId.HONKET_MD : item.Text = "本決算月日"
                        item.ToolTipText &= vbCrLf & "数字4桁　yymm形式　で指定"
                    Case MyId.HONKET_KAISYU_CD : item.Text = "本決算　回収方法コード"
                        item.ToolTipText &= vbCrLf & "回収・決済方法マスタに登録済みのコードを指定"
                    Case MyId.TESUURYO_FL : item.Text = "手数料負担区分"
                        item.ToolTipText &= vbCrLf & "数字を指定"
                        item.ToolTipText &= vbCrLf & "0:当方　1:先方"
                    Case MyId.TEGATA_SITE : item.Text = "手形サイト"
                        item.ToolTipText &= vbCrLf & "数値を指定"
                        item.ToolTipText &= vbCrLf & "0～999"
                    Case MyId.NHN_PRN_FL : item.Text = "納品書種類"
                        item.ToolTipText &= vbCrLf & "数字を指定"
                        item.ToolTipText &= vbCrLf & CStr(0) & ":不要　" & CStr(1) & ":標準"
                    Case MyId.SEK_PRN_FL : item.Text = "請求書種類"
                        item.ToolTipText &= vbCrLf & "数字を指定"
                        item.ToolTipText &= vbCrLf & "0=不要　1:標準"
                    Case MyId.TOKSK_SYUBETU : item.Text = "得意先種別"
                        item.ToolTipText &= vbCrLf & "数字を指定"
                        item.ToolTipText &= vbCrLf & "0:通常得意先　1:自社"
                    ' This relies on TOKSK_KBN1 to KBN5 being consecutive. For example, i = 39
                    ' gives "得意先区分3".
                    Case MyId.TOKSK_KBN1 To MyId.TOKSK_KBN5
                        ' Each classification item is labelled with its one-based position in the
                        ' block.
                        item.Text = "得意先区分" & CStr(i - MyId.TOKSK_KBN1 + 1)
                        item.ToolTipText &= vbCrLf & "半角1文字のみ"
                    Case MyId.KNG_HSU_FL : item.Text = "金額端数区分"
                        item.ToolTipText &= vbCrLf & "数字を指定"
                        item.ToolTipText &= vbCrLf & "0:切捨 1:切上 2:四捨五入"
                    Case MyId.JIGYOU_CD : item.Text = "事業所コード"
                        item.ToolTipText &= vbCrLf & "事業所マスタに登録済みのコードを指定"
                    Case MyId.EIG_TNT_CD : item.Text = "営業担当コード"
                        item.ToolTipText &= vbCrLf & "担当者マスタに登録済みのコードを指定"
                    Case MyId.GAIKOKU_FL
                        If gunyGAIKOKU_RIYO = 0 Then Continue For
                        item.Text = "国内/海外区分"
                        item.ToolTipText &= vbCrLf & "数字を指定"
                        item.ToolTipText &= vbCrLf & "0:国内、1:海外"
                    Case MyId.TOKSK_BNR_CD1 To MyId.TOKSK_BNR_CD5
                        ' This relies on consecutive values. For example, i = 48 gives 3, the same
                        ' number passed to GetTokskBnr for that list.
                        item.Text = "得意先分類コード" & CStr(i - MyId.TOKSK_BNR_CD1 + 1)
                        item.ToolTipText &= vbCrLf & "得意先分類マスタ" & CStr(i - MyId.TOKSK_BNR_CD1 + 1) & "に登録済みのコードを指定"
                    Case MyId.SEQSK_CD : item.Text = "請求先コード"
                        item.ToolTipText &= vbCrLf & "自得意先コードまたは登録済みの請求先コードを指定"
                    Case MyId.NYUKIN_GRP_KBN : item.Text = "入金グループ"
                        item.ToolTipText = vbCrLf & CStr(10) & " ﾊﾞｲﾄまで"
                    Case MyId.TKA_SYURUI : item.Text = "単価種類"
                        item.ToolTipText &= vbCrLf & "数字を指定"
                        item.ToolTipText &= vbCrLf & "0:標準売上単価　1～4:売上単価1～4"
                    Case MyId.TKA_KAKE_RATE : item.Text = "単価掛率"
                        item.ToolTipText &= vbCrLf & "数値を指定"
                        item.ToolTipText &= vbCrLf & "0～255"
                    Case MyId.TAX_PROC_FL : item.Text = "税処理区分"
                        item.ToolTipText &= vbCrLf & "数値を指定"
                        item.ToolTipText &= vbCrLf & "0:請求時外税　1:伝票毎外税　2:伝票毎内税　9:税計算なし"
                    Case MyId.TAX_HSU_FL : item.Text = "税端数区分"
                        item.ToolTipText &= vbCrLf & "数字を指定"
                        item.ToolTipText &= vbCrLf & "0:切捨 1:切上 2:四捨五入"
                    Case MyId.KOZA_CD : item.Text = "口座コード"
                        item.ToolTipText &= vbCrLf & "口座マスタに登録済みのコードを指定"
                    Case MyId.SOUSAI_SIRSK_CD : item.Text = "相殺仕入先コード"
                        item.ToolTipText &= vbCrLf & "仕入先マスタに登録済みのコードを指定"

                    ' This range covers 59 to 68, the FB items, and relies on consecutive values.
                    ' TUKA_CD at 69 falls outside it.
                    Case MyId.IRAININ_NM To MyId.JIDO_MEIGI
                        ' All ten FB items are hidden together when gunyFB_HIKI_NYUKIN_OPTION is
                        ' 0.
                        If gunyFB_HIKI_NYUKIN_OPTION = 0 Then Continue For
                        ' The inner Select labels each FB item, and its Case values fall inside
                        ' the outer range.
                        Select Case i
                            Case MyId.IRAININ_NM
                                item.Text = "振込依頼人名"
                                item.ToolTipText &= vbCrLf & "振込依頼人名のカナを指定"
                                item.ToolTipText &= vbCrLf & CStr(48) & " ﾊﾞｲﾄまで"
                            Case MyId.JIDO_HIKI_YOUHI
                                item.Text = "FB振替依頼"
                                item.ToolTipText &= vbCrLf & "数字を指定"
                                item.ToolTipText &= vbCrLf & "0:しない 1:する"
                            Case MyId.JIDO_HIKI_KOZA_FL
                                item.Text = "引落口座指定"
                                item.ToolTipText &= vbCrLf & "数字を指定"
                                item.ToolTipText &= vbCrLf & "0:取引口座を使用 1:得意先で設定"
                            Case MyId.JIDO_BANK_CD
                                item.Text = "引落銀行コード"
                                item.ToolTipText &= vbCrLf & "振替依頼する、かつ、引落口座指定が「得意先で設定」の場合は指定必須"
                                item.ToolTipText &= vbCrLf & ""
                                item.ToolTipText &= vbCrLf & "銀行コード（半角数字 " & CStr(4) & " 桁）を指定"
                            Case MyId.JIDO_BANK_NM
                                item.Text = "引落銀行名"
                                item.ToolTipText &= vbCrLf & "振替依頼する、かつ、引落口座指定が「得意先で設定」の場合は指定必須"
                                item.ToolTipText &= vbCrLf & ""
                                item.ToolTipText &= vbCrLf & "銀行名（半角カナ " & CStr(15) & " 桁まで）を指定"
                            Case MyId.JIDO_SITEN_CD
                                item.Text = "引落支店コード"
                                item.ToolTipText &= vbCrLf & "振替依頼する、かつ、引落口座指定が「得意先で設定」の場合は指定必須"
                                item.ToolTipText &= vbCrLf & ""
                                item.ToolTipText &= vbCrLf & "支店コード（半角数字 " & CStr(4) & " 桁）を指定"
                            Case MyId.JIDO_SITEN_NM
                                item.Text = "引落支店名"
                                item.ToolTipText &= vbCrLf & "振替依頼する、かつ、引落口座指定が「得意先で設定」の場合は指定必須"
                                item.ToolTipText &= vbCrLf & ""
                                item.ToolTipText &= vbCrLf & "支店名（半角カナ " & CStr(15) & " 桁まで）を指定"
                            Case MyId.JIDO_KOZA_SYU
                                item.Text = "引落口座種別"
                                item.ToolTipText &= vbCrLf & "振替依頼する、かつ、引落口座指定が「得意先で設定」の場合は指定必須"
                                item.ToolTipText &= vbCrLf & ""
                                item.ToolTipText &= vbCrLf & CStr(1) & ":普通、" & CStr(2) & ":当座"
                            Case MyId.JIDO_KOZA_NO
                                item.Text = "引落口座番号"
                                item.ToolTipText &= vbCrLf & "振替依頼する、かつ、引落口座指定が「得意先で設定」の場合は指定必須"
                                item.ToolTipText &= vbCrLf & ""
                                item.ToolTipText &= vbCrLf & "口座番号（半角数字 " & CStr(7) & " 桁）を指定"
                            Case MyId.JIDO_MEIGI
                                item.Text = "引落口座名義"
                                item.ToolTipText &= vbCrLf & "振替依頼する、かつ、引落口座指定が「得意先で設定」の場合は指定必須"
                                item.ToolTipText &= vbCrLf & ""
                                item.ToolTipText &= vbCrLf & "口座名義（半角カナ " & CStr(30) & " 桁まで）を指定"
                        End Select
                    Case MyId.TUKA_CD
                        If gunyGAIKOKU_RIYO = 0 Then Continue For
                        item.Text = "通貨コード"
                        item.ToolTipText &= vbCrLf & "通貨マスタに登録済みのコードを指定"
                    Case MyId.YSN_T_DAY : item.Text = "与信常備終了日"
                        item.ToolTipText &= vbCrLf & "日付を指定　yyyymmdd形式"
                    Case MyId.YSN_T_GAK : item.Text = "与信常備限度額"
                        item.ToolTipText &= vbCrLf & "数値を指定"
                        item.ToolTipText &= vbCrLf & "0～ 999999999999"
                    Case MyId.YSN_R_DAY : item.Text = "与信臨時終了日"
                        item.ToolTipText &= vbCrLf & "日付を指定　yyyymmdd形式"
                    Case MyId.YSN_R_GAK : item.Text = "与信臨時限度額"
                        item.ToolTipText &= vbCrLf & "数値を指定"
                        item.ToolTipText &= vbCrLf & "0～ 999999999999"
                    Case MyId.BIKOU : item.Text = "備考"
                        item.ToolTipText &= vbCrLf & CStr(100) & " ﾊﾞｲﾄまで"
                    Case MyId.BIKOU2 : item.Text = "備考2"
                        item.ToolTipText &= vbCrLf & CStr(100) & " ﾊﾞｲﾄまで"
                    Case MyId.BIKOU3 : item.Text = "備考3"
                        item.ToolTipText &= vbCrLf & CStr(100) & " ﾊﾞｲﾄまで"
                    Case MyId.SIYO_KBN : item.Text = "使用区分"
                        item.ToolTipText &= vbCrLf & "数字を指定"
                        item.ToolTipText &= vbCrLf & "0:使用しない　1:使用する　2:売上停止"
                End Select
                ' The tag carries the MyId value of the item.
                item.Tag = i

                ' An item with no text is not added, so any MyId without a case above stays out of
                ' the list.
                If item.Text.Trim <> "" Then
                    ' An item skipped by Continue For never reaches this point, so hidden items
                    ' are neither tagged nor added.
                    PO_ListView.Items.Add(item)
                End If

            Next

            ' Success only means the list was rebuilt; how many items were added depends on the
            ' option flags.
            intFuncRtn = gcNORMAL
PROC_EXIT:
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        ' Returns 0 after rebuilding the list, or -255 on a Nothing list or an exception.
        Return intFuncRtn

    End Function

    '-----------------------------------------------------------------------
    'インポート項目ID
    '-----------------------------------------------------------------------
    Private Enum MyId As Integer
        ''' <summary>
        ''' These values are stored as list tags and matched in CheckDataLine. The ranges in
        ''' SetListTokskItem and the literals 5 and 6 in GetOtherMaster depend on them, so add new
        ''' items just before ListEnd.
        ''' </summary>
        TOKSK_CD = 0
        TOKSK_KM = 1
        TOKSK_NM1 = 2
        TOKSK_NM2 = 3
        KEISYO_NM = 4
        TOKSK_RM = 5
        YAYOI_HJO = 6
        BUGYO_TORISK = 7
        DAIJIN_HJO = 8
        TIKU_CD = 9
        POST_NO = 10
        ADR1 = 11
        ADR2 = 12
        ADR3 = 13
        ADR4 = 14
        TELNO = 15
        FAXNO = 16
        MAIL = 17
        URL = 18
        GOTANTOU = 19
        SIME_TYPE = 20
        KAISYU_CD_TUDO = 21
        SIME_YMD1 = 22
        KAISYU_CD1 = 23
        SIME_YMD2 = 24
        KAISYU_CD2 = 25
        SIME_YMD3 = 26
        KAISYU_CD3 = 27
        CHUKET_MD = 28
        CHUKET_KAISYU_CD = 29
        HONKET_MD = 30
        HONKET_KAISYU_CD = 31
        TESUURYO_FL = 32
        TEGATA_SITE = 33
        NHN_PRN_FL = 34
        SEK_PRN_FL = 35
        TOKSK_SYUBETU = 36
        ''' <summary>
        ''' TOKSK_KBN1 to KBN5 must stay consecutive for the range case and the label arithmetic in
        ''' SetListTokskItem.
        ''' </summary>
        TOKSK_KBN1 = 37
        TOKSK_KBN2 = 38
        TOKSK_KBN3 = 39
        TOKSK_KBN4 = 40
        TOKSK_KBN5 = 41
        KNG_HSU_FL = 42
        JIGYOU_CD = 43
        EIG_TNT_CD = 44
        GAIKOKU_FL = 45
        ''' <summary>
        ''' TOKSK_BNR_CD1 to CD5 must stay consecutive, and their position in the block is the
        ''' number passed to GetTokskBnr.
        ''' </summary>
        TOKSK_BNR_CD1 = 46
        TOKSK_BNR_CD2 = 47
        TOKSK_BNR_CD3 = 48
        TOKSK_BNR_CD4 = 49
        TOKSK_BNR_CD5 = 50
        SEQSK_CD = 51
        NYUKIN_GRP_KBN = 52
        TKA_SYURUI = 53
        TKA_KAKE_RATE = 54
        TAX_PROC_FL = 55
        TAX_HSU_FL = 56
        KOZA_CD = 57
        SOUSAI_SIRSK_CD = 58
        ''' <summary>
        ''' IRAININ_NM through JIDO_MEIGI form the FB block that the FB option hides as one.
        ''' </summary>
        IRAININ_NM = 59
        JIDO_HIKI_YOUHI = 60
        JIDO_HIKI_KOZA_FL = 61
        JIDO_BANK_CD = 62
        JIDO_BANK_NM = 63
        JIDO_SITEN_CD = 64
        JIDO_SITEN_NM = 65
        JIDO_KOZA_SYU = 66
        JIDO_KOZA_NO = 67
        JIDO_MEIGI = 68
        TUKA_CD = 69
        YSN_T_DAY = 70
        YSN_T_GAK = 71
        YSN_R_DAY = 72
        YSN_R_GAK = 73
        BIKOU = 74
        BIKOU2 = 75
        BIKOU3 = 76
        SIYO_KBN = 77
        ''' <summary>
        ''' ListEnd must stay last. SetListTokskItem loops up to ListEnd - 1.
        ''' </summary>
        ListEnd = 78
    End Enum

End Module
