' Imports order data from a delimited text file into the order tables and builds the item-label
' list used for that import. MakeKoumokuList_Jyu fills g_labelList_Jyu with four groups of item
' definitions in a fixed order. DataImport_Jyu runs the import as a pipeline. It loads master
' data, reads the file into memory and parses it with ReadImportDataToList, then builds order data
' with MakeJyuLst. It then inserts the data inside one transaction with InsertJyuDataFromList. The
' module-level lists and dataset are shared state: they are reset at the start of each
' DataImport_Jyu call and filled by the stages in that order. Errors are reported through g_Errmsg
' and log files, and results through integer codes.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports System.IO

Partial Module OrderImportModule

    ''' <summary>
    ''' Scratch message record that is reused for each entry: it is initialised, given its text and
    ''' then added to g_Errmsg.
    ''' </summary>
    Private m_OneErrMsg As MDL_C22_Main.gtypErrMsg
    ''' <summary>
    ''' Running processing counts for the current import. They are reset at the start and handed
    ''' back through PO_SyoriCnt only after a successful commit.
    ''' </summary>
    Private m_SyoriCnt As MDL_C22_Main.gtypSyoriCnt

    ''' <summary>
    ''' Written to the unprocessed-data file by MakeErrImportFile when the error mode lets the
    ''' import continue past bad slips.
    ''' </summary>
    Private m_ImpDataErrLst As New List(Of SlipImportHelpers.typImpErr) '取込レイアウト不一致リスト（伝票単位）
    Private m_ImpDataErrLst_Den As New List(Of SlipImportHelpers.typImpErr_Den) '取込レイアウト不一致リスト（伝票単位・IMPORT_ERR登録用）

    ''' <summary>
    ''' Cleared at the start of each import. If it is still empty after MakeJyuLst in
    ''' continue-on-error mode, the registration step is skipped.
    ''' </summary>
    Private _orderHeaders As New List(Of CLS_D06_Jyu.gtypJyuHd)    '受注ヘッダリスト

    ''' <summary>
    ''' Checked after the parse stage and after the build stage. When it is non-empty, it is written
    ''' to the error log and the result becomes -50.
    ''' </summary>
    Private m_ImpErrLst As New List(Of SlipImportHelpers.typImpErr)     'インポートエラーリスト（スプレッドに表示するデータ）
    ''' <summary>
    ''' Checked only after a successful commit. Any entries turn the result into 10 and are written
    ''' to the same log path as errors.
    ''' </summary>
    Private m_ImpWrnLst As New List(Of SlipImportHelpers.typImpErr) 'インポート警告リスト（スプレッドに表示するデータ）

    ''' <summary>
    ''' Disposed and recreated on every import. After a successful parse, the row count of its
    ''' "JyuImp" table decides whether any valid data exists.
    ''' </summary>
    Private _importDataSet As DataSet = Nothing 'インポート受注データ格納用
    Private _importTable As DataTable = Nothing 'インポート受注データDataTable

    '*********************************************************************************
    '処理概要　：　受注取込処理　項目リスト作成処理（共通関数化できる）
    '引数　　　：　PO_ErrMsg       エラーメッセージ
    '戻り値　　：　 0:   正常終了
    '　　　　　：　-255: 予期せぬエラー
    '　　　　　：　上記以外  エラー
    '　　　　　：　100 : 対象データなし（エラーではない）
    '備考　　　：　
    '*********************************************************************************

    Public Function MakeKoumokuList_Jyu(ByRef PO_ErrMsg As String) As Integer
        ' The result starts at -255 and becomes 0 only after all four loops finish, so an
        ' exception leaves the caller with -255 and the message built in Catch.
        MakeKoumokuList_Jyu = -255

        ' A fresh instance is created and initialised on every pass of each loop, so no setting
        ' from the previous entry carries into the next one.
        Dim KoumokutypLabel As New SlipImportHelpers.KoumokuLabel

        Try
            PO_ErrMsg = ""

            ' Clearing first makes repeated calls rebuild the list instead of appending to it.
            ' Entries are added in group order: type 3, then 0, then 1, then 2.
            g_labelList_Jyu.Clear()

            'ラベル項目　共通ヘッダ項目群
            For i As Integer = 0 To 8
                'Initialize プロパティの初期化・クリア
                KoumokutypLabel = New SlipImportHelpers.KoumokuLabel
                KoumokutypLabel.Initialize()

                ' Common-header entries have no grid position and are never shown. They are the
                ' only group marked isSelected here.
                KoumokutypLabel.isKoumokuType = 3 ' enmisKoumokuTypeを3(共通ヘッダタイプ)に設定
                KoumokutypLabel.labelPoint = Nothing '共通ヘッダのラベルの場合はラベル座標は常にNothing
                KoumokutypLabel.labelVisible = False
                KoumokutypLabel.isSelected = True

                Select Case i
                    Case 0
                        KoumokutypLabel.labelTag = "BUKA_CD"
                        KoumokutypLabel.labelText = "部課ｺｰﾄﾞ"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                    Case 1
                        KoumokutypLabel.labelTag = "JIGYOU_CD"
                        KoumokutypLabel.labelText = "事業所ｺｰﾄﾞ"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                    Case 2
                        KoumokutypLabel.labelTag = "GENKAKE_FL"
                        KoumokutypLabel.labelText = "現掛区分"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.int
                    Case 3
                        KoumokutypLabel.labelTag = "TAX_PROC_FL"
                        KoumokutypLabel.labelText = "税処理区分"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.int
                    Case 4
                        KoumokutypLabel.labelTag = "ZEIRIT"
                        KoumokutypLabel.labelText = "消費税等率"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.int
                    Case 5
                        KoumokutypLabel.labelTag = "LOT_RENBAN"
                        KoumokutypLabel.labelText = "LOT連番"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.int
                    Case 6
                        KoumokutypLabel.labelTag = "SELL_BY_YMD"
                        KoumokutypLabel.labelText = "賞味期限"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                    Case 7
                        KoumokutypLabel.labelTag = "LOT_GENTANKA_SUR"
                        KoumokutypLabel.labelText = "ﾛｯﾄ原単価(数量)"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.int
                    Case 8
                        KoumokutypLabel.labelTag = "LOT_GENTANKA_JUR"
                        KoumokutypLabel.labelText = "ﾛｯﾄ原単価(重量)"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.int
                    Case Else
                        Exit For
                End Select

                ' An entry is added only when its case gave it a non-empty labelText.
                If KoumokutypLabel.labelText <> "" Then
                    g_labelList_Jyu.Add(KoumokutypLabel)
                End If
            Next

            'ラベル項目　明細以外のスプレッドフォーム項目群
            For i As Integer = 0 To 7
                'Initialize プロパティの初期化・クリア
                KoumokutypLabel = New SlipImportHelpers.KoumokuLabel
                KoumokutypLabel.Initialize()

                ' Entries in this group get no labelPoint. Only the first four (JYU_NO, DEN_YMD,
                ' TOKSK_CD, NOUKI_YMD) are flagged isHdCol; the product, warehouse, quantity and
                ' price entries are not.
                KoumokutypLabel.isKoumokuType = 0 ' enmisKoumokuTypeを0(明細以外項目タイプ)に設定

                Select Case i
                    Case 0
                        ' JYU_NO is offered only when order numbers are entered by hand. Under any
                        ' other numbering method this case sets nothing, and the guard below adds
                        ' the entry only if labelText is non-empty after Initialize.
                        If g_Saiban.SaibanHou_Jyu = FKDef.genmSaibanHou.Nyuryoku Then
                            KoumokutypLabel.labelTag = "JYU_NO"
                            KoumokutypLabel.labelText = "受注No"
                            KoumokutypLabel.isHdCol = True
                        End If
                    Case 1
                        KoumokutypLabel.labelTag = "DEN_YMD"
                        KoumokutypLabel.labelText = "受注日"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                        KoumokutypLabel.isHdCol = True
                    Case 2
                        KoumokutypLabel.labelTag = "TOKSK_CD"
                        KoumokutypLabel.labelText = "得意先コード"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                        KoumokutypLabel.isHdCol = True
                    Case 3
                        KoumokutypLabel.labelTag = "NOUKI_YMD"
                        KoumokutypLabel.labelText = "納期"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                        KoumokutypLabel.isHdCol = True
                    Case 4
                        KoumokutypLabel.labelTag = "HIN_CD"
                        KoumokutypLabel.labelText = "商品コード"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                    Case 5
                        KoumokutypLabel.labelTag = "SOUKO_CD"
                        KoumokutypLabel.labelText = "倉庫コード"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                    Case 6
                        KoumokutypLabel.labelTag = "SUR"
                        KoumokutypLabel.labelText = "受注数量"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.dec
                    Case 7
                        KoumokutypLabel.labelTag = "TANKA"
                        KoumokutypLabel.labelText = "受注単価"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.dec
                    Case Else
                        Exit For
                End Select

                If KoumokutypLabel.labelText <> "" Then
                    g_labelList_Jyu.Add(KoumokutypLabel)
                End If
            Next

            'ラベル項目　明細内のスプレッドフォーム項目群
            For i As Integer = 0 To 42
                'Initialize プロパティの初期化・クリア
                KoumokutypLabel = New SlipImportHelpers.KoumokuLabel
                KoumokutypLabel.Initialize()

                KoumokutypLabel.isKoumokuType = 1 ' enmisKoumokuTypeを1(明細項目タイプ)に設定
                ' labelPointの座標は0始まり
                KoumokutypLabel.labelPoint = New System.Drawing.Point(Math.Floor(i / 7), i Mod 7)
                KoumokutypLabel.labelVisible = True
                ' Every detail label is flagged isHdCol, unlike the form items above where only
                ' four are.
                KoumokutypLabel.isHdCol = True  '明細最上段ラベルズは常に表示

                ' Indexes with no case fall to Continue For, so they are not added but their grid
                ' slot stays empty. For example, i = 13 would have been Point(1, 6), which leaves
                ' a gap before ADR3 at Point(2, 0).
                Select Case i
                    Case 0
                        KoumokutypLabel.labelTag = "TOKSK_NM1"
                        KoumokutypLabel.labelText = "得意先名１"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                    Case 1
                        KoumokutypLabel.labelTag = "TOKSK_NM2"
                        KoumokutypLabel.labelText = "得意先名２"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                    Case 2
                        KoumokutypLabel.labelTag = "TAN_CD"
                        KoumokutypLabel.labelText = "担当者コード"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                    Case 7
                        KoumokutypLabel.labelTag = "NOUNYU_CD"
                        KoumokutypLabel.labelText = "納入先ｺｰﾄﾞ"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                    Case 8
                        KoumokutypLabel.labelTag = "NOUNYU_NM1"
                        KoumokutypLabel.labelText = "納入先名１"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                    Case 9
                        KoumokutypLabel.labelTag = "NOUNYU_NM2"
                        KoumokutypLabel.labelText = "納入先名２"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                    Case 10
                        KoumokutypLabel.labelTag = "POST_NO"
                        KoumokutypLabel.labelText = "郵便番号"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                    Case 11
                        KoumokutypLabel.labelTag = "ADR1"
                        KoumokutypLabel.labelText = "納入先住所１"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                    Case 12
                        KoumokutypLabel.labelTag = "ADR2"
                        KoumokutypLabel.labelText = "納入先住所２"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                    Case 14
                        KoumokutypLabel.labelTag = "ADR3"
                        KoumokutypLabel.labelText = "納入先住所３"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                        ' Foreign-trade fields are always added to the list; only their visibility
                        ' depends on gunyGAIKOKU_RIYO being Ari.
                        KoumokutypLabel.labelVisible = (gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari)
                    Case 15
                        KoumokutypLabel.labelTag = "ADR4"
                        KoumokutypLabel.labelText = "納入先住所４"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                        KoumokutypLabel.labelVisible = (gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari)
                    Case 16
                        KoumokutypLabel.labelTag = "TELNO"
                        KoumokutypLabel.labelText = "電話番号"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                    Case 17
                        KoumokutypLabel.labelTag = "FAXNO"
                        KoumokutypLabel.labelText = "FAX番号"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                    Case 18
                        KoumokutypLabel.labelTag = "NOUNYU_GOTANTOU"
                        KoumokutypLabel.labelText = "納入先ご担当"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                        KoumokutypLabel.labelVisible = (gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari)
                    Case 21
                        KoumokutypLabel.labelTag = "TIKU_CD"
                        KoumokutypLabel.labelText = "地区コード"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                    Case 24
                        KoumokutypLabel.labelTag = "KENMEI"
                        KoumokutypLabel.labelText = "件名"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                    Case 25
                        KoumokutypLabel.labelTag = "GOTANTOU"
                        KoumokutypLabel.labelText = "先方担当者"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                    Case 26
                        KoumokutypLabel.labelTag = "TOKSK_TNO"
                        KoumokutypLabel.labelText = "先方注文No"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                    Case 28
                        KoumokutypLabel.labelTag = "TEKI_CD"
                        KoumokutypLabel.labelText = "摘要コード"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                    Case 29
                        KoumokutypLabel.labelTag = "TEKI_NM1"
                        KoumokutypLabel.labelText = "摘要名１"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                    Case 30
                        KoumokutypLabel.labelTag = "TEKI_NM2"
                        KoumokutypLabel.labelText = "摘要名２"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                    Case 31
                        KoumokutypLabel.labelTag = "MEMO"
                        KoumokutypLabel.labelText = "メモ"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                    Case 35
                        KoumokutypLabel.labelTag = "TUKA_CD"
                        KoumokutypLabel.labelText = "通貨コード"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                        KoumokutypLabel.labelVisible = (gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari)
                    Case 36
                        KoumokutypLabel.labelTag = "RATE"
                        KoumokutypLabel.labelText = "レート"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.dec
                        KoumokutypLabel.labelVisible = (gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari)
                    Case 37
                        KoumokutypLabel.labelTag = "SHIP_VIA"
                        KoumokutypLabel.labelText = "Ship Via"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                        KoumokutypLabel.labelVisible = (gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari)
                    Case 38
                        KoumokutypLabel.labelTag = "VESSEL_NAME_TITLE"
                        KoumokutypLabel.labelText = "船名等タイトル"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                        KoumokutypLabel.labelVisible = (gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari)
                    Case 39
                        KoumokutypLabel.labelTag = "VESSEL_NAME"
                        KoumokutypLabel.labelText = "船名等値"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                        KoumokutypLabel.labelVisible = (gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari)
                    Case Else
                        ' Skips unused slots without ending the loop, unlike the first two loops,
                        ' which use Exit For.
                        Continue For
                End Select

                If KoumokutypLabel.labelText <> "" Then
                    g_labelList_Jyu.Add(KoumokutypLabel)
                End If
            Next

            'ラベル項目　行内のスプレッド項目群
            For i As Integer = 0 To 23
                'Initialize プロパティの初期化・クリア
                KoumokutypLabel = New SlipImportHelpers.KoumokuLabel
                KoumokutypLabel.Initialize()

                KoumokutypLabel.isKoumokuType = 2 ' enmisKoumokuTypeを2(行内項目タイプ)に設定
                ' labelPointの座標は0始まり
                KoumokutypLabel.labelPoint = New System.Drawing.Point(Math.Floor(i / 6), i Mod 6)
                KoumokutypLabel.labelVisible = True

                Select Case i
                    Case 0
                        KoumokutypLabel.labelTag = "DENKU_CD"
                        KoumokutypLabel.labelText = "伝区コード"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                    Case 1
                        KoumokutypLabel.labelTag = "HIN_NM1"
                        KoumokutypLabel.labelText = "品名"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                    Case 2
                        KoumokutypLabel.labelTag = "KIKAKU"
                        ' The label text comes from the global title FK01.gstrKIKAKU_TITLE rather
                        ' than a literal, so if that title is empty the guard below drops the
                        ' KIKAKU entry.
                        KoumokutypLabel.labelText = FK01.gstrKIKAKU_TITLE
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                    Case 3
                        KoumokutypLabel.labelTag = "TANI_NM"
                        KoumokutypLabel.labelText = "単位"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                    Case 4
                        KoumokutypLabel.labelTag = "JUR"
                        KoumokutypLabel.labelText = "重量"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.dec
                    Case 6
                        KoumokutypLabel.labelTag = "KIN"
                        KoumokutypLabel.labelText = "金額"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.dec
                    Case 7
                        KoumokutypLabel.labelTag = "GENTANKA"
                        KoumokutypLabel.labelText = "原単価"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.dec
                    Case 8
                        KoumokutypLabel.labelTag = "GEN_ZEIOFF"
                        KoumokutypLabel.labelText = "原価"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.dec
                    Case 9
                        KoumokutypLabel.labelTag = "KAZEI_CD"
                        KoumokutypLabel.labelText = "課税区分コード"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                    Case 10
                        KoumokutypLabel.labelTag = "LOT_NO"
                        KoumokutypLabel.labelText = "LOTNo"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                    Case 12
                        KoumokutypLabel.labelTag = "G_TANKA_FL"
                        KoumokutypLabel.labelText = "原単価区分"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                    Case 13
                        KoumokutypLabel.labelTag = "TANKA_FL"
                        KoumokutypLabel.labelText = "単価区分"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                    Case 14
                        KoumokutypLabel.labelTag = "IRI_SUR"
                        KoumokutypLabel.labelText = "入数"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.dec
                    Case 15
                        KoumokutypLabel.labelTag = "CASE_SUR"
                        KoumokutypLabel.labelText = "ケース数"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.dec
                    Case 18
                        KoumokutypLabel.labelTag = "GAI_TANKA"
                        KoumokutypLabel.labelText = "外貨単価"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.dec
                        KoumokutypLabel.labelVisible = (gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari)
                    Case 19
                        KoumokutypLabel.labelTag = "GAI_KIN"
                        KoumokutypLabel.labelText = "外貨金額"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.dec
                        KoumokutypLabel.labelVisible = (gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari)
                    Case 20
                        KoumokutypLabel.labelTag = "BIKOU"
                        KoumokutypLabel.labelText = "備考１"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                    Case 21
                        KoumokutypLabel.labelTag = "BIKOU2"
                        KoumokutypLabel.labelText = "備考２"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                    Case 22
                        KoumokutypLabel.labelTag = "CHECK_MK"
                        KoumokutypLabel.labelText = "チェックマーク"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.int
                    Case 23
                        KoumokutypLabel.labelTag = "SIRSK_CD"
                        KoumokutypLabel.labelText = "仕入先コード"
                        KoumokutypLabel.colType = SlipImportHelpers.enmColType.str
                    Case Else
                        Continue For
                End Select

                If KoumokutypLabel.labelText <> "" Then
                    g_labelList_Jyu.Add(KoumokutypLabel)
                End If
            Next

            MakeKoumokuList_Jyu = 0

        Catch ex As Exception
            ' Frame 0 of a StackTrace built inside this method is the method itself, so the
            ' message ends with this module's type name and the method name. The return value
            ' stays -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString() & vbNewLine & st.GetMethod().Name
        End Try
    End Function

    '*********************************************************************************
    '処理概要　：　受注取込処理　ファイルからＤＢへの取込処理
    '引数　　　：　PO_ErrMsg       エラーメッセージ
    '　　　　　：　PO_SaiWrnMsg    再取込処理実行メッセージ
    '戻り値　　：　 0:   正常終了
    '　　　　　：　-255: 予期せぬエラー
    '　　　　　：　上記以外  エラー
    '　　　　　：　100 : 対象データなし（エラーではない）
    '備考　　　：　
    '*********************************************************************************

    Public Function DataImport_Jyu(ByVal PI_OwnerForm As Form,
                                   ByVal PI_FullPath As String,
                                   ByVal PI_IsIncludeHeader As Boolean,
                                   ByVal PI_ErrLogFullPath As String,
                                   ByVal PI_ErrImportFullPath As String,
                                   ByVal PI_JikkouLogFullPath As String,
                                   ByVal PI_CaractorCode As MDL_C22_Main.enmCharactorCode,
                                   ByVal PI_Separator As Char,
                                   ByRef PO_SyoriCnt As MDL_C22_Main.gtypSyoriCnt,
                                   ByRef PO_ErrMsg As String,
                                   ByRef PO_SaiWrnMsg As String
                                   ) As Integer
        ' Other results assigned below are -50 (data errors), 100 (passed through from a stage),
        ' 10 (committed with warnings), 0 (committed cleanly), and -150 or -100 passed through
        ' from the insert. Any other exit keeps -255.
        DataImport_Jyu = -255

        Dim iRet As Integer
        ' Becomes True only after BeginTrans succeeds and False right after Commit, so Finally
        ' rolls back exactly when a transaction is open.
        Dim blnTrans As Boolean = False
        Dim frmCom09_001 As FRM_COM09_001 = Nothing
        Dim sw As System.IO.StreamWriter = Nothing

        Try
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""
            ' A failed run therefore returns zeroed counts, because m_SyoriCnt is copied out only
            ' after the commit.
            PO_SyoriCnt.Initialize()
            m_SyoriCnt.Initialize()

            ' The previous run's dataset is disposed before a new one is created, so parsing
            ' always starts with no tables.
            If _importDataSet IsNot Nothing Then
                _importDataSet.Dispose()
                _importDataSet = Nothing
            End If
            _importDataSet = New DataSet

            ' Headers from an earlier run are cleared so the empty check after MakeJyuLst reflects
            ' this file only.
            _orderHeaders.Clear()

            ' The error and warning lists are reset here because their counts drive the result
            ' codes of this run.
            m_ImpErrLst.Clear()
            m_ImpWrnLst.Clear()
            ' m_ImpDataErrLst is not cleared at this point, unlike the three lists above.
            m_ImpDataErrLst_Den.Clear()

            '前回のエラーメッセージをクリア
            g_Errmsg.Clear()

            'マスタ取得処理
            '品種コードマスタ
            g_sHinSyuCd_Zei = "" '消費税用品種コード
            ' A return of 0 stores the tax product-kind code. A positive return continues with the
            ' code left empty. A negative return aborts with -255, and because PO_ErrMsg is not
            ' passed to this call, that abort leaves PO_ErrMsg empty.
            iRet = FK02_Search_Hin(gunyZEI_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, 0, 0, "", 0, 0, 0, 0)
            If iRet = 0 Then
                '消費税品種コード
                g_sHinSyuCd_Zei = FK02.gusrFK02_Hin.HIN_SYU_CD_JYU
            ElseIf iRet < 0 Then
                Exit Try
            End If

            ' A return of 15 replaces the message with a fixed system-error text. Any other
            ' non-zero return aborts with whatever PO_ErrMsg holds after the call. Both cases
            ' return -255.
            iRet = FK07_SetDenkuLst("4", g_DenkuAll, Nothing, PO_ErrMsg, 1, "", False)
            If iRet <> 0 Then
                If iRet = 15 Then
                    PO_ErrMsg = "システムエラーです。" & vbNewLine & "（受注伝区マスタのデータが不足しています。）"
                End If
                Exit Try
            End If

            ' Clearing runs before the loop, so the selections that follow come only from the IDs
            ' now in m_Koumoku.Koumoku_Jyu.
            ClearKoumokuSelected()

            For i As Integer = 0 To m_Koumoku.Koumoku_Jyu.Count - 1
                SetKoumokuSelected(m_Koumoku.Koumoku_Jyu(i).ID)
            Next

            '★ 1.全件対象、形式チェック、伝区存在チェック処理 -----------
            frmCom09_001 = New FRM_COM09_001(PI_OwnerForm, True, New String() {"インポートファイルの読み込み", "登録する伝票データの内容を作成", m_SyoriNm(m_taisyo) & "データの登録"})

            ' The one-element array is replaced entirely by ReadAllLines, which loads the whole
            ' file into memory. A missing or unreadable file throws into Catch and gives -255. The
            ' progress form created above lists three steps; the same instance is passed to each
            ' stage and closed in Finally.
            Dim Rows(0) As String

            ' UTF-8 files are read with code page 65001; every other character-code setting is
            ' read with code page 932.
            If PI_CaractorCode = MDL_C22_Main.enmCharactorCode.Utf8 Then
                Rows = System.IO.File.ReadAllLines(PI_FullPath, System.Text.Encoding.GetEncoding(65001))
            Else
                Rows = System.IO.File.ReadAllLines(PI_FullPath, System.Text.Encoding.GetEncoding(932))
            End If


            ' The parse stage receives the raw lines, the separator and the header flag. It fills
            ' the "JyuImp" table and m_ImpErrLst, which the checks below inspect.
            iRet = ReadImportDataToList(frmCom09_001, Rows, PI_Separator, PI_FullPath, PI_IsIncludeHeader, PO_ErrMsg)

            Select Case iRet
                Case 0
                    ' Parsing succeeded but produced no usable rows. If errors were collected, the
                    ' log is written and the result is -50. If no errors were collected, the
                    ' result stays -255. In both cases PO_ErrMsg reports that the file has no
                    ' valid data.
                    If _importDataSet.Tables("JyuImp").Rows.Count = 0 Then
                        If m_ImpErrLst.Count > 0 Then
                            DataImport_Jyu = -50
                            m_OneErrMsg.Initialize()
                            ' A non-zero return from MakeErrLogFile only changes the wording of
                            ' the message; the message is added to g_Errmsg in both cases and
                            ' processing still stops.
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
                        ' In all-or-nothing mode, a single parse error stops the import even
                        ' though valid rows exist. In the other mode, parse errors stay in
                        ' m_ImpErrLst and are reported together with the build-stage errors below.
                        If m_joken.TorikomiErrType = enmTorikomiErrType.AllErr Then
                            If m_ImpErrLst.Count > 0 Then
                                DataImport_Jyu = -50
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

                    End If
                ' 100 from the parse stage is passed straight back to the caller without writing a
                ' log.
                Case 100
                    DataImport_Jyu = 100
                    Exit Try
                ' Any other parse result stops the import. The result is -50 with a log if errors
                ' were collected; otherwise it stays -255 with whatever message the parse stage
                ' left.
                Case Else
                    If m_ImpErrLst.Count > 0 Then
                        DataImport_Jyu = -50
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

            '★ ２.２で編集したインポートデータをDB格納用のデータに編集する処理 -----------
            iRet = MakeJyuLst(frmCom09_001, Rows, PI_IsIncludeHeader, PO_ErrMsg)
            ' MakeJyuLst works from the same in-memory lines. It adds its own errors to
            ' m_ImpErrLst and builds _orderHeaders for registration.
            Select Case iRet
                Case 0
                    '２-3. 共通マスタを検索し、問題のないレコードのみリストに取込み
                    If m_ImpErrLst.Count > 0 Then
                        DataImport_Jyu = -50
                        m_OneErrMsg.Initialize()
                        If MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> 0 Then
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" & vbNewLine &
                                                    "エラーログを作成できませんでした。"
                        Else
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" & vbNewLine &
                                                    "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                        End If

                        ' In all-or-nothing mode, "取込処理を中断します。" is appended to the message and the
                        ' import stops with -50 before any transaction is opened.
                        If m_joken.TorikomiErrType = enmTorikomiErrType.AllErr Then
                            m_OneErrMsg.strErrMsg = m_OneErrMsg.strErrMsg & vbNewLine & "取込処理を中断します。"
                            g_Errmsg.Add(m_OneErrMsg)
                            Exit Try
                        Else
                            g_Errmsg.Add(m_OneErrMsg)

                            m_OneErrMsg.Initialize()
                            ' In continue mode, the slips that could not be processed are written
                            ' to their own text file from m_ImpDataErrLst, and the outcome is
                            ' reported as a second g_Errmsg entry.
                            If MakeErrImportFile(m_ImpDataErrLst, PI_ErrImportFullPath) <> 0 Then
                                m_OneErrMsg.strErrMsg = "未処理分のテキストファイルを作成できませんでした。"
                            Else
                                m_OneErrMsg.strErrMsg = "未処理分のテキストファイルを" & PI_ErrImportFullPath & " に作成しました。"
                            End If
                            g_Errmsg.Add(m_OneErrMsg)

                            ' If every slip failed, there is nothing to register, so the import
                            ' stops here and the -50 set above stands.
                            If _orderHeaders.Count = 0 Then
                                '取込み可能データが0件のため登録処理をスキップし正常終了
                                PO_ErrMsg = "指定されたファイルには、有効な取込データがありません。"
                                Exit Try
                            End If
                        End If
                    End If
                ' 100 from the build stage is passed straight back, as with the parse stage.
                Case 100
                    DataImport_Jyu = 100
                    Exit Try
                ' Any other build result stops the import with -255 and whatever message
                ' MakeJyuLst left in PO_ErrMsg.
                Case Else
                    Exit Try
            End Select

            '-----------------------------------------------------
            'トランザクション開始
            '-----------------------------------------------------
            If gcnnMain.BeginTrans <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            ' Set only after BeginTrans succeeds, so every later Exit Try or exception rolls back
            ' through Finally.
            blnTrans = True

            '-----------------------------------------------------
            'インポート受注データの取り込み処理実行
            '-----------------------------------------------------
            iRet = InsertJyuDataFromList(frmCom09_001, PO_ErrMsg, PO_SaiWrnMsg)

            ' The insert runs inside the open transaction. Only a 0 result commits; every other
            ' result leaves the work to be rolled back in Finally.
            Select Case iRet
                Case 0
                    '正常終了の場合、コミット処理実行
                    gcnnMain.Commit()
                    ' Cleared right after Commit so that Finally does not roll back work that is
                    ' already committed.
                    blnTrans = False

                    ' Counts reach the caller only on this committed path.
                    PO_SyoriCnt = m_SyoriCnt
                    '呼出し元に戻る前に警告データが存在した場合の処理
                    If m_ImpWrnLst.Count > 0 Then
                        ' Warnings do not undo the commit: the data is already saved, and the
                        ' result 10 only signals that warnings were logged to the same path used
                        ' for errors.
                        DataImport_Jyu = 10
                        If MakeErrLogFile(m_ImpWrnLst, PI_ErrLogFullPath) <> 0 Then
                            PO_ErrMsg = "取込データに警告がありましたが、" & vbNewLine &
                                        "エラーログを作成できませんでした。"
                        Else
                            PO_ErrMsg = "取込データに警告がありました。" & vbNewLine &
                                        "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                        End If

                        Exit Try
                    Else
                        ' This overwrites any -50 set earlier in continue mode, so a commit after
                        ' skipping bad slips reports 0 when there are no warnings. The skipped
                        ' slips are still reported in g_Errmsg.
                        DataImport_Jyu = 0
                        Exit Try
                    End If
                Case Else
                    ' Only these three codes are passed through. Any other failure keeps the
                    ' result assigned earlier (-255, or -50 if slips were skipped in continue
                    ' mode), and Finally rolls back.
                    If iRet = -150 OrElse iRet = -100 OrElse iRet = 100 Then
                        '警告データ存在時はエラーログに出力するように戻り値設定
                        DataImport_Jyu = iRet
                    End If

                    Exit Try
            End Select


        Catch ex As Exception
            ' Builds the same type-and-method message as in MakeKoumokuList_Jyu. The result stays
            ' -255, or -50 if that had already been set before the exception.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString() & vbNewLine & st.GetMethod().Name
            Exit Try
        Finally
            ' Runs on every exit path, including exceptions, so an open transaction is never left
            ' pending.
            If blnTrans Then
                gcnnMain.RollBack()
                blnTrans = False
            End If

            '後処理（オブジェクト開放）
            Try
                ' Errors while closing the progress form are swallowed so that cleanup cannot
                ' replace the result or message already set.
                If frmCom09_001 IsNot Nothing Then
                    frmCom09_001.Close()
                    frmCom09_001 = Nothing
                End If
            Catch ex As Exception

            End Try

            Try
                If sw IsNot Nothing Then
                    sw.Close()
                    sw = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
    End Function
End Module
