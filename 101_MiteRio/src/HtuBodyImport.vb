' Imports purchase-order lines from a delimited text file in three stages shown on a progress
' form: read and check each line into an in-memory table, build the order data from it, then
' insert it inside one database transaction. MakeKoumokuList_Htu fills g_labelList_Htu, which
' ReadImportDataToList turns into the columns of the HtuImp table, so the label list has to be
' built before DataImport_Htu runs. DataImport_Htu calls the stages in order and maps their return
' codes to its own. The module-level lists, counts and dataset are shared by the stages and are
' cleared or recreated at the start of each import, so their contents describe only the latest
' run.
Imports System.IO
Imports System.Text

Partial Module HtuBodyImport
#Region "定数"
#End Region

#Region "変数"

    ''' <summary>
    ''' Scratch message reused for every entry pushed to g_Errmsg; it is re-initialized before each
    ''' use so text from an earlier message never leaks into the next one.
    ''' </summary>
    Dim m_OneErrMsg As gtypErrMsg
    ''' <summary>
    ''' Counts for the current run; DataImport_Htu resets it at the start and copies it to the
    ''' caller's PO_SyoriCnt only after a successful commit.
    ''' </summary>
    Dim m_SyoriCnt As gtypSyoriCnt

    ''' <summary>
    ''' Passed to MakeErrImportFile to write the lines left unprocessed; ReadImportDataToList
    ''' empties it at the start of each read.
    ''' </summary>
    Dim m_ImpDataErrLst As New List(Of typImpErr)
    ''' <summary>
    ''' One entry per line flagged abnormal while reading, holding that row's IMP_KEY.
    ''' </summary>
    Dim m_ImpDataErrLst_Den As New List(Of typImpErr_Den)

    ''' <summary>
    ''' If this is still empty after a partial-error run, DataImport_Htu reports that the file held
    ''' no usable data.
    ''' </summary>
    Dim _htuHeaders As New List(Of CLS_D21_Htu.gtypHtuHd)    '取込対象発注データヘッダ(ボディ主)リスト 
    ''' <summary>
    ''' Collects errors from every stage of one import and is not cleared between reading and
    ''' building, so the log written after MakeHtuLst holds the errors of both stages.
    ''' </summary>
    Dim m_ImpErrLst As New List(Of typImpErr)                  '取込エラー内容リスト
    ''' <summary>
    ''' A non-empty list after the commit turns a successful import into return code 10 and is
    ''' written to the error log path.
    ''' </summary>
    Dim _importWarnings As New List(Of typImpErr)                  '取込警告内容リスト

    ''' <summary>
    ''' Recreated for each import because ReadImportDataToList adds a table named HtuImp to it, and
    ''' DataSet.Tables.Add rejects a second table with the same name.
    ''' </summary>
    Dim _htuImportDataSet As DataSet = Nothing
    ''' <summary>
    ''' Built by ReadImportDataToList and added to the dataset only after every line has been read.
    ''' </summary>
    Dim _importTable As DataTable = Nothing

