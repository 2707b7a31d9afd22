' Builds the sales field catalogue and runs the sales import from a delimited text file.
' MakeKoumokuList_Uri refills g_labelList_Uri with four groups of field labels in a fixed order:
' hidden always-selected fields, detail fields, header fields placed on a 7-row grid, and
' check-box fields placed on a 6-row grid. DataImport_Uri resets the module-level lists and
' dataset, then runs four steps in order: read and parse the file, build vouchers, insert them
' inside one transaction, and commit. Errors and warnings collect in module fields and become log
' files and g_Errmsg entries. The fields at the end carry state between these steps and are reset
' at the start of each import.
Option Strict Off
Option Explicit On

Partial Module MDL_C22_004_Uri
    '---------------------------------------------------------------------------
    '   機能：  項目一覧の作成(売上)
    '   _____________________________________
    '   引数：  (OUT)PO_ErrMsg      :エラーメッセージ
    '           なし
    '   _____________________________________
    '   備考：
    ' ----------------------------------------------------------------------------
    Public Function MakeKoumokuList_Uri(ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless the catalogue is finished, so any exception reports failure; 0 is
        ' returned only after all four loops have run.
        Dim intRet As Integer = -255
        Dim fn_Koumoku As KoumokuLabel = Nothing
        Try

            PO_ErrMsg = ""

            ' Cleared first so that a repeated call rebuilds the list instead of adding the same
            ' labels twice; the order of the four loops below is the order of the list.
            g_labelList_Uri.Clear()

            '----------------------------------------------------
            '' 表項目名（明細行）(請求行)
            '----------------------------------------------------
            Dim lngLoop As Integer = -1
            ' Each loop uses the same pattern: the counter starts at -1 and is raised before use,
            ' so the first pass handles index 0. A new label is built for every index, and the
            ' first index with no Case ends the loop through Case Else. The object built for that
            ' last index is thrown away.
            Do
                lngLoop += 1
                fn_Koumoku = New KoumokuLabel

                fn_Koumoku.Initialize()
                ' Labels in this group have no grid position, are never shown, and are always
                ' marked as selected, so these columns are imported whatever the user picks on
                ' screen.
                fn_Koumoku.isKoumokuType = enmKoumokuType.etc
                fn_Koumoku.labelPoint = Nothing
                fn_Koumoku.labelVisible = False
                fn_Koumoku.isSelected = True

                ' The case number sets the order of these hidden labels within g_labelList_Uri;
                ' indices 0 to 8 are used, and index 9 ends the loop.
                Select Case lngLoop
                    Case 0
                        fn_Koumoku.labelTag = "BUKA_CD"
                        fn_Koumoku.labelText = "部課ｺｰﾄﾞ"
                        fn_Koumoku.colType = enmColType.str

                    Case 1
                        fn_Koumoku.labelTag = "JIGYOU_CD"
                        fn_Koumoku.labelText = "事業所ｺｰﾄﾞ"
                        fn_Koumoku.colType = enmColType.str

                    Case 2
                        fn_Koumoku.labelTag = "GENKAKE_FL"
                        fn_Koumoku.labelText = "現掛区分"
                        fn_Koumoku.colType = enmColType.int

                    Case 3
                        fn_Koumoku.labelTag = "TAX_PROC_FL"
                        fn_Koumoku.labelText = "税処理区分"
                        fn_Koumoku.colType = enmColType.int

                    Case 4
                        fn_Koumoku.labelTag = "ZEIRIT"
                        fn_Koumoku.labelText = "消費税等率"
                        fn_Koumoku.colType = enmColType.int

                    Case 5
                        fn_Koumoku.labelTag = "LOT_RENBAN"
                        fn_Koumoku.labelText = "LOT連番"
                        fn_Koumoku.colType = enmColType.int

                    Case 6
                        fn_Koumoku.labelTag = "SELL_BY_YMD"
                        fn_Koumoku.labelText = "賞味期限"
                        fn_Koumoku.colType = enmColType.str

                    Case 7
                        fn_Koumoku.labelTag = "LOT_GENTANKA_SUR"
                        fn_Koumoku.labelText = "ﾛｯﾄ原単価(数量)"
                        fn_Koumoku.colType = enmColType.int

                    Case 8
                        fn_Koumoku.labelTag = "LOT_GENTANKA_JUR"
                        fn_Koumoku.labelText = "ﾛｯﾄ原単価(重量)"
                        fn_Koumoku.colType = enmColType.int

                    Case Else
                        Exit Do
                End Select

                ' A label is added only when its text was filled in. VB compares Nothing equal to
                ' "", so an index whose case sets no text is skipped whether Initialize leaves the
                ' text as "" or as Nothing.
                If fn_Koumoku.labelText <> "" Then
                    '項目設定
                    g_labelList_Uri.Add(fn_Koumoku)
                End If
            Loop

            '----------------------------------------------------
            '' 表項目名（明細行）
            '----------------------------------------------------
            lngLoop = -1
            Do
                lngLoop += 1
                fn_Koumoku = New KoumokuLabel

                fn_Koumoku.Initialize()
                ' Detail labels get no labelPoint here; they keep whatever Initialize sets, since
                ' a grid position is only used for labels that have a check mark.
                fn_Koumoku.isKoumokuType = enmKoumokuType.den
                'fn_Koumoku.labelPoint はチェックマークがある場合に使用する。
                'それ以外はNothing

                Select Case lngLoop
                    Case 0
                        ' The voucher number label is added only when sales numbering is set to
                        ' manual entry (Nyuryoku). In every other mode the text stays empty, the
                        ' add check below skips it, and the loop continues at index 1.
                        If g_Saiban.SaibanHou_Uri = FKDef.genmSaibanHou.Nyuryoku Then
                            fn_Koumoku.labelTag = "DEN_NO"
                            fn_Koumoku.labelText = "伝票No"
                            fn_Koumoku.isHdCol = True
                        Else
                            'スルー
                        End If

                    Case 1
                        fn_Koumoku.labelTag = "DEN_YMD"
                        fn_Koumoku.labelText = "売上日"
                        fn_Koumoku.colType = enmColType.str
                        ' isHdCol is set on the date, customer and, when present, voucher number;
                        ' product, warehouse, quantity and amount are left as detail-level values.
                        fn_Koumoku.isHdCol = True

                    Case 2
                        fn_Koumoku.labelTag = "TOKSK_CD"
                        fn_Koumoku.labelText = "得意先コード"
                        fn_Koumoku.colType = enmColType.str
                        fn_Koumoku.isHdCol = True

                    Case 3
                        fn_Koumoku.labelTag = "HIN_CD"
                        fn_Koumoku.labelText = "商品コード"
                        fn_Koumoku.colType = enmColType.str

                    Case 4
                        fn_Koumoku.labelTag = "SOUKO_CD"
                        fn_Koumoku.labelText = "倉庫コード"
                        fn_Koumoku.colType = enmColType.str

                    Case 5
                        fn_Koumoku.labelTag = "SUR"
                        fn_Koumoku.labelText = "売上数量"
                        fn_Koumoku.colType = enmColType.dec

                    Case 6
                        fn_Koumoku.labelTag = "KIN"
                        fn_Koumoku.labelText = "売上金額"
                        fn_Koumoku.colType = enmColType.dec

                    Case Else
                        Exit Do
                End Select

                If fn_Koumoku.labelText <> "" Then
                    '項目設定
                    g_labelList_Uri.Add(fn_Koumoku)
                End If
            Loop

            '----------------------------------------------------
            '' 表項目名（ヘッダ部）
            '----------------------------------------------------
            lngLoop = -1
            Do
                lngLoop += 1
                fn_Koumoku = New KoumokuLabel

                fn_Koumoku.Initialize()
                fn_Koumoku.isKoumokuType = enmKoumokuType.hd
                ' The index is turned into a grid cell with 7 rows per column. For example, index
                ' 15 gives Point(Floor(15/7)=2, 15 Mod 7=1), which is column 2, row 1. "/" is
                ' floating division in VB, so Floor is needed to get the column number.
                fn_Koumoku.labelPoint = New Point(CInt(Math.Floor(lngLoop / 7)), lngLoop Mod 7)
                fn_Koumoku.labelVisible = True
                ' Every header-group label is marked as a header column, unlike the check-box
                ' group below.
                fn_Koumoku.isHdCol = True

                Select Case lngLoop
                    Case 0
                        fn_Koumoku.labelTag = "TOKSK_NM1"
                        fn_Koumoku.labelText = "得意先名１"
                        fn_Koumoku.colType = enmColType.str

                    Case 1
                        fn_Koumoku.labelTag = "TOKSK_NM2"
                        fn_Koumoku.labelText = "得意先名２"
                        fn_Koumoku.colType = enmColType.str

                    Case 2
                        fn_Koumoku.labelTag = "TAN_CD"
                        fn_Koumoku.labelText = "担当者コード"
                        fn_Koumoku.colType = enmColType.str

                    Case 3
                        fn_Koumoku.labelTag = "HAIT_YMD"
                        fn_Koumoku.labelText = "出庫日"
                        fn_Koumoku.colType = enmColType.str

                    Case 4
                        fn_Koumoku.labelTag = "SIME_YMD"
                        fn_Koumoku.labelText = "請求締日"
                        fn_Koumoku.colType = enmColType.str

                    Case 5
                        fn_Koumoku.labelTag = "KEIJO_FL"
                        fn_Koumoku.labelText = "計上フラグ"
                        fn_Koumoku.colType = enmColType.int

                    ' Indices with no text keep their grid cell empty. They still use up a
                    ' position, so the labels after them keep their fixed places: for example
                    ' NOUNYU_CD at index 7 starts column 1, row 0.
                    Case 6
                        'スルー

                    Case 7
                        fn_Koumoku.labelTag = "NOUNYU_CD"
                        fn_Koumoku.labelText = "納入先ｺｰﾄﾞ"
                        fn_Koumoku.colType = enmColType.str

                    Case 8
                        fn_Koumoku.labelTag = "NOUNYU_NM1"
                        fn_Koumoku.labelText = "納入先名１"
                        fn_Koumoku.colType = enmColType.str

                    Case 9
                        fn_Koumoku.labelTag = "NOUNYU_NM2"
                        fn_Koumoku.labelText = "納入先名２"
                        fn_Koumoku.colType = enmColType.str

                    Case 10
                        fn_Koumoku.labelTag = "POST_NO"
                        fn_Koumoku.labelText = "郵便番号"
                        fn_Koumoku.colType = enmColType.str

                    Case 11
                        fn_Koumoku.labelTag = "ADR1"
                        fn_Koumoku.labelText = "納入先住所１"
                        fn_Koumoku.colType = enmColType.str

                    Case 12
                        fn_Koumoku.labelTag = "ADR2"
                        fn_Koumoku.labelText = "納入先住所２"
                        fn_Koumoku.colType = enmColType.str

                    Case 13
                        'スルー

                    Case 14
                        fn_Koumoku.labelTag = "ADR3"
                        fn_Koumoku.labelText = "納入先住所３"
                        fn_Koumoku.colType = enmColType.str
                        ' The foreign-address, delivery-contact, currency, rate and shipping
                        ' labels are added in every setting but shown only when gunyGAIKOKU_RIYO
                        ' equals Ari. That keeps the grid layout the same whatever the setting.
                        fn_Koumoku.labelVisible = (FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari)

                    Case 15
                        fn_Koumoku.labelTag = "ADR4"
                        fn_Koumoku.labelText = "納入先住所４"
                        fn_Koumoku.colType = enmColType.str
                        fn_Koumoku.labelVisible = (FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari)

                    Case 16
                        fn_Koumoku.labelTag = "TELNO"
                        fn_Koumoku.labelText = "電話番号"
                        fn_Koumoku.colType = enmColType.str

                    Case 17
                        fn_Koumoku.labelTag = "FAXNO"
                        fn_Koumoku.labelText = "FAX番号"
                        fn_Koumoku.colType = enmColType.str

                    Case 18
                        fn_Koumoku.labelTag = "NOUNYU_GOTANTOU"
                        fn_Koumoku.labelText = "納入先ご担当"
                        fn_Koumoku.colType = enmColType.str
                        fn_Koumoku.labelVisible = (FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari)

                    Case 19
                        'スルー

                    Case 20
                        'スルー

                    Case 21
                        fn_Koumoku.labelTag = "TIKU_CD"
                        fn_Koumoku.labelText = "地区コード"
                        fn_Koumoku.colType = enmColType.str

                    Case 22
                        'スルー

                    Case 23
                        'スルー

                    Case 24
                        fn_Koumoku.labelTag = "KENMEI"
                        fn_Koumoku.labelText = "件名"
                        fn_Koumoku.colType = enmColType.str

                    Case 25
                        fn_Koumoku.labelTag = "GOTANTOU"
                        fn_Koumoku.labelText = "先方担当者"
                        fn_Koumoku.colType = enmColType.str

                    Case 26
                        fn_Koumoku.labelTag = "TOKSK_TNO"
                        fn_Koumoku.labelText = "先方注文No"
                        fn_Koumoku.colType = enmColType.str

                    Case 27
                        'スルー

                    Case 28
                        fn_Koumoku.labelTag = "TEKI_CD"
                        fn_Koumoku.labelText = "摘要コード"
                        fn_Koumoku.colType = enmColType.str

                    Case 29
                        fn_Koumoku.labelTag = "TEKI_NM1"
                        fn_Koumoku.labelText = "摘要名１"
                        fn_Koumoku.colType = enmColType.str

                    Case 30
                        fn_Koumoku.labelTag = "TEKI_NM2"
                        fn_Koumoku.labelText = "摘要名２"
                        fn_Koumoku.colType = enmColType.str

                    Case 31
                        fn_Koumoku.labelTag = "MEMO"
                        fn_Koumoku.labelText = "メモ"
                        fn_Koumoku.colType = enmColType.str

                    Case 32
                        'スルー

                    Case 33
                        'スルー

                    Case 34
                        'スルー

                    Case 35
                        fn_Koumoku.labelTag = "TUKA_CD"
                        fn_Koumoku.labelText = "通貨コード"
                        fn_Koumoku.colType = enmColType.str
                        fn_Koumoku.labelVisible = (FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari)

                    Case 36
                        fn_Koumoku.labelTag = "RATE"
                        fn_Koumoku.labelText = "レート"
                        fn_Koumoku.colType = enmColType.dec
                        fn_Koumoku.labelVisible = (FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari)

                    Case 37
                        fn_Koumoku.labelTag = "SHIP_VIA"
                        fn_Koumoku.labelText = "Ship Via"
                        fn_Koumoku.colType = enmColType.str
                        fn_Koumoku.labelVisible = (FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari)

                    Case 38
                        fn_Koumoku.labelTag = "VESSEL_NAME_TITLE"
                        fn_Koumoku.labelText = "船名等タイトル"
                        fn_Koumoku.colType = enmColType.str
                        fn_Koumoku.labelVisible = (FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari)

                    Case 39
                        fn_Koumoku.labelTag = "VESSEL_NAME"
                        fn_Koumoku.labelText = "船名等値"
                        fn_Koumoku.colType = enmColType.str
                        fn_Koumoku.labelVisible = (FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari)

                    Case 40
                        'スルー

                    Case 41
                        'スルー

                    Case 42
                        'スルー

                    Case Else
                        ' The last used header index is 42, so the loop ends at index 43; indices
                        ' 40 to 42 only reserve empty cells in column 6.
                        Exit Do
                End Select

                If fn_Koumoku.labelText <> "" Then
                    '項目設定
                    g_labelList_Uri.Add(fn_Koumoku)
                End If
            Loop

            '----------------------------------------------------
            '' 表項目名（ヘッダ部 チェックボックス行）
            '----------------------------------------------------
            lngLoop = -1
            Do
                lngLoop += 1
                fn_Koumoku = New KoumokuLabel

                fn_Koumoku.Initialize()
                ' Check-box labels do not set isHdCol, so they stay at Initialize's value, unlike
                ' the header group above.
                fn_Koumoku.isKoumokuType = enmKoumokuType.mei
                ' Same grid mapping as the header group but with 6 rows per column. For example,
                ' CHECK_MK at index 22 gets Point(Floor(22/6)=3, 22 Mod 6=4).
                fn_Koumoku.labelPoint = New Point(CInt(Math.Floor(lngLoop / 6)), lngLoop Mod 6)
                fn_Koumoku.labelVisible = True

                Select Case lngLoop
                    Case 0
                        fn_Koumoku.labelTag = "DENKU_CD"
                        fn_Koumoku.labelText = "伝区コード"
                        fn_Koumoku.colType = enmColType.str

                    Case 1
                        fn_Koumoku.labelTag = "HIN_NM1"
                        fn_Koumoku.labelText = "品名"
                        fn_Koumoku.colType = enmColType.str

                    Case 2
                        fn_Koumoku.labelTag = "KIKAKU"
                        ' The text for this label comes from the setting FK01.gstrKIKAKU_TITLE. If
                        ' that setting is empty, the add check below leaves KIKAKU out of the list
                        ' while its grid cell stays reserved.
                        fn_Koumoku.labelText = FK01.gstrKIKAKU_TITLE
                        fn_Koumoku.colType = enmColType.str

                    Case 3
                        fn_Koumoku.labelTag = "TANI_NM"
                        fn_Koumoku.labelText = "単位"
                        fn_Koumoku.colType = enmColType.str

                    Case 4
                        fn_Koumoku.labelTag = "JUR"
                        fn_Koumoku.labelText = "重量"
                        fn_Koumoku.colType = enmColType.dec

                    Case 5
                        'スルー

                    Case 6
                        fn_Koumoku.labelTag = "TANKA"
                        fn_Koumoku.labelText = "売上単価"
                        fn_Koumoku.colType = enmColType.dec

                    Case 7
                        fn_Koumoku.labelTag = "GENTANKA"
                        fn_Koumoku.labelText = "原単価"
                        fn_Koumoku.colType = enmColType.dec

                    Case 8
                        fn_Koumoku.labelTag = "GEN_ZEIOFF"
                        fn_Koumoku.labelText = "原価"
                        fn_Koumoku.colType = enmColType.dec

                    Case 9
                        fn_Koumoku.labelTag = "KAZEI_CD"
                        fn_Koumoku.labelText = "課税区分コード"
                        fn_Koumoku.colType = enmColType.str

                    Case 10
                        fn_Koumoku.labelTag = "LOT_NO"
                        fn_Koumoku.labelText = "LOTNo"
                        fn_Koumoku.colType = enmColType.str

                    Case 11
                        'スルー

                    Case 12
                        fn_Koumoku.labelTag = "G_TANKA_FL"
                        fn_Koumoku.labelText = "原単価区分"
                        fn_Koumoku.colType = enmColType.str

                    Case 13
                        fn_Koumoku.labelTag = "TANKA_FL"
                        fn_Koumoku.labelText = "単価区分"
                        fn_Koumoku.colType = enmColType.str

                    Case 14
                        fn_Koumoku.labelTag = "IRI_SUR"
                        fn_Koumoku.labelText = "入数"
                        fn_Koumoku.colType = enmColType.dec

                    Case 15
                        fn_Koumoku.labelTag = "CASE_SUR"
                        fn_Koumoku.labelText = "ケース数"
                        fn_Koumoku.colType = enmColType.dec

                    Case 16
                        'スルー

                    Case 17
                        'スルー

                    Case 18
                        fn_Koumoku.labelTag = "GAI_TANKA"
                        fn_Koumoku.labelText = "外貨単価"
                        fn_Koumoku.colType = enmColType.dec
                        fn_Koumoku.labelVisible = (FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari)

                    Case 19
                        fn_Koumoku.labelTag = "GAI_KIN"
                        fn_Koumoku.labelText = "外貨金額"
                        fn_Koumoku.colType = enmColType.dec
                        fn_Koumoku.labelVisible = (FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari)

                    Case 20
                        fn_Koumoku.labelTag = "BIKOU"
                        fn_Koumoku.labelText = "備考１"
                        fn_Koumoku.colType = enmColType.str

                    Case 21
                        fn_Koumoku.labelTag = "BIKOU2"
                        fn_Koumoku.labelText = "備考２"
                        fn_Koumoku.colType = enmColType.str

                    Case 22
                        fn_Koumoku.labelTag = "CHECK_MK"
                        fn_Koumoku.labelText = "チェックマーク"
                        fn_Koumoku.colType = enmColType.int

                    ' Indices 23 to 35 hold no labels and only pad the grid out to six full
                    ' columns; index 36 ends the loop.
                    Case 23, 24, 25, 26, 27, 28, 29, 30, 31, 32, 33, 34, 35
                        'スルー

                    Case Else
                        Exit Do
                End Select

                If fn_Koumoku.labelText <> "" Then
                    '項目設定
                    g_labelList_Uri.Add(fn_Koumoku)
                End If
            Loop

            '----------------------------------------------------
            '' END
            '----------------------------------------------------
            intRet = 0

        Catch ex As Exception

            ' A StackTrace made inside this method has this method as frame 0. The message
            ' therefore adds the declaring type and method name to the exception text, and intRet
            ' stays at -255.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name

        End Try

        Return intRet

    End Function

    '---------------------------------------------------------------------------
    '   機能：  売上データのインポート
    '   _____________________________________
    '   引数：  (IN)PI_OwnerForm           :親フォーム
    '           (IN)PI_FullPath            :取込ファイル
    '           (IN)PI_IsIncludeHeader     :見出し行あり
    '           (IN)PI_ErrLogFullPath      :エラーログファイル
    '           (IN)PI_ErrImportFullPath   :未処理分ファイル
    '           (IN)PI_JikkouLogFullPath   :実行ログファイル
    '           (IN)PI_CaractorCode        :文字コード
    '           (IN)PI_Separator           :区切り文字
    '           (OUT)PO_SyoriCnt           :処理件数
    '           (OUT)PO_ErrMsg             :エラーメッセージ
    '           (OUT)PO_SaiWrnMsg          :警告メッセージ
    '   _____________________________________
    '   備考：
    ' ----------------------------------------------------------------------------
    Public Function DataImport_Uri(ByVal PI_OwnerForm As Form, ByVal PI_FullPath As String, ByVal PI_IsIncludeHeader As Boolean, ByVal PI_ErrLogFullPath As String, ByVal PI_ErrImportFullPath As String, ByVal PI_JikkouLogFullPath As String, ByVal PI_CaractorCode As enmCharactorCode, ByVal PI_Separator As Char, ByRef PO_SyoriCnt As gtypSyoriCnt, ByRef PO_ErrMsg As String, ByRef PO_SaiWrnMsg As String) As Integer

        ' Return codes: -255 for failure, -50 when data errors stopped the import, 100 when a step
        ' returns 100, -150 or -100 passed on from the insert step, 10 for a committed import with
        ' warnings, and 0 for a committed import with none.
        Dim intRet As Integer = -255
        Dim lngRet As Integer
        ' Set to True only between a successful BeginTrans and Commit. The Finally block uses it
        ' to decide whether to roll back.
        Dim blnTrans As Boolean = False
        Dim frmProgress As FRM_COM09_001 = Nothing
        Dim sw As System.IO.StreamWriter = Nothing

        Try

            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""
            ' The caller's counts are cleared at once and are overwritten only after a successful
            ' commit, so on any failure the caller gets zeroed counts.
            PO_SyoriCnt.Initialize()
            m_SyoriCnt.Initialize()

            ' Module-level state lasts from one call to the next. The old dataset is disposed and
            ' every error, warning, header and check list is cleared so that results from an
            ' earlier import cannot leak into this one.
            If m_ds_ImpUri IsNot Nothing Then
                m_ds_ImpUri.Dispose()
                m_ds_ImpUri = Nothing
            End If
            m_ds_ImpUri = New DataSet

            m_UriHdLst.Clear()
            m_ImpErrLst.Clear()
            _importWarnings.Clear()
            m_ImpDataErrLst_Den.Clear()
            m_SeiqSimChk.Initialize()
            g_Errmsg.Clear()

            '消費税商品の商品種別
            g_sHinSyuCd_Zei = ""
            ' Looks up the product for the consumption-tax code. A result of 0 records its sales
            ' product type, a negative result stops the import with -255, and a positive result
            ' continues with g_sHinSyuCd_Zei left empty.
            lngRet = FK02.FK02_Search_Hin(FK01.gunyZEI_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, 0, 0, "", 0, 0, 0, 0)
            If lngRet = 0 Then
                g_sHinSyuCd_Zei = FK02.gusrFK02_Hin.HIN_SYU_CD_URI
            ElseIf lngRet < 0 Then
                Exit Try
            End If

            '売上伝区一覧
            Dim strLines() As String
            ' Loads the sales voucher-type list into g_DenkuAll. Any nonzero result stops the
            ' import. Code 15 is given a fixed system-error message about missing master data; for
            ' other codes PO_ErrMsg keeps what the callee put there.
            lngRet = FK07.FK07_SetDenkuLst("5", g_DenkuAll, Nothing, PO_ErrMsg, 1, "", False)
            If lngRet <> 0 Then
                If lngRet = 15 Then
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & "（売上伝区マスタのデータが不足しています。）"
                End If
                Exit Try
            End If

            '取込項目の選択状態
            ClearKoumokuSelected()
            For lngCnt As Integer = 0 To m_Koumoku.Koumoku_Uri.Count - 1
                SetKoumokuSelected(m_Koumoku.Koumoku_Uri(lngCnt).ID)
            Next lngCnt

            ' The progress form is given the three step captions (read, build vouchers, register)
            ' that the three worker calls below move through.
            frmProgress = New FRM_COM09_001(PI_OwnerForm, True, New String() {"インポートファイルの読み込み", "登録する伝票データの内容を作成", m_SyoriNm(CInt(m_taisyo)) & "データの登録"})

            'ファイル読み込み
            ReDim strLines(0)
            ' The UTF-8 setting reads the file with code page 65001; every other setting uses code
            ' page 932, the Windows Japanese (Shift_JIS) code page.
            If PI_CaractorCode = enmCharactorCode.Utf8 Then
                strLines = System.IO.File.ReadAllLines(PI_FullPath, System.Text.Encoding.GetEncoding(65001))
            Else
                strLines = System.IO.File.ReadAllLines(PI_FullPath, System.Text.Encoding.GetEncoding(932))
            End If

            ' Parses the lines into the "UriImp" table of m_ds_ImpUri and fills m_ImpErrLst. The
            ' result chooses one of three paths: 0 continues, 100 returns 100, and any other value
            ' ends the import.
            lngRet = ReadImportDataToList(frmProgress, strLines, PI_Separator, PI_FullPath, PI_IsIncludeHeader, PO_ErrMsg)
            Select Case lngRet
                Case 0
                    ' Parsing succeeded but no row was accepted. If row errors exist they are
                    ' written to the error log and -50 is returned; with no errors the result
                    ' stays -255. In both cases the caller is told that the file held no valid
                    ' data.
                    If m_ds_ImpUri.Tables("UriImp").Rows.Count = 0 Then
                        If m_ImpErrLst.Count > 0 Then
                            intRet = -50
                            m_OneErrMsg.Initialize()
                            If MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> 0 Then
                                m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" & vbCrLf & "エラーログを作成できませんでした。"
                            Else
                                m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" & vbCrLf & "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                            End If
                            g_Errmsg.Add(m_OneErrMsg)
                        End If
                        PO_ErrMsg = "指定されたファイルには、有効な取込データがありません。"
                        Exit Try
                    End If

                    ' In all-or-nothing error mode, a single parse error stops the import before
                    ' any voucher is built, even when valid rows exist.
                    If m_joken.TorikomiErrType = enmTorikomiErrType.AllErr AndAlso m_ImpErrLst.Count > 0 Then
                        intRet = -50
                        m_OneErrMsg.Initialize()
                        If MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> 0 Then
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" & vbCrLf & "エラーログを作成できませんでした。"
                        Else
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" & vbCrLf & "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                        End If
                        g_Errmsg.Add(m_OneErrMsg)
                        PO_ErrMsg = "指定されたファイルには、有効な取込データがありません。"
                        Exit Try
                    End If

                Case 100
                    intRet = 100
                    Exit Try

                Case Else
                    ' On a parse failure, a log is written only if row errors were collected;
                    ' otherwise intRet stays -255 and PO_ErrMsg holds what the parser set.
                    If m_ImpErrLst.Count > 0 Then
                        intRet = -50
                        m_OneErrMsg.Initialize()
                        If MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> 0 Then
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" & vbCrLf & "エラーログを作成できませんでした。"
                        Else
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" & vbCrLf & "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                        End If
                        g_Errmsg.Add(m_OneErrMsg)
                    End If
                    Exit Try
            End Select

            '伝票データの作成
            lngRet = MakeUriLst(frmProgress, strLines, PI_IsIncludeHeader, PO_ErrMsg)
            Select Case lngRet
                Case 0
                    ' Errors found while building vouchers are logged and, in all-or-nothing mode,
                    ' stop the import. In other modes -50 is only provisional: if the insert later
                    ' commits, intRet becomes 0 or 10, while g_Errmsg still holds the log
                    ' messages.
                    If m_ImpErrLst.Count > 0 Then
                        intRet = -50
                        m_OneErrMsg.Initialize()
                        If MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> 0 Then
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" & vbCrLf & "エラーログを作成できませんでした。"
                        Else
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" & vbCrLf & "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                        End If

                        If m_joken.TorikomiErrType = enmTorikomiErrType.AllErr Then
                            m_OneErrMsg.strErrMsg = m_OneErrMsg.strErrMsg & vbCrLf & "取込処理を中断します。"
                            g_Errmsg.Add(m_OneErrMsg)
                            Exit Try
                        End If
                        g_Errmsg.Add(m_OneErrMsg)

                        m_OneErrMsg.Initialize()
                        ' The failed source rows in m_ImpDataErrLst are written to a separate file
                        ' so the user can correct and re-import only those rows.
                        If MakeErrImportFile(m_ImpDataErrLst, PI_ErrImportFullPath) <> 0 Then
                            m_OneErrMsg.strErrMsg = "未処理分のテキストファイルを作成できませんでした。"
                        Else
                            m_OneErrMsg.strErrMsg = "未処理分のテキストファイルを" & PI_ErrImportFullPath & " に作成しました。"
                        End If
                        g_Errmsg.Add(m_OneErrMsg)

                        ' If every voucher was rejected there is nothing to insert, so the import
                        ' ends with -50 before a transaction is opened.
                        If m_UriHdLst.Count = 0 Then
                            PO_ErrMsg = "指定されたファイルには、有効な取込データがありません。"
                            Exit Try
                        End If
                    End If

                Case 100
                    intRet = 100
                    Exit Try

                Case Else
                    Exit Try
            End Select

            'データ登録
            If CInt(FK01.gcnnMain.BeginTrans()) <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            blnTrans = True

            ' All inserts take place inside the one transaction. Results -150, -100 and 100 are
            ' passed to the caller; any other nonzero result returns -255. In every case the
            ' Finally block rolls back.
            lngRet = InsertUriDataFromList(frmProgress, PO_ErrMsg, PO_SaiWrnMsg)
            If lngRet <> 0 Then
                If lngRet = -150 OrElse lngRet = -100 OrElse lngRet = 100 Then
                    intRet = lngRet
                End If
                Exit Try
            End If

            ' blnTrans is cleared right after Commit so the Finally block does not roll back work
            ' that is already committed.
            FK01.gcnnMain.Commit()
            blnTrans = False

            PO_SyoriCnt = m_SyoriCnt

            ' Warnings do not stop the import. They are written to the same error-log path after
            ' the commit and turn a success into return code 10, with PO_ErrMsg describing the
            ' log.
            If _importWarnings.Count > 0 Then
                intRet = 10
                If MakeErrLogFile(_importWarnings, PI_ErrLogFullPath) <> 0 Then
                    PO_ErrMsg = "取込データに警告がありましたが、" & vbCrLf & "エラーログを作成できませんでした。"
                Else
                    PO_ErrMsg = "取込データに警告がありました。" & vbCrLf & "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                End If
            Else
                intRet = 0
            End If

        Catch ex As Exception

            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name

        Finally

            ' Any exit after BeginTrans but before Commit, whether by Exit Try or by an exception,
            ' ends here with a rollback, so no partial import stays in the database.
            If blnTrans Then
                FK01.gcnnMain.RollBack()
                blnTrans = False
            End If

            ' Closing the progress form is wrapped in its own empty Catch so a cleanup failure
            ' cannot replace the result or message already set.
            Try
                If frmProgress IsNot Nothing Then
                    frmProgress.Close()
                    frmProgress = Nothing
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

        Return intRet

    End Function

#Region "内部変数定義"
    ''' <summary>
    ''' A shared work item: it is initialized, filled with one message and added to g_Errmsg each
    ''' time a log result is reported.
    ''' </summary>
    Private m_OneErrMsg As gtypErrMsg

    'エラーログ出力用
    Private m_SyoriCnt As gtypSyoriCnt

    'エラー情報
    Private m_ImpDataErrLst As New List(Of typImpErr)                    'エラー情報を保持

    ''' <summary>
    ''' Cleared at the start of each import along with the other lists.
    ''' </summary>
    Private m_ImpDataErrLst_Den As New List(Of typImpErr_Den)            '復元用エラー情報を保持

    'ヘッダデータリスト
    Private m_UriHdLst As New List(Of CLS_D11_Uri.gtypUriHd)

    'エラーログ作成用
    Private m_ImpErrLst As New List(Of typImpErr)                        'エラー情報を保持
    ''' <summary>
    ''' Non-fatal problems found during the import. They are written to the error log after the
    ''' commit and give return code 10.
    ''' </summary>
    Private _importWarnings As New List(Of typImpErr)                    '警告情報を保持

    '請求ヘッダー情報の確認用
    Private m_SeiqSimChk As typSeiqSimChk = Nothing

    'インポートデータ
    Private m_ds_ImpUri As DataSet = Nothing    '取込元ファイルの請求データを保持
    Private _importTable As DataTable = Nothing '同上テーブル

#End Region

End Module
