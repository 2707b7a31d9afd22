' Imports a tab-separated Shift_JIS text file of stock receipts and registers it as receipt slips
' inside one database transaction. DataImport drives three stages, and each stage reports progress
' to a form with a cancel button. ReadImportDataToList validates each data line into a DataTable,
' caches warehouse and product master records, and collects errors per file line. MakeNyuLst
' groups the sorted rows into slip headers with their lines. InsertNYUDataFromList then writes
' those slips. Any row error stops the run before the database is touched and produces a log, and
' the module-level lists and counters are shared by all stages and reset only at the start of
' DataImport.
Option Explicit On

Imports System.Text

Module MDL_F03_001
    '-- 戻り値(画面側 FRM_F03_001 の DataImport 判定: 0,10,100,-50,-150,-100) ------------
    Private Const RTN_SUC_WARNING As Integer = 10         '正常(警告あり)
    ''' <summary>
    ''' Returned from any stage when the Cancel button on the progress form is clicked, and when the
    ''' user answers No to the continue prompt.
    ''' </summary>
    Private Const RTN_CANCEL As Integer = 100             'キャンセル
    ''' <summary>
    ''' DataImport returns this when the error list is non-empty after reading or after slip
    ''' building. CheckDecimalPointValue also returns it after it has logged a row error.
    ''' </summary>
    Private Const RTN_ERR_SYORIGAI As Integer = -50       '取込データエラー
    ''' <summary>
    ''' Every function here starts its result at this value, so any GoTo ExitFunction that does not
    ''' set a code reports a system error.
    ''' </summary>
    Private Const RTN_ERR_SYSTEM As Integer = -255        'システムエラー
    ''' <summary>
    ''' All four not-found codes share the value 15. A lookup result of RTN_NG_NO_DATA is mapped to
    ''' the matching constant, so a caller can only tell them apart by which lookup it called.
    ''' </summary>
    Private Const RTN_NG_NO_DATA As Integer = 15          '該当データなし
    Private Const RTN_NG_SEARCH_M50 As Integer = 15       '倉庫マスタに未登録
    Private Const RTN_NG_SEARCH_M51 As Integer = 15       '担当者マスタに未登録(FK02_Search_Tanto の該当なし)
    Private Const RTN_NG_SEARCH_M52 As Integer = 15       '商品マスタに未登録
    '-- グローバル変数領域 ---------------------------------------------------------------
    Public g_Souko As CLS_M50_Souko.gtypSouko                     '倉庫マスタ
    '-- モジュール変数領域 ---------------------------------------------------------------
    '---- 設定値（DBより取得） ----------
    Private m_SoukoLst As New List(Of typSouko)                   '倉庫コード一覧
    ''' <summary>
    ''' Cached product masters. The position in this list is stored in the HinLstIdx column, and
    ''' SetBdStruct reads the name, spec, unit and rounding flag through it. The list must therefore
    ''' stay intact between reading and slip building; DataImport clears it only at entry.
    ''' </summary>
    Private m_HinLst As New List(Of typHin)                       '商品コード一覧
    ''' <summary>
    ''' Filled by AddToTanLst while slip headers are built, so each operator code is read from the
    ''' database once per import.
    ''' </summary>
    Private m_TanLst As New List(Of FK02.gtypTanto_Rec)           '担当者コード一覧
    ''' <summary>
    ''' One entry per 1-based file line. Any entry left after reading or after building stops the
    ''' import before the transaction starts.
    ''' </summary>
    Private m_ImpErrLst As New List(Of typImpErr)                 '取込エラー一覧
    ''' <summary>
    ''' Checked only after commit. A non-empty list turns a successful run into RTN_SUC_WARNING and
    ''' is written to the same log path.
    ''' </summary>
    Private m_ImpWrnLst As New List(Of typImpErr)                 '取込警告一覧

    '---- 取込データ格納構造体 ----------
    Private m_ImpTbl As DataTable
    Private m_ImpLst As New List(Of typImpData)

    '---- DB更新データ格納構造体 ----------
#Region "DB登録用データ"
    Private m_BdTotal As typBdTotal             '明細参照構造体
    ''' <summary>
    ''' Built by MakeNyuLst in sorted order, with one element per slip. InsertNYUDataFromList
    ''' consumes it in the same order.
    ''' </summary>
    Private m_ImpDenpyoLst As List(Of StockMovementSlips.MovementHeader)    'インポートデータ登録データ
    ''' <summary>
    ''' Accumulates ReadCnt, WriteCntDen and WriteCntMei during the run. It is handed to the caller
    ''' only after commit.
    ''' </summary>
    Private m_SyoriCnt As MDL_C22_Main.gtypSyoriCnt             '内部処理用集計カウント
#End Region

#Region "インポートデータ用構造体"
    ''' <summary>
    ''' エラー情報・警告情報構造体
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure typImpErr
        ''' <summary>
        ''' 1-based line number in the import file, as reported in the error log heading.
        ''' </summary>
        Dim LineNo As Integer
        ''' <summary>
        ''' All messages for the line, in the order they were added.
        ''' </summary>
        Dim Errors As List(Of String)
        Sub Initialize()
            LineNo = 0
            Errors = New List(Of String)
            Errors.Clear()
        End Sub
    End Structure
    ''' <summary>
    ''' 取込データ
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure typImpData
        Dim DEN_YMD As String               '伝票日付
        Dim IN_YMD As String                '入庫日
        Dim NYUSOUKO_CD As String           '倉庫コード
        Dim HIN_CD As String                '商品コード
        Dim LOT_NO As String                'LOT商品の場合 : LOT番号
        Dim SELL_BY_YMD As String           '賞味期限
        Dim BIKOU As String                 '備考1
        Dim BIKOU2 As String                '備考2
        Dim SUR As Decimal                  '数量
        Dim JUR As Decimal                  '重量
        Dim G_TANKA_FL As String            '原単価区分
        Dim TANKA As Decimal                '単価

        ''' <summary>
        ''' 1-based file line number, taken as Row + 1 from the read loop.
        ''' </summary>
        Dim RowIdxInTxtFile As Integer      '行番号
        Dim HinLstIdx As Integer            '商品コード一覧Idx

        Sub Initialize()
            DEN_YMD = ""
            IN_YMD = ""
            NYUSOUKO_CD = ""
            HIN_CD = ""
            LOT_NO = ""
            SELL_BY_YMD = ""
            BIKOU = ""
            BIKOU2 = ""
            SUR = 0
            JUR = 0
            ' Defaults to P, so a row whose flag fails validation still computes its amount from
            ' quantity.
            G_TANKA_FL = "P"
            TANKA = 0

            RowIdxInTxtFile = 0
            ' -1 means no cached product, for example when the product code is blank or not in the
            ' master.
            HinLstIdx = -1
        End Sub
    End Structure
    ''' <summary>
    ''' 倉庫情報格納用構造体
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure typSouko
        Dim SOUKO_CD As String       '倉庫コード
        ''' <summary>
        ''' Filled by GetOneSouko when the code is first seen.
        ''' </summary>
        Dim SoukoMst As CLS_M50_Souko.gtypSouko            '倉庫マスタ
        Sub Initialize()
            SOUKO_CD = ""
            SoukoMst = New CLS_M50_Souko.gtypSouko
            SoukoMst.Initialize()
        End Sub
    End Structure
    ''' <summary>
    ''' 商品情報格納用構造体
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure typHin
        Dim HIN_CD As String         '商品コード
        ''' <summary>
        ''' Filled by GetOneHin. It supplies LOT_FL and KNG_HSU_FL to the read checks, and the name,
        ''' spec and unit to the slip lines.
        ''' </summary>
        Dim HinMst As CLS_M52_Hin.gtypHin                  '商品マスタ
        Sub Initialize()
            HIN_CD = ""
            HinMst = New CLS_M52_Hin.gtypHin
            HinMst.Initialize(False)
        End Sub
    End Structure
    ''' <summary>
    ''' 伝票毎の明細集計情報
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure typBdTotal
        Dim LineCnt As Integer 'インポートデータ件数
        Dim KIN As Decimal     '伝票毎合計金額
        Dim ZEIOFF As Decimal  '伝票毎非課税対象額
        Dim ZEI As Decimal     '伝票毎課税対象額

        Sub Initialize()
            LineCnt = 0
            KIN = 0
            ZEIOFF = 0
            ZEI = 0
        End Sub
    End Structure
#End Region

#Region "列挙体"
    ''' <summary>インポートデータ取込用の列index値</summary>
    Private Enum ImpColIdx
        ''' <summary>
        ''' Field positions in each tab-separated data line. The values are used directly as indexes
        ''' into the split array, so their order must match the file layout.
        ''' </summary>
        Imp_DEN_YMD = 0
        Imp_IN_YMD
        Imp_NYUSOUKO_CD
        Imp_HIN_CD
        Imp_LOT_NO
        Imp_SELL_BY_YMD
        Imp_BIKOU
        Imp_BIKOU2
        Imp_SUR
        Imp_JUR
        Imp_G_TANKA_FL
        Imp_TANKA
        ''' <summary>
        ''' Equals the number of required fields, 12. A line with fewer fields aborts the whole
        ''' import, and extra fields are ignored.
        ''' </summary>
        ColCount
    End Enum
    Private Enum PosStd
        SikibetuChr_Start = 1
        SikibetuChr_Length = 2
        NeedLength = 1
    End Enum
    ''' <summary>
    ''' 処理続行警告の発生元処理をステップ番号で定義
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum enmStepNo
        ReadTxt                         '取込ファイルの読込・ロック処理
        MakeNyuLst                      '入庫伝票起こし処理
        InsertNyu                       '入庫伝票登録処理
    End Enum