#End Region


    ''' <summary>
    ''' インポートレイアウト用の項目リストを作成
    ''' </summary>
    ''' <returns></returns>
    Public Function MakeKoumokuList_Htu(ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless all four passes finish; an exception leaves it there and puts the
        ' message plus the class and method name in PO_ErrMsg.
        Dim RtnCd As Integer = -255   'リターンコード
        Dim oneLabel As KoumokuLabel = Nothing

        Try

            PO_ErrMsg = ""

            ' Rebuilt from scratch on each call, so calling it again does not duplicate labels.
            g_labelList_Htu.Clear()

            Dim labelCnt As Integer = -1
            ' Each of the four passes walks labelCnt upward through a Select Case and stops at the
            ' first value that reaches Case Else; the pass order fixes the list order: type 3
            ' common items, then type 0, type 1 and type 2.
            Do
                labelCnt += 1

                ' Resetting to Nothing and then calling Initialize gives each label a fresh
                ' default state, so no tag, text or flag carries over from the previous item.
                oneLabel = Nothing
                oneLabel.Initialize()

                ' Type 3 items are hidden and marked selected, with an empty position.
                oneLabel.isKoumokuType = 3  'ヘッダ項目（伝票共通項目）

                oneLabel.labelPoint = New Point()
                oneLabel.labelVisible = False
                oneLabel.isSelected = True
                Select Case labelCnt
                    Case 0
                        oneLabel.labelTag = "BUKA_CD"
                        oneLabel.labelText = "部課ｺｰﾄﾞ"
                        oneLabel.colType = enmColType.str
                    Case 1
                        oneLabel.labelTag = "JIGYOU_CD"
                        oneLabel.labelText = "事業所ｺｰﾄﾞ"
                        oneLabel.colType = enmColType.str
                    Case 2
                        oneLabel.labelTag = "GENKAKE_FL"
                        oneLabel.labelText = "現掛区分"
                        oneLabel.colType = enmColType.int
                    Case 3
                        oneLabel.labelTag = "TAX_PROC_FL"
                        oneLabel.labelText = "税処理区分"
                        oneLabel.colType = enmColType.int
                    Case 4
                        oneLabel.labelTag = "ZEIRIT"
                        oneLabel.labelText = "消費税等率"
                        oneLabel.colType = enmColType.int
                    Case Else
                        Exit Do
                End Select

                ' Only cases that set a caption are added; all five do here, and the pass ends at
                ' labelCnt 5.
                If oneLabel.labelText <> "" Then
                    g_labelList_Htu.Add(oneLabel)
                End If
            Loop

            ' Type 0 items get no position or visibility of their own, only what Initialize
            ' leaves.
            labelCnt = -1
            Do
                labelCnt += 1
                oneLabel = Nothing
                oneLabel.Initialize()
                oneLabel.isKoumokuType = 0 'ヘッダ項目

                Select Case labelCnt
                    Case 0
                        ' The order number column exists only when numbering is by manual input;
                        ' otherwise case 0 leaves labelText empty and the check below skips it, so
                        ' this pass yields seven labels instead of eight.
                        If g_Saiban.SaibanHou_Htu = FKDef.genmSaibanHou.Nyuryoku Then
                            oneLabel.labelTag = "HTU_NO"
                            oneLabel.labelText = "発注No"
                            oneLabel.isHdCol = True
                        End If
                    Case 1
                        oneLabel.labelTag = "DEN_YMD"
                        oneLabel.labelText = "発注日"
                        oneLabel.colType = enmColType.str
                        oneLabel.isHdCol = True
                    Case 2
                        oneLabel.labelTag = "SIRSK_CD"
                        oneLabel.labelText = "仕入先コード"
                        oneLabel.colType = enmColType.str
                        oneLabel.isHdCol = True
                    Case 3
                        oneLabel.labelTag = "NOUKI_YMD"
                        oneLabel.labelText = "納期"
                        oneLabel.colType = enmColType.str
                        oneLabel.isHdCol = True
                    Case 4
                        oneLabel.labelTag = "HIN_CD"
                        oneLabel.labelText = "商品コード"
                        oneLabel.colType = enmColType.str
                    Case 5
                        oneLabel.labelTag = "SOUKO_CD"
                        oneLabel.labelText = "倉庫コード"
                        oneLabel.colType = enmColType.str
                    Case 6
                        oneLabel.labelTag = "SUR"
                        oneLabel.labelText = "発注数量"
                        oneLabel.colType = enmColType.dec
                    Case 7
                        oneLabel.labelTag = "TANKA"
                        oneLabel.labelText = "発注単価"
                        oneLabel.colType = enmColType.dec

                    Case Else
                        Exit Do
                End Select

                If oneLabel.labelText <> "" Then
                    g_labelList_Htu.Add(oneLabel)
                End If
            Loop

            ' The header-frame pass fixes visibility and marks every label as a header column
            ' before the case sets its tag and caption.
            labelCnt = -1
            Do
                labelCnt += 1
                oneLabel = Nothing
                oneLabel.Initialize()
                oneLabel.isKoumokuType = 1 'ヘッダ項目(ヘッダー部１枠目の項目)

                ' Positions fill a grid seven rows high, column by column: labelCnt 14 gives
                ' Point(2, 0), so ADR3 starts the third column, and labelCnt 36 gives Point(5, 1)
                ' for RATE.
                oneLabel.labelPoint = New Point(labelCnt \ 7, labelCnt Mod 7)
                oneLabel.labelVisible = True
                oneLabel.isHdCol = True

                Select Case labelCnt
                    Case 0
                        oneLabel.labelTag = "SIRSK_NM1"
                        oneLabel.labelText = "仕入先名１"
                        oneLabel.colType = enmColType.str
                    Case 1
                        oneLabel.labelTag = "SIRSK_NM2"
                        oneLabel.labelText = "仕入先名２"
                        oneLabel.colType = enmColType.str
                    Case 2
                        oneLabel.labelTag = "TAN_CD"
                        oneLabel.labelText = "担当者コード"
                        oneLabel.colType = enmColType.str
                    Case 7
                        oneLabel.labelTag = "CHOKUSO_CD"
                        oneLabel.labelText = "直送先ｺｰﾄﾞ"
                        oneLabel.colType = enmColType.str
                    Case 8
                        oneLabel.labelTag = "CHOKUSO_NM1"
                        oneLabel.labelText = "直送先名１"
                        oneLabel.colType = enmColType.str
                    Case 9
                        oneLabel.labelTag = "CHOKUSO_NM2"
                        oneLabel.labelText = "直送先名２"
                        oneLabel.colType = enmColType.str
                    Case 10
                        oneLabel.labelTag = "POST_NO"
                        oneLabel.labelText = "郵便番号"
                        oneLabel.colType = enmColType.str
                    Case 11
                        oneLabel.labelTag = "ADR1"
                        oneLabel.labelText = "直送先住所１"
                        oneLabel.colType = enmColType.str
                    Case 12
                        oneLabel.labelTag = "ADR2"
                        oneLabel.labelText = "直送先住所２"
                        oneLabel.colType = enmColType.str
                    Case 14
                        oneLabel.labelTag = "ADR3"
                        oneLabel.labelText = "直送先住所３"
                        oneLabel.colType = enmColType.str
                        ' ADR3, ADR4, TUKA_CD, RATE and SHIP_VIA are visible only when
                        ' FK01.gunyGAIKOKU_RIYO equals Ari, but they are added to the list in
                        ' either case.
                        oneLabel.labelVisible = (FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari)
                    Case 15
                        oneLabel.labelTag = "ADR4"
                        oneLabel.labelText = "直送先住所４"
                        oneLabel.colType = enmColType.str
                        oneLabel.labelVisible = (FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari)
                    Case 16
                        oneLabel.labelTag = "TELNO"
                        oneLabel.labelText = "電話番号"
                        oneLabel.colType = enmColType.str
                    Case 17
                        oneLabel.labelTag = "FAXNO"
                        oneLabel.labelText = "FAX番号"
                        oneLabel.colType = enmColType.str
                    Case 21
                        oneLabel.labelTag = "TIKU_CD"
                        oneLabel.labelText = "地区コード"
                        oneLabel.colType = enmColType.str
                    Case 24
                        oneLabel.labelTag = "KENMEI"
                        oneLabel.labelText = "件名"
                        oneLabel.colType = enmColType.str
                    Case 25
                        oneLabel.labelTag = "GOTANTOU"
                        oneLabel.labelText = "先方担当者"
                        oneLabel.colType = enmColType.str
                    Case 28
                        oneLabel.labelTag = "TEKI_CD"
                        oneLabel.labelText = "摘要コード"
                        oneLabel.colType = enmColType.str
                    Case 29
                        oneLabel.labelTag = "TEKI_NM1"
                        oneLabel.labelText = "摘要名１"
                        oneLabel.colType = enmColType.str
                    Case 30
                        oneLabel.labelTag = "TEKI_NM2"
                        oneLabel.labelText = "摘要名２"
                        oneLabel.colType = enmColType.str
                    Case 31
                        oneLabel.labelTag = "MEMO"
                        oneLabel.labelText = "メモ"
                        oneLabel.colType = enmColType.str
                    Case 35
                        oneLabel.labelTag = "TUKA_CD"
                        oneLabel.labelText = "通貨コード"
                        oneLabel.colType = enmColType.str
                        oneLabel.labelVisible = (FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari)
                    Case 36
                        oneLabel.labelTag = "RATE"
                        oneLabel.labelText = "レート"
                        oneLabel.colType = enmColType.dec
                        oneLabel.labelVisible = (FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari)

                    Case 37
                        oneLabel.labelTag = "SHIP_VIA"
                        oneLabel.labelText = "Ship Via"
                        oneLabel.colType = enmColType.str
                        oneLabel.labelVisible = (FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari)
                    ' These numbers are empty grid slots: they keep later items at their positions
                    ' but set no caption, so nothing is added for them; the pass ends at labelCnt
                    ' 43.
                    Case 3 To 6, 13, 18 To 20, 22, 23, 26, 27, 32 To 34, 38 To 42
                    Case Else
                        Exit Do
                End Select
                If oneLabel.labelText <> "" Then
                    g_labelList_Htu.Add(oneLabel)
                End If
            Loop

            '明細
            labelCnt = -1
            Do
                labelCnt += 1
                oneLabel = Nothing
                oneLabel.Initialize()
                oneLabel.isKoumokuType = 2 '明細項目

                ' Detail items use a grid six rows high, for example labelCnt 22 (CHECK_MK) lands
                ' at Point(3, 4).
                oneLabel.labelPoint = New Point(labelCnt \ 6, labelCnt Mod 6)
                oneLabel.labelVisible = True
                Select Case labelCnt


                    Case 0
                        oneLabel.labelTag = "DENKU_CD"
                        oneLabel.labelText = "伝区コード"
                        oneLabel.colType = enmColType.str
                    Case 1
                        oneLabel.labelTag = "HIN_NM1"
                        oneLabel.labelText = "品名"
                        oneLabel.colType = enmColType.str
                    Case 2
                        oneLabel.labelTag = "KIKAKU"
                        ' The caption comes from FK01.gstrKIKAKU_TITLE; if that is empty, the
                        ' check below drops this item.
                        oneLabel.labelText = FK01.gstrKIKAKU_TITLE
                        oneLabel.colType = enmColType.str
                    Case 3
                        oneLabel.labelTag = "TANI_NM"
                        oneLabel.labelText = "単位"
                        oneLabel.colType = enmColType.str
                    Case 4
                        oneLabel.labelTag = "JUR"
                        oneLabel.labelText = "重量"
                        oneLabel.colType = enmColType.dec

                    Case 6
                        oneLabel.labelTag = "KIN"
                        oneLabel.labelText = "金額"
                        oneLabel.colType = enmColType.dec

                    Case 7
                        oneLabel.labelTag = "KAZEI_CD"
                        oneLabel.labelText = "課税区分コード"
                        oneLabel.colType = enmColType.str

                    Case 12
                        oneLabel.labelTag = "G_TANKA_FL"
                        oneLabel.labelText = "原単価区分"
                        oneLabel.colType = enmColType.str
                    Case 13
                        oneLabel.labelTag = "IRI_SUR"
                        oneLabel.labelText = "入数"
                        oneLabel.colType = enmColType.dec
                    Case 14
                        oneLabel.labelTag = "CASE_SUR"
                        oneLabel.labelText = "ケース数"
                        oneLabel.colType = enmColType.dec

                    Case 18
                        oneLabel.labelTag = "GAI_TANKA"
                        oneLabel.labelText = "外貨単価"
                        oneLabel.colType = enmColType.dec
                        oneLabel.labelVisible = (FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari)
                    Case 19
                        oneLabel.labelTag = "GAI_KIN"
                        oneLabel.labelText = "外貨金額"
                        oneLabel.colType = enmColType.dec
                        oneLabel.labelVisible = (FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari)
                    Case 20
                        oneLabel.labelTag = "BIKOU"
                        oneLabel.labelText = "備考１"
                        oneLabel.colType = enmColType.str
                    Case 21
                        oneLabel.labelTag = "BIKOU2"
                        oneLabel.labelText = "備考２"
                        oneLabel.colType = enmColType.str

                    Case 22
                        oneLabel.labelTag = "CHECK_MK"
                        oneLabel.labelText = "チェックマーク"
                        oneLabel.colType = enmColType.int

                    ' Empty slots 5, 8 to 11, 15 to 17 and 23 to 35 keep the layout without adding
                    ' labels; the detail pass stops at labelCnt 36.
                    Case 5, 8 To 11, 15 To 17, 23 To 35

                    Case Else
                        Exit Do
                End Select

                If oneLabel.labelText <> "" Then
                    g_labelList_Htu.Add(oneLabel)
                End If
            Loop

            RtnCd = RTN_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

        Return RtnCd

    End Function


    ''' <summary>
    '''データインポート処理（「A004取込データテキストファイルのインポート処理.xls」画面　処理対象範囲）
    ''' </summary>
    ''' <returns>0:正常、0以外（100を除く）：エラー、100：キャンセル</returns>
    ''' <remarks>発注データ入力（AH225）画面用</remarks>
    Public Function DataImport_Htu(ByVal PI_OwnerForm As Form,
                                   ByVal PI_FullPath As String,
                                   ByVal PI_IsIncludeHeader As Boolean,
                                   ByVal PI_ErrLogFullPath As String,
                                   ByVal PI_ErrImportFullPath As String,
                                   ByVal PI_JikkouLogFullPath As String,
                                   ByVal PI_CaractorCode As enmCharactorCode,
                                   ByVal PI_Separator As Char,
                                   ByRef PO_SyoriCnt As gtypSyoriCnt,
                                   ByRef PO_ErrMsg As String,
                                   ByRef PO_SaiWrnMsg As String) As Integer

        ' Stays -255 for failures with no more specific code; -50 means data errors, 100 cancel,
        ' 10 success with warnings, 0 success, and -100 or -150 are passed through from the insert
        ' step.
        Dim RtnCd As Integer = -255      'リターンコード
        Dim wrkRtn As Integer

        ' Tells the Finally block whether a transaction is open and must be rolled back.
        Dim IsBeginTranDone As Boolean = False
        Dim FrmSyori As FRM_COM09_001 = Nothing

        Dim sw As StreamWriter = Nothing 'ログ作成用 

        Try

            '初期化

            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""
            PO_SyoriCnt.Initialize()
            m_SyoriCnt.Initialize()

            ' The previous dataset and its HtuImp table are disposed before a new empty dataset is
            ' created for this run.
            If Not _htuImportDataSet Is Nothing Then
                _htuImportDataSet.Dispose()
                _htuImportDataSet = Nothing
            End If
            _htuImportDataSet = New DataSet        '２行目以降のデータが出力されたデータセット

            ' Every shared list is emptied so that errors and headers from a previous run are not
            ' reported again.
            _htuHeaders.Clear()
            m_ImpErrLst.Clear()
            _importWarnings.Clear()
            m_ImpDataErrLst_Den.Clear()

            g_Errmsg.Clear()

            '消費税商品種別の取得
            g_sHinSyuCd_Zei = ""

            ' Looks up the item for FK01.gunyZEI_CD; a negative result aborts, while any positive
            ' result leaves g_sHinSyuCd_Zei empty and the import continues.
            wrkRtn = FK02.FK02_Search_Hin(FK01.gunyZEI_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, 0, 0, "", 0, 0, 0, 0)
            If wrkRtn = RTN_OK Then

                '商品種別のキーコード（消費税）→ 発注コードに付け替え
                g_sHinSyuCd_Zei = FK02.gusrFK02_Hin.HIN_SYU_CD_HTU
            ElseIf wrkRtn < RTN_OK Then

                ' Jumping to EXT from inside Try still runs the Finally block, so the progress
                ' form is closed and any open transaction is rolled back on every exit path.
                GoTo EXT
            End If

            '基本発注伝区の設定
            wrkRtn = FK07.FK07_SetDenkuLst("0", g_DenkuAll, Nothing, PO_ErrMsg, 1, "", False)
            ' Return code 15 gets a message about missing order slip category master data; any
            ' other failure keeps whatever FK07_SetDenkuLst wrote to PO_ErrMsg.
            If wrkRtn <> RTN_OK Then

                If wrkRtn = 15 Then
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & "（発注伝区マスタのデータが不足しています。）"
                End If

                GoTo EXT
            End If

            '選択されている項目を設定する

            ClearKoumokuSelected()  '「選択されている」をクリア

            ' Marks exactly the items of the current import layout as selected, after the earlier
            ' selection was cleared.
            For i As Integer = 0 To m_Koumoku.Koumoku_Htu.Count - 1
                SetKoumokuSelected(m_Koumoku.Koumoku_Htu(i).ID)
            Next

            '処理中画面用フォーム
            FrmSyori = New FRM_COM09_001(PI_OwnerForm, True,
                                        New String() {
                                        "インポートファイルの読み込み",
                                        "登録する伝票データの内容を作成",
                                        (m_SyoriNm(m_taisyo) + "データの登録")})


            Dim sReadLine() As String
            ReDim sReadLine(0)

            ' The whole file is read into memory at once; 65001 is UTF-8 and 932 is Shift JIS, and
            ' any other enum value falls back to Shift JIS.
            If PI_CaractorCode = enmCharactorCode.Utf8 Then
                ' UTF-8への対応
                sReadLine = IO.File.ReadAllLines(PI_FullPath, Text.Encoding.GetEncoding(65001))
            Else
                ' shift jis
                sReadLine = IO.File.ReadAllLines(PI_FullPath, Text.Encoding.GetEncoding(932))
            End If

            ' Fills _importTable from sReadLine and returns RTN_OK, 100 on cancel, or another code
            ' on a fatal problem; problems with a single line are collected in m_ImpErrLst.
            wrkRtn = ReadImportDataToList(
                             FrmSyori,
                             sReadLine,
                             PI_Separator,
                             PI_FullPath,
                             PI_IsIncludeHeader, PO_ErrMsg)

            Select Case wrkRtn
                Case RTN_OK
                    ' With RTN_OK, zero rows can only mean that every line after the header was
                    ' blank, because each non-blank line either adds a row or ends the read with a
                    ' non-OK code.
                    If _htuImportDataSet.Tables("HtuImp").Rows.Count = 0 Then
                        If m_ImpErrLst.Count > 0 Then

                            RtnCd = -50

                            m_OneErrMsg.Initialize()    '初期化

                            If MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> RTN_OK Then
                                m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" & vbCrLf &
                                                        "エラーログを作成できませんでした。"
                            Else
                                m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" & vbCrLf &
                                                        "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                            End If
                            g_Errmsg.Add(m_OneErrMsg)
                        End If

                        PO_ErrMsg = "指定されたファイルには、有効な取込データがありません。"
                        GoTo EXT
                    End If

                    ' With the AllErr setting, a single erroneous line stops the import before
                    ' anything is built; otherwise rows with errors are carried on to MakeHtuLst.
                    If m_joken.TorikomiErrType = enmTorikomiErrType.AllErr AndAlso m_ImpErrLst.Count > 0 Then

                        RtnCd = -50

                        m_OneErrMsg.Initialize()    '初期化

                        If MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> RTN_OK Then
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" & vbCrLf &
                                                    "エラーログを作成できませんでした。"
                        Else
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" & vbCrLf &
                                                    "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                        End If
                        g_Errmsg.Add(m_OneErrMsg)

                        PO_ErrMsg = "指定されたファイルには、有効な取込データがありません。"
                        GoTo EXT
                    End If

                Case 100
                    'キャンセルボタン押下
                    RtnCd = 100
                    GoTo EXT

                Case Else
                    ' Errors collected before the failure are still logged, but PO_ErrMsg keeps
                    ' the reader's own message and RtnCd becomes -50 only if such errors exist.
                    If m_ImpErrLst.Count > 0 Then
                        RtnCd = -50

                        m_OneErrMsg.Initialize()    '初期化

                        If MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> RTN_OK Then
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" & vbCrLf &
                                                    "エラーログを作成できませんでした。"
                        Else
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" & vbCrLf &
                                                    "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                        End If
                        g_Errmsg.Add(m_OneErrMsg)
                    End If
                    GoTo EXT

            End Select

            ' Builds the order data from the rows that were read; the handling below decides
            ' between stopping and importing only the good slips.
            wrkRtn = MakeHtuLst(
                       FrmSyori,
                       sReadLine,
                       PI_IsIncludeHeader, PO_ErrMsg)

            Select Case wrkRtn
                Case RTN_OK
                    If m_ImpErrLst.Count > 0 Then

                        RtnCd = -50

                        m_OneErrMsg.Initialize()    '初期化

                        If MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> RTN_OK Then
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" & vbCrLf &
                                                    "エラーログを作成できませんでした。"
                        Else
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" & vbCrLf &
                                                  "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                        End If

                        ' Under AllErr the run stops here, before a transaction is opened, so
                        ' nothing is written to the database.
                        If m_joken.TorikomiErrType = enmTorikomiErrType.AllErr Then
                            m_OneErrMsg.strErrMsg = m_OneErrMsg.strErrMsg & vbCrLf & "取込処理を中断します。"
                            g_Errmsg.Add(m_OneErrMsg)

                            GoTo EXT
                        Else
                            g_Errmsg.Add(m_OneErrMsg)

                            m_OneErrMsg.Initialize()    '初期化
                            ' In partial mode the lines left unprocessed are written to
                            ' PI_ErrImportFullPath so they can be corrected and imported again;
                            ' both messages go into g_Errmsg.
                            If MakeErrImportFile(m_ImpDataErrLst, PI_ErrImportFullPath) <> RTN_OK Then
                                m_OneErrMsg.strErrMsg = "未処理分のテキストファイルを作成できませんでした。"
                            Else
                                m_OneErrMsg.strErrMsg = "未処理分のテキストファイルを" & PI_ErrImportFullPath & " に作成しました。"
                            End If

                            g_Errmsg.Add(m_OneErrMsg)

                            ' If every slip had errors, nothing is left to insert.
                            If _htuHeaders.Count = 0 Then
                                PO_ErrMsg = "指定されたファイルには、有効な取込データがありません。"
                                GoTo EXT
                            End If
                        End If
                    End If

                Case 100
                    'キャンセルボタン押下
                    RtnCd = 100
                    GoTo EXT

                Case Else
                    ' Any other code from MakeHtuLst leaves RtnCd at -255 and keeps its PO_ErrMsg.
                    GoTo EXT

            End Select


            'テーブルにデータをセット

            'トランザクション開始
            If FK01.gcnnMain.BeginTrans <> 0 Then
                ' A nonzero result from BeginTrans is treated as failure, and nothing has been
                ' written yet.
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo EXT
            End If

            ' Set only after BeginTrans succeeds, so the Finally block never rolls back a
            ' transaction that was not opened.
            IsBeginTranDone = True

            'テーブルにデータを書き込み
            wrkRtn = InsertHtuDataFromList(
            FrmSyori,
            PO_ErrMsg, PO_SaiWrnMsg)

            Select Case wrkRtn
                Case RTN_OK
                    'コミット
                    FK01.gcnnMain.Commit()

                    ' Cleared right after Commit so the Finally block does not try to roll back
                    ' committed work.
                    IsBeginTranDone = False

                    ' Counts reach the caller only for a committed run.
                    PO_SyoriCnt = m_SyoriCnt

                    '警告あり？
                    If _importWarnings.Count > 0 Then
                        RtnCd = 10

                        ' Warnings are written to the same PI_ErrLogFullPath used for errors; the
                        ' data is already committed, so 10 still means the import succeeded.
                        If MakeErrLogFile(_importWarnings, PI_ErrLogFullPath) <> RTN_OK Then
                            PO_ErrMsg = "取込データに警告がありましたが、" & vbCrLf &
                                                                "エラーログを作成できませんでした。"
                        Else
                            PO_ErrMsg = "取込データに警告がありました。" & vbCrLf &
                                                     "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"

                        End If
                    Else
                        RtnCd = 0
                    End If

                ' These codes are passed through, and any other insert result leaves -255; in
                ' every non-OK case the open transaction is rolled back in Finally.
                Case -100, -150, 100
                    RtnCd = wrkRtn
            End Select

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' An exception leaves RtnCd at -255, and Finally still rolls back and closes the form.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally

            'トランザクションをロールバック

            If IsBeginTranDone = True Then
                'ロールバック

                FK01.gcnnMain.RollBack()
                IsBeginTranDone = False
            End If

            ' Closing the form and the writer are each wrapped separately, so a failure there
            ' cannot replace the method's result or message.
            Try
                If Not FrmSyori Is Nothing Then
                    FrmSyori.Close()
                    FrmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Try
                If Not sw Is Nothing Then
                    sw.Close()
                    sw = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

EXT:
        Return RtnCd
    End Function

    ''' <summary>
    ''' ファイルを読み込み、取込データリストにセットする。
    ''' </summary>
    ''' <returns>0：正常、0以外：エラー</returns>
    ''' <remarks></remarks>
    Private Function ReadImportDataToList(ByRef PI_frmSyori As FRM_COM09_001,
                                          ByRef PO_sLineArray() As String,
                                          ByVal PI_Separator As Char,
                                          ByVal PI_FullPath As String,
                                          ByVal PI_IsIncludeHeader As Boolean,
                                          ByRef PO_ErrMsg As String) As Integer

        ' Returns RTN_OK after all lines are processed, 100 on cancel and -255 otherwise; errors
        ' in line data do not change it.
        Dim RtnCd As Integer = -255      'リターンコード
        Dim intStart As Integer = 0         '読込開始行
        Dim sLine() As String

        Dim bolAbnormaliy As Boolean = False    '異常発生
        Dim oneDenErr As New typImpErr_Den

        Dim strBeHtuHdKey As String = ""

        Dim oneKoumoku As KoumokuDef = Nothing

        Dim strImp_Key As String = ""

        Try
            m_ImpDataErrLst.Clear()
            m_ImpDataErrLst_Den.Clear()

            PO_ErrMsg = ""

            ' With a header row, reading starts at index 1 so the header is never parsed as data.
            If PI_IsIncludeHeader Then
                intStart = 1
            Else
                intStart = 0
            End If

            ' The progress range counts every line in the file, including the header and blank
            ' lines.
            PI_frmSyori.ShowProgress(0, 0, PO_sLineArray.Length)

            '発注DT作成
            _importTable = New DataTable("HtuImp")

            ' Columns come from g_labelList_Htu, so MakeKoumokuList_Htu must have filled it
            ' beforehand.
            If SetData_DataTable(g_labelList_Htu, _importTable, PO_ErrMsg) <> RTN_OK Then

                GoTo EXT
            End If

            'データレコードの行数を調べる
            If PO_sLineArray.Length <= intStart Then
                PO_ErrMsg = "テキストファイル内に取込可能なデータがありません。"
                GoTo EXT
            End If

            '取込データの改行コードをチェックする関数
            If KaigyoChk(PO_sLineArray, PI_Separator, intStart, PO_ErrMsg) <> RTN_OK Then
                PO_ErrMsg = "取込データの項目の一部で改行コードが使用されている、" & vbCrLf &
                            "または「""」が前後どちらか一方にしかついていないため、インポートできません。" & vbCrLf &
                            "エラー原因を取り除いて再度取込して下さい。"
                GoTo EXT
            End If

            'テキストファイル読込データがテキストファイルインポート項目数と一致しない場合にエラーとする
            If KoumokuChk(PO_sLineArray, PI_Separator, m_ImpErrLst, intStart, PO_ErrMsg) <> RTN_OK Then
                GoTo EXT
            End If

            '発注データデータの一行目から最終行目まで

            For i1 As Integer = intStart To PO_sLineArray.Length - 1

                ' Blank or whitespace-only lines add no row but still advance the progress bar and
                ' reach the cancel check.
                If PO_sLineArray(i1).Trim <> "" Then
                    Dim rowImp As DataRow = _importTable.NewRow()

                    bolAbnormaliy = False
                    strImp_Key = ""

                    sLine = Nothing
                    '取込項目数にて読込データスプリット

                    sLine = Split(PO_sLineArray(i1), PI_Separator)

                    'テキストファイルのフォーマットチェック
                    If DeleteKakomi(sLine, m_ImpErrLst, i1, PO_ErrMsg) <> RTN_OK Then
                        bolAbnormaliy = True
                    End If

                    ' Stores the 1-based line number in the file, counting the header: with a
                    ' header, the first data line (index 1) is stored as 2.
                    rowImp("RowIdxInTxtFile") = i1 + 1

                    '取込データを一レコードをのデータをローカル変数にセット
                    For i2 As Integer = 0 To m_Koumoku.Koumoku_Htu.Count - 1
                        oneKoumoku.Initialize()

                        oneKoumoku = m_Koumoku.Koumoku_Htu(i2)

                        ' A non-OK return aborts the whole read with -255; the call also receives
                        ' m_ImpErrLst and bolAbnormaliy for recording problems with the value.
                        If ReadImportDataToNewRow_Htu(oneKoumoku, rowImp, sLine(i2).Trim, m_ImpErrLst, i1, bolAbnormaliy, strImp_Key, PO_ErrMsg) <> RTN_OK Then
                            GoTo EXT
                        End If
                    Next i2

                    '取込データ(伝票）の各項目にデフォルト入力
                    If SetImportDataDefault(rowImp, m_ImpErrLst, i1, bolAbnormaliy, PO_ErrMsg) <> RTN_OK Then
                        GoTo EXT
                    End If

                    '取込データ(発注）の各項目エラーチェック

                    If ImportDataErrChk_Htu(rowImp, m_ImpErrLst, i1, bolAbnormaliy, PO_ErrMsg) <> RTN_OK Then
                        GoTo EXT
                    End If
                    ' strImp_Key is reset to empty for each line, and whatever the calls above
                    ' leave in it is stored as the row's key.
                    rowImp("IMP_KEY") = strImp_Key

                    If strBeHtuHdKey <> rowImp("IMP_KEY").ToString Then

                        strBeHtuHdKey = rowImp("IMP_KEY").ToString
                    End If

                    '異常があった場合、原データ書き込み用のリストに書き込み
                    If bolAbnormaliy = True Then
                        oneDenErr.Imp_Key = rowImp("IMP_KEY").ToString
                        m_ImpDataErrLst_Den.Add(oneDenErr)

                    End If

                    _importTable.Rows.Add(rowImp)

                End If

                ' Progress is advanced after each line, and DoEvents lets the form repaint and
                ' register a cancel click.
                PI_frmSyori.ShowProgress(0, i1 + 1, PO_sLineArray.Length)
                Application.DoEvents()

                'キャンセルボタン押下チェック

                If PI_frmSyori.CancelClicked = True Then
                    RtnCd = 100
                    PO_ErrMsg = "処理を中止しました。"

                    GoTo EXT
                End If
            Next i1

            ' Added only after every line has been processed, so the HtuImp table exists in the
            ' dataset only after a successful read.
            _htuImportDataSet.Tables.Add(_importTable)

            RtnCd = RTN_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

EXT:
        Return RtnCd
    End Function


End Module
