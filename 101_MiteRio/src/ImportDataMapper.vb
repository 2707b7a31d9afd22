' Builds the list of purchase fields that an import can map, and runs a purchase import from a
' delimited text file into the database. MakeKoumokuList_Sir fills g_labelList_Sir with field
' definitions in four groups, each laid out on its own grid. DataImport_Sir resets the
' module-level lists, reads the whole file in the chosen encoding, then calls
' ReadImportDataToList, MakeSirLst and InsertSirDataFromList in that order. Each stage runs only
' if the one before it returned a code that allows it, and the insert runs inside a transaction.
' The module-level lists carry rows, errors and warnings from one stage to the next, so every
' import run clears them first.
Option Strict On
Option Explicit On

Imports System.Text

Partial Module ImportDataMapper

    ''' <summary>
    ''' Counts for one import run. They are reset at the start of DataImport_Sir and copied to the
    ''' caller's PO_SyoriCnt only after a successful commit, so a rolled-back run reports zero
    ''' counts.
    ''' </summary>
    Private m_SyoriCnt As gtypSyoriCnt

    '噛み込み処理用
    Private m_ImpDataErrLst As New List(Of typImpErr)       '未処理リスト
    ''' <summary>
    ''' Cleared at the start of every DataImport_Sir run, together with the other lists below, so
    ''' entries from an earlier import cannot carry over.
    ''' </summary>
    Private m_ImpDataErrLst_Den As New List(Of typImpErr_Den)       '未処理リスト
    ''' <summary>
    ''' Header rows built by MakeSirLst. After that stage a count of zero means nothing valid is
    ''' left to insert, and the import stops with a "no valid data" message.
    ''' </summary>
    Private _purchaseHeaderList As New List(Of CLS_D31_Sir.gtypSirHd)       '仕入データリスト（ヘッダー部）
    ''' <summary>
    ''' Errors collected by the stage functions. After each stage a non-empty list causes
    ''' MakeErrLogFile to write it to PI_ErrLogFullPath, and the result is set to -50.
    ''' </summary>
    Private m_ImpErrLst As New List(Of typImpErr)       'エラーメッセージリスト
    ''' <summary>
    ''' Warnings are looked at only after the insert has committed. A non-empty list makes
    ''' DataImport_Sir return 10 instead of 0 and writes the warnings to the same log path used for
    ''' errors.
    ''' </summary>
    Private _importWarnings As New List(Of typImpErr)       '警告メッセージリスト

    '請求シミュレーション用
    Private m_SeiqSimChk As typSeiqSimChk

    'インポートファイル格納用のデータセット & データテーブル
    Private _importDataSet As DataSet = Nothing
    Private _importDataTable As DataTable = Nothing

    ''' <summary>
    ''' 項目リストの作成
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ(リターンコード!=0の場合のみセットされます)</param>
    ''' <returns>処理結果 0:正常終了,Except:異常終了</returns>
    Public Function MakeKoumokuList_Sir(ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless all four loops finish, so an exception caught below returns -255 with
        ' PO_ErrMsg filled in.
        MakeKoumokuList_Sir = -255
        Dim OneKoumoku As New KoumokuLabel

        Try
            PO_ErrMsg = ""

            ' Cleared first so that calling this again rebuilds the list rather than adding a
            ' second copy of every field.
            g_labelList_Sir.Clear()

            ' Starts at -1 because each loop raises it at the top, so the first Select Case sees
            ' 0.
            Dim cnt As Integer = -1               'カウンタ
            ' First group: entries of type etc, hidden, preselected and all at position (0,0).
            ' Cases 0 to 4 add five entries, and cnt = 5 reaches Case Else and leaves the loop.
            Do                                    'ヘッダー項目の追加
                cnt = cnt + 1
                OneKoumoku = New KoumokuLabel
                OneKoumoku.Initialize()
                OneKoumoku.isKoumokuType = enmKoumokuType.etc
                OneKoumoku.labelPoint = New Point(0, 0)        '項目位置
                OneKoumoku.labelVisible = False                '項目表示フラグ
                OneKoumoku.isSelected = True
                Select Case cnt
                    Case 0
                        OneKoumoku.labelTag = "BUKA_CD"               '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "部課ｺｰﾄﾞ"             '項目名称
                        OneKoumoku.colType = enmColType.str             '項目チェック方法

                    Case 1
                        OneKoumoku.labelTag = "JIGYOU_CD"               '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "事業所ｺｰﾄﾞ"             '項目名称
                        OneKoumoku.colType = enmColType.str             '項目チェック方法

                    Case 2
                        OneKoumoku.labelTag = "GENKAKE_FL"                  '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "現掛区分"             '項目名称
                        OneKoumoku.colType = enmColType.int             '項目チェック方法

                    Case 3
                        OneKoumoku.labelTag = "TAX_PROC_FL"                  '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "税処理区分"             '項目名称
                        OneKoumoku.colType = enmColType.int             '項目チェック方法

                    Case 4
                        OneKoumoku.labelTag = "ZEIRIT"                  '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "消費税等率"             '項目名称
                        OneKoumoku.colType = enmColType.int             '項目チェック方法


                    Case Else
                        Exit Do
                End Select

                '項目名称が"" 以外の場合、コレクションに追加
                If OneKoumoku.labelText <> "" Then g_labelList_Sir.Add(OneKoumoku)

            Loop '終 ヘッダー項目の追加
            '--------------------------------
            ''処理区分（調整連番）
            cnt = -1                                 'カウンタ
            ' Second group, of type den. It sets neither labelPoint nor labelVisible, so those
            ' keep the values Initialize gives them. Cases 0 to 6 are handled, and cnt = 7 ends
            ' the loop.
            Do                                    'ヘッダー項目の追加
                cnt = cnt + 1
                OneKoumoku = New KoumokuLabel
                OneKoumoku.Initialize()
                OneKoumoku.isKoumokuType = enmKoumokuType.den           '伝票項目

                Select Case cnt
                    Case 0
                        ' DEN_NO gets a tag and text only when the purchase numbering method is
                        ' Nyuryoku. Otherwise this entry keeps what Initialize set, and the
                        ' labelText check below decides whether it is added. No colType is set for
                        ' DEN_NO.
                        If g_Saiban.SaibanHou_Sir = FKDef.genmSaibanHou.Nyuryoku Then
                            OneKoumoku.labelTag = "DEN_NO"            '項目タグ（DBＴＢＬ名と同じ）
                            OneKoumoku.labelText = "伝票No"           '項目名称
                            ' DEN_NO, DEN_YMD and SIRSK_CD are the only entries in this group
                            ' flagged as header columns. HIN_CD, SOUKO_CD, SUR and KIN stay
                            ' unflagged.
                            OneKoumoku.isHdCol = True
                        End If
                    Case 1
                        OneKoumoku.labelTag = "DEN_YMD"            '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "仕入日"           '項目名称
                        OneKoumoku.colType = enmColType.str                '項目チェック方法
                        OneKoumoku.isHdCol = True
                    Case 2
                        OneKoumoku.labelTag = "SIRSK_CD"            '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "仕入先コード"           '項目名称
                        OneKoumoku.colType = enmColType.str                '項目チェック方法
                        OneKoumoku.isHdCol = True
                    Case 3
                        OneKoumoku.labelTag = "HIN_CD"            '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "商品コード"           '項目名称
                        OneKoumoku.colType = enmColType.str                '項目チェック方法
                    Case 4
                        OneKoumoku.labelTag = "SOUKO_CD"            '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "倉庫コード"           '項目名称
                        OneKoumoku.colType = enmColType.str                '項目チェック方法
                    Case 5
                        OneKoumoku.labelTag = "SUR"            '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "仕入数量"             '項目名称
                        OneKoumoku.colType = enmColType.dec                '項目チェック方法
                    Case 6
                        OneKoumoku.labelTag = "KIN"            '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "仕入金額"             '項目名称
                        OneKoumoku.colType = enmColType.dec                '項目チェック方法

                    Case Else
                        Exit Do
                End Select

                '項目名称が"" 以外の場合、コレクションに追加
                If OneKoumoku.labelText <> "" Then g_labelList_Sir.Add(OneKoumoku)

            Loop '終 調整連番グループ
            '--------------------------------
            'ヘッダー項目
            cnt = -1                  'カウンタ
            ' Third group, of type hd: every entry is visible and flagged as a header column.
            ' Cases 0 through 42 are all listed, either as a field or as an empty slot, so the
            ' loop ends when cnt reaches 43.
            Do                        'ヘッダー項目の追加
                cnt = cnt + 1
                OneKoumoku = New KoumokuLabel
                OneKoumoku.Initialize()
                OneKoumoku.isKoumokuType = enmKoumokuType.hd
                ' Lays the entries out in columns of seven rows: X = floor(cnt / 7) and Y = cnt
                ' Mod 7. For example, cnt = 16 (TELNO) gives 16 / 7 = 2.28, floored to 2, and 16
                ' Mod 7 = 2, so the position is (2, 2).
                OneKoumoku.labelPoint = New Point(CInt(Math.Floor(cnt / 7)), cnt Mod 7)        '項目位置
                OneKoumoku.labelVisible = True                '項目表示フラグ
                OneKoumoku.isHdCol = True

                Select Case cnt
                    Case 0
                        OneKoumoku.labelTag = "SIRSK_NM1"               '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "仕入先名１"             '項目名称
                        OneKoumoku.colType = enmColType.str             '項目チェック方法
                    Case 1
                        OneKoumoku.labelTag = "SIRSK_NM2"               '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "仕入先名２"             '項目名称
                        OneKoumoku.colType = enmColType.str             '項目チェック方法
                    Case 2
                        OneKoumoku.labelTag = "TAN_CD"               '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "担当者コード"             '項目名称
                        OneKoumoku.colType = enmColType.str             '項目チェック方法
                    Case 3
                        OneKoumoku.labelTag = "HAIT_YMD"               '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "出庫日"             '項目名称
                        OneKoumoku.colType = enmColType.str             '項目チェック方法
                    Case 4
                        OneKoumoku.labelTag = "SIME_YMD"               '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "支払締日"             '項目名称
                        OneKoumoku.colType = enmColType.str             '項目チェック方法
                    Case 5
                        OneKoumoku.labelTag = "KEIJO_FL"               '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "計上フラグ"             '項目名称
                        OneKoumoku.colType = enmColType.int             '項目チェック方法
                    Case 7
                        OneKoumoku.labelTag = "CHOKUSO_CD"               '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "直送先ｺｰﾄﾞ"             '項目名称
                        OneKoumoku.colType = enmColType.str             '項目チェック方法
                    Case 8
                        OneKoumoku.labelTag = "CHOKUSO_NM1"               '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "直送先名１"             '項目名称
                        OneKoumoku.colType = enmColType.str             '項目チェック方法
                    Case 9
                        OneKoumoku.labelTag = "CHOKUSO_NM2"               '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "直送先名２"             '項目名称
                        OneKoumoku.colType = enmColType.str             '項目チェック方法
                    Case 10
                        OneKoumoku.labelTag = "POST_NO"               '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "郵便番号"             '項目名称
                        OneKoumoku.colType = enmColType.str             '項目チェック方法
                    Case 11
                        OneKoumoku.labelTag = "ADR1"               '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "直送先住所１"             '項目名称
                        OneKoumoku.colType = enmColType.str             '項目チェック方法
                    Case 12
                        OneKoumoku.labelTag = "ADR2"               '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "直送先住所２"             '項目名称
                        OneKoumoku.colType = enmColType.str             '項目チェック方法
                    Case 14
                        OneKoumoku.labelTag = "ADR3"               '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "直送先住所３"             '項目名称
                        OneKoumoku.colType = enmColType.str             '項目チェック方法
                        ' Overrides the labelVisible = True set above. ADR3 is shown only when the
                        ' foreign-use setting equals Ari. ADR4, TUKA_CD, RATE and SHIP_VIA below
                        ' follow the same rule.
                        OneKoumoku.labelVisible = (FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari)       '項目表示フラグ
                    Case 15
                        OneKoumoku.labelTag = "ADR4"               '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "直送先住所４"             '項目名称
                        OneKoumoku.colType = enmColType.str             '項目チェック方法
                        OneKoumoku.labelVisible = (FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari)       '項目表示フラグ
                    Case 16
                        OneKoumoku.labelTag = "TELNO"               '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "電話番号"             '項目名称
                        OneKoumoku.colType = enmColType.str             '項目チェック方法
                    Case 17
                        OneKoumoku.labelTag = "FAXNO"               '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "FAX番号"             '項目名称
                        OneKoumoku.colType = enmColType.str             '項目チェック方法

                    Case 21
                        OneKoumoku.labelTag = "TIKU_CD"           '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "地区コード"         '項目名称
                        OneKoumoku.colType = enmColType.str             '項目チェック方法
                    Case 22
                        OneKoumoku.labelTag = "KENMEI"           '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "件名"           '項目名称
                        OneKoumoku.colType = enmColType.str             '項目チェック方法
                    Case 23
                        OneKoumoku.labelTag = "GOTANTOU"           '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "先方担当者"           '項目名称
                        OneKoumoku.colType = enmColType.str             '項目チェック方法

                    Case 28
                        OneKoumoku.labelTag = "TEKI_CD"           '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "摘要コード"           '項目名称
                        OneKoumoku.colType = enmColType.str             '項目チェック方法
                    Case 29
                        OneKoumoku.labelTag = "TEKI_NM1"           '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "摘要名１"           '項目名称
                        OneKoumoku.colType = enmColType.str             '項目チェック方法
                    Case 30
                        OneKoumoku.labelTag = "TEKI_NM2"           '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "摘要名２"           '項目名称
                        OneKoumoku.colType = enmColType.str             '項目チェック方法
                    Case 31
                        OneKoumoku.labelTag = "MEMO"           '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "メモ"           '項目名称
                        OneKoumoku.colType = enmColType.str             '項目チェック方法

                    Case 35
                        OneKoumoku.labelTag = "TUKA_CD"           '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "通貨コード"           '項目名称
                        OneKoumoku.colType = enmColType.str             '項目チェック方法
                        ' Currency code, and the rate on the next case, depend on the same
                        ' foreign-use setting, so both are hidden when that setting is not Ari.
                        OneKoumoku.labelVisible = (FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari)       '項目表示フラグ
                    Case 36
                        OneKoumoku.labelTag = "RATE"           '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "レート"           '項目名称
                        OneKoumoku.colType = enmColType.dec             '項目チェック方法
                        OneKoumoku.labelVisible = (FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari)       '項目表示フラグ

                    Case 37
                        OneKoumoku.labelTag = "SHIP_VIA"           '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "Ship Via"           '項目名称
                        OneKoumoku.colType = enmColType.str             '項目チェック方法
                        OneKoumoku.labelVisible = (FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari)       '項目表示フラグ

                    ' Empty slots get no label text, so the check below does not add them. cnt
                    ' still advances past them, so the fields that follow keep their fixed grid
                    ' positions.
                    Case 6, 13, 18, 19, 20, 24, 25, 26, 27, 32, 33, 34, 38, 39, 40, 41, 42
                        '空き位置

                    Case Else
                        ' Reached first at cnt = 43, after every listed slot, which ends the
                        ' header group.
                        Exit Do
                End Select

                '項目名称が"" 以外の場合、コレクションに追加
                If OneKoumoku.labelText <> "" Then g_labelList_Sir.Add(OneKoumoku)

            Loop '終 ヘッダー項目の追加
            '--------------------------------
            '明細項目
            cnt = -1                  'カウンタ
            ' Fourth group, of type mei, the detail fields. Each entry defaults to visible. Cases
            ' 0 to 35 are covered, by a field or an empty slot, so the loop ends at cnt = 36.
            Do                        '明細項目の追加
                cnt = cnt + 1
                OneKoumoku = New KoumokuLabel
                OneKoumoku.Initialize()
                OneKoumoku.isKoumokuType = enmKoumokuType.mei
                ' Detail fields sit in columns of six rows. For example, cnt = 22 (CHECK_MK) gives
                ' floor(22 / 6) = 3 and 22 Mod 6 = 4, so the position is (3, 4). cnt = 6 (TANKA)
                ' starts column 1 at row 0.
                OneKoumoku.labelPoint = New Point(CInt(Math.Floor(cnt / 6)), cnt Mod 6)        '項目位置
                OneKoumoku.labelVisible = True                '項目表示フラグ
                Select Case cnt
                    Case 0
                        OneKoumoku.labelTag = "DENKU_CD"              '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "伝区コード"           '項目名称
                        OneKoumoku.colType = enmColType.str           '項目チェック方法
                    Case 1
                        OneKoumoku.labelTag = "HIN_NM1"              '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "品名"           '項目名称
                        OneKoumoku.colType = enmColType.str           '項目チェック方法
                    Case 2
                        OneKoumoku.labelTag = "KIKAKU"              '項目タグ（DBＴＢＬ名と同じ）
                        ' The label text comes from the FK01 setting rather than a literal. If
                        ' that setting holds no text, the labelText check below leaves the KIKAKU
                        ' field out of the list.
                        OneKoumoku.labelText = FK01.gstrKIKAKU_TITLE           '項目名称
                        OneKoumoku.colType = enmColType.str           '項目チェック方法
                    Case 3
                        OneKoumoku.labelTag = "TANI_NM"              '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "単位"           '項目名称
                        OneKoumoku.colType = enmColType.str           '項目チェック方法
                    Case 4
                        OneKoumoku.labelTag = "JUR"              '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "重量"           '項目名称
                        OneKoumoku.colType = enmColType.dec           '項目チェック方法

                    Case 6
                        OneKoumoku.labelTag = "TANKA"              '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "仕入単価"           '項目名称
                        OneKoumoku.colType = enmColType.dec           '項目チェック方法
                    Case 7
                        OneKoumoku.labelTag = "KAZEI_CD"              '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "課税区分コード"           '項目名称
                        OneKoumoku.colType = enmColType.str           '項目チェック方法
                    Case 8
                        OneKoumoku.labelTag = "LOT_NO"              '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "LOTNo"           '項目名称
                        OneKoumoku.colType = enmColType.str           '項目チェック方法
                    Case 9
                        OneKoumoku.labelTag = "SELL_BY_YMD"              '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "賞味期限"           '項目名称
                        OneKoumoku.colType = enmColType.str           '項目チェック方法

                    Case 12
                        OneKoumoku.labelTag = "G_TANKA_FL"              '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "原単価区分"           '項目名称
                        OneKoumoku.colType = enmColType.str           '項目チェック方法
                    Case 13
                        OneKoumoku.labelTag = "IRI_SUR"              '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "入数"           '項目名称
                        OneKoumoku.colType = enmColType.dec           '項目チェック方法
                    Case 14
                        OneKoumoku.labelTag = "CASE_SUR"              '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "ケース数"           '項目名称
                        OneKoumoku.colType = enmColType.dec           '項目チェック方法

                    Case 18
                        OneKoumoku.labelTag = "GAI_TANKA"              '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "外貨単価"           '項目名称
                        OneKoumoku.colType = enmColType.dec           '項目チェック方法
                        ' Foreign-currency unit price and amount are visible only when the
                        ' foreign-use setting is Ari, in the same way as the currency fields in
                        ' the header group.
                        OneKoumoku.labelVisible = (FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari)       '項目表示フラグ
                    Case 19
                        OneKoumoku.labelTag = "GAI_KIN"              '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "外貨金額"           '項目名称
                        OneKoumoku.colType = enmColType.dec           '項目チェック方法
                        OneKoumoku.labelVisible = (FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari)       '項目表示フラグ
                    Case 20
                        OneKoumoku.labelTag = "BIKOU"              '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "備考１"           '項目名称
                        OneKoumoku.colType = enmColType.str           '項目チェック方法
                    Case 21
                        OneKoumoku.labelTag = "BIKOU2"              '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "備考２"           '項目名称
                        OneKoumoku.colType = enmColType.str           '項目チェック方法

                    Case 22
                        OneKoumoku.labelTag = "CHECK_MK"              '項目タグ（DBＴＢＬ名と同じ）
                        OneKoumoku.labelText = "チェックマーク"           '項目名称
                        OneKoumoku.colType = enmColType.int           '項目チェック方法

                    ' Slots 23 to 35 reserve the rest of the grid after CHECK_MK. Nothing is added
                    ' for them, but the loop keeps running until cnt = 36.
                    Case 5, 10, 11, 15, 16, 17, 23 To 35
                        '空き位置

                    Case Else
                        ' Reached first at cnt = 36, which ends the detail group and lets the
                        ' function fall through to report success.
                        Exit Do
                End Select

                '項目名称が"" 以外の場合、コレクションに追加
                If OneKoumoku.labelText <> "" Then g_labelList_Sir.Add(OneKoumoku)

            Loop '終 明細項目の追加

            ' Reached only after all four groups have been built without an exception.
            MakeKoumokuList_Sir = 0

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method itself, so the message names this method
            ' and the type that declares it, after the exception text.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' インポートデータ取込処理
    ''' </summary>
    ''' <param name="PI_OwnerForm">親フォーム</param>
    ''' <param name="PI_FullPath">取込ファイルフルパス</param>
    ''' <param name="PI_IsIncludeHeader">ヘッダー項目有無</param>
    ''' <param name="PI_ErrLogFullPath">エラーログファイルパス</param>
    ''' <param name="PI_ErrImportFullPath">エラーインポートデータファイルパス</param>
    ''' <param name="PI_JikkouLogFullPath">実行結果ファイルパス</param>
    ''' <param name="PI_CaractorCode">文字コード区分</param>
    ''' <param name="PI_Separator">区切り文字種別</param>
    ''' <param name="PO_SyoriCnt">処理件数</param>
    ''' <param name="PO_ErrMsg">処理結果メッセージ</param>
    ''' <param name="PO_SaiWrnMsg">警告メッセージ</param>
    Public Function DataImport_Sir(
                                        ByVal PI_OwnerForm As System.Windows.Forms.Form,
                                        ByVal PI_FullPath As String,
                                        ByVal PI_IsIncludeHeader As Boolean,
                                        ByVal PI_ErrLogFullPath As String,
                                        ByVal PI_ErrImportFullPath As String,
                                        ByVal PI_JikkouLogFullPath As String,
                                        ByVal PI_CaractorCode As enmCharactorCode,
                                        ByVal PI_Separator As Char,
                                        ByRef PO_SyoriCnt As gtypSyoriCnt,
                                        ByRef PO_ErrMsg As String,
                                        ByRef PO_SaiWrnMsg As String
                                    ) As Integer

        ' Return codes: 0 means success; 10 means success with warnings; 100 means cancelled; -50
        ' means the import data had errors; -100 and -150 are passed through from the insert; and
        ' -255 is left in place for every other early exit and for exceptions.
        DataImport_Sir = -255
        Dim cnt As Integer

        ' Set only after BeginTrans succeeds and cleared after Commit. The Finally block rolls
        ' back exactly when this is still True.
        Dim blnTransStart As Boolean = False                    'トランザクション開始フラグ(True=トランザクション開始された)

        Dim frmPrg As FRM_COM09_001
        Dim StreamW As System.IO.StreamWriter

        frmPrg = Nothing
        StreamW = Nothing

        Try
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""
            ' The output counts and messages are reset at the start, so an early exit returns
            ' empty values rather than values left from an earlier call.
            PO_SyoriCnt.Initialize()
            '件数
            m_SyoriCnt.Initialize()

            ' Disposes the data set from an earlier run and creates a new one. After
            ' ReadImportDataToList, its "SirImp" table is read to count the valid rows.
            If IsNothing(_importDataSet) = False Then
                _importDataSet.Dispose()
                _importDataSet = Nothing
            End If
            _importDataSet = New DataSet()

            ' The stage functions share these module-level lists, so each one is cleared before a
            ' new run begins.
            _purchaseHeaderList.Clear()

            m_ImpErrLst.Clear()
            _importWarnings.Clear()
            m_ImpDataErrLst_Den.Clear()
            m_SeiqSimChk.Initialize()

            ' g_Errmsg collects messages for the caller. Each error path below adds an entry
            ' pointing to the log or file that was written.
            g_Errmsg.Clear()

            '消費税用商品種別コード取得
            g_sHinSyuCd_Zei = ""
            ' Looks up the product set as the tax item. A result of 0 means it was found, and its
            ' purchase product-type code is kept. A positive result leaves the code empty and
            ' carries on. A negative result aborts with -255.
            cnt = FK02.FK02_Search_Hin(FK01.gunyZEI_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, 0, 0, "", 0, 0, 0, 0)
            If cnt = 0 Then
                g_sHinSyuCd_Zei = FK02.gusrFK02_Hin.HIN_SYU_CD_SIR
            ElseIf cnt < 0 Then
                Exit Try
            End If

            '伝区コンボ、伝区配列の作成
            Dim strKaikeiFl As String = "1"
            ' Builds the voucher-type list with accounting flag "1". Any non-zero result aborts
            ' the import.
            cnt = FK07.FK07_SetDenkuLst(strKaikeiFl, g_DenkuAll, Nothing, PO_ErrMsg, 1, "", False)

            '戻り値が成功以外の場合エラー終了
            If cnt <> 0 Then
                ' Result 15 is replaced with a specific system-error message about missing
                ' voucher-type master data. Other codes keep whatever PO_ErrMsg the callee set.
                If cnt = 15 Then
                    PO_ErrMsg = "システムエラーです。" & vbNewLine & "（仕入伝区マスタのデータが不足しています。）"
                End If
                Exit Try
            End If
            '------------
            'インポートされる項目の設定
            '選択されている項目をクリア
            ClearKoumokuSelected()

            ' Clears the current selection first, then marks each field listed in
            ' m_Koumoku.Koumoku_Sir as selected, so only those fields take part in the import.
            For cnt = 0 To m_Koumoku.Koumoku_Sir.Count - 1
                SetKoumokuSelected(m_Koumoku.Koumoku_Sir(cnt).ID)
            Next cnt
            'インポートファイルの全行を読込み配列にセットする
            'プログレスバーフォームの作成
            frmPrg = New FRM_COM09_001(
                            PI_OwnerForm,
                            True,
                            New String() {"インポートファイルの読み込み",
                                          "登録する伝票データの内容を作成",
                                          m_SyoriNm(CInt(m_taisyo)) & "データの登録"}
                )
            '文字コードによりファイルの内容を読み込む
            Dim impFileData() As String = New String(0) {}

            ' Code page 65001 is UTF-8, and 932 is Shift_JIS. Any value other than Utf8 reads the
            ' file as 932. ReadAllLines loads the whole file into memory as one string per line.
            If PI_CaractorCode = enmCharactorCode.Utf8 Then
                impFileData = System.IO.File.ReadAllLines(PI_FullPath, System.Text.Encoding.GetEncoding(65001))
            Else
                ' Any character-code setting other than Utf8 ends up here, so the file is read as
                ' Shift_JIS.
                impFileData = System.IO.File.ReadAllLines(PI_FullPath, System.Text.Encoding.GetEncoding(932))
            End If

            '読込データをデータテーブルに変換
            '項目単位で別れていない場合、項目タグをもとに項目別に分割する
            cnt = ReadImportDataToList(frmPrg, impFileData, PI_Separator, PI_FullPath, PI_IsIncludeHeader, PO_ErrMsg)

            ' Code 0 continues, 100 is a cancellation from the progress form, and any other code
            ' stops the import, logging any collected errors first.
            Select Case cnt
                Case 0
                    ' No valid rows are left. Any collected errors are still written to the log
                    ' before the function returns -50, or returns -255 if there were no errors.
                    If _importDataSet.Tables("SirImp").Rows.Count = 0 Then
                        '有効な件数が存在しない
                        If m_ImpErrLst.Count > 0 Then
                            '異常が存在する
                            DataImport_Sir = -50
                            m_OneErrMsg.Initialize()
                            ' A non-zero result from MakeErrLogFile means the log could not be
                            ' written, so the message says so instead of giving the log path.
                            If MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> 0 Then
                                m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" & vbNewLine &
                                                        "エラーログを作成できませんでした。"
                            Else
                                m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" & vbNewLine &
                                                        "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                            End If
                            g_Errmsg.Add(m_OneErrMsg)
                        End If

                        PO_ErrMsg = "指定されたファイルには、有効な取込データがありません。"
                        Exit Try
                    Else
                        '有効な件数が存在する
                        If m_joken.TorikomiErrType = enmTorikomiErrType.AllErr AndAlso m_ImpErrLst.Count > 0 Then
                            '異常が存在しかつ異常が一件でも存在したら取込中止
                            DataImport_Sir = -50
                            ' Under the AllErr setting, a single error among otherwise valid rows
                            ' stops the whole import, before any transaction starts.
                            m_OneErrMsg.Initialize()
                            If MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> 0 Then
                                m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" & vbNewLine &
                                                        "エラーログを作成できませんでした。"
                            Else
                                m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" & vbNewLine &
                                                        "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                            End If
                            g_Errmsg.Add(m_OneErrMsg)

                            PO_ErrMsg = "指定されたファイルには、有効な取込データがありません。"
                            Exit Try
                        End If
                    End If

                ' The user cancelled while the file was being read. Nothing has been written to
                ' the database yet.
                Case 100
                    '処理キャンセル
                    DataImport_Sir = 100
                    Exit Try

                ' Any other result is a failure. If errors were collected, they are logged and -50
                ' is returned. Otherwise -255 is returned with the PO_ErrMsg set by
                ' ReadImportDataToList.
                Case Else
                    If m_ImpErrLst.Count > 0 Then
                        '異常が存在する
                        DataImport_Sir = -50
                        m_OneErrMsg.Initialize()
                        If MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> 0 Then
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" & vbNewLine &
                                                    "エラーログを作成できませんでした。"
                        Else
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" & vbNewLine &
                                                    "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                        End If
                        g_Errmsg.Add(m_OneErrMsg)
                    End If
                    Exit Try
            End Select

            ' The raw lines are passed as well as the data set built in the previous stage. This
            ' stage fills _purchaseHeaderList and may add more errors.
            cnt = MakeSirLst(frmPrg, impFileData, PI_IsIncludeHeader, PO_ErrMsg)

            Select Case cnt
                Case 0
                    ' Even when MakeSirLst returns 0, errors can exist. The -50 set here is
                    ' replaced later if the insert commits or is cancelled.
                    If m_ImpErrLst.Count > 0 Then
                        '異常が存在する
                        DataImport_Sir = -50
                        m_OneErrMsg.Initialize()
                        If MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> 0 Then
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" & vbNewLine &
                                                    "エラーログを作成できませんでした。"
                        Else
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" & vbNewLine &
                                                    "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                        End If
                        ' The AllErr setting stops the import here. Otherwise the import continues
                        ' with the rows that passed, after writing the unprocessed rows to a
                        ' separate file.
                        If m_joken.TorikomiErrType = enmTorikomiErrType.AllErr Then
                            m_OneErrMsg.strErrMsg = m_OneErrMsg.strErrMsg & vbNewLine &
                                                    "取込処理を中断します。"
                            g_Errmsg.Add(m_OneErrMsg)
                            '異常が存在しかつ異常が一件でも存在したら取込中止
                            Exit Try
                        Else
                            '未処理分をエラーインポートファイルへ出力する
                            'エラーログに出力
                            g_Errmsg.Add(m_OneErrMsg)
                            '－－－－－－－
                            m_OneErrMsg.Initialize()
                            ' m_ImpDataErrLst holds the unprocessed rows. They are written to
                            ' PI_ErrImportFullPath so they can be corrected and imported again.
                            If MakeErrImportFile(m_ImpDataErrLst, PI_ErrImportFullPath) <> 0 Then
                                m_OneErrMsg.strErrMsg = "未処理分のテキストファイルを作成できませんでした。"
                            Else
                                m_OneErrMsg.strErrMsg = "未処理分のテキストファイルを" & PI_ErrImportFullPath & " に作成しました。"
                            End If
                            g_Errmsg.Add(m_OneErrMsg)

                            ' Every row may have failed, leaving no headers. In that case the
                            ' function stops before opening a transaction and keeps -50.
                            If _purchaseHeaderList.Count = 0 Then
                                '有効な件数が存在しない
                                PO_ErrMsg = "指定されたファイルには、有効な取込データがありません。"
                                Exit Try
                            End If
                        End If
                    End If
                Case 100
                    '処理キャンセル
                    DataImport_Sir = 100
                    Exit Try
                ' Any other code from MakeSirLst leaves the result at -255, with PO_ErrMsg as the
                ' callee set it.
                Case Else
                    Exit Try
            End Select

            'トランザクション開始
            If FK01.gcnnMain.BeginTrans() <> 0 Then
                'トランザクション開始失敗
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                ' A non-zero result from BeginTrans means no transaction was opened. The flag
                ' stays False, so the Finally block does not roll back.
                Exit Try
            End If
            ' Set only after BeginTrans succeeds, so the Finally block never calls RollBack on a
            ' transaction that was not opened.
            blnTransStart = True

            ' The insert runs inside the transaction. Any result other than 0 leaves the flag
            ' True, so the Finally block rolls everything back.
            cnt = InsertSirDataFromList(frmPrg, PO_ErrMsg, PO_SaiWrnMsg)
            Select Case cnt
                Case 0
                    'トランザクションコミット
                    FK01.gcnnMain.Commit()
                    ' Cleared right after Commit so the Finally block does not roll back work that
                    ' is already committed.
                    blnTransStart = False
                    '件数
                    PO_SyoriCnt = m_SyoriCnt

                    '警告メッセージがある場合
                    If _importWarnings.Count > 0 Then
                        ' Code 10 means the data was committed but warnings exist. PO_ErrMsg then
                        ' carries the warning notice rather than an error message.
                        DataImport_Sir = 10
                        If MakeErrLogFile(_importWarnings, PI_ErrLogFullPath) <> 0 Then
                            PO_ErrMsg = "取込データに警告がありましたが、" & vbNewLine &
                                        "エラーログを作成できませんでした。"
                        Else
                            PO_ErrMsg = "取込データに警告がありました。" & vbNewLine &
                                        "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                        End If
                    Else
                        DataImport_Sir = 0
                    End If

                    Exit Try
                ' The user cancelled during the insert. There is no commit, and because the flag
                ' is still True, the Finally block rolls back every row inserted so far.
                Case 100
                    '処理キャンセル
                    DataImport_Sir = 100

                ' These two insert results are returned to the caller unchanged. The transaction
                ' is still rolled back in the Finally block.
                Case -100, -150
                    DataImport_Sir = cnt

                ' Other insert results keep -255, and the transaction is rolled back.
                Case Else
                    Exit Try
            End Select

        Catch ex As Exception
            ' Frame 0 is this method, so the message gives the exception text followed by the
            ' declaring type and this method's name.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Exit Try
        Finally
            ' Rolls back whenever a transaction was opened but not committed. That covers a
            ' cancelled insert, a failed insert and an exception thrown after BeginTrans.
            If blnTransStart = True Then
                'トランザクション再セット
                FK01.gcnnMain.RollBack()
                blnTransStart = False
            End If
            'プログレスバーフォームのクローズ
            Try
                ' The progress form is closed inside its own Try, and any error is ignored, so
                ' cleanup cannot replace the result or message already set.
                If IsNothing(frmPrg) = False Then
                    frmPrg.Close()
                    frmPrg = Nothing
                End If

            Catch ex As Exception
            End Try
            'ストリームライターのクローズ
            Try
                ' Closed in a separate Try for the same reason: a failure while closing must not
                ' override the return value.
                If IsNothing(StreamW) = False Then
                    StreamW.Close()
                    StreamW = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

End Module