#End Region

#Region "定数定義"
    ''' <summary>
    ''' These three labels are passed to the progress form in this order. SubSyoriNo 0, 1 and 2 in
    ''' the three stages select them.
    ''' </summary>
    Private Const C_NOTICE_READ_TXT As String = "インポートファイルの読み込み"
    Private Const C_NOTICE_MAKE_NYULST As String = "登録する入庫データの内容を作成"
    Private Const C_NOTICE_INSERT_NYU As String = "入庫データの登録"

    ''' <summary>
    ''' The encoding name used when the whole import file is read into memory.
    ''' </summary>
    Private Const C_CHRCODE_NAME As String = "shift_jis"        'インポートファイルエンコード名
    Private Const C_CHR_KAKOMI_MOJI As String = ""              'テキストファイルの囲み文字は設定しない
    Private Const C_DATA_READ_ROW As Integer = 3                '1行目:項目名、2行目:Start位置、3行目:Length位置の為、4行目からデータとする
#End Region

    Public Function DataImport(ByVal PI_OwnerForm As Form, _
                               ByVal PI_FullPath As String, _
                               ByVal PI_ErrLogFullPath As String, _
                               ByVal PI_JikkouLogFullPath As String, _
                               ByRef PO_SyoriCnt As MDL_C22_Main.gtypSyoriCnt, _
                               ByRef PO_ErrMsg As String, _
                               ByRef PO_SaiWrnMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "Function DataImport()"
        ' For example, the no-valid-data path sets only the message, so the caller receives -255
        ' with that text.
        Dim intRtn As Integer = RTN_ERR_SYSTEM
        Dim intCallRtn As Integer
        Dim strSikibetuainsuus As String = ""

        Dim strImpSyoriDateTime As String      '処理日時
        Dim bTran As Boolean = False
        Dim frmSyori As FRM_COM09_001 = Nothing
        Dim swJikkouLog As System.IO.StreamWriter = Nothing

        Try
            ' Both counters are zeroed first. PO_SyoriCnt receives the real counts only after
            ' commit, so any failure returns zeros.
            PO_SyoriCnt.Initialize()
            m_SyoriCnt.Initialize()

            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""
            ' The master caches are emptied on every call, so each import rereads warehouse,
            ' product and operator data from the database.
            m_ImpLst.Clear()
            m_SoukoLst.Clear()
            m_HinLst.Clear()
            m_TanLst.Clear()
            m_ImpErrLst.Clear()
            m_ImpWrnLst.Clear()

            '---- 実行ログの作成 ----
            swJikkouLog = My.Computer.FileSystem.OpenTextFileWriter(PI_JikkouLogFullPath, False, Encoding.Default)

            ' The progress form is created before reading so that all three stages share one
            ' window and one cancel flag.
            frmSyori = New FRM_COM09_001(PI_OwnerForm, True, {MDL_F03_001.C_NOTICE_READ_TXT, _
                                                              MDL_F03_001.C_NOTICE_MAKE_NYULST, _
                                                              MDL_F03_001.C_NOTICE_INSERT_NYU})

            'インポートデータ取込用テーブルの生成と列追加
            m_ImpTbl = New DataTable("IMPORT")
            ' These column names are the keys used by the row writes in ReadImportDataToList, the
            ' sort expression, MakeNyuLst, SetHdStruct and SetBdStruct. Renaming one means
            ' changing all of those.
            With m_ImpTbl
                .Columns.Add("DEN_YMD", System.Type.GetType("System.String"))
                .Columns.Add("IN_YMD", System.Type.GetType("System.String"))
                .Columns.Add("NYUSOUKO_CD", System.Type.GetType("System.String"))
                .Columns.Add("HIN_CD", System.Type.GetType("System.String"))
                .Columns.Add("LOT_NO", System.Type.GetType("System.String"))
                .Columns.Add("SELL_BY_YMD", System.Type.GetType("System.String"))
                .Columns.Add("BIKOU", System.Type.GetType("System.String"))
                .Columns.Add("BIKOU2", System.Type.GetType("System.String"))
                .Columns.Add("SUR", System.Type.GetType("System.Decimal"))
                .Columns.Add("JUR", System.Type.GetType("System.Decimal"))
                .Columns.Add("G_TANKA_FL", System.Type.GetType("System.String"))
                .Columns.Add("TANKA", System.Type.GetType("System.Decimal"))
                ' Carries the m_HinLst position of each row's product so later stages need no
                ' second master lookup.
                .Columns.Add("HinLstIdx", System.Type.GetType("System.Int32"))
            End With

            'インポートデータの読込
            intCallRtn = ReadImportDataToList(frmSyori, PI_FullPath, PO_ErrMsg)
            Select Case intCallRtn
                Case RTN_OK
                    ' Even one bad line stops the import with -50 before any database work.
                    ' Because the log is written from the full list, the user sees every line's
                    ' problems at once.
                    If m_ImpErrLst.Count > 0 Then
                        intRtn = RTN_ERR_SYORIGAI
                        If MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> RTN_OK Then
                            PO_ErrMsg = "取込データにエラーがありましたが、" & vbCrLf _
                                      & "エラーログを作成できませんでした。"
                        Else
                            PO_ErrMsg = "取込データにエラーがありました。" & vbCrLf _
                                      & "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                        End If
                        GoTo ExitFunction
                    ElseIf m_SyoriCnt.ReadCnt = 0 Then
                        PO_ErrMsg = "指定されたファイルには、有効な取込データがありません。"
                        GoTo ExitFunction
                    End If
                Case RTN_CANCEL
                    intRtn = RTN_CANCEL
                    GoTo ExitFunction
                ' The callee has already filled PO_ErrMsg; intRtn stays -255.
                Case Else
                    GoTo ExitFunction
            End Select

            'ソートしインポートデータをDBに展開
            m_ImpTbl = (New DataView(m_ImpTbl) With {.Sort = "NYUSOUKO_CD ASC,DEN_YMD ASC,IN_YMD ASC"}).ToTable
            intCallRtn = MakeNyuLst(frmSyori, PO_ErrMsg)
            Select Case intCallRtn
                Case RTN_OK
                    ' Repeats the read-stage error handling, so any entry in the error list at
                    ' this point still yields -50 and a log.
                    If m_ImpErrLst.Count > 0 Then
                        intRtn = RTN_ERR_SYORIGAI
                        If MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> RTN_OK Then
                            PO_ErrMsg = "取込データにエラーがありましたが、" & vbCrLf _
                                      & "エラーログを作成できませんでした。"
                        Else
                            PO_ErrMsg = "取込データにエラーがありました。" & vbCrLf _
                                      & "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                        End If
                        GoTo ExitFunction
                    End If
                Case RTN_CANCEL
                    intRtn = RTN_CANCEL
                    GoTo ExitFunction
                Case Else
                    GoTo ExitFunction
            End Select

            '---- 続行確認メッセージがある場合、最終確認 ----
            If strSikibetuainsuus <> "" Then
                If MessageBox.Show(strSikibetuainsuus & vbCrLf & "処理を続行しますか？", _
                    "LOT在庫登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                    intRtn = RTN_CANCEL
                    GoTo ExitFunction
                End If
            End If

            ' Server time is fetched once and passed to every InsertOneDenpyo call, so all slips
            ' of one import carry the same update timestamp.
            strImpSyoriDateTime = gcnnMain.GetSvrTime(False)
            If gcnnMain.BeginTrans() <> RTN_OK Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo ExitFunction
            End If
            ' Set only after BeginTrans succeeds. Finally relies on this flag to decide whether to
            ' roll back.
            bTran = True

            '---- インポートファイル一覧の内容より、データ登録 ----
            intCallRtn = InsertNYUDataFromList(frmSyori, strImpSyoriDateTime, PO_ErrMsg, PO_SaiWrnMsg)
            Select Case intCallRtn
                Case RTN_OK
                ' These two codes from InsertOneDenpyo go back to the screen unchanged, as the
                ' return-code list at the top describes. Any other failure becomes -255.
                Case -150, -100, RTN_CANCEL
                    intRtn = intCallRtn
                    GoTo ExitFunction
                Case Else
                    GoTo ExitFunction
            End Select

            ' The flag is cleared right after commit so that Finally does not roll back committed
            ' work.
            gcnnMain.Commit()
            bTran = False
            PO_SyoriCnt = m_SyoriCnt

            '-- 警告がある場合のエラーメッセージ作成 ----
            '----(入力チェック上スルーしたが登録時にエラーになった場合含む)
            If m_ImpWrnLst.Count > 0 Then
                intRtn = RTN_SUC_WARNING
                If MakeErrLogFile(m_ImpWrnLst, PI_ErrLogFullPath) <> RTN_OK Then
                    PO_ErrMsg = "取込データに警告がありましたが、" & vbCrLf _
                              & "エラーログを作成できませんでした。"
                Else
                    PO_ErrMsg = "取込データに警告がありました。" & vbCrLf _
                              & "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                End If
            Else
                intRtn = RTN_OK
            End If

        Catch ex As Exception
            ' GetFrame(0) is the frame of the running method. The message therefore ends with this
            ' module's type name and method name, and intRtn stays -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Runs on every exit between BeginTrans and Commit, including GoTo ExitFunction from
            ' inside the Try, cancel and exceptions. Either every slip of the import is stored or
            ' none is.
            If bTran = True Then
                Call gcnnMain.RollBack()
                bTran = False
            End If
            ' Closing the form has its own Try so a failure there cannot stop the log from closing
            ' or replace the return value.
            Try
                If frmSyori IsNot Nothing Then
                    frmSyori.Close()
                    frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            '実行ログのクローズ
            Try
                If swJikkouLog IsNot Nothing Then
                    swJikkouLog.Close()
                    swJikkouLog = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

ExitFunction:
        Return intRtn
    End Function

    ''' <summary>
    ''' インポートデータをリストに取り込む処理
    ''' </summary>
    ''' <param name="PI_FullPath">   (INP) インポートするファイルのフルパス</param>
    ''' <param name="PO_ErrMsg">        (OUT) エラーメッセージ</param>
    ''' <returns>        RTN_OK  : 正常
    '''                  RTN_CANCEL : 処理を中止した
    '''                  RTN_ERR_SYSTEM : システムエラー
    ''' </returns>
    ''' <remarks></remarks>
    Private Function ReadImportDataToList(ByRef PI_frmSyori As FRM_COM09_001, _
                                          ByVal PI_FullPath As String, _
                                          ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "Function ReadImportDataToList()"

        Dim intRtn As Integer = RTN_ERR_SYSTEM
        Dim strLine() As String = Nothing
        Dim strHead() As String = Nothing
        Dim strChrCode As Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
        Dim imp As New typImpData

        Dim strSUR As String
        Dim strJUR As String
        Dim strTANKA As String
        Dim KngHsuFl As FKDef.genmKngHsuFl

        Try
            m_ImpLst.Clear()
            PO_ErrMsg = ""

            'インポートファイルの読込
            strLine = Nothing
            ' The whole file is read at once and split only on CRLF. Each element is one physical
            ' line, and index 0 is the first header line.
            strLine = Split(My.Computer.FileSystem.ReadAllText(PI_FullPath, System.Text.Encoding.GetEncoding(C_CHRCODE_NAME)), vbCrLf)

            '空行を除去（ラスト"\032"対応）
            Dim Lastidx As Integer = -1
            ' Scans backward for the last meaningful line. A line is blank when, after removing
            ' half-width and full-width spaces, it is empty or is only the &H1A end-of-file
            ' character. For example, a data line followed by an empty line and then &H1A leaves
            ' Lastidx on the data line.
            For i = strLine.Length - 1 To 0 Step -1
                If Replace(Replace(strLine(i), " ", ""), "　", "") <> "" AndAlso Replace(Replace(strLine(i), " ", ""), "　", "") <> ChrW(&H1A) Then
                    Lastidx = i
                    Exit For
                End If
            Next
            ' An empty or whitespace-only file ends here with the message and -255.
            If Lastidx = -1 Then
                PO_ErrMsg = "指定されたファイルは中身が空です。"
                GoTo ExitFunction
            End If

            ' Drops the trailing blank lines found above. Blank lines between data lines are kept
            ' and then fail the field-count check.
            ReDim Preserve strLine(Lastidx)

            '1～3行目はヘッダーのため、4行目からデータとする
            Dim Firstidx As Integer = 3

            '-- プログレスバーの初期化 ----
            PI_frmSyori.ShowProgress(SubSyoriNo:=0 _
                                            , NowCount:=0 _
                                            , MaxCount:=strLine.Length)

            m_ImpTbl.Clear()

            For Row = Firstidx To strLine.Length - 1
                'レコードをタブ区切りにする
                strHead = Nothing
                strHead = Split(strLine(Row), vbTab)

                ' A short line aborts the whole import instead of adding a row error. For example,
                ' an empty line in the middle splits into one field and stops everything with
                ' -255.
                If strHead.Length < ImpColIdx.ColCount Then
                    PO_ErrMsg = "[全件中止] " & Row + 1 & "行目、ヘッダの項目数が不足しているため、インポート処理を中止します。" & vbCrLf & _
                                "原因取り除き再取り込みして下さい。"
                    GoTo ExitFunction
                End If

                'テキストをトリムする
                For col As Integer = ImpColIdx.Imp_DEN_YMD To ImpColIdx.Imp_TANKA
                    strHead(col) = strHead(col).Trim
                Next

                ' Counts every line that passes the field-count check, including lines that later
                ' get errors or are skipped for overflow.
                m_SyoriCnt.ReadCnt += 1

                'レコード変数の初期化
                imp.Initialize()
                imp.RowIdxInTxtFile = Row + 1
                '伝票日付

                imp.DEN_YMD = strHead(ImpColIdx.Imp_DEN_YMD).Trim
                ' A non-blank value that passes Com06_CheckYmd is split 4/2/2 with slashes so
                ' IsDate can test it as a calendar date, then formatted back to yyyyMMdd. If
                ' IsDate rejects it, an error is added and the value is blanked.
                If imp.DEN_YMD = "" Then
                    AddToImpErrLst(Row + 1, "伝票日付が指定されていません。")
                ElseIf Com06.Com06_CheckYmd(imp.DEN_YMD) = RTN_OK Then
                    imp.DEN_YMD = imp.DEN_YMD.Substring(0, 4) & "/" & imp.DEN_YMD.Substring(4, 2) & "/" & imp.DEN_YMD.Substring(6, 2)
                    If IsDate(imp.DEN_YMD) = True Then
                        imp.DEN_YMD = Format(CDate(imp.DEN_YMD), "yyyyMMdd")
                    Else
                        AddToImpErrLst(Row + 1, "伝票日付が不正です。")
                        imp.DEN_YMD = ""
                    End If
                End If
                '---- 入力可能年月日自至チェック ----
                If Com06.Com06_CheckYmd(imp.DEN_YMD) = RTN_OK Then
                    If Trim(gunyINP_MIN_YMD) <> "" Then
                        If gunyINP_MIN_YMD > imp.DEN_YMD Then
                            AddToImpErrLst(Row + 1, "伝票日付が入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、取込処理できません。")
                        End If
                    End If
                    If Trim(gunyINP_MAX_YMD) <> "" Then
                        If imp.DEN_YMD > gunyINP_MAX_YMD Then
                            AddToImpErrLst(Row + 1, "伝票日付が入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、取込処理できません。")
                        End If
                    End If
                Else
                    AddToImpErrLst(Row + 1, "伝票日付が不正です。")
                End If

                '入庫日
                imp.IN_YMD = strHead(ImpColIdx.Imp_IN_YMD).Trim
                If imp.IN_YMD = "" Then
                    AddToImpErrLst(Row + 1, "入庫日が指定されていません。")
                ElseIf Com06.Com06_CheckYmd(imp.IN_YMD) = RTN_OK Then
                    imp.IN_YMD = imp.IN_YMD.Substring(0, 4) & "/" & imp.IN_YMD.Substring(4, 2) & "/" & imp.IN_YMD.Substring(6, 2)
                    If IsDate(imp.IN_YMD) = True Then
                        imp.IN_YMD = Format(CDate(imp.IN_YMD), "yyyyMMdd")
                    Else
                        AddToImpErrLst(Row + 1, "入庫日が不正です。")
                        imp.IN_YMD = ""
                    End If
                End If
                '---- 入力可能年月日自至チェック ----
                If Com06.Com06_CheckYmd(imp.IN_YMD) = RTN_OK Then
                    If Trim(gunyINP_MIN_YMD) <> "" Then
                        If gunyINP_MIN_YMD > imp.IN_YMD Then
                            AddToImpErrLst(Row + 1, "入庫日が入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、取込処理できません。")
                        End If
                    End If
                    If Trim(gunyINP_MAX_YMD) <> "" Then
                        If imp.IN_YMD > gunyINP_MAX_YMD Then
                            AddToImpErrLst(Row + 1, "入庫日が入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、取込処理できません。")
                        End If
                    End If
                Else
                    AddToImpErrLst(Row + 1, "入庫日が不正です。")
                End If

                '入庫倉庫コード
                imp.NYUSOUKO_CD = strHead(ImpColIdx.Imp_NYUSOUKO_CD).Trim
                '入力チェック
                If imp.NYUSOUKO_CD = "" Then
                    AddToImpErrLst(Row + 1, "倉庫コードが指定されていません。")
                Else
                    ' The warehouse code is only validated and cached here. Not-in-master adds a
                    ' row error, and any other failure aborts the read. The index this call writes
                    ' is replaced by the product lookup below, so the row keeps the product index.
                    Select Case AddToSoukoLst(imp.NYUSOUKO_CD, imp.HinLstIdx, PO_ErrMsg)
                        Case RTN_OK : 'Nothing
                        Case RTN_NG_SEARCH_M50 : AddToImpErrLst(Row + 1, "倉庫コード「" & imp.NYUSOUKO_CD & "」が倉庫マスタに登録されていません。")
                        Case Else : GoTo ExitFunction
                    End Select
                End If

                ' -1 means the LOT flag is unknown. It stays -1 when the product code is blank or
                ' the lookup fails, so both the LOT number and best-before checks below add a
                ' LOT-flag error for that row.
                Dim LOT_FL As Integer = -1
                '商品コード
                imp.HIN_CD = strHead(ImpColIdx.Imp_HIN_CD).Trim
                '入力チェック
                If imp.HIN_CD = "" Then
                    AddToImpErrLst(Row + 1, "商品コードが指定されていません。")
                Else
                    ' Besides the cache index, this returns the product's LOT flag and rounding
                    ' flag. Both feed the checks and the amount calculation for this row.
                    Select Case AddToHinLst(imp.HIN_CD, imp.HinLstIdx, PO_ErrMsg, LOT_FL, KngHsuFl)
                        Case RTN_OK : 'Nothing
                        Case RTN_NG_SEARCH_M52 : AddToImpErrLst(Row + 1, "商品コード「" & imp.HIN_CD & "」が商品マスタに登録されていません。")
                        Case Else : GoTo ExitFunction
                    End Select
                End If

                'LOT番号
                imp.LOT_NO = strHead(ImpColIdx.Imp_LOT_NO).Trim
                '入力チェック
                Select Case LOT_FL
                    ' For flag 0 any lot number in the file is discarded. For flag 1 a lot number
                    ' is required and must fit in 12 bytes.
                    Case -1 : AddToImpErrLst(Row + 1, "商品コード「" & imp.HIN_CD & "」のLOT区分の情報が取得できませんでした")
                    Case 0 '(0:LOT対象外)
                        imp.LOT_NO = ""
                    Case 1 '(1:LOT対象)
                        '----未入力警告
                        If imp.LOT_NO = "" Then
                            AddToImpErrLst(Row + 1, "商品コード「" & imp.HIN_CD & "」はLOT商品です。LOTNOを指定してください")
                        End If
                        ' Com06_StrCut cuts the value to 12 bytes. If the result differs from the
                        ' input, the input was longer, and the row is rejected instead of
                        ' truncated.
                        If Com06.Com06_StrCut(imp.LOT_NO, 12, Com06.CONST_STR_KUGIRI_LEFT, False) <> imp.LOT_NO Then
                            AddToImpErrLst(Row + 1, "LOTNO「" & imp.LOT_NO & "」が" & 12 & "バイトを超えています。")
                        End If
                End Select

                '賞味期限
                imp.SELL_BY_YMD = strHead(ImpColIdx.Imp_SELL_BY_YMD).Trim
                '入力チェック
                Select Case LOT_FL
                    Case -1 : AddToImpErrLst(Row + 1, "商品コード「" & imp.HIN_CD & "」のLOT区分の情報が取得できませんでした")
                    Case 0 '(0:LOT対象外)
                        imp.SELL_BY_YMD = ""
                    Case 1 '(1:LOT対象)
                        ' Only LOT products keep a best-before date, and for them it must end as a
                        ' valid yyyyMMdd value. Non-LOT rows have it cleared above.
                        If imp.SELL_BY_YMD <> "" AndAlso Com06.Com06_CheckYmd(imp.SELL_BY_YMD) = RTN_OK Then
                            imp.SELL_BY_YMD = imp.SELL_BY_YMD.Substring(0, 4) & "/" & imp.SELL_BY_YMD.Substring(4, 2) & "/" & imp.SELL_BY_YMD.Substring(6, 2)
                            If IsDate(imp.SELL_BY_YMD) = True Then
                                imp.SELL_BY_YMD = Format(CDate(imp.SELL_BY_YMD), "yyyyMMdd")
                            Else
                                AddToImpErrLst(Row + 1, "賞味期限が日付として不正です。")
                                imp.SELL_BY_YMD = ""
                            End If
                        End If
                        If Com06.Com06_CheckYmd(imp.SELL_BY_YMD) <> RTN_OK Then
                            AddToImpErrLst(Row + 1, "賞味期限が日付として不正です。")
                        End If

                End Select

                '備考1
                imp.BIKOU = strHead(ImpColIdx.Imp_BIKOU).Trim
                ' The same cut-and-compare test limits each remark field to 20 bytes.
                If Com06.Com06_StrCut(imp.BIKOU, 20, Com06.CONST_STR_KUGIRI_LEFT, False) <> imp.BIKOU Then
                    AddToImpErrLst(Row + 1, "備考「" & imp.BIKOU & "」が" & 20 & "バイトを超えています。")
                End If

                '備考2
                imp.BIKOU2 = strHead(ImpColIdx.Imp_BIKOU2).Trim
                If Com06.Com06_StrCut(imp.BIKOU2, 20, Com06.CONST_STR_KUGIRI_LEFT, False) <> imp.BIKOU2 Then
                    AddToImpErrLst(Row + 1, "備考2「" & imp.BIKOU2 & "」が" & 20 & "バイトを超えています。")
                End If

                '数量
                strSUR = strHead(ImpColIdx.Imp_SUR).Trim
                ' A numeric value is range-checked to ±9,999,999 and then its decimal places are
                ' checked. A blank value becomes 0, and anything else is an error.
                If IsNumeric(strSUR) Then
                    imp.SUR = CDec(strSUR)
                    If imp.SUR > 9999999 Then
                        AddToImpErrLst(Row + 1, "商品コード「" & imp.HIN_CD & "」は数量が" & 9999999 & "を超えているため、取込できません。")
                    ElseIf imp.SUR < -9999999 Then
                        AddToImpErrLst(Row + 1, "商品コード「" & imp.HIN_CD & "」は数量が" & -9999999 & "未満のため取込できません。")
                    Else
                        ' On too many decimals CheckDecimalPointValue logs the row error itself
                        ' and returns -50, which falls through here. Only a system error aborts
                        ' the read.
                        Select Case CheckDecimalPointValue(strSUR.Trim, "SUR", Row, imp.HIN_CD, PO_ErrMsg)
                            Case RTN_OK
                            Case RTN_ERR_SYSTEM
                                GoTo ExitFunction
                        End Select
                    End If
                    '入力チェック
                ElseIf strSUR.Trim = "" Then
                    imp.SUR = 0
                Else
                    AddToImpErrLst(Row + 1, "商品コード「" & imp.HIN_CD & "」は数量が数値ではないため取込できません。")
                End If

                '重量
                strJUR = strHead(ImpColIdx.Imp_JUR).Trim
                ' Weight follows the same rules as quantity, using the weight decimal-place
                ' setting.
                If IsNumeric(strJUR) Then
                    imp.JUR = CDec(strJUR)
                    If imp.JUR > 9999999 Then
                        AddToImpErrLst(Row + 1, "商品コード「" & imp.HIN_CD & "」は重量が" & 9999999 & "を超えているため、取込できません。")
                    ElseIf imp.JUR < -9999999 Then
                        AddToImpErrLst(Row + 1, "商品コード「" & imp.HIN_CD & "」は重量が" & -9999999 & "未満のため取込できません。")
                    Else
                        Select Case CheckDecimalPointValue(strJUR.Trim, "JUR", Row, imp.HIN_CD, PO_ErrMsg)
                            Case RTN_OK
                            Case RTN_ERR_SYSTEM
                                GoTo ExitFunction
                        End Select
                    End If
                    '入力チェック
                ElseIf strJUR.Trim = "" Then
                    imp.JUR = 0
                Else
                    AddToImpErrLst(Row + 1, "商品コード「" & imp.HIN_CD & "」は重量が数値ではないため取込できません。")
                End If

                '原単価区分
                '入力チェック
                If strHead(ImpColIdx.Imp_G_TANKA_FL).Trim <> "K" And strHead(ImpColIdx.Imp_G_TANKA_FL).Trim <> "P" Then
                    AddToImpErrLst(Row + 1, "商品コード「" & imp.HIN_CD & "」は原単価区分がP、Kではないため取込できません。")
                Else
                    imp.G_TANKA_FL = strHead(ImpColIdx.Imp_G_TANKA_FL).Trim
                End If

                '単価
                strTANKA = strHead(ImpColIdx.Imp_TANKA).Trim
                ' Unit price allows a wider range, ±999,999,999, and uses its own decimal-place
                ' setting.
                If IsNumeric(strTANKA) Then
                    imp.TANKA = CDec(strTANKA)
                    If imp.TANKA > 999999999 Then
                        AddToImpErrLst(Row + 1, "商品コード「" & imp.HIN_CD & "」は単価が" & 9999999 & "を超えているため、取込できません。")
                    ElseIf imp.TANKA < -999999999 Then
                        AddToImpErrLst(Row + 1, "商品コード「" & imp.HIN_CD & "」は単価が" & -9999999 & "未満のため取込できません。")
                    Else
                        Select Case CheckDecimalPointValue(strTANKA.Trim, "TANKA", Row, imp.HIN_CD, PO_ErrMsg)
                            Case RTN_OK
                            Case RTN_ERR_SYSTEM
                                GoTo ExitFunction

                        End Select
                    End If
                    '入力チェック
                ElseIf strTANKA.Trim = "" Then
                    imp.TANKA = 0
                Else
                    AddToImpErrLst(Row + 1, "商品コード「" & imp.HIN_CD & "」は長さが数値ではないため取込できません。")
                End If

                ' The amount is computed with the formula SetBdStruct uses later: weight × price
                ' for K, otherwise quantity × price, rounded to 0 decimals by the product's
                ' rounding flag. For example, P with quantity 3 and price 150 gives 450.
                Dim ovfKIN As Decimal
                If imp.G_TANKA_FL = "K" Then
                    ovfKIN = Com07.COM07_RoundDecimal(imp.JUR * imp.TANKA, 0, KngHsuFl, False)
                Else
                    ovfKIN = Com07.COM07_RoundDecimal(imp.SUR * imp.TANKA, 0, KngHsuFl, False)
                End If

                ' The bound is ±99,999,999,999, the same one SetBdStruct checks. Rows that pass
                ' here therefore also pass there.
                If (-99999999999D > ovfKIN) OrElse (ovfKIN > 99999999999D) Then
                    AddToImpErrLst(Row + 1, "金額計算の結果がオーバーフローしました")
                    ' An overflow skips only this row and reading continues. DataImport then
                    ' writes the error list to the log.
                    Continue For
                End If

                '---- リストに追加 ----
                Dim r As DataRow

                '-- 行作成
                r = m_ImpTbl.NewRow
                ' Rows with errors other than overflow are still added to the table. They never
                ' reach the database, because DataImport stops whenever the error list is
                ' non-empty.
                r("DEN_YMD") = imp.DEN_YMD
                r("IN_YMD") = imp.IN_YMD
                r("NYUSOUKO_CD") = imp.NYUSOUKO_CD
                r("HIN_CD") = imp.HIN_CD
                r("LOT_NO") = imp.LOT_NO
                r("SELL_BY_YMD") = imp.SELL_BY_YMD
                r("BIKOU") = imp.BIKOU
                r("BIKOU2") = imp.BIKOU2
                r("SUR") = imp.SUR
                r("JUR") = imp.JUR
                r("G_TANKA_FL") = imp.G_TANKA_FL
                r("TANKA") = imp.TANKA
                r("HinLstIdx") = imp.HinLstIdx

                '-- 行追加
                m_ImpTbl.Rows.Add(r)
                ' Progress and the cancel flag are checked once per added row. Cancelling here
                ' returns RTN_CANCEL before anything is written.
                PI_frmSyori.ShowProgress(0, Row + 1, strLine.Length)
                Application.DoEvents()
                If PI_frmSyori.CancelClicked = True Then
                    intRtn = RTN_CANCEL
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ExitFunction
                End If
            Next Row

            intRtn = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Try
            Catch ex As Exception
            End Try
        End Try
ExitFunction:
        Return intRtn
    End Function
    ''' <summary>
    ''' 倉庫マスタに登録されているか確認し、必要なら取得する処理
    ''' </summary>
    ''' <param name="PI_SoukoCd">     (INP)倉庫コード</param>
    ''' <param name="PO_SoukoLstIdx"> (OUT)必要なら、現在のリストに追加した後のインデックス値</param>
    ''' <param name="PO_ErrMsg">      (OUT)エラーメッセージ</param>
    ''' <returns>        RTN_OK : リストに存在した、又は必要なデータがDBに登録されており、
    '''                           リストへ追加した
    '''                  RTN_NG_SEARCH_M50: 倉庫マスタに未登録
    '''                  RTN_ERR_SYSTEM : システムエラー 
    ''' </returns>
    ''' <remarks></remarks>
    Private Function AddToSoukoLst(ByVal PI_SoukoCd As String, _
                                   ByRef PO_SoukoLstIdx As Integer, _
                                   ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "Function AddToSoukoLst()"
        Dim intRtn As Integer = RTN_ERR_SYSTEM
        Dim intCallRtn As Integer
        Dim tmpSouko As New typSouko

        Try
            ' Both outputs are reset at entry. Because the caller passes its own PO_ErrMsg, each
            ' lookup clears any message already held there.
            PO_SoukoLstIdx = -1
            PO_ErrMsg = ""

            'Listに既にあればそのIndexを取得し終了する
            For i As Integer = 0 To m_SoukoLst.Count - 1
                ' Cached codes are stored trimmed, and the input is trimmed before comparing, so
                ' codes differing only in surrounding spaces share one entry.
                If m_SoukoLst(i).SOUKO_CD = PI_SoukoCd.Trim Then
                    PO_SoukoLstIdx = i
                    Exit For
                End If
            Next i

            If PO_SoukoLstIdx = -1 Then
                'Listに無ければDBより取得し、リストに追加する
                tmpSouko.Initialize()
                tmpSouko.SOUKO_CD = PI_SoukoCd.Trim
                ' The All filter is passed to GetOneSouko. A not-found code is never cached, so it
                ' is queried again on every row that uses it.
                intCallRtn = g_clsSouko.GetOneSouko(tmpSouko.SOUKO_CD, tmpSouko.SoukoMst, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
                Select Case intCallRtn
                    Case RTN_OK
                    Case RTN_NG_NO_DATA
                        intRtn = RTN_NG_SEARCH_M50
                        GoTo ExitFunction
                    Case Else
                        GoTo ExitFunction
                End Select
                '---- リストに追加 ----
                m_SoukoLst.Add(tmpSouko)
                ' The new entry is always last, so its index is Count - 1.
                PO_SoukoLstIdx = m_SoukoLst.Count - 1
            End If

            intRtn = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
        End Try

ExitFunction:
        Return intRtn
    End Function
    ''' <summary>
    ''' 商品マスタに登録されているか確認し、必要なら取得する処理
    ''' </summary>
    ''' <param name="PI_HinCd">       (INP)商品コード</param>
    ''' <param name="PO_HinLstIdx">   (OUT)必要なら、現在のリストに追加した後のインデックス値</param>
    ''' <param name="PO_ErrMsg">      (OUT)エラーメッセージ</param>
    ''' <returns>        RTN_OK : リストに存在した、又は必要なデータがDBに登録されており、
    '''                           リストへ追加した
    '''                  RTN_NG_SEARCH_M52: 商品マスタに未登録
    '''                  RTN_ERR_SYSTEM : システムエラー 
    ''' </returns>
    ''' <remarks></remarks>
    Private Function AddToHinLst(ByVal PI_HinCd As String, _
                                 ByRef PO_HinLstIdx As Integer, _
                                 ByRef PO_ErrMsg As String, _
                                 ByRef PO_LOT_FL As Integer, _
                                 ByRef PO_KngHsuFl As FKDef.genmKngHsuFl) As Integer
        Const THIS_METHOD_NAME As String = "Function AddToHinLst()"
        Dim intRtn As Integer = RTN_ERR_SYSTEM
        Dim intCallRtn As Integer
        Dim tmpHin As New typHin

        Try
            PO_HinLstIdx = -1
            PO_ErrMsg = ""

            'Listに既にあればそのIndexを取得し終了する
            For i As Integer = 0 To m_HinLst.Count - 1
                ' A cache hit returns the LOT and rounding flags from the stored master. On
                ' not-found or failure these two outputs are left untouched.
                If m_HinLst(i).HIN_CD = PI_HinCd.Trim Then
                    PO_HinLstIdx = i
                    PO_LOT_FL = CInt(m_HinLst(i).HinMst.LOT_FL)
                    PO_KngHsuFl = m_HinLst(i).HinMst.KNG_HSU_FL
                    Exit For
                End If
            Next i

            If PO_HinLstIdx = -1 Then
                'Listに無ければDBより取得し、リストに追加する
                tmpHin.Initialize()
                tmpHin.HIN_CD = PI_HinCd.Trim
                ' The fetched record is cached only on RTN_OK. A not-found code maps to
                ' RTN_NG_SEARCH_M52, and other codes return -255.
                intCallRtn = g_clsHin.GetOneHin(tmpHin.HIN_CD, tmpHin.HinMst, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
                Select Case intCallRtn
                    Case RTN_OK
                    Case RTN_NG_NO_DATA
                        intRtn = RTN_NG_SEARCH_M52
                        GoTo ExitFunction
                    Case Else
                        GoTo ExitFunction
                End Select
                '---- リストに追加 ----
                m_HinLst.Add(tmpHin)
                PO_HinLstIdx = m_HinLst.Count - 1
                PO_LOT_FL = CInt(tmpHin.HinMst.LOT_FL)
                PO_KngHsuFl = tmpHin.HinMst.KNG_HSU_FL
            End If

            intRtn = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
        End Try

ExitFunction:
        Return intRtn
    End Function
    ''' <summary>
    ''' 担当者マスタに登録されているか確認し、必要なら取得する処理
    ''' </summary>
    ''' <param name="PI_TanCd">       (INP)担当者コード</param>
    ''' <param name="PO_TanLstIdx">   (OUT)必要なら、現在のリストに追加した後のインデックス値</param>
    ''' <param name="PO_ErrMsg">      (OUT)エラーメッセージ</param>
    ''' <returns>        RTN_OK : リストに存在した、又は必要なデータがDBに登録されており、
    '''                           リストへ追加した
    '''                  RTN_NG_SEARCH_M51: 担当者マスタに未登録
    '''                  RTN_ERR_SYSTEM : システムエラー 
    ''' </returns>
    ''' <remarks></remarks>
    Private Function AddToTanLst(ByVal PI_TanCd As String, _
                                   ByRef PO_TanLstIdx As Integer, _
                                   ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "Function AddToTanLst()"
        Dim intRtn As Integer = RTN_ERR_SYSTEM
        Dim intCallRtn As Integer

        Try
            PO_TanLstIdx = -1
            PO_ErrMsg = ""

            'Listに既にあればそのIndexを取得し終了する
            For i As Integer = 0 To m_TanLst.Count - 1
                ' Both sides are trimmed before comparing, because the cached record's code comes
                ' straight from the staff master.
                If m_TanLst(i).TAN_CD.Trim = PI_TanCd.Trim Then
                    PO_TanLstIdx = i
                    Exit For
                End If
            Next i

            If PO_TanLstIdx = -1 Then
                'Listに無ければDBより取得し、リストに追加する
                intCallRtn = FK02.FK02_Search_Tanto(PI_TanCd.Trim, False, FK02.FK02Siyokbn.SiyoAll, "", "")
                Select Case intCallRtn
                    Case RTN_OK
                    Case RTN_NG_SEARCH_M51
                        intRtn = RTN_NG_SEARCH_M51
                        GoTo ExitFunction
                    Case Else
                        GoTo ExitFunction
                End Select
                '---- リストに追加 ----
                m_TanLst.Add(FK02.gusrFK02_Tanto)
                PO_TanLstIdx = m_TanLst.Count - 1
            End If

            intRtn = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
        End Try

ExitFunction:
        Return intRtn
    End Function
    ''' <summary>
    ''' インポート内容をリストに作成する処理
    ''' </summary>
    ''' <param name="PI_frmSyori">プログレスバー画面</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>
    ''' RTN_OK  : 正常
    ''' RTN_CANCEL : 処理を中止した
    ''' RTN_ERR_SYSTEM : システムエラー
    ''' </returns>
    ''' <remarks></remarks>
    Private Function MakeNyuLst(ByRef PI_frmSyori As FRM_COM09_001, _
                                ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "Function MakeNyuLst()"
        Dim intRtn As Integer = RTN_ERR_SYSTEM
        Dim intCallRtn As Integer

        Dim tmpHd As New StockMovementSlips.MovementHeader      '伝票情報
        Dim tmpBd As New StockMovementSlips.MovementLine      '明細情報
        Dim lngUpdKari As Integer = 0               '伝票内明細件数
        ' Sentinel values that no real row carries, so the first row always opens a header.
        Dim tmpDate As String = "------dummy------"
        Dim tmpDate2 As String = "------dummy------"
        Dim tmpSoukoCdIn As String = "------dummy------"
        Dim intBdCnt As Integer = 0                 '明細行番号カウンタ

        Try
            m_ImpDenpyoLst = New List(Of StockMovementSlips.MovementHeader)
            PO_ErrMsg = ""

            '-- プログレスバーの初期化 ----
            PI_frmSyori.ShowProgress(SubSyoriNo:=1 _
                                            , NowCount:=0 _
                                            , MaxCount:=m_ImpTbl.Rows.Count)

            For Row As Integer = 0 To m_ImpTbl.Rows.Count - 1

                ' A new slip starts when warehouse, slip date or receipt date changes, or when the
                ' current slip already holds gunyTAX_LAST_LINE_NO − 1 lines. For example, with a
                ' setting of 10, nine rows of one key fill a slip and the tenth opens another slip
                ' with the same key.
                If tmpSoukoCdIn <> m_ImpTbl.Rows(Row).Item("NYUSOUKO_CD").ToString _
                Or tmpDate <> m_ImpTbl.Rows(Row).Item("DEN_YMD").ToString _
                Or tmpDate2 <> m_ImpTbl.Rows(Row).Item("IN_YMD").ToString _
                Or lngUpdKari >= gunyTAX_LAST_LINE_NO - 1 Then

                    '---- 伝票単位の登録処理 ----
                    If Row <> 0 Then
                        m_ImpDenpyoLst.Add(tmpHd)
                        m_SyoriCnt.WriteCntDen += 1
                        intBdCnt = 0
                        lngUpdKari = 0
                    End If

                    '---- 1) ヘッダの登録 ----
                    intCallRtn = SetHdStruct(m_ImpTbl.Rows(Row), tmpHd, PO_ErrMsg)
                    If intCallRtn <> 0 Then
                        GoTo ExitFunction
                    End If
                End If
                '---- 2) 明細に登録 ----
                intBdCnt += 1
                intCallRtn = SetBdStruct(m_ImpTbl.Rows(Row), intBdCnt, tmpBd, PO_ErrMsg)
                If intCallRtn <> 0 Then
                    GoTo ExitFunction
                End If

                '明細を伝票へ追加
                tmpHd.Bd.Add(tmpBd)

                m_SyoriCnt.WriteCntMei += 1
                lngUpdKari += 1

                ' The keys come from the header just filled, so they equal the values of the row
                ' that opened it.
                tmpDate = tmpHd.DEN_YMD
                tmpDate2 = tmpHd.IN_YMD
                tmpSoukoCdIn = tmpHd.NYUSOUKO_CD
                '---- 3) インポートリストの連続読込終端なら現在のヘッダーを登録し終わる----
                If Row = m_ImpTbl.Rows.Count - 1 Then
                    '伝票が最後なら伝票登録処理を通らないため、ここにも記述
                    m_ImpDenpyoLst.Add(tmpHd)
                    m_SyoriCnt.WriteCntDen += 1
                End If

                '-- プログレスバーの更新 ----
                PI_frmSyori.ShowProgress(SubSyoriNo:=1 _
                                                , NowCount:=Row + 1 _
                                                , MaxCount:=m_ImpTbl.Rows.Count)

                Application.DoEvents()
                ' Cancelling here returns before the transaction starts, so nothing is written.
                If PI_frmSyori.CancelClicked = True Then
                    intRtn = RTN_CANCEL
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ExitFunction
                End If
            Next Row

            intRtn = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
        End Try

ExitFunction:
        Return intRtn
    End Function
    ''' <summary>
    ''' 入庫伝票ヘッダー構造体に値を設定する処理
    ''' </summary>
    ''' <param name="PO_HdStruct">    (OUT) ヘッダー構造体</param>
    ''' <param name="PO_ErrMsg">        (OUT) エラーメッセージ</param>
    ''' <returns>        RTN_OK : 正常
    '''                  RTN_ERR_SYSTEM : システムエラー
    ''' </returns>
    ''' <remarks></remarks>
    Private Function SetHdStruct(ByVal PI_ImpRow As DataRow, _
                                 ByRef PO_HdStruct As StockMovementSlips.MovementHeader, _
                                 ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "Function SetHdStruct()"
        Dim intRtn As Integer = RTN_ERR_SYSTEM

        Dim intCallRtn As Integer
        Dim TanLstIdx As Integer            '伝票の最初の商品を取り扱う担当者

        TanLstIdx = -1

        Try
            PO_ErrMsg = ""
            ' Clearing the header first keeps fields from the previous slip out of this one.
            PO_HdStruct.Initialize()

            '---- DBパラメータ初期値設定 ----
            PO_HdStruct.KAISYA_CD = gstrKaiCd

            '---- ヘッダーに必要な情報をセット ----
            intCallRtn = FK01_CalcKessanYmd(CStr(PI_ImpRow("DEN_YMD")), PO_HdStruct.SETL_YMD)
            Select Case intCallRtn
                Case RTN_OK
                Case -100
                    PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を" & vbCrLf & _
                                "入出庫日に入力することはできません。"
                    GoTo ExitFunction
                Case Else
                    GoTo ExitFunction
            End Select

            ' The monthly closing date is derived from the same slip date.
            intCallRtn = FK01_CalcMonSimYmd(CStr(PI_ImpRow("DEN_YMD")), PO_HdStruct.MON_SIMYMD)

            PO_HdStruct.DEN_YMD = CStr(PI_ImpRow("DEN_YMD"))
            PO_HdStruct.IN_YMD = CStr(PI_ImpRow("IN_YMD"))
            ' For a receipt slip the outgoing date equals the receipt date, and the issuing
            ' warehouse is left blank.
            PO_HdStruct.OUT_YMD = CStr(PI_ImpRow("IN_YMD"))
            ' This is the same slip-type code that SetBdStruct sets on every line.
            PO_HdStruct.DENKU_CD = "711"
            PO_HdStruct.NYUSOUKO_CD = CStr(PI_ImpRow("NYUSOUKO_CD"))
            PO_HdStruct.SYUSOUKO_CD = ""

            ' The operator is the signed-in input user, not a value from the file. Department and
            ' business codes are copied from that operator's staff master record, and a missing
            ' operator is reported as a system error because no file row can fix it.
            PO_HdStruct.TAN_CD = gstrInpMan
            Select Case AddToTanLst(PO_HdStruct.TAN_CD, TanLstIdx, PO_ErrMsg)
                Case RTN_OK
                    PO_HdStruct.BUKA_CD = m_TanLst(TanLstIdx).BUKA_CD
                    PO_HdStruct.JIGYOU_CD = m_TanLst(TanLstIdx).JIGYOU_CD
                Case RTN_NG_SEARCH_M51
                    PO_ErrMsg = "システムエラーです。担当者コード＝'" & PO_HdStruct.TAN_CD & "'が担当者マスタに存在しません。"
                    GoTo ExitFunction
                Case Else
                    GoTo ExitFunction
            End Select

            PO_HdStruct.TEKI_CD = ""
            ' Fixed summary text that marks the slip as created by the receipt import.
            PO_HdStruct.TEKI_NM1 = "入庫ｲﾝﾎﾟｰﾄより作成"
            PO_HdStruct.TEKI_NM2 = ""
            PO_HdStruct.DENH_FL = 0
            PO_HdStruct.INPMAN = gstrInpMan
            ' Marks the header as imported, and the update action requests an insert.
            PO_HdStruct.IMPORT_FL = 1
            PO_HdStruct.KousinSiji = StockMovementSlips.UpdateAction.Add

            intRtn = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
        End Try
ExitFunction:
        Return intRtn
    End Function

    ''' <summary>
    ''' 伝票明細に登録する値をセットする
    ''' </summary>
    ''' <param name="PI_nLineNo">  (INP) 伝票内行番号</param>
    ''' <param name="PO_BdStruct">    (OUT) インポートデータ格納構造体</param>
    ''' <returns>        RTN_OK : 正常
    '''                  RTN_ERR_SYSTEM : システムエラー
    ''' </returns>
    ''' <remarks></remarks>
    Private Function SetBdStruct(ByVal PI_ImpRow As DataRow, _
                                ByVal PI_nLineNo As Integer, _
                                ByRef PO_BdStruct As StockMovementSlips.MovementLine, _
                                ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "Function SetBdStruct()"
        Dim intRtn As Integer = RTN_ERR_SYSTEM
        Dim intCallRtn As Integer
        Try
            PO_ErrMsg = ""
            ' Each line is cleared before filling, so no field survives from the previous row.
            PO_BdStruct.Initialize()

            PO_BdStruct.DelChk = False
            ' Both sequence fields take the per-slip line counter supplied by MakeNyuLst.
            PO_BdStruct.MEI_SEQ = PI_nLineNo
            PO_BdStruct.LINE_NO = PI_nLineNo
            PO_BdStruct.DENKU_CD = "711"
            PO_BdStruct.HIN_CD = CStr(PI_ImpRow("HIN_CD"))

            ' The name, spec and unit come from the cached product master through the row's
            ' HinLstIdx and are trimmed.
            PO_BdStruct.HIN_NM1 = m_HinLst(CInt(PI_ImpRow("HinLstIdx"))).HinMst.NM1.Trim
            PO_BdStruct.KIKAKU = m_HinLst(CInt(PI_ImpRow("HinLstIdx"))).HinMst.NM2.Trim
            PO_BdStruct.TANI_NM = m_HinLst(CInt(PI_ImpRow("HinLstIdx"))).HinMst.TANI_NM.Trim
            PO_BdStruct.LOT_NO = CStr(PI_ImpRow("LOT_NO"))
            PO_BdStruct.SELL_BY_YMD = CStr(PI_ImpRow("SELL_BY_YMD"))

            PO_BdStruct.G_TANKA_FL = CStr(PI_ImpRow("G_TANKA_FL"))

            PO_BdStruct.BIKOU = CStr(PI_ImpRow("BIKOU"))
            PO_BdStruct.BIKOU2 = CStr(PI_ImpRow("BIKOU2"))

            PO_BdStruct.SUR = CDec(PI_ImpRow("SUR"))
            PO_BdStruct.JUR = CDec(PI_ImpRow("JUR"))
            PO_BdStruct.CASE_SUR = 1

            ' For K the file price is per weight. For example, weight 2.5, price 100 and quantity
            ' 4 give amount 250, and the per-quantity price is 250/4 = 62.5, rounded to a whole
            ' number by the product flag. Quantity 0 gives price 0 instead of dividing.
            If PO_BdStruct.G_TANKA_FL = "K" Then
                PO_BdStruct.TANKA_JUR = CDec(PI_ImpRow("TANKA"))
                PO_BdStruct.KIN = Com07.COM07_RoundDecimal(PO_BdStruct.JUR * PO_BdStruct.TANKA_JUR, 0, m_HinLst(CInt(PI_ImpRow("HinLstIdx"))).HinMst.KNG_HSU_FL, False)
                If PO_BdStruct.SUR <> 0 Then
                    PO_BdStruct.TANKA = Com07.COM07_RoundDecimal(PO_BdStruct.KIN / PO_BdStruct.SUR, 0, m_HinLst(CInt(PI_ImpRow("HinLstIdx"))).HinMst.KNG_HSU_FL, False)
                Else
                    PO_BdStruct.TANKA = 0
                End If
            Else
                ' For P the file price is per quantity. For example, quantity 3, price 150 and
                ' weight 1.2 give amount 450 and a weight price of 375. Weight 0 gives 0 instead
                ' of dividing.
                PO_BdStruct.TANKA = CDec(PI_ImpRow("TANKA"))
                PO_BdStruct.KIN = Com07.COM07_RoundDecimal(PO_BdStruct.SUR * PO_BdStruct.TANKA, 0, m_HinLst(CInt(PI_ImpRow("HinLstIdx"))).HinMst.KNG_HSU_FL, False)
                If PO_BdStruct.JUR <> 0 Then
                    PO_BdStruct.TANKA_JUR = Com07.COM07_RoundDecimal(PO_BdStruct.KIN / PO_BdStruct.JUR, 0, m_HinLst(CInt(PI_ImpRow("HinLstIdx"))).HinMst.KNG_HSU_FL, False)
                Else
                    PO_BdStruct.TANKA_JUR = 0
                End If
            End If

            ' The whole line amount is copied into ZEIOFF.
            PO_BdStruct.ZEIOFF = PO_BdStruct.KIN

            ' Rows over this bound were already skipped during reading with the same formula. Here
            ' the result is -255.
            If (-99999999999D > PO_BdStruct.KIN) OrElse (PO_BdStruct.KIN > 99999999999D) Then
                PO_ErrMsg = PO_ErrMsg
                GoTo ExitFunction
            End If

            PO_BdStruct.INPMAN = gstrInpMan
            PO_BdStruct.KousinSiji = StockMovementSlips.UpdateAction.Add

            intRtn = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
        End Try

ExitFunction:
        Return intRtn

    End Function

    ''' <summary>
    ''' インポートデータ一覧（リスト）より、入庫伝票の登録を行う
    ''' </summary>
    ''' <param name="PI_frmSyori">    (INP) プログレスバーフォーム</param>
    ''' <param name="PI_MntYmd">      (INP) 最終更新日</param>
    ''' <param name="PO_ErrMsg">      (OUT) エラーメッセージ</param>
    ''' <returns>        RTN_OK  : 正常
    '''                  RTN_CANCEL : 処理を中止した
    '''                  RTN_ERR_SYSTEM : システムエラー
    ''' </returns>
    ''' <remarks></remarks>
    Private Function InsertNYUDataFromList(ByRef PI_frmSyori As FRM_COM09_001, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String, ByRef PO_SaiWrnMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "Function InsertNYUDataFromList()"
        Dim intRtn As Integer = RTN_ERR_SYSTEM
        Dim intCallRtn As Integer

        Try
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""

            '-- プログレスバーの初期化 ----
            PI_frmSyori.ShowProgress(SubSyoriNo:=2 _
                                            , NowCount:=0 _
                                            , MaxCount:=m_ImpDenpyoLst.Count)

            ' Every slip is inserted inside the transaction DataImport opened. A failure or cancel
            ' after some inserts leads to rollback of all of them.
            For i As Integer = 0 To m_ImpDenpyoLst.Count - 1
                ' The shared server timestamp is passed as the update date. Error and
                ' continue-warning text from the insert routine go straight back to DataImport.
                intCallRtn = g_clsNYU.InsertOneDenpyo(m_ImpDenpyoLst(i), PI_MntYmd, False, PO_ErrMsg, "", PO_SaiWrnMsg)
                Select Case intCallRtn
                    Case RTN_OK
                    Case -150, -100
                        intRtn = intCallRtn
                        GoTo ExitFunction
                    Case Else
                        GoTo ExitFunction
                End Select

                '-- プログレスバーの更新 ----
                PI_frmSyori.ShowProgress(SubSyoriNo:=2 _
                                                , NowCount:=i + 1 _
                                                , MaxCount:=m_ImpDenpyoLst.Count)

                Application.DoEvents()
                ' Cancel is checked after each slip. The rollback in DataImport then discards the
                ' slips already inserted.
                If PI_frmSyori.CancelClicked = True Then
                    intRtn = RTN_CANCEL
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ExitFunction
                End If
            Next

            intRtn = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
        End Try

ExitFunction:
        Return intRtn
    End Function

    ''' <summary>
    ''' エラー一覧にエラーメッセージを追加する
    ''' </summary>
    ''' <param name="PI_LineNo">     (INP)行番号（結果として指定ファイルのエラー行と一致すればOK）</param>
    ''' <param name="PI_ErrMsg">        (INP)エラーメッセージ</param>
    ''' <remarks></remarks>
    Private Sub AddToImpErrLst(ByVal PI_LineNo As Integer, _
                              ByVal PI_ErrMsg As String)
        Const THIS_METHOD_NAME As String = "Function AddToImpErrLst()"
        Dim tmpErr As New typImpErr
        Dim FoundIdx As Integer = -1

        ' Linear search for an existing entry for this line, so messages for one line gather under
        ' a single heading. Entries stay in the order of each line's first error.
        For i As Integer = 0 To m_ImpErrLst.Count - 1
            If m_ImpErrLst(i).LineNo = PI_LineNo Then
                FoundIdx = i
                Exit For
            End If
        Next i

        If FoundIdx = -1 Then
            tmpErr.Initialize()
            tmpErr.LineNo = PI_LineNo
            tmpErr.Errors.Add(PI_ErrMsg)
            m_ImpErrLst.Add(tmpErr)
        Else
            ' The indexer returns a copy of the structure, but Errors refers to the same List
            ' object, so the message lands in the stored entry.
            m_ImpErrLst(FoundIdx).Errors.Add(PI_ErrMsg)
        End If

    End Sub

    ''' <summary>
    ''' 警告一覧に警告メッセージを追加する
    ''' </summary>
    ''' <param name="PI_LineNo">     (INP)行番号（結果として指定ファイルのエラー行と一致すればOK）</param>
    ''' <param name="PI_WrnMsg">     (INP)警告メッセージ</param>
    ''' <remarks></remarks>
    Private Sub AddToImpWrnLst(ByVal PI_LineNo As Integer, _
                              ByVal PI_WrnMsg As String)
        Const THIS_METHOD_NAME As String = "Function AddToImpWrnLst()"

        Dim tmpWrn As New typImpErr
        Dim FoundIdx As Integer = -1

        ' Works like AddToImpErrLst but fills the warning list that DataImport reads after commit.
        For i As Integer = 0 To m_ImpWrnLst.Count - 1
            If m_ImpWrnLst(i).LineNo = PI_LineNo Then
                FoundIdx = i
                Exit For
            End If
        Next i

        If FoundIdx = -1 Then
            tmpWrn.Initialize()
            tmpWrn.LineNo = PI_LineNo
            tmpWrn.Errors.Add(PI_WrnMsg)
            m_ImpWrnLst.Add(tmpWrn)
        Else
            m_ImpWrnLst(FoundIdx).Errors.Add(PI_WrnMsg)
        End If
    End Sub

    ''' <summary>
    ''' エラーログを作成する
    ''' </summary>
    ''' <param name="PI_ErrLst">        (INP) エラー一覧リスト</param>
    ''' <param name="PI_ErrLogFullPath"> (INP) エラーログ作成先フルパス（フォルダ含む）</param>
    ''' <returns>        RTN_OK : 正常
    '''                  RTN_ERR_SYSTEM : システムエラー
    ''' </returns>
    ''' <remarks></remarks>
    Private Function MakeErrLogFile(ByVal PI_ErrLst As List(Of typImpErr), _
                                    ByVal PI_ErrLogFullPath As String) As Integer
        Const THIS_METHOD_NAME As String = "Function MakeErrLogFile()"
        Dim intRtn As Integer = RTN_ERR_SYSTEM
        Dim swErrLog As System.IO.StreamWriter = Nothing

        ' Any exception while writing is swallowed and gives -255. DataImport then reports that
        ' the log could not be created.
        Try
            ' The log file is overwritten on each call, so the error log and the warning log share
            ' one path and the latest call wins.
            swErrLog = My.Computer.FileSystem.OpenTextFileWriter(PI_ErrLogFullPath, False, Encoding.Default)

            For i As Integer = 0 To PI_ErrLst.Count - 1
                ' Each entry is written as a blank line, a heading such as <4行目>, and one
                ' ・-prefixed line per message.
                swErrLog.WriteLine("")
                swErrLog.WriteLine("<" & PI_ErrLst.Item(i).LineNo & "行目>")

                With PI_ErrLst(i)
                    For j As Integer = 0 To .Errors.Count - 1
                        swErrLog.WriteLine("・" & .Errors(j))
                    Next j
                End With
            Next i
            intRtn = RTN_OK

        Catch ex As Exception
        Finally
            Try
                If swErrLog IsNot Nothing Then
                    swErrLog.Close()
                    swErrLog = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' 数値項目の小数点桁をチェックする
    ''' </summary>
    ''' <param name="PI_chkVal">入力値</param>
    ''' <param name="PI_KoumokuNm">項目名</param>
    ''' <param name="PI_Row">行番号</param>
    ''' <param name="PI_HinCd">商品コード</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>
    ''' RTN_OK  : 正常
    ''' RTN_ERR_SYORIGAI : 小数点以下の桁数超過
    ''' RTN_ERR_SYSTEM : システムエラー
    ''' </returns>
    ''' <remarks></remarks>
    Private Function CheckDecimalPointValue(ByVal PI_chkVal As String, _
                                            ByVal PI_KoumokuNm As String, _
                                            ByVal PI_Row As Integer, _
                                            ByVal PI_HinCd As String, _
                                            ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "Function CheckDecimalPointValue()"
        Dim intRtn As Integer = RTN_ERR_SYSTEM
        Dim iCnt As Integer = 0
        Dim sbMsg As New StringBuilder
        Dim iHosyo As Decimal = 0

        Try
            ' Counts the characters after the first period. For example, "12.345" has the period
            ' at index 2, so "345" gives 3 decimal places, and a value without a period gives 0.
            iCnt = PI_chkVal.IndexOf(".")
            If iCnt = -1 Then
                iHosyo = 0
            ElseIf iCnt > -1 Then
                iHosyo = PI_chkVal.Substring(iCnt + 1).Length
            End If

            ' The item name selects which configured decimal-place limit applies. Any other name
            ' passes unchecked and returns RTN_OK.
            Select Case PI_KoumokuNm
                Case "TANKA"
                    If iHosyo > FK01.gKetaTANKA_SYOSU_DISP Then
                        AddToImpErrLst(PI_Row + 1, "商品コードﾞ「" & PI_HinCd & "」は単価が小数点以下" & FK01.gKetaTANKA_SYOSU_DISP & "桁を超えているため、インポートできません。")
                        ' The row error is already logged, so callers treat this code as handled
                        ' and continue reading.
                        intRtn = RTN_ERR_SYORIGAI
                        GoTo ExitFunction
                    End If

                Case "SUR"
                    If iHosyo > FK01.gKetaSUR_SYOSU_DISP Then
                        AddToImpErrLst(PI_Row + 1, "商品コードﾞ「" & PI_HinCd & "」は数量が小数点以下" & FK01.gKetaSUR_SYOSU_DISP & "桁を超えているため、インポートできません。")
                        intRtn = RTN_ERR_SYORIGAI
                        GoTo ExitFunction
                    End If

                Case "JUR"
                    If iHosyo > FK01.gKetaJUR_SYOSU_DISP Then
                        AddToImpErrLst(PI_Row + 1, "商品コードﾞ「" & PI_HinCd & "」は重量が小数点以下" & FK01.gKetaJUR_SYOSU_DISP & "桁を超えているため、インポートできません。")
                        intRtn = RTN_ERR_SYORIGAI
                        GoTo ExitFunction
                    End If
            End Select

            intRtn = RTN_OK
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
        End Try
ExitFunction:
        Return intRtn
    End Function

End Module
