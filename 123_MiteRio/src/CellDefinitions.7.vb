' Turns report-condition names, sort choices and the shared FK12 selections into screen settings
' and a purchase export query. SetDefaultJoken resets the shared m_Joken record and fills it with
' the preset layout, grouping keys and options for one named report. SetSortCombo fills three sort
' combo boxes with the same candidate keys. GetExportData reads the columns and sort order already
' stored in FK12, builds one SELECT over the purchase header, detail and master tables, and runs
' it into the caller's DataSet. The two functions return 0 on success, otherwise the initial -255,
' with the reason in PO_ErrMsg.
Option Strict On
Option Explicit On

Imports System.Text
Imports GrapeCity.Win.Editors

Partial Module CellDefinitions

    '************************************************************
    '*  機能  ：初期条件(入力条件)をセット
    '*  引数  : 1.入力条件名
    '*          2.エラーメッセージ
    '*  戻り値：0:正常
    '*         -1:エラー発生
    '************************************************************
    Public Function SetDefaultJoken(ByVal PI_JokenNm As String, ByRef PO_ErrMsg As String) As Integer

        ' Starts as the failure code so that every early Return and the Catch path hand back -255;
        ' only a completed Select sets it to 0.
        Dim intRtn As Integer = -255

        Try

            PO_ErrMsg = ""
            ' Initialize runs before the name is matched, so even an unknown name leaves m_Joken
            ' cleared rather than holding the previous report's settings.
            m_Joken.Initialize()

            ' Matching is exact string equality on the whole name, including brackets and
            ' full-width characters, so a caller must pass the name spelled exactly as in one of
            ' these Case labels.
            Select Case PI_JokenNm
                Case "仕入先別仕入明細表(２行形式)"
                    With m_Joken
                        .JokenNm = PI_JokenNm
                        .DesignSheetNm = "仕入先別仕入明細表２"
                        .PageRowCount = 60 '画面は64行だが１ページ目が8行,それ以降が13行の固定 ページ送りで対応するのは58行目まで
                        .DataStartLine = 8
                        .Key(1) = "仕入先"
                        .Key(2) = "伝票No"
                        .Key(3) = ""
                        .LineCount = 2
                        ' The business-unit code is preset only when the initial-value setting
                        ' equals LoginJigyou; otherwise JigyouCd keeps whatever Initialize gave
                        ' it.
                        If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then .JigyouCd = gstrInpJigyou
                        ' The first argument alternates 1 and 2, matching LineCount = 2, so
                        ' consecutive calls pair an upper-row item with the lower-row item after
                        ' it; here the supplier code sits above the supplier short name.
                        .AddHyoji(1, MakeCellDef("仕入先ｺｰﾄﾞ"))
                        .AddHyoji(2, MakeCellDef("仕入先略名"))
                        .AddHyoji(1, MakeCellDef("伝票No"))
                        .AddHyoji(2, MakeCellDef("仕入日"))
                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(2, MakeCellDef("発注No"))
                        .AddHyoji(1, MakeCellDef("伝区"))
                        .AddHyoji(2, MakeCellDef("行No"))
                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(2, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("倉庫"))
                        .AddHyoji(2, MakeCellDef("型番・規格"))
                        .AddHyoji(1, MakeCellDef("LotNo"))
                        .AddHyoji(2, MakeCellDef("Lot連番"))
                        ' The empty MakeCellDef fills the upper half of the pair whose lower half
                        ' is the expiry date, keeping every following pair aligned.
                        .AddHyoji(1, MakeCellDef(""))
                        .AddHyoji(2, MakeCellDef("賞味期限"))
                        .AddHyoji(1, MakeCellDef("原区"))
                        ' Again an empty item, this time filling the lower half beside 原区, so the
                        ' quantity and weight pair that follows stays in step.
                        .AddHyoji(2, MakeCellDef(""))
                        .AddHyoji(1, MakeCellDef("重量"))
                        .AddHyoji(2, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("重単"))
                        .AddHyoji(2, MakeCellDef("単位"))
                        .AddHyoji(1, MakeCellDef("配賦後単価"))
                        .AddHyoji(2, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("配賦金額"))
                        .AddHyoji(2, MakeCellDef("金額"))
                        .AddHyoji(1, MakeCellDef("備考１"))
                        .AddHyoji(2, MakeCellDef("備考２"))
                    End With
                ' This label contains a full-width space before the bracket, unlike the supplier
                ' and staff labels, so a name typed with an ordinary space or none falls through
                ' to Case Else.
                Case "商品別仕入明細表　(２行形式)"
                    With m_Joken
                        .JokenNm = PI_JokenNm
                        .DesignSheetNm = "商品別仕入明細表２"
                        .PageRowCount = 60 '画面は64行だが１ページ目が8行,それ以降が13行の固定 ページ送りで対応するのは58行目まで
                        .DataStartLine = 8
                        .Key(1) = "商品"
                        .Key(2) = "伝票No"
                        .Key(3) = ""
                        .LineCount = 2
                        If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then .JigyouCd = gstrInpJigyou
                        ' Same item set as the supplier two-line layout, reordered so the product
                        ' pair leads, which matches Key(1) being the product.
                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(2, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("倉庫"))
                        .AddHyoji(2, MakeCellDef("型番・規格"))
                        .AddHyoji(1, MakeCellDef("仕入先ｺｰﾄﾞ"))
                        .AddHyoji(2, MakeCellDef("仕入先略名"))
                        .AddHyoji(1, MakeCellDef("伝票No"))
                        .AddHyoji(2, MakeCellDef("仕入日"))
                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(2, MakeCellDef("発注No"))
                        .AddHyoji(1, MakeCellDef("伝区"))
                        .AddHyoji(2, MakeCellDef("行No"))
                        .AddHyoji(1, MakeCellDef("LotNo"))
                        .AddHyoji(2, MakeCellDef("Lot連番"))
                        .AddHyoji(1, MakeCellDef(""))
                        .AddHyoji(2, MakeCellDef("賞味期限"))
                        .AddHyoji(1, MakeCellDef("原区"))
                        .AddHyoji(2, MakeCellDef(""))
                        .AddHyoji(1, MakeCellDef("重量"))
                        .AddHyoji(2, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("重単"))
                        .AddHyoji(2, MakeCellDef("単位"))
                        .AddHyoji(1, MakeCellDef("配賦後単価"))
                        .AddHyoji(2, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("配賦金額"))
                        .AddHyoji(2, MakeCellDef("金額"))
                        .AddHyoji(1, MakeCellDef("備考１"))
                        .AddHyoji(2, MakeCellDef("備考２"))
                    End With
                ' Groups by staff and then by supplier, so the staff name and order number pair
                ' comes first, before the supplier and slip pairs.
                Case "担当者別仕入明細表(２行形式)"
                    With m_Joken
                        .JokenNm = PI_JokenNm
                        .DesignSheetNm = "担当者別仕入明細表２"
                        .PageRowCount = 60 '画面は64行だが１ページ目が8行,それ以降が13行の固定 ページ送りで対応するのは58行目まで
                        .DataStartLine = 8
                        .Key(1) = "担当者"
                        .Key(2) = "仕入先"
                        .Key(3) = ""
                        .LineCount = 2
                        If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then .JigyouCd = gstrInpJigyou
                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(2, MakeCellDef("発注No"))
                        .AddHyoji(1, MakeCellDef("仕入先ｺｰﾄﾞ"))
                        .AddHyoji(2, MakeCellDef("仕入先略名"))
                        .AddHyoji(1, MakeCellDef("伝票No"))
                        .AddHyoji(2, MakeCellDef("仕入日"))
                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(2, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("倉庫"))
                        .AddHyoji(2, MakeCellDef("型番・規格"))
                        .AddHyoji(1, MakeCellDef("伝区"))
                        .AddHyoji(2, MakeCellDef("行No"))
                        .AddHyoji(1, MakeCellDef("LotNo"))
                        .AddHyoji(2, MakeCellDef("Lot連番"))
                        .AddHyoji(1, MakeCellDef(""))
                        .AddHyoji(2, MakeCellDef("賞味期限"))
                        .AddHyoji(1, MakeCellDef("原区"))
                        .AddHyoji(2, MakeCellDef(""))
                        .AddHyoji(1, MakeCellDef("重量"))
                        .AddHyoji(2, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("重単"))
                        .AddHyoji(2, MakeCellDef("単位"))
                        .AddHyoji(1, MakeCellDef("配賦後単価"))
                        .AddHyoji(2, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("配賦金額"))
                        .AddHyoji(2, MakeCellDef("金額"))
                        .AddHyoji(1, MakeCellDef("備考１"))
                        .AddHyoji(2, MakeCellDef("備考２"))
                    End With
                ' The one-line layouts set LineCount = 1 and pass 1 on every AddHyoji call, and
                ' they list a shorter item set of fifteen with no blank placeholders.
                Case "仕入先別仕入明細表(１行形式)"
                    With m_Joken
                        .JokenNm = PI_JokenNm
                        .DesignSheetNm = "仕入先別仕入明細表１"
                        .PageRowCount = 60 '画面は64行だが１ページ目が8行,それ以降が13行の固定 ページ送りで対応するのは58行目まで
                        .DataStartLine = 8
                        .Key(1) = "仕入先"
                        .Key(2) = "伝票No"
                        .Key(3) = ""
                        .LineCount = 1
                        If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then .JigyouCd = gstrInpJigyou
                        .AddHyoji(1, MakeCellDef("仕入先ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("仕入先略名"))
                        .AddHyoji(1, MakeCellDef("伝票No"))
                        .AddHyoji(1, MakeCellDef("仕入日"))
                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("型番・規格"))
                        .AddHyoji(1, MakeCellDef("LotNo"))
                        .AddHyoji(1, MakeCellDef("賞味期限"))
                        .AddHyoji(1, MakeCellDef("原区"))
                        .AddHyoji(1, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("重量"))
                        .AddHyoji(1, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("金額"))
                    End With

                ' Like the two-line product label, this name also carries a full-width space
                ' before the bracket.
                Case "商品別仕入明細表　(１行形式)"
                    With m_Joken
                        .JokenNm = PI_JokenNm
                        .DesignSheetNm = "商品別仕入明細表１"
                        .PageRowCount = 60 '画面は64行だが１ページ目が8行,それ以降が13行の固定 ページ送りで対応するのは58行目まで
                        .DataStartLine = 8
                        .Key(1) = "商品"
                        .Key(2) = "伝票No"
                        .Key(3) = ""
                        .LineCount = 1
                        If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then .JigyouCd = gstrInpJigyou
                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("型番・規格"))
                        .AddHyoji(1, MakeCellDef("伝票No"))
                        .AddHyoji(1, MakeCellDef("仕入日"))
                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(1, MakeCellDef("仕入先ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("仕入先略名"))
                        .AddHyoji(1, MakeCellDef("LotNo"))
                        .AddHyoji(1, MakeCellDef("賞味期限"))
                        .AddHyoji(1, MakeCellDef("原区"))
                        .AddHyoji(1, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("重量"))
                        .AddHyoji(1, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("金額"))
                    End With

                ' Staff one-line layout: the same fifteen items as the other one-line layouts, led
                ' by the staff name to match Key(1).
                Case "担当者別仕入明細表(１行形式)"
                    With m_Joken
                        .JokenNm = PI_JokenNm
                        .DesignSheetNm = "担当者別仕入明細表１"
                        .PageRowCount = 60 '画面は64行だが１ページ目が8行,それ以降が13行の固定 ページ送りで対応するのは58行目まで
                        .DataStartLine = 8
                        .Key(1) = "担当者"
                        .Key(2) = "仕入先"
                        .Key(3) = ""
                        .LineCount = 1
                        If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then .JigyouCd = gstrInpJigyou
                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(1, MakeCellDef("仕入先ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("仕入先略名"))
                        .AddHyoji(1, MakeCellDef("伝票No"))
                        .AddHyoji(1, MakeCellDef("仕入日"))
                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("型番・規格"))
                        .AddHyoji(1, MakeCellDef("LotNo"))
                        .AddHyoji(1, MakeCellDef("賞味期限"))
                        .AddHyoji(1, MakeCellDef("原区"))
                        .AddHyoji(1, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("重量"))
                        .AddHyoji(1, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("金額"))
                    End With
                ' The total report sets no LineCount and adds no display items; it is driven by
                ' SyukeiGokei = gokei with tax-exclusive amounts and a page row count of 56
                ' instead of 60.
                Case "仕入合計表"
                    With m_Joken
                        .JokenNm = PI_JokenNm
                        .DesignSheetNm = "仕入合計表"
                        .PageRowCount = 56 '画面は64行だが１ページ目が8行,それ以降が13行の固定 ページ送りで対応するのは54行目まで
                        .DataStartLine = 8
                        .Key(1) = "仕入先"
                        .Key(2) = "商品"
                        .Key(3) = ""
                        If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then .JigyouCd = gstrInpJigyou
                        .SyukeiGokei = SummaryMode.gokei
                        .ZeiKomi = False
                    End With
                ' The tax-summary variant sets neither PageRowCount nor DataStartLine, so both
                ' keep their values after Initialize; it groups by tax category and rate, sums
                ' with tax included and computes tax per slip.
                Case "仕入合計表(消費税集計)"
                    With m_Joken
                        .JokenNm = PI_JokenNm
                        .DesignSheetNm = "仕入合計表(消費税集計)"
                        .Key(1) = "税区分"
                        .Key(2) = "税率"
                        .Key(3) = ""
                        If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then .JigyouCd = gstrInpJigyou
                        .SyukeiGokei = SummaryMode.gokei_zei
                        .ZeiKomi = True
                        .ZeiSyutuHou = FKDef.genmZeiSansyutu.Denpyo
                    End With
                ' An unrecognised name returns -255 with a message; m_Joken has already been reset
                ' at this point.
                Case Else
                    PO_ErrMsg = "指定されたデフォルト条件はありません"
                    Return intRtn
            End Select

            intRtn = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message ends with its
            ' declaring type and method name after the exception text.
            Dim m As System.Diagnostics.StackFrame
            m = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & m.GetMethod().ReflectedType.ToString & vbCrLf & m.GetMethod().Name
        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' Each combo is cleared and refilled, so calling this again does not duplicate entries; errors
    ''' are not returned but shown in a warning box.
    ''' </summary>
    Public Sub SetSortCombo(ByRef PO_Combo1 As Ctl_GcColorCombo, _
                            ByRef PO_Combo2 As Ctl_GcColorCombo, _
                            ByRef PO_Combo3 As Ctl_GcColorCombo)
        'ソート設定コンボ初期化
        Dim strMsg As String = ""

        Try
            Dim pCom As Ctl_GcColorCombo
            ' The loop maps i = 1, 2 and 3 to the three combos, so the same item list is written
            ' into each without repeating the AddList block.
            For i As Integer = 1 To 3
                Select Case i
                    Case 1 : pCom = PO_Combo1
                    Case 2 : pCom = PO_Combo2
                    Case Else : pCom = PO_Combo3
                End Select
                With pCom
                    .Items.Clear()
                    ' Only the second and third combos get a leading empty entry, so after
                    ' SelectedIndex = 0 the first defaults to 仕入先 and the other two default to no
                    ' sort key.
                    If i <> 1 Then
                        .AddList("", "")
                    End If
                    .AddList("仕入先", "仕入先")
                    .AddList("倉庫", "倉庫")
                    .AddList("商品", "商品")
                    .AddList("仕入日", "仕入日")
                    .AddList("支払締日", "支払締日")
                    .AddList("直送先", "直送先")
                    .AddList("伝票No", "伝票No")
                    .AddList("担当者", "担当者")
                    ' The two overseas-related keys are added only when foreign trading is
                    ' enabled, which shifts LotNo and every later entry down by two positions;
                    ' with the setting on, LotNo sits at index 10 in the first combo and 11 in the
                    ' others, against 8 and 9 with it off.
                    If gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
                        .AddList("国内/海外", "国内/海外")
                        .AddList("通貨", "通貨")
                    End If
                    .AddList("LotNo", "LotNo")
                    .AddList("Lot連番", "Lot連番")
                    .AddList("商品カナ名", "商品カナ名")
                    ' The six product classification captions come from global variables, so the
                    ' entry text and value change with the configured names.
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
                    .AddList("伝票タイプ", "伝票タイプ")
                    .AddList("税区分", "税区分")
                    .AddList("税率", "税率")

                End With
            Next
            ' Selecting index 0 relies on each combo holding at least one item, which the fixed
            ' entries above guarantee.
            PO_Combo1.SelectedIndex = 0
            PO_Combo2.SelectedIndex = 0
            PO_Combo3.SelectedIndex = 0

        Catch ex As Exception
            Dim m As System.Diagnostics.StackFrame
            m = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & m.GetMethod().ReflectedType.ToString & vbCrLf & m.GetMethod().Name
        Finally
            ' The message box appears only when the Catch set strMsg, so a normal run shows
            ' nothing.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "仕入明細表", _
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub


    '************************************************************
    '*  機能  ：EXCEL出力するデータを読込む
    '*  引数  : 1.データセット
    '*          2.エラーメッセージ
    '*  戻り値：0:正常
    '*         -1:エラー発生
    '************************************************************
    Public Function GetExportData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        ' The query is assembled line by line with AppendLine, so each clause starts on a new line
        ' of the final SQL text.
        Dim strSQL As New StringBuilder
        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            'データSQLの組立
            Dim strColSelect As String = ""

            '取得項目をselect項目に変換
            For i As Integer = 0 To UBound(FK12.gusrFK12_ColSelect)
                If strColSelect <> "" Then strColSelect = strColSelect & ", "
                strColSelect = strColSelect & FK12.gusrFK12_ColSelect(i).SqlColNm
            Next

            ' A selection containing MIKESI_KIN first builds the work table through
            ' MakeWkTbl_Kesi; if that returns a negative value the function stops with -255 and
            ' the message it set.
            If strColSelect.IndexOf("MIKESI_KIN") >= 0 Then
                If MakeWkTbl_Kesi(PO_ErrMsg) < 0 Then Return intRtn
            End If

            ' B.DATA_NO and B.LINE_NO are always selected first, so DISTINCT can only collapse
            ' rows that share both the slip number and the line number.
            strSQL.AppendLine("SELECT DISTINCT ")
            strSQL.AppendLine(" B.DATA_NO, B.LINE_NO, ")
            strSQL.AppendLine(strColSelect)

            'FROM部
            strSQL.AppendLine("FROM ")
            ' The header H is the driving table, and every joined table is also restricted to the
            ' company code gstrKaiCd.
            strSQL.AppendLine("D31_SIR_HD AS H ")
            strSQL.AppendLine("INNER JOIN D32_SIR_BD AS B ON  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("INNER JOIN M42_SIRSK AS SK ON  SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' The supplier master is joined a second time under alias SEQ, keyed on the header's
            ' SIHSK_CD rather than SIRSK_CD, and as a LEFT JOIN so a missing match keeps the row.
            strSQL.AppendLine("LEFT JOIN M42_SIRSK AS SEQ ON  SEQ.SIRSK_CD = H.SIHSK_CD AND SEQ.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("INNER JOIN C06_DENKU AS DN ON  DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN M34_CHOKUSOSAKI AS CS ON CS.CHOKUSO_CD = H.CHOKUSO_CD AND CS.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN M28_BUKA AS BK ON BK.BUKA_CD = H.BUKA_CD AND BK.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = H.JIGYOU_CD AND JG.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN M27_TIKU AS TI ON  TI.TIKU_CD = H.TIKU_CD AND TI.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN M62_HIN_SYU AS HNS ON  HNS.HIN_SYU_CD = B.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN M50_SOUKO AS SO ON  SO.SOUKO_CD = B.SOUKO_CD AND SO.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN M52_HIN AS HN ON  HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Adds six aliases HNB1 to HNB6 on the product classification master; for i = 3 the
            ' join is HNB3.HIN_BNR_KBN = '3' and HNB3.HIN_BNR_CD = HN.HIN_BNR_CD3.
            For i As Integer = 1 To 6
                strSQL.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB" & CStr(i) & " ON  HNB" & CStr(i) & ".HIN_BNR_KBN = '" & CStr(i) & "' AND " & _
                                    " HNB" & CStr(i) & ".HIN_BNR_CD = HN.HIN_BNR_CD" & CStr(i) & " AND HNB" & CStr(i) & ".KAISYA_CD = '" & gstrKaiCd & "' ")
            Next
            ' Same pattern for the five supplier classifications, taking the codes from SK's
            ' SIRSK_BNR_CD1 to SIRSK_BNR_CD5 as SKB1 to SKB5.
            For i As Integer = 1 To 5
                strSQL.AppendLine("LEFT JOIN M41_SIRSK_BNR AS SKB" & CStr(i) & " ON  SKB" & CStr(i) & ".SIRSK_BNR_KBN = '" & CStr(i) & "' AND " & _
                                    " SKB" & CStr(i) & ".SIRSK_BNR_CD = SK.SIRSK_BNR_CD" & CStr(i) & " AND SKB" & CStr(i) & ".KAISYA_CD = '" & gstrKaiCd & "' ")
            Next
            ' A second staff-master alias, SirTN, resolves the supplier's EIG_TNT_CD, separate
            ' from TN, which resolves the slip's own TAN_CD.
            strSQL.AppendLine("LEFT JOIN M29_TANTO AS SirTN ON  SirTN.TAN_CD = SK.EIG_TNT_CD AND SirTN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN D07_JYU_BD AS JB ON JB.JDATA_NO = B.JDATA_NO AND JB.JMEI_SEQ = B.JMEI_SEQ AND JB.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN D21_HTU_HD AS HH ON  HH.HDATA_NO = H.HDATA_NO AND HH.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' This repeats the MIKESI_KIN test from the start of the method, so the work table is
            ' joined exactly when it was built, and only for rows of this terminal's ID.
            If strColSelect.IndexOf("MIKESI_KIN") >= 0 Then
                strSQL.AppendLine("LEFT JOIN WLS03_SIR_MIKESI AS KESI ON  KESI.DATA_NO = B.DATA_NO AND KESI.MEI_SEQ = B.MEI_SEQ AND " & _
                                  " KESI.TANID = '" & gstrTanmatu & "' AND KESI.KAISYA_CD = '" & gstrKaiCd & "' ")
            End If

            'WHERE部
            strSQL.AppendLine("WHERE " & MakeJokenSQL(False))
            strSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            'ORDER BY部
            strSQL.AppendLine("ORDER BY ")
            ' Each non-empty sort column is written with its sort type and a trailing comma; with
            ' only the first set to H.SIRSK_CD ASC the clause becomes H.SIRSK_CD ASC, B.DATA_NO
            ' ASC , B.LINE_NO ASC.
            For i As Integer = 0 To 2
                If FK12.gintFK12_SortCol(i) <> "" Then
                    strSQL.AppendLine(FK12.gintFK12_SortCol(i) & " " & FK12.gstrFK12_SortType(i) & ", ")
                End If
            Next
            ' B.DATA_NO is always the next key after the chosen ones, so rows with equal chosen
            ' keys are kept together per slip and the trailing commas above are closed.
            strSQL.AppendLine(" B.DATA_NO ASC ")
            ' B.LINE_NO is appended only when none of the three trimmed sort columns already is
            ' B.LINE_NO, so it never appears twice in ORDER BY.
            If Trim(FK12.gintFK12_SortCol(0)) <> "B.LINE_NO" And Trim(FK12.gintFK12_SortCol(1)) <> "B.LINE_NO" And Trim(FK12.gintFK12_SortCol(2)) <> "B.LINE_NO" Then
                strSQL.AppendLine(" , B.LINE_NO ASC")
            End If

            ' A negative result from ExecuteAdapter becomes a fixed read-failure message and -255;
            ' otherwise the results are placed in PO_ds.
            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "仕入データの読み込みに失敗しました"
                Return intRtn
            End If

            intRtn = 0

        Catch ex As Exception
            ' As in SetDefaultJoken, the message combines the exception text with this method's
            ' declaring type and name.
            Dim m As System.Diagnostics.StackFrame
            m = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & m.GetMethod().ReflectedType.ToString & vbCrLf & m.GetMethod().Name
        End Try

        Return intRtn

    End Function

End Module
