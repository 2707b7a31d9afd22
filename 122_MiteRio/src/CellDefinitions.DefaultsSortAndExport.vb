' Fills the shared report-condition object m_Joken with a preset layout chosen by report name,
' fills three sort-key combo boxes, and builds and runs the query that fetches purchase-order
' detail rows for export. SetDefaultJoken resets m_Joken and then sets its design sheet, page
' size, grouping keys, lines per record and display items for the named preset. GetExportData
' builds a SELECT from several module-level values: the global column selection, the global sort
' arrays, m_Joken.NouhinState and the WHERE text returned by MakeJokenSQL, then loads the result
' into the caller's DataSet. So the condition set in m_Joken, and the globals filled from the sort
' combos, must be in place before the export runs. Both functions return -255 on failure and 0 on
' success and pass an error text back out. SetSortCombo shows its errors in a message box instead.
Option Strict Off
Option Explicit On

Imports VBReport.Viewer
Imports System.Text
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Spreadsheet

Partial Module CellDefinitions

    ' 集計条件
    '----------------------------------------------------
    Public Function SetDefaultJoken(ByVal PI_JokenNm As String, ByRef PO_ErrMsg As String) As Integer
        ' The result starts at -255 so that any early exit returns a negative value, whether from
        ' an unknown name in Case Else or from an exception caught below. Only reaching the end of
        ' the Select sets 0.
        SetDefaultJoken = -255
        Try
            PO_ErrMsg = ""
            ' m_Joken is reset before any preset is applied. Fields a preset does not set, such as
            ' NouhinState in all but the remaining-balance preset, therefore get their Initialize
            ' values rather than leftovers from an earlier call.
            m_Joken.Initialize()
            ' The match is on the exact display name, including full-width characters. For
            ' example, the product presets contain a full-width space before "(", so a half-width
            ' space there would fall to Case Else.
            Select Case PI_JokenNm
                Case "仕入先別発注明細表(２行形式)"
                    With m_Joken
                        .JokenNm = "仕入先別発注明細表(２行形式)"
                        .DesignSheetNm = "仕入先別発注明細表２"
                        ' 8 + 52 gives 60 rows per page, the same value for all six detail
                        ' presets.
                        .PageRowCount = 8 + 52

                        .DataStartLine = 8
                        ' The two keys give the grouping order, supplier then order number. An
                        ' empty Key(3) leaves the third level unused.
                        .Key(1) = "仕入先"    '1.仕入先
                        .Key(2) = "発注No"  '2.発注No
                        .Key(3) = ""    '3.なし
                        ' LineCount 2 pairs with the AddHyoji calls below. Their first argument
                        ' alternates 1 and 2, placing each item on the first or second line of a
                        ' record.
                        .LineCount = 2

                        ' JigyouCd is preset to the input business unit only when the initial
                        ' business-unit setting is LoginJigyou. Otherwise it keeps its Initialize
                        ' value.
                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        '表示項目設定
                        .AddHyoji(1, MakeCellDef("仕入先ｺｰﾄﾞ"))
                        .AddHyoji(2, MakeCellDef("仕入先略名"))
                        .AddHyoji(1, MakeCellDef("発注No"))
                        .AddHyoji(2, MakeCellDef("発注日"))
                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(2, MakeCellDef("倉庫"))
                        .AddHyoji(1, MakeCellDef("伝区"))
                        .AddHyoji(2, MakeCellDef("行No"))
                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(2, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("明細納期"))
                        .AddHyoji(2, MakeCellDef("型番・規格"))
                        .AddHyoji(1, MakeCellDef("原区"))
                        ' An empty item name still takes its place in the 1/2 alternation, so each
                        ' line-1 item stays paired with the line-2 item that follows it.
                        .AddHyoji(2, MakeCellDef(""))
                        .AddHyoji(1, MakeCellDef("重量"))
                        .AddHyoji(2, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("重単"))
                        .AddHyoji(2, MakeCellDef("単位"))
                        .AddHyoji(1, MakeCellDef(""))
                        .AddHyoji(2, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("受注No-行No"))
                        .AddHyoji(2, MakeCellDef("金額"))
                        .AddHyoji(1, MakeCellDef("備考１"))
                        .AddHyoji(2, MakeCellDef("備考２"))
                    End With
                ' Same page and line setup as the supplier preset, but product code and name lead
                ' the items to match Key(1) = "商品".
                Case "商品別発注明細表　(２行形式)"
                    With m_Joken
                        .JokenNm = "商品別発注明細表　(２行形式)"
                        .DesignSheetNm = "商品別発注明細表２"
                        .PageRowCount = 8 + 52

                        .DataStartLine = 8
                        .Key(1) = "商品"    '1.商品
                        .Key(2) = "発注No"  '2.発注No
                        .Key(3) = ""    '3.なし
                        .LineCount = 2

                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(2, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("倉庫"))
                        .AddHyoji(2, MakeCellDef("型番・規格"))
                        .AddHyoji(1, MakeCellDef("仕入先ｺｰﾄﾞ"))
                        .AddHyoji(2, MakeCellDef("仕入先略名"))
                        .AddHyoji(1, MakeCellDef("発注No"))
                        .AddHyoji(2, MakeCellDef("発注日"))
                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(2, MakeCellDef("明細納期"))
                        .AddHyoji(1, MakeCellDef("伝区"))
                        .AddHyoji(2, MakeCellDef("行No"))
                        .AddHyoji(1, MakeCellDef("原区"))
                        .AddHyoji(2, MakeCellDef(""))
                        .AddHyoji(1, MakeCellDef("重量"))
                        .AddHyoji(2, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("重単"))
                        .AddHyoji(2, MakeCellDef("単位"))
                        .AddHyoji(1, MakeCellDef(""))
                        .AddHyoji(2, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("受注No-行No"))
                        .AddHyoji(2, MakeCellDef("金額"))
                        .AddHyoji(1, MakeCellDef("備考１"))
                        .AddHyoji(2, MakeCellDef("備考２"))
                    End With
                ' This preset groups by person in charge, then supplier, and its item list starts
                ' with the person's name.
                Case "担当者別発注明細表(２行形式)"
                    With m_Joken
                        .JokenNm = "担当者別発注明細表(２行形式)"
                        .DesignSheetNm = "担当者別発注明細表２"
                        .PageRowCount = 8 + 52

                        .DataStartLine = 8
                        .Key(1) = "担当者"    '1.担当者
                        .Key(2) = "仕入先"  '2.仕入先
                        .Key(3) = ""    '3.なし
                        .LineCount = 2

                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        '表示項目設定
                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(2, MakeCellDef("倉庫"))
                        .AddHyoji(1, MakeCellDef("仕入先ｺｰﾄﾞ"))
                        .AddHyoji(2, MakeCellDef("仕入先略名"))
                        .AddHyoji(1, MakeCellDef("発注No"))
                        .AddHyoji(2, MakeCellDef("発注日"))
                        .AddHyoji(1, MakeCellDef("伝区"))
                        .AddHyoji(2, MakeCellDef("行No"))
                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(2, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("明細納期"))
                        .AddHyoji(2, MakeCellDef("型番・規格"))
                        .AddHyoji(1, MakeCellDef("原区"))
                        .AddHyoji(2, MakeCellDef(""))
                        .AddHyoji(1, MakeCellDef("重量"))
                        .AddHyoji(2, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("重単"))
                        .AddHyoji(2, MakeCellDef("単位"))
                        .AddHyoji(1, MakeCellDef(""))
                        .AddHyoji(2, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("受注No-行No"))
                        .AddHyoji(2, MakeCellDef("金額"))
                        .AddHyoji(1, MakeCellDef("備考１"))
                        .AddHyoji(2, MakeCellDef("備考２"))
                    End With
                Case "仕入先別発注明細表(１行形式)"
                    With m_Joken
                        .JokenNm = "仕入先別発注明細表(１行形式)"
                        .DesignSheetNm = "仕入先別発注明細表１"
                        .PageRowCount = 8 + 52

                        .DataStartLine = 8
                        .Key(1) = "仕入先"    '1.仕入先
                        .Key(2) = "発注No"  '2.発注No
                        .Key(3) = ""    '3.なし
                        .LineCount = 1

                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        '表示項目設定
                        .AddHyoji(1, MakeCellDef("仕入先ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("仕入先略名"))
                        .AddHyoji(1, MakeCellDef("発注No"))
                        .AddHyoji(1, MakeCellDef("発注日"))
                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("型番・規格"))
                        .AddHyoji(1, MakeCellDef("明細納期"))
                        .AddHyoji(1, MakeCellDef("原区"))
                        .AddHyoji(1, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("重量"))
                        .AddHyoji(1, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("金額"))
                    End With
                Case "商品別発注明細表　(１行形式)"
                    With m_Joken
                        .JokenNm = "商品別発注明細表　(１行形式)"
                        .DesignSheetNm = "商品別発注明細表１"
                        .PageRowCount = 8 + 52

                        .DataStartLine = 8
                        .Key(1) = "商品"    '1.商品
                        .Key(2) = "発注No"  '2.発注No
                        .Key(3) = ""    '3.なし
                        .LineCount = 1

                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        '表示項目設定
                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("型番・規格"))
                        .AddHyoji(1, MakeCellDef("発注No"))
                        .AddHyoji(1, MakeCellDef("発注日"))
                        .AddHyoji(1, MakeCellDef("仕入先ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("仕入先略名"))
                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(1, MakeCellDef("明細納期"))
                        .AddHyoji(1, MakeCellDef("原区"))
                        .AddHyoji(1, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("重量"))
                        .AddHyoji(1, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("金額"))
                    End With
                Case "担当者別発注明細表(１行形式)"
                    With m_Joken
                        .JokenNm = "担当者別発注明細表(１行形式)"
                        .DesignSheetNm = "担当者別発注明細表１"
                        .PageRowCount = 8 + 52

                        .DataStartLine = 8
                        .Key(1) = "担当者"    '1.担当者
                        .Key(2) = "仕入先"  '2.仕入先
                        .Key(3) = ""    '3.なし
                        .LineCount = 1

                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        '表示項目設定
                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(1, MakeCellDef("仕入先ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("仕入先略名"))
                        .AddHyoji(1, MakeCellDef("発注No"))
                        .AddHyoji(1, MakeCellDef("発注日"))
                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("型番・規格"))
                        .AddHyoji(1, MakeCellDef("明細納期"))
                        .AddHyoji(1, MakeCellDef("原区"))
                        .AddHyoji(1, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("重量"))
                        .AddHyoji(1, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("金額"))
                    End With
                ' This is the only preset that sets NouhinState to Zan and the three HtuState
                ' flags, with only the order flag True. In GetExportData, Zan adds the ZEIDEN_FL =
                ' 0 condition to the slip-type join.
                Case "発注残明細表"
                    With m_Joken
                        .JokenNm = "発注残明細表"
                        .DesignSheetNm = "発注残明細表"
                        .PageRowCount = 8 + 52

                        .DataStartLine = 8
                        .Key(1) = "発注No"
                        .Key(2) = ""
                        .Key(3) = ""
                        .LineCount = 1

                        .NouhinState = enmJokenNouhin.Zan
                        .HtuStateMitumori = False
                        .HtuStateHattyu = True
                        .HtuStateSittyu = False

                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        '表示項目設定
                        .AddHyoji(1, MakeCellDef("発注No"))
                        .AddHyoji(1, MakeCellDef("発注日"))
                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("型番・規格"))
                        .AddHyoji(1, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("重量"))
                        .AddHyoji(1, MakeCellDef("発注残"))
                        .AddHyoji(1, MakeCellDef("仕入先ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("仕入先略名"))
                        .AddHyoji(1, MakeCellDef("明細納期"))
                        .AddHyoji(1, MakeCellDef("担当者名"))
                    End With
                ' The totals preset calls Initialize a second time and uses 56 rows per page
                ' instead of 60. It sets no LineCount or display items and turns on SyukeiGokei.
                Case "発注合計表"
                    With m_Joken
                        .Initialize()
                        .JokenNm = "発注合計表"
                        .DesignSheetNm = "発注合計表"
                        .PageRowCount = 56

                        .DataStartLine = 8
                        .Key(1) = "仕入先"    '1.仕入先
                        .Key(2) = "商品"  '2.商品
                        .Key(3) = ""    '3.なし

                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        .SyukeiGokei = True
                    End With
                Case Else
                    ' Exit Function leaves before the result is set to 0, so an unknown name
                    ' returns -255 with this message.
                    PO_ErrMsg = "指定されたデフォルト条件はありません"
                    Exit Function
            End Select
            SetDefaultJoken = 0

        Catch ex As Exception
            ' A StackTrace created here has this method as frame 0, so the message ends with this
            ' module's type and method name.
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try
    End Function
    ' ソート項目コンボボックス設定
    Public Sub SetSortCombo(ByRef PO_Combo1 As Ctl_GcColorCombo, ByRef PO_Combo2 As Ctl_GcColorCombo, ByRef PO_Combo3 As Ctl_GcColorCombo)
        ' An empty message means success. The Finally block shows a message box only when the
        ' Catch has filled this text.
        Dim strErrMsg As String = ""
        Try
            Dim PO_ComboNo As Ctl_GcColorCombo

            ' The same list is built for each of the three combos in turn; the loop index picks
            ' which one is being filled.
            For intLoop As Integer = 1 To 3
                Select Case intLoop
                    Case 1
                        PO_ComboNo = PO_Combo1
                    Case 2
                        PO_ComboNo = PO_Combo2
                    Case Else
                        PO_ComboNo = PO_Combo3
                End Select
                With PO_ComboNo
                    ' Clearing first lets the method be called again without items piling up.
                    .Items.Clear()
                    ' Only combos 2 and 3 get a leading blank entry, so a first sort key is always
                    ' chosen while the second and third may be left empty. After SelectedIndex 0
                    ' below, combo 1 shows 発注日 and combos 2 and 3 show the blank.
                    If intLoop <> 1 Then
                        .AddList("", "")
                    End If
                    .AddList("発注日", "発注日")
                    .AddList("明細納期", "明細納期")
                    .AddList("仕入先", "仕入先")
                    .AddList("倉庫", "倉庫")
                    .AddList("商品", "商品")
                    .AddList("直送先", "直送先")
                    .AddList("発注No", "発注No")
                    .AddList("担当者", "担当者")
                    ' The domestic/overseas and currency keys are offered only when
                    ' gunyGAIKOKU_RIYO equals Ari.
                    If gunyGAIKOKU_RIYO = genmKyokaKbn.Ari Then
                        .AddList("国内/海外", "国内/海外")
                        .AddList("通貨", "通貨")
                    End If
                    .AddList("商品カナ名", "商品カナ名")

                    ' The six item-classification entries take both text and value from global
                    ' names, so their labels follow those settings.
                    .AddList(gstrHIN_BNR1, gstrHIN_BNR1)
                    .AddList(gstrHIN_BNR2, gstrHIN_BNR2)
                    .AddList(gstrHIN_BNR3, gstrHIN_BNR3)
                    .AddList(gstrHIN_BNR4, gstrHIN_BNR4)
                    .AddList(gstrHIN_BNR5, gstrHIN_BNR5)
                    .AddList(gstrHIN_BNR6, gstrHIN_BNR6)

                    .AddList("仕入先分類１", "仕入先分類１")
                    .AddList("仕入先分類２", "仕入先分類２")
                    .AddList("仕入先分類３", "仕入先分類３")
                    .AddList("仕入先分類４", "仕入先分類４")
                    .AddList("仕入先分類５", "仕入先分類５")
                End With

            Next intLoop

            ' Selection is set after all three combos are filled. Each index 0 refers to the first
            ' item added in its own loop pass.
            PO_Combo1.SelectedIndex = 0
            PO_Combo2.SelectedIndex = 0
            PO_Combo3.SelectedIndex = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name
        Finally
            ' エラー発生 or 常に実行
            If strErrMsg <> "" Then
                ' Errors are reported to the user here rather than returned, since the Sub has no
                ' result.
                MessageBox.Show(strErrMsg, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Builds one SELECT over the order header, detail and master tables and fills PO_ds through
    ''' gcnnMain.ExecuteAdapter. It returns 0 on success, or -255 with PO_ErrMsg set.
    ''' </summary>
    Public Function GetExportData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim sb As New StringBuilder
        Dim strWkColList As String
        ' 関数名の初期化 (エラーの場合、負の値が戻る)
        GetExportData = -255

        Try
            ' エラーMSG初期化
            PO_ErrMsg = ""

            ' カラムリストを生成
            strWkColList = ""
            ' Joins every SqlColNm in gusrFK12_ColSelect with ", ". For example, entries X and Y
            ' give "X, Y", which follows the fixed order and line numbers in the SELECT.
            For ii As Integer = 0 To UBound(gusrFK12_ColSelect)
                If strWkColList <> "" Then strWkColList = strWkColList & ", "
                strWkColList = strWkColList & gusrFK12_ColSelect(ii).SqlColNm
            Next

            '発注残数量の抽出は処理負荷が大きいため、WLS01_HATTYU_NYUUKAに書き込む
            If strWkColList.IndexOf("ZAN_SUR") >= 0 Then
                ' The column list is searched for the text ZAN_SUR, and if found MakeWkTbl_Nyuuka
                ' runs before the query. If it returns a negative value, the export stops with
                ' -255 and the message that call set.
                If MakeWkTbl_Nyuuka(PO_ErrMsg) < 0 Then Exit Try
            End If

            ' ＳＱＬ作成
            sb.AppendLine("SELECT DISTINCT ")
            ' B.HDATA_NO and B.LINE_NO are always selected ahead of the chosen columns, and
            ' DISTINCT removes rows that the joins below duplicate.
            sb.AppendLine(" B.HDATA_NO, B.LINE_NO, ")
            sb.AppendLine(strWkColList)
            sb.AppendLine("FROM ")
            sb.AppendLine("D21_HTU_HD AS H ")
            ' Every join below repeats the company-code condition in its ON clause, so masters of
            ' other companies never match.
            sb.AppendLine("INNER JOIN D22_HTU_BD AS B ON " & _
                          " B.HDATA_NO = H.HDATA_NO AND " & _
                          "B.KAISYA_CD = '" & gstrKaiCd & "' ")
            sb.AppendLine("INNER JOIN M42_SIRSK AS SK ON " & _
                          " SK.SIRSK_CD = H.SIRSK_CD AND " & _
                          "SK.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' The supplier master is joined a second time under alias SEQ, keyed on SK.SIHSK_CD.
            ' As a LEFT JOIN, rows without a match are kept with nulls.
            sb.AppendLine("LEFT JOIN M42_SIRSK AS SEQ ON " & _
                          "SEQ.SIRSK_CD = SK.SIHSK_CD AND " & _
                          "SEQ.KAISYA_CD = '" & gstrKaiCd & "' ")
            sb.AppendLine("INNER JOIN C06_DENKU AS DN ON " & _
                          " DN.DENKU_CD = B.DENKU_CD AND " & _
                          "DN.KAISYA_CD = '" & gstrKaiCd & "' ")

            '納品状態
            If m_Joken.NouhinState = enmJokenNouhin.Zan Then
                ' This line is appended directly after the slip-type join's ON clause. ZEIDEN_FL =
                ' 0 therefore becomes part of that inner join, and rows whose slip type fails it
                ' drop out.
                sb.AppendLine(" AND DN.ZEIDEN_FL = 0 ")
            End If

            '発注残数量があれば、納品データと結合する
            If strWkColList.IndexOf("ZAN_SUR") >= 0 Then
                ' The work-table join also matches on gstrTanmatu and HMEI_SEQ, so only rows
                ' stored under this terminal's ID are joined, one per detail line.
                sb.AppendLine("LEFT JOIN WLS01_HATTYU_NYUUKA AS NYUUKA ON " & _
                              " NYUUKA.HDATA_NO = B.HDATA_NO AND " & _
                              "NYUUKA.HMEI_SEQ = B.HMEI_SEQ AND " & _
                              " NYUUKA.TANID = '" & gstrTanmatu & "' AND " & _
                              "NYUUKA.KAISYA_CD = '" & gstrKaiCd & "' ")
            End If

            sb.AppendLine("LEFT JOIN M34_CHOKUSOSAKI AS CS ON CS.CHOKUSO_CD = H.CHOKUSO_CD AND CS.KAISYA_CD = '" & gstrKaiCd & "' ")
            sb.AppendLine("LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            sb.AppendLine("LEFT JOIN M28_BUKA AS BK ON BK.BUKA_CD = H.BUKA_CD AND BK.KAISYA_CD = '" & gstrKaiCd & "' ")
            sb.AppendLine("LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = H.JIGYOU_CD AND JG.KAISYA_CD = '" & gstrKaiCd & "' ") 'JIGYOU_RNM
            sb.AppendLine("LEFT JOIN M27_TIKU AS TI ON " & _
                          " TI.TIKU_CD = H.TIKU_CD AND " & _
                          "TI.KAISYA_CD = '" & gstrKaiCd & "' ")

            sb.AppendLine("LEFT JOIN M62_HIN_SYU AS HNS ON " & _
                          " HNS.HIN_SYU_CD = B.HIN_SYU_CD AND " & _
                          "HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
            sb.AppendLine("LEFT JOIN M50_SOUKO AS SO ON " & _
                          " SO.SOUKO_CD = B.SOUKO_CD AND " & _
                          "SO.KAISYA_CD = '" & gstrKaiCd & "' ")

            sb.AppendLine("LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = B.HIN_CD AND " & _
                              "HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Six classification joins are generated with aliases HNB1 to HNB6. For intLoop 3 the
            ' alias is HNB3, with HIN_BNR_KBN '3' matched to HN.HIN_BNR_CD3.
            For intLoop As Integer = 1 To 6
                sb.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB" & intLoop & " ON " & _
                               " HNB" & intLoop & ".HIN_BNR_KBN = '" & intLoop & "' AND " & _
                               " HNB" & intLoop & ".HIN_BNR_CD = HN.HIN_BNR_CD" & intLoop & " AND " & _
                               "HNB" & intLoop & ".KAISYA_CD = '" & gstrKaiCd & "' ")
            Next
            ' The same pattern gives five supplier-classification joins, SKB1 to SKB5, keyed on
            ' SK.SIRSK_BNR_CD1 to 5.
            For intLoop As Integer = 1 To 5
                sb.AppendLine("LEFT JOIN M41_SIRSK_BNR AS SKB" & intLoop & " ON " & _
                               " SKB" & intLoop & ".SIRSK_BNR_KBN = '" & intLoop & "' AND " & _
                               " SKB" & intLoop & ".SIRSK_BNR_CD = SK.SIRSK_BNR_CD" & intLoop & " AND " & _
                               "SKB" & intLoop & ".KAISYA_CD = '" & gstrKaiCd & "' ")
            Next

            ' The person-in-charge master is joined again as SirTN, this time on the supplier's
            ' EIG_TNT_CD rather than the order header's TAN_CD.
            sb.AppendLine("LEFT JOIN M29_TANTO AS SirTN ON " & _
                          " SirTN.TAN_CD = SK.EIG_TNT_CD AND " & _
                          "SirTN.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' Sales-order detail is left-joined on both its data number and line sequence, so
            ' order lines with no sales order are kept.
            sb.AppendLine("LEFT JOIN D07_JYU_BD AS JB ON JB.JDATA_NO = B.JDATA_NO AND " & _
                                                         "JB.JMEI_SEQ = B.JMEI_SEQ AND " & _
                                                         "JB.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' The text from MakeJokenSQL goes straight after WHERE, and the company-code condition
            ' on the next line follows it with no connector added here.
            sb.AppendLine("WHERE " & MakeJokenSQL())

            sb.AppendLine("H.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' 並び順設定
            sb.AppendLine("ORDER BY ")
            ' Each non-empty sort column is written with its direction and a trailing ", ". For
            ' example, column X with DESC and the other two empty gives "X DESC, B.HDATA_NO ASC ,
            ' B.LINE_NO ASC".
            For intLoop As Integer = 0 To 2
                If gintFK12_SortCol(intLoop) <> "" Then
                    sb.AppendLine(gintFK12_SortCol(intLoop) & " " & gstrFK12_SortType(intLoop) & ", ")
                End If
            Next
            ' B.HDATA_NO ASC is always the last fixed key, which also closes the trailing comma
            ' left by the loop.
            sb.AppendLine(" B.HDATA_NO ASC ")
            ' B.LINE_NO is added as a final key only when none of the three trimmed sort columns
            ' is exactly B.LINE_NO, so it is never listed twice.
            If Trim(gintFK12_SortCol(0)) <> "B.LINE_NO" And Trim(gintFK12_SortCol(1)) <> "B.LINE_NO" And Trim(gintFK12_SortCol(2)) <> "B.LINE_NO" Then
                sb.AppendLine(" , B.LINE_NO ASC")
            End If

            ' ＳＱＬ実行
            If gcnnMain.ExecuteAdapter(sb.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "発注データの読み込みに失敗しました"
                Exit Try
            End If

            '正常終了
            GetExportData = 0

        Catch ex As Exception
            ' As in SetDefaultJoken, frame 0 names this method, so the message ends with the
            ' module type and GetExportData.
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                                st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                                st.GetFrame(0).GetMethod.Name
        End Try

    End Function

End Module
