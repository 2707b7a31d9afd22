' Builds the preset conditions for the order detail reports, fills the three sort-order combo
' boxes and reads the export rows for the current conditions. SetDefaultJoken resets the
' module-level m_Joken and fills it from a named preset. GetExportData later reads
' m_Joken.NouhinState, so the 受注残 exclusion only applies if that preset was loaded first.
' GetExportData also takes its columns and sort keys from the global gusrFK12_ColSelect,
' gintFK12_SortCol and gstrFK12_SortType arrays. The two functions return 0 on success and leave
' -255 with a message in PO_ErrMsg on failure, while SetSortCombo reports errors only through a
' message box.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors
Imports System.Text

Partial Module OrderCellCatalog

    '---------------------------------------------------------------------------------------------------
    '　関 数 名 ： SetDefaultJoken
    '　機能説明 ： 呼び出し元で指定されたデータで初期化する
    '　引　数　： PI_JokenNm：デフォルト条件名称
    '           ： PO_ErrMsg：エラー情報
    '　戻り値　： 0          正常終了
    '           ： 0以外       異常終了
    '---------------------------------------------------------------------------------------------------
    Public Function SetDefaultJoken(ByVal PI_JokenNm As String, ByRef PO_ErrMsg As String) As Integer

        ' The failure code is set first, so any Exit Function or caught exception returns -255;
        ' only reaching the end of the Try returns 0.
        SetDefaultJoken = -255
        Try
            ' Cleared up front so a successful call always hands back an empty message.
            PO_ErrMsg = ""

            '帳票条件初期化
            m_Joken.Initialize()

            ' Matching is exact on the whole name, full-width characters included. The 商品別 names
            ' contain a full-width space before the bracket, so a name typed with an ordinary
            ' space falls to Case Else.
            Select Case PI_JokenNm

                ' Two-line layout with LineCount = 2. Each AddHyoji takes 1 or 2 as its first
                ' argument and the calls alternate between them, giving 14 entries for each line
                ' here.
                Case "得意先別受注明細表(２行形式)"
                    With m_Joken
                        .JokenNm = "得意先別受注明細表(２行形式)"
                        .DesignSheetNm = "得意先別受注明細表２"
                        .PageRowCount = 60
                        .DataStartLine = 8
                        .Key(1) = "得意先"
                        .Key(2) = "受注No"
                        ' Key(3) is blanked explicitly, so only two key levels are set for this
                        ' preset.
                        .Key(3) = ""
                        .LineCount = 2
                        '事業所コードの設定
                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        .AddHyoji(1, MakeCellDef("得意先ｺｰﾄﾞ"))
                        .AddHyoji(2, MakeCellDef("得意先略名"))
                        .AddHyoji(1, MakeCellDef("受注No"))
                        .AddHyoji(2, MakeCellDef("受注日"))
                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(2, MakeCellDef("倉庫"))
                        .AddHyoji(1, MakeCellDef("伝区"))
                        .AddHyoji(2, MakeCellDef("行No"))
                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(2, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("明細納期"))
                        .AddHyoji(2, MakeCellDef("型番・規格"))
                        .AddHyoji(1, MakeCellDef("LotNo"))
                        .AddHyoji(2, MakeCellDef("Lot連番"))
                        .AddHyoji(1, MakeCellDef(""))
                        .AddHyoji(2, MakeCellDef("賞味期限"))
                        .AddHyoji(1, MakeCellDef("原区"))
                        .AddHyoji(2, MakeCellDef("単区"))
                        .AddHyoji(1, MakeCellDef("重量"))
                        .AddHyoji(2, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("原単価"))
                        .AddHyoji(2, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("原価"))
                        .AddHyoji(2, MakeCellDef("金額"))
                        .AddHyoji(1, MakeCellDef("備考１"))
                        .AddHyoji(2, MakeCellDef("納入先名１"))
                        .AddHyoji(1, MakeCellDef("仕入先"))
                        .AddHyoji(2, MakeCellDef(""))
                    End With

                ' Same columns as the customer two-line preset, but the key and the first pairs
                ' start from the product.
                Case "商品別受注明細表　(２行形式)"
                    With m_Joken
                        .JokenNm = "商品別受注明細表　(２行形式)"
                        .DesignSheetNm = "商品別受注明細表２"
                        .PageRowCount = 60
                        .DataStartLine = 8
                        .Key(1) = "商品"
                        .Key(2) = "受注No"
                        .Key(3) = ""
                        .LineCount = 2
                        '事業所コードの設定
                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(2, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("明細納期"))
                        .AddHyoji(2, MakeCellDef("型番・規格"))
                        .AddHyoji(1, MakeCellDef("受注No"))
                        .AddHyoji(2, MakeCellDef("受注日"))
                        .AddHyoji(1, MakeCellDef("得意先ｺｰﾄﾞ"))
                        .AddHyoji(2, MakeCellDef("得意先略名"))
                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(2, MakeCellDef("倉庫"))
                        .AddHyoji(1, MakeCellDef("伝区"))
                        .AddHyoji(2, MakeCellDef("行No"))
                        .AddHyoji(1, MakeCellDef("LotNo"))
                        .AddHyoji(2, MakeCellDef("Lot連番"))
                        .AddHyoji(1, MakeCellDef(""))
                        .AddHyoji(2, MakeCellDef("賞味期限"))
                        .AddHyoji(1, MakeCellDef("原区"))
                        .AddHyoji(2, MakeCellDef("単区"))
                        .AddHyoji(1, MakeCellDef("重量"))
                        .AddHyoji(2, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("原単価"))
                        .AddHyoji(2, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("原価"))
                        .AddHyoji(2, MakeCellDef("金額"))
                        .AddHyoji(1, MakeCellDef("備考１"))
                        .AddHyoji(2, MakeCellDef("納入先名１"))
                        .AddHyoji(1, MakeCellDef("仕入先"))
                        .AddHyoji(2, MakeCellDef(""))
                    End With

                ' Keyed by person in charge, then customer, rather than by order number; the
                ' columns are otherwise the same set in a different order.
                Case "担当者別受注明細表(２行形式)"
                    With m_Joken
                        .JokenNm = "担当者別受注明細表(２行形式)"
                        .DesignSheetNm = "担当者別受注明細表２"
                        .PageRowCount = 60
                        .DataStartLine = 8
                        .Key(1) = "担当者"
                        .Key(2) = "得意先"
                        .Key(3) = ""
                        .LineCount = 2
                        '事業所コードの設定
                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(2, MakeCellDef("倉庫"))
                        .AddHyoji(1, MakeCellDef("得意先ｺｰﾄﾞ"))
                        .AddHyoji(2, MakeCellDef("得意先略名"))
                        .AddHyoji(1, MakeCellDef("受注No"))
                        .AddHyoji(2, MakeCellDef("受注日"))
                        .AddHyoji(1, MakeCellDef("伝区"))
                        .AddHyoji(2, MakeCellDef("行No"))
                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(2, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("明細納期"))
                        .AddHyoji(2, MakeCellDef("型番・規格"))
                        .AddHyoji(1, MakeCellDef("LotNo"))
                        .AddHyoji(2, MakeCellDef("Lot連番"))
                        .AddHyoji(1, MakeCellDef(""))
                        .AddHyoji(2, MakeCellDef("賞味期限"))
                        .AddHyoji(1, MakeCellDef("原区"))
                        .AddHyoji(2, MakeCellDef("単区"))
                        .AddHyoji(1, MakeCellDef("重量"))
                        .AddHyoji(2, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("原単価"))
                        .AddHyoji(2, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("原価"))
                        .AddHyoji(2, MakeCellDef("金額"))
                        .AddHyoji(1, MakeCellDef("備考１"))
                        .AddHyoji(2, MakeCellDef("納入先名１"))
                        .AddHyoji(1, MakeCellDef("仕入先"))
                        .AddHyoji(2, MakeCellDef(""))
                    End With

                Case "得意先別受注明細表(１行形式)"
                    With m_Joken
                        .JokenNm = "得意先別受注明細表(１行形式)"
                        .DesignSheetNm = "得意先別受注明細表１"
                        .PageRowCount = 60
                        .DataStartLine = 8
                        .Key(1) = "得意先"
                        .Key(2) = "受注No"
                        .Key(3) = ""
                        .LineCount = 1
                        '事業所コードの設定
                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        .AddHyoji(1, MakeCellDef("得意先ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("得意先略名"))
                        .AddHyoji(1, MakeCellDef("受注No"))
                        .AddHyoji(1, MakeCellDef("受注日"))
                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("型番・規格"))
                        .AddHyoji(1, MakeCellDef("明細納期"))
                        .AddHyoji(1, MakeCellDef("単区"))
                        .AddHyoji(1, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("重量"))
                        .AddHyoji(1, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("金額"))
                    End With

                ' Same 14 one-line columns as the customer preset, reordered to start with the
                ' product code.
                Case "商品別受注明細表　(１行形式)"
                    With m_Joken
                        .JokenNm = "商品別受注明細表　(１行形式)"
                        .DesignSheetNm = "商品別受注明細表１"
                        .PageRowCount = 60
                        .DataStartLine = 8
                        .Key(1) = "商品"
                        .Key(2) = "受注No"
                        .Key(3) = ""
                        .LineCount = 1
                        '事業所コードの設定
                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If

                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("型番・規格"))
                        .AddHyoji(1, MakeCellDef("受注No"))
                        .AddHyoji(1, MakeCellDef("受注日"))
                        .AddHyoji(1, MakeCellDef("得意先ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("得意先略名"))
                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(1, MakeCellDef("明細納期"))
                        .AddHyoji(1, MakeCellDef("単区"))
                        .AddHyoji(1, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("重量"))
                        .AddHyoji(1, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("金額"))
                    End With

                ' One-line variant keyed by person in charge and customer, with the same 14
                ' columns as the other one-line presets.
                Case "担当者別受注明細表(１行形式)"
                    With m_Joken
                        .JokenNm = "担当者別受注明細表(１行形式)"
                        .DesignSheetNm = "担当者別受注明細表１"
                        .PageRowCount = 60
                        .DataStartLine = 8
                        .Key(1) = "担当者"
                        .Key(2) = "得意先"
                        .Key(3) = ""
                        .LineCount = 1
                        '事業所コードの設定
                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(1, MakeCellDef("得意先ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("得意先略名"))
                        .AddHyoji(1, MakeCellDef("受注No"))
                        .AddHyoji(1, MakeCellDef("受注日"))
                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("型番・規格"))
                        .AddHyoji(1, MakeCellDef("明細納期"))
                        .AddHyoji(1, MakeCellDef("単区"))
                        .AddHyoji(1, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("重量"))
                        .AddHyoji(1, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("金額"))
                    End With

                ' The only preset that sets NouhinState to Zan. GetExportData checks this to drop
                ' slip types whose ZEIDEN_FL is not 0, and the preset adds the 受注残数 and 受注残額
                ' columns.
                Case "受注残明細表"
                    With m_Joken
                        .JokenNm = "受注残明細表"
                        .DesignSheetNm = "受注残明細表"
                        .PageRowCount = 60
                        .DataStartLine = 8
                        ' Keyed by order number alone; Key(2) and Key(3) are both blank.
                        .Key(1) = "受注No"
                        .Key(2) = ""
                        .Key(3) = ""
                        .LineCount = 1
                        .NouhinState = enmJokenNouhin.Zan
                        '事業所コードの設定
                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        .AddHyoji(1, MakeCellDef("受注No"))
                        .AddHyoji(1, MakeCellDef("受注日"))
                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("型番・規格"))
                        .AddHyoji(1, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("重量"))
                        .AddHyoji(1, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("受注残数"))
                        .AddHyoji(1, MakeCellDef("受注残額"))
                        .AddHyoji(1, MakeCellDef("得意先略名"))
                        .AddHyoji(1, MakeCellDef("明細納期"))
                        .AddHyoji(1, MakeCellDef("担当者名"))
                    End With

                ' Resets m_Joken again and adds no AddHyoji columns, and it does not set
                ' LineCount. Those stay as Initialize leaves them, while SyukeiGokei is switched
                ' on instead.
                Case "受注合計表"
                    With m_Joken
                        .Initialize()
                        .JokenNm = "受注合計表"
                        .DesignSheetNm = "受注合計表"
                        .PageRowCount = 56
                        .DataStartLine = 8
                        .Key(1) = "得意先"
                        .Key(2) = "商品"
                        .Key(3) = ""
                        '事業所コードの設定
                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        .SyukeiGokei = True
                    End With

                ' An unknown name returns -255 with this message; m_Joken is left in its
                ' just-initialized state.
                Case Else
                    PO_ErrMsg = "指定されたデフォルト条件はありません"
                    Exit Function

            End Select

            SetDefaultJoken = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message names the
            ' declaring type and the method after the exception text.
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString & vbCrLf & .GetMethod().Name
            End With
        End Try
    End Function

    '------------------------------------------------------------------------------------------------
    '   関 数 名 ： SetSortCombo
    '   機能説明 ： 並順コンボボックスの初期化
    '   引　数　 ： PO_Combo1      コンボボックス1
    '            ： PO_Combo2      コンボボックス2
    '            ： PO_Combo3      コンボボックス3
    '   戻り値　 ： なし
    '------------------------------------------------------------------------------------------------
    Public Sub SetSortCombo(ByRef PO_Combo1 As Ctl_GcColorCombo, ByRef PO_Combo2 As Ctl_GcColorCombo, ByRef PO_Combo3 As Ctl_GcColorCombo)

        ' Collects any error so the Finally block can show it once, after the Try ends.
        Dim w_ErrMsg As String = ""
        Dim w_Cmb As Ctl_GcColorCombo

        Try
            ' Points w_Cmb at each combo in turn (1, 2, then 3 through Case Else), so all three
            ' get the same item list built by one block.
            For j = 1 To 3

                Select Case j
                    Case 1
                        w_Cmb = PO_Combo1
                    Case 2
                        w_Cmb = PO_Combo2
                    Case Else
                        w_Cmb = PO_Combo3
                End Select

                With w_Cmb
                    ' Cleared first, so calling this again rebuilds the list instead of appending
                    ' duplicates.
                    .Items.Clear()

                    ' Only combos 2 and 3 get a leading blank item, which lets the second and
                    ' third sort keys stay unset; combo 1 always holds a real key.
                    If j <> 1 Then
                        .AddList("", "")
                    End If
                    .AddList("受注日", "受注日")
                    .AddList("明細納期", "明細納期")
                    .AddList("得意先", "得意先")
                    .AddList("倉庫", "倉庫")
                    .AddList("商品", "商品")
                    .AddList("納入先", "納入先")
                    .AddList("受注No", "受注No")
                    .AddList("担当者", "担当者")
                    ' The domestic/overseas and currency items exist only when gunyGAIKOKU_RIYO is
                    ' Ari. Later items therefore sit at different indexes depending on that
                    ' setting.
                    If gunyGAIKOKU_RIYO = genmKyokaKbn.Ari Then
                        '国内/海外（相殺区分名称）、通貨（通貨単位名称）
                        .AddList("国内/海外", "国内/海外")
                        .AddList("通貨", "通貨")
                    End If
                    .AddList("LotNo", "LotNo")
                    .AddList("Lot連番", "Lot連番")
                    .AddList("商品カナ名", "商品カナ名")
                    ' The six product-classification entries use the global names gstrHIN_BNR1 to
                    ' 6 as both display text and value.
                    .AddList(gstrHIN_BNR1, gstrHIN_BNR1)
                    .AddList(gstrHIN_BNR2, gstrHIN_BNR2)
                    .AddList(gstrHIN_BNR3, gstrHIN_BNR3)
                    .AddList(gstrHIN_BNR4, gstrHIN_BNR4)
                    .AddList(gstrHIN_BNR5, gstrHIN_BNR5)
                    .AddList(gstrHIN_BNR6, gstrHIN_BNR6)
                    .AddList("得意先分類１", "得意先分類１")
                    .AddList("得意先分類２", "得意先分類２")
                    .AddList("得意先分類３", "得意先分類３")
                    .AddList("得意先分類４", "得意先分類４")
                    .AddList("得意先分類５", "得意先分類５")
                End With
            Next

            ' Index 0 selects 受注日 in combo 1 and the blank entry in combos 2 and 3.
            PO_Combo1.SelectedIndex = 0
            PO_Combo2.SelectedIndex = 0
            PO_Combo3.SelectedIndex = 0

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                w_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString & vbCrLf & .GetMethod().Name
            End With
        Finally
            ' Shows a warning only when an exception was caught. The Sub returns nothing, so this
            ' box is the caller's only sign of failure.
            If w_ErrMsg <> "" Then
                MessageBox.Show(w_ErrMsg, "受注明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    '------------------------------------------------------------------------------------------------
    '   関 数 名 ： GetExportData
    '   機能説明 ： 書き出しデータの取得
    '   引　数　 ： PO_ds      出力用データセット
    '            ： PO_ErrMsg    エラーメッセージ
    '   戻り値　 ： 0          正常終了
    '            ： 0以外       異常終了
    '------------------------------------------------------------------------------------------------
    Public Function GetExportData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim sb As New StringBuilder
        Dim strColList As String
        Dim i As Integer
        ' Single quotes are doubled so the company code and terminal id can sit inside the quoted
        ' SQL literals built below.
        Dim strKaiCd As String = Replace(gstrKaiCd, "'", "''")
        Dim strTanmatu As String = Replace(gstrTanmatu, "'", "''")

        GetExportData = -255
        Try
            PO_ErrMsg = ""

            strColList = ""
            ' Joins each SqlColNm with ", ". For example, entries "X" and "Y" give "X, Y", which
            ' becomes the select list after the two fixed key columns.
            For i = 0 To UBound(gusrFK12_ColSelect)
                If strColList <> "" Then
                    strColList &= ", "
                End If
                strColList &= gusrFK12_ColSelect(i).SqlColNm
            Next
            ' A plain substring test: any selected column text containing ZAN_SUR or ZAN_KIN needs
            ' the order/shipment work table. It is built first, and if that fails the function
            ' exits with its message and -255.
            If strColList.IndexOf("ZAN_SUR") >= 0 OrElse strColList.IndexOf("ZAN_KIN") >= 0 Then
                If MakeWkTbl_Syukka(PO_ErrMsg) < 0 Then
                    Exit Function
                End If
            End If

            ' DISTINCT with B.JDATA_NO and B.LINE_NO leading collapses duplicate rows produced by
            ' the joins, unless the selected columns differ between them.
            sb.AppendLine("SELECT DISTINCT ")
            sb.AppendLine(" B.JDATA_NO, B.LINE_NO, ")
            sb.AppendLine(strColList)
            sb.AppendLine("FROM ")
            sb.AppendLine("D06_JYU_HD AS H ")
            ' Every joined table is also filtered by the company code, so rows from other
            ' companies never pair up.
            sb.AppendLine("INNER JOIN D07_JYU_BD AS B ON  B.JDATA_NO = H.JDATA_NO AND B.KAISYA_CD = '" & strKaiCd & "' ")
            sb.AppendLine("INNER JOIN M32_TOKSK AS TK ON  TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & strKaiCd & "' ")
            sb.AppendLine("LEFT JOIN M32_TOKSK AS SEQ ON TK.SEQSK_CD = SEQ.TOKSK_CD AND SEQ.KAISYA_CD = '" & strKaiCd & "' ")
            sb.AppendLine("INNER JOIN C06_DENKU AS DN ON  DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & strKaiCd & "' ")
            ' The condition is added to the ON clause of the INNER JOIN on C06_DENKU, so detail
            ' rows whose slip type has ZEIDEN_FL other than 0 drop out entirely. The & 0 & simply
            ' yields "= 0".
            If m_Joken.NouhinState = enmJokenNouhin.Zan Then
                '残数を出す場合は売上伝票区分のレコードはSELECTしない
                sb.AppendLine(" AND DN.ZEIDEN_FL = " & 0 & " ")
            End If
            ' Repeats the test from above so the work table is joined only when it was built. The
            ' LEFT JOIN keeps lines with no shipment row, with SYUKKA columns null, and it matches
            ' only rows written for this terminal.
            If strColList.IndexOf("ZAN_SUR") >= 0 OrElse strColList.IndexOf("ZAN_KIN") >= 0 Then
                'ワークテーブルLJOIN（受注-出荷）
                sb.AppendLine("LEFT JOIN WLU06_JYUTYU_SYUKKA AS SYUKKA ON  SYUKKA.JDATA_NO = B.JDATA_NO AND SYUKKA.JMEI_SEQ = B.JMEI_SEQ AND " &
                              " SYUKKA.TANID = '" & strTanmatu & "' AND SYUKKA.KAISYA_CD = '" & strKaiCd & "' ")
            End If

            ' LEFT JOINs to the master tables keep an order line even when a code has no matching
            ' master row.
            sb.AppendLine("LEFT JOIN M33_NOUNYUSAKI AS NN ON NN.NOUNYU_CD = H.NOUNYU_CD AND NN.KAISYA_CD = '" & strKaiCd & "' ")
            sb.AppendLine("LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & strKaiCd & "' ")
            sb.AppendLine("LEFT JOIN M28_BUKA AS BK ON BK.BUKA_CD = H.BUKA_CD AND BK.KAISYA_CD = '" & strKaiCd & "' ")
            sb.AppendLine("LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = H.JIGYOU_CD AND JG.KAISYA_CD = '" & strKaiCd & "' ")
            sb.AppendLine("LEFT JOIN M27_TIKU AS TI ON  TI.TIKU_CD = H.TIKU_CD AND TI.KAISYA_CD = '" & strKaiCd & "' ")
            sb.AppendLine("LEFT JOIN M62_HIN_SYU AS HNS ON  HNS.HIN_SYU_CD = B.HIN_SYU_CD AND HNS.KAISYA_CD = '" & strKaiCd & "' ")
            sb.AppendLine("LEFT JOIN M50_SOUKO AS SO ON  SO.SOUKO_CD = B.SOUKO_CD AND SO.KAISYA_CD = '" & strKaiCd & "' ")
            sb.AppendLine("LEFT JOIN M42_SIRSK AS SK ON  SK.SIRSK_CD = B.SIRSK_CD AND SK.KAISYA_CD = '" & strKaiCd & "' ")
            sb.AppendLine("LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & strKaiCd & "' ")

            '品名分類
            For i = 1 To 6
                ' Joins six aliases, HNB1 to HNB6, each tying classification kind i to the
                ' product's own code column. For i = 3 this gives HNB3.HIN_BNR_KBN = '3' AND
                ' HNB3.HIN_BNR_CD = HN.HIN_BNR_CD3.
                sb.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB" & i & " ON " &
                              " HNB" & i & ".HIN_BNR_KBN = '" & i & "' AND " &
                              " HNB" & i & ".HIN_BNR_CD = HN.HIN_BNR_CD" & i & " AND " &
                              "HNB" & i & ".KAISYA_CD = '" & strKaiCd & "' ")
            Next
            '得意先分類
            For i = 1 To 5
                ' The same pattern for the five customer classifications, TKB1 to TKB5, matched
                ' against TK.TOKSK_BNR_CD1 to 5.
                sb.AppendLine("LEFT JOIN M31_TOKSK_BNR AS TKB" & i & " ON " &
                              " TKB" & i & ".TOKSK_BNR_KBN = '" & i & "' AND " &
                              " TKB" & i & ".TOKSK_BNR_CD = TK.TOKSK_BNR_CD" & i & " AND " &
                              "TKB" & i & ".KAISYA_CD = '" & strKaiCd & "' ")
            Next
            ' A second alias of M29_TANTO for the customer's sales person, separate from TN, which
            ' is the person on the order header.
            sb.AppendLine("LEFT JOIN M29_TANTO AS TokTN ON  TokTN.TAN_CD = TK.EIG_TNT_CD AND TokTN.KAISYA_CD = '" & strKaiCd & "' ")
            ' The text from MakeJokenSQL is followed directly by the company condition on the next
            ' line, so it must be empty or end with a joining operator for the WHERE clause to
            ' parse.
            sb.AppendLine("WHERE " & MakeJokenSQL())

            sb.AppendLine("H.KAISYA_CD = '" & strKaiCd & "' ")
            sb.AppendLine("ORDER BY ")

            ' Up to three sort columns, each with its direction and a trailing comma; blank ones
            ' are skipped. B.JDATA_NO ASC always follows, so the trailing comma is never left
            ' dangling. For example, only slot 0 = "X" with "DESC" gives "ORDER BY X DESC,
            ' B.JDATA_NO ASC , B.LINE_NO ASC".
            For i = 0 To 2
                If gintFK12_SortCol(i) <> "" Then
                    sb.AppendLine(gintFK12_SortCol(i) & " " & gstrFK12_SortType(i) & ", ")
                End If
            Next
            sb.AppendLine(" B.JDATA_NO ASC ")
            'Line_No順となるよう追加（要件：調査回答表No.228）
            If Trim(gintFK12_SortCol(0)) <> "B.LINE_NO" And
                Trim(gintFK12_SortCol(1)) <> "B.LINE_NO" And
                Trim(gintFK12_SortCol(2)) <> "B.LINE_NO" Then
                ' B.LINE_NO is appended only when no trimmed sort column equals exactly
                ' "B.LINE_NO", so lines within an order come out in line order without listing the
                ' column twice.
                sb.AppendLine(" , B.LINE_NO ASC")
            End If

            ' A negative result from ExecuteAdapter replaces any detail with a fixed read-failure
            ' message and leaves -255; otherwise PO_ds holds the rows.
            If gcnnMain.ExecuteAdapter(sb.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "受注データの読み込みに失敗しました"
                Exit Function
            End If

            GetExportData = 0

        Catch ex As Exception
            ' Same frame-0 lookup as in SetDefaultJoken, adding this method's type and name to the
            ' message.
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString & vbCrLf & .GetMethod().Name
            End With
        End Try
    End Function

End Module
