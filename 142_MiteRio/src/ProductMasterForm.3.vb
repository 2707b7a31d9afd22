' Sets up the product master grid `spdMaster` and returns 0 on success or -255 on any failure. It
' first sets sheet behaviour and registers named cell styles through `SpdComm`. It then lays out
' 116 columns, whose labels, widths and visibility partly depend on `FK01` settings. Next it
' stores the indices of key columns in form fields. Last, it sorts the remaining columns into a
' visible list and a hidden list. Any text left in `strMSG` is shown in a warning box on the way
' out, whether the method stops early, throws, or succeeds.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

Partial Public Class ProductMasterForm
    Inherits FRM_COM01_001

#Region "定数定義"

#End Region

#Region "列番号定義"

#End Region

#Region "スプレッドシート定義"
    ''' <summary>
    ''' Call this before rows are loaded: it sets `RowCount` to 0, rebuilds both column lists, and
    ''' resets the key-column fields. Callers should test the result for 0, since a failure is also
    ''' reported to the user by a message box.
    ''' </summary>
    Private Function SetSpdDefine() As Integer

        ' Failure is the default result. Every `Exit Function` below and every exception leaves
        ' -255 in place, and only the final step of the `Try` block sets 0.
        SetSpdDefine = -255

        ' Shared by the style helpers and the `Catch` block. The `Finally` block shows it only
        ' when it is not empty, so it must start empty to avoid a box after a clean run.
        Dim strMSG = ""

        Try
            ' タブの挙動
            spdMaster.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

            ' フォーカスインジケータ変更
            SpdComm.SetFocusIndicator(spdMaster)

            ' インプットマップ外します
            SpdComm.ChangeInputmap(spdMaster)

            ' 範囲選択不可
            spdMaster.SelectionBlockOptions = SelectionBlockOptions.None

            ' 行列のラベル付け（とりあえずタテヨコ）
            spdMaster.ActiveSheet.ReferenceStyle = ReferenceStyle.R1C1

            ' 選択単位の調整
            Dim varSelModel As Model.ISheetSelectionModel
            ' The selection model is changed in place through the sheet's `Models`, so the
            ' settings below apply to the live sheet.
            varSelModel = spdMaster.ActiveSheet.Models.Selection
            ' Together with `SelectionUnit.Cell`, the user can select only one cell at a time,
            ' which matches `SelectionBlockOptions.None` set above.
            varSelModel.SelectionPolicy = Model.SelectionPolicy.Single
            varSelModel.SelectionUnit = Model.SelectionUnit.Cell

            ' 編集モードにする
            spdMaster.ActiveSheet.OperationMode = OperationMode.Normal

            ' テキストスタイル
            If SpdComm.AddNamedStyle_CheckBox(spdMaster, C_STYLENAME_DELCHK, strMSG, False,
                                              CellHorizontalAlignment.Center, CellVerticalAlignment.Center) _
                                                    <> 0 Then Exit Function
            ' Each style helper returns nonzero on failure. Leaving at that point keeps -255 and
            ' skips the column layout, but `Exit Function` inside `Try` still runs `Finally`, so
            ' whatever `strMSG` holds is shown.
            If SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT, strMSG, 255,
                                          True, CellHorizontalAlignment.Left,
                                        CellVerticalAlignment.Center) _
                                                <> 0 Then Exit Function
            ' Same settings as the text style above except for right alignment, so the two styles
            ' differ only in horizontal placement.
            If SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT_RIGHT, strMSG, 255,
                                          True, CellHorizontalAlignment.Right,
                                        CellVerticalAlignment.Center) _
                                                <> 0 Then Exit Function
            ' Date style uses the short date format, centred both ways.
            If SpdComm.AddNamedStyle_DateTime(spdMaster, C_STYLENAME_YMD, strMSG, CellType.DateTimeFormat.ShortDate,
                                            True, CellHorizontalAlignment.Center,
                                            CellVerticalAlignment.Center) _
                                                <> 0 Then Exit Function
            ' The integer style and the `IRISUR` style below take the same arguments except the
            ' upper bound: 999999999 here and 999999 there.
            If SpdComm.AddNamedStyle_Currency(spdMaster, C_STYLENAME_INTEGER, 0, 0, 999999999, _
                            True, strMSG, True, True, True,
                            CellHorizontalAlignment.Right,
                            CellVerticalAlignment.Center, CellType.LeadingZero.Yes) _
                                                <> 0 Then Exit Function
            If SpdComm.AddNamedStyle_Currency(spdMaster, C_STYLENAME_IRISUR, 0, 0, 999999, _
                            True, strMSG, True, True, True,
                            CellHorizontalAlignment.Right,
                            CellVerticalAlignment.Center, CellType.LeadingZero.Yes) _
                                                <> 0 Then Exit Function
            ' For the `SUR`, `JUR` and `TANKA` styles, the first numeric argument comes from
            ' `FK01` settings instead of the fixed 0 used by the two styles above. How these cells
            ' display therefore depends on configuration read before this method runs.
            If SpdComm.AddNamedStyle_Currency(spdMaster, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, 0, 9999999, _
                            True, strMSG, True, True, True,
                            CellHorizontalAlignment.Right,
                            CellVerticalAlignment.Center, CellType.LeadingZero.Yes) _
                                                <> 0 Then Exit Function
            If SpdComm.AddNamedStyle_Currency(spdMaster, C_STYLENAME_JUR, FK01.gKetaJUR_SYOSU_DISP, 0, 9999999, _
                            True, strMSG, True, True, True,
                            CellHorizontalAlignment.Right,
                            CellVerticalAlignment.Center, CellType.LeadingZero.Yes) _
                                                <> 0 Then Exit Function
            If SpdComm.AddNamedStyle_Currency(spdMaster, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, 0, 999999999, _
               True, strMSG, True, True, True,
               CellHorizontalAlignment.Right,
               CellVerticalAlignment.Center, CellType.LeadingZero.Yes) _
                                   <> 0 Then Exit Function

            With spdMaster.ActiveSheet
                ' 116 columns gives indices 0 to 115; column 115 is the last one configured below.
                ' Setting `RowCount` to 0 leaves the grid empty, so any earlier rows are dropped
                ' when this is called again.
                .ColumnCount = 116
                .RowCount = 0

                ' Columns 0 and 1 are hidden and get no label. Column 0 is later stored as
                ' `m_chgCol`. Column 2 is neither labelled nor hidden here and becomes `m_delCol`.
                .Columns(0).Visible = False
                .Columns(1).Visible = False

                With .Columns(3)
                    .Label = "ｺｰﾄﾞ"
                    .Width = 110
                End With

                With .Columns(4)
                    .Label = "品名"
                    .Width = 300
                End With
                With .Columns(5)
                    .Label = FK01.gstrKIKAKU_TITLE '"規格"
                    .Width = 300
                End With
                With .Columns(6)
                    .Label = "カナ"
                    .Width = 300
                End With
                With .Columns(7)
                    .Label = "略名"
                    .Width = 150
                End With

                With .Columns(8)
                    .Label = "単位"
                    .Width = 60
                End With

                .Columns(9).Visible = False     '他コード

                With .Columns(10)
                    .Label = "事業所"
                    .Width = 100
                End With

                .Columns(11).Visible = False 'ダミー

                With .Columns(12)
                    .Label = "在庫管理"
                    .Width = 95
                End With
                ' The header cell of column 13 spans two columns, so columns 13 and 14 appear
                ' under one heading on screen. Column 14's own label is still read when the lists
                ' are built at the end.
                .ColumnHeader.Cells(0, 13).ColumnSpan = 2

                With .Columns(13)
                    .Label = "倉庫"
                    .Width = 55
                End With
                With .Columns(14)
                    .Label = "倉庫略名"
                    .Width = 100
                End With
                .Columns(15).Visible = False    '倉庫カナ

                With .Columns(16)
                    .Label = "ﾛｯﾄ区分"
                    .Width = 80
                End With

                ' Six two-column pairs, 27–28 through 37–38, each share one spanning header. Both
                ' the code column and the name column take their labels from the matching `FK01`
                ' setting, so the header text changes with configuration.
                .ColumnHeader.Cells(0, 27).ColumnSpan = 2
                With .Columns(27)
                    .Label = FK01.gstrHIN_BNR1
                    .Width = 60
                End With
                With .Columns(28)
                    ' The second column of each pair adds a fixed suffix to the same setting text.
                    ' For example, if the setting held "X", column 27 would read "X" and column 28
                    ' "X名称".
                    .Label = FK01.gstrHIN_BNR1 + "名称"
                    .Width = 150
                End With
                .ColumnHeader.Cells(0, 29).ColumnSpan = 2
                With .Columns(29)
                    .Label = FK01.gstrHIN_BNR2
                    .Width = 60
                End With
                With .Columns(30)
                    .Label = FK01.gstrHIN_BNR2 + "名称"
                    .Width = 150
                End With
                .ColumnHeader.Cells(0, 31).ColumnSpan = 2
                With .Columns(31)
                    .Label = FK01.gstrHIN_BNR3
                    .Width = 60
                End With
                With .Columns(32)
                    .Label = FK01.gstrHIN_BNR3 + "名称"
                    .Width = 150
                End With
                .ColumnHeader.Cells(0, 33).ColumnSpan = 2
                With .Columns(33)
                    .Label = FK01.gstrHIN_BNR4
                    .Width = 60
                End With
                With .Columns(34)
                    .Label = FK01.gstrHIN_BNR4 + "名称"
                    .Width = 150
                End With
                .ColumnHeader.Cells(0, 35).ColumnSpan = 2
                With .Columns(35)
                    .Label = FK01.gstrHIN_BNR5
                    .Width = 60
                End With
                With .Columns(36)
                    .Label = FK01.gstrHIN_BNR5 + "名称"
                    .Width = 150
                End With
                .ColumnHeader.Cells(0, 37).ColumnSpan = 2
                With .Columns(37)
                    .Label = FK01.gstrHIN_BNR6
                    .Width = 60
                End With
                With .Columns(38)
                    .Label = FK01.gstrHIN_BNR6 + "名称"
                    ' This pair's name column is 100 wide, not the 150 used by the other five
                    ' pairs.
                    .Width = 100
                End With

                With .Columns(39)
                    .Label = "諸経費区分"
                    .Width = 50
                End With
                With .Columns(40)
                    .Label = "借方科目"
                    .Width = 60
                End With
                With .Columns(41)
                    .Label = "借方科目"
                    .Width = 160
                End With
                With .Columns(42)
                    .Label = "借方科目"
                    .Width = 60
                End With
                With .Columns(43)
                    .Label = "借方補助使用"
                    .Width = 60
                End With

                With .Columns(44)
                    .Label = "借方補助"
                    .Width = 60
                End With
                With .Columns(45)
                    .Label = "借方補助"
                    .Width = 160
                End With
                With .Columns(46)
                    .Label = "借方補助"
                    .Width = 60
                End With

                ' 後で消してる
                If FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                    ' Column 39 is shown only when the `MIHARAI` option is `Ari`, and hidden for
                    ' every other value.
                    .Columns(39).Visible = True
                Else
                    .Columns(39).Visible = False
                End If

                ' 後で消してる
                If FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari AndAlso
                    (FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Yayoi OrElse
                    FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Bugyo_i OrElse
                    FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Daijin) Then

                    ' This branch is reached only when the option is `Ari` and the accounting
                    ' software is one of the three listed. Columns 40/41/42 and 44/45/46 form two
                    ' triples, and each case hides two members of each triple. `Bugyo_i` keeps 40
                    ' and 44, `Yayoi` keeps 41 and 45, and `Daijin` keeps 42 and 46. Column 43 is
                    ' left visible in every case.
                    Select Case FK01.gunyKAIKEI_SOFT
                        Case FKDef.genmKaikeiSoft.Bugyo_i
                            .Columns(41).Visible = False
                            .Columns(45).Visible = False
                            .Columns(42).Visible = False
                            .Columns(46).Visible = False

                        Case FKDef.genmKaikeiSoft.Yayoi
                            .Columns(40).Visible = False
                            .Columns(44).Visible = False
                            .Columns(42).Visible = False
                            .Columns(46).Visible = False

                        Case FKDef.genmKaikeiSoft.Daijin
                            .Columns(40).Visible = False
                            .Columns(44).Visible = False
                            .Columns(41).Visible = False
                            .Columns(45).Visible = False

                    End Select
                Else
                    ' The range overload hides all of columns 40 through 46, including column 43,
                    ' which the branch above never hides.
                    .Columns(40, 46).Visible = False
                End If

                ' Column 47 is hidden with no label. Its empty label still goes into the hidden
                ' list built below.
                .Columns(47).Visible = False

                ' The label below breaks across two lines with `vbCrLf`, and bottom alignment puts
                ' both lines at the foot of the header cell. The same pattern is used for columns
                ' 50, 65 and 67.
                .ColumnHeader.Cells(0, 48).VerticalAlignment = CellVerticalAlignment.Bottom
                With .Columns(48)
                    .Label = "課税区分" & vbCrLf & "(売上)"
                    .Width = 70
                End With

                .Columns(49).Visible = False

                .ColumnHeader.Cells(0, 50).VerticalAlignment = CellVerticalAlignment.Bottom
                With .Columns(50)
                    .Label = "課税区分" & vbCrLf & "(仕入)"
                    .Width = 70
                End With

                ' One header cell spans columns 51 to 55, so the single label on 51 covers all
                ' five narrow columns. Columns 52 to 55 get only a width and are left out of both
                ' lists by the index test below.
                .ColumnHeader.Cells(0, 51).ColumnSpan = 5
                With .Columns(51)
                    .Label = "商品区分1～5"
                    .Width = 25
                End With
                .Columns(52).Width = 25
                .Columns(53).Width = 25
                .Columns(54).Width = 25
                .Columns(55).Width = 25
                ' Columns 56 and 58 are hidden without labels.
                .Columns(56).Visible = False     '商品区分コード
                With .Columns(57)
                    .Label = "金額端数区分"
                    .Width = 95
                End With
                .Columns(58).Visible = False    '金額端数区分コード
                With .Columns(59)
                    .Label = "掛率使用"
                    .Width = 95
                End With

                ' Columns 17 to 26 are configured here, after column 59. Because every column is
                ' addressed by index, this order has no effect on the layout.
                .Columns(17).Visible = False     '棚評価区分（コード）
                With .Columns(18)
                    .Label = "棚卸評価法"
                    .Width = 130
                End With
                .Columns(19).Visible = False     '原価計算法（コード）
                With .Columns(20)
                    .Label = "売上原価計算法"
                    .Width = 130
                End With
                .Columns(21).Visible = False
                With .Columns(22)
                    .Label = "単価区分"
                    .Width = 130
                End With
                ' Column 22 depends on the same `gunyUSE_IRISU_CASE` setting that later hides
                ' columns 72 and 73. When the value is `Nasi` all three disappear; any other value
                ' keeps them visible.
                If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Nasi Then
                    .Columns(22).Visible = False
                End If

                .Columns(23).Visible = False     '原単価区分コード
                With .Columns(24)
                    .Label = "原単価区分"
                    .Width = 130
                End With
                .Columns(25).Visible = False     '在庫単価区分コード
                With .Columns(26)
                    .Label = "在庫単価区分"
                    .Width = 130
                End With

                .ColumnHeader.Cells(0, 60).ColumnSpan = 2
                With .Columns(60)
                    .Label = "得意先"
                    .Width = 125
                End With
                With .Columns(61)
                    .Label = "得意先略名"
                    .Width = 160
                End With
                .ColumnHeader.Cells(0, 62).ColumnSpan = 2
                With .Columns(62)
                    .Label = "仕入先"
                    .Width = 125
                End With
                With .Columns(63)
                    .Label = "仕入先略名"
                    .Width = 160
                End With
                With .Columns(64)
                    .Label = "単位重量"
                    .Width = 90
                End With
                .ColumnHeader.Cells(0, 65).VerticalAlignment = CellVerticalAlignment.Bottom
                With .Columns(65)
                    .Label = "重量" & vbCrLf & "単位"
                    .Width = 60
                End With
                With .Columns(66)
                    .Label = "標準入数"
                    .Width = 90
                End With
                .ColumnHeader.Cells(0, 67).VerticalAlignment = CellVerticalAlignment.Bottom
                With .Columns(67)
                    .Label = "ｹｰｽ" & vbCrLf & "単位"
                    .Width = 60
                End With
                With .Columns(68)
                    ' The labels for the price columns 68 to 105 all use two lines. The `vbCrLf`
                    ' is removed again when the labels are copied into the lists below.
                    .Label = "標準原価単価" & vbCrLf & "(税抜)　数量"
                    .Width = 120
                End With
                With .Columns(69)
                    .Label = "標準原価単価" & vbCrLf & "(税抜)　重量"
                    .Width = 120
                End With
                With .Columns(70)
                    .Label = "標準売上単価" & vbCrLf & "(税抜)"
                    .Width = 120
                End With
                With .Columns(71)
                    .Label = "標準売上単価" & vbCrLf & "(税込)"
                    .Width = 120
                End With
                With .Columns(72)
                    .Label = "標準売上ｹｰｽ単価" & vbCrLf & "(税抜)"
                    .Width = 120
                End With
                With .Columns(73)
                    .Label = "標準売上ｹｰｽ単価" & vbCrLf & "(税込)"
                    .Width = 120
                End With
                If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Nasi Then
                    .Columns(72).Visible = False    ' 入数使用しない場合はケース単価全て不要に
                    .Columns(73).Visible = False    ' 入数使用しない場合はケース単価全て不要に
                End If
                With .Columns(74)
                    .Label = "標準売上重量単価" & vbCrLf & "(税抜)"
                    .Width = 120
                End With
                With .Columns(75)
                    .Label = "標準売上重量単価" & vbCrLf & "(税込)"
                    .Width = 120
                End With
                ' Columns 76 to 99 come in pairs, with the even index holding the tax-excluded
                ' variant and the odd index the tax-included one. Columns 76 to 83 hold price
                ' tiers 1 to 4, 84 to 91 the case-price tiers, and 92 to 99 the weight-price
                ' tiers.
                With .Columns(76)
                    .Label = "売上単価１" & vbCrLf & "(税抜)"
                    .Width = 120
                End With
                With .Columns(77)
                    .Label = "売上単価１" & vbCrLf & "(税込)"
                    .Width = 120
                End With
                With .Columns(78)
                    .Label = "売上単価２" & vbCrLf & "(税抜)"
                    .Width = 120
                End With
                With .Columns(79)
                    .Label = "売上単価２" & vbCrLf & "(税込)"
                    .Width = 120
                End With
                With .Columns(80)
                    .Label = "売上単価３" & vbCrLf & "(税抜)"
                    .Width = 120
                End With
                With .Columns(81)
                    .Label = "売上単価３" & vbCrLf & "(税込)"
                    .Width = 120
                End With
                With .Columns(82)
                    .Label = "売上単価４" & vbCrLf & "(税抜)"
                    .Width = 120
                End With
                With .Columns(83)
                    .Label = "売上単価４" & vbCrLf & "(税込)"
                    .Width = 120
                End With
                With .Columns(84)
                    .Label = "売上ｹｰｽ単価１" & vbCrLf & "(税抜)"
                    .Width = 120
                End With
                With .Columns(85)
                    .Label = "売上ｹｰｽ単価１" & vbCrLf & "(税込)"
                    .Width = 120
                End With
                With .Columns(86)
                    .Label = "売上ｹｰｽ単価２" & vbCrLf & "(税抜)"
                    .Width = 120
                End With
                With .Columns(87)
                    .Label = "売上ｹｰｽ単価２" & vbCrLf & "(税込)"
                    .Width = 120
                End With
                With .Columns(88)
                    .Label = "売上ｹｰｽ単価３" & vbCrLf & "(税抜)"
                    .Width = 120
                End With
                With .Columns(89)
                    .Label = "売上ｹｰｽ単価３" & vbCrLf & "(税込)"
                    .Width = 120
                End With
                With .Columns(90)
                    .Label = "売上ｹｰｽ単価４" & vbCrLf & "(税抜)"
                    .Width = 120
                End With
                With .Columns(91)
                    .Label = "売上ｹｰｽ単価４" & vbCrLf & "(税込)"
                    .Width = 120
                End With
                With .Columns(92)
                    .Label = "売上重量単価１" & vbCrLf & "(税抜)"
                    .Width = 120
                End With
                With .Columns(93)
                    .Label = "売上重量単価１" & vbCrLf & "(税込)"
                    .Width = 120
                End With
                With .Columns(94)
                    .Label = "売上重量単価２" & vbCrLf & "(税抜)"
                    .Width = 120
                End With
                With .Columns(95)
                    .Label = "売上重量単価２" & vbCrLf & "(税込)"
                    .Width = 120
                End With
                With .Columns(96)
                    .Label = "売上重量単価３" & vbCrLf & "(税抜)"
                    .Width = 120
                End With
                With .Columns(97)
                    .Label = "売上重量単価３" & vbCrLf & "(税込)"
                    .Width = 120
                End With
                With .Columns(98)
                    .Label = "売上重量単価４" & vbCrLf & "(税抜)"
                    .Width = 120
                End With
                With .Columns(99)
                    .Label = "売上重量単価４" & vbCrLf & "(税込)"
                    .Width = 120
                End With
                With .Columns(100)
                    .Label = "標準仕入単価" & vbCrLf & "(税抜)"
                    .Width = 120
                End With
                With .Columns(101)
                    .Label = "標準仕入単価" & vbCrLf & "(税込)"
                    .Width = 120
                End With
                With .Columns(102)
                    .Label = "標準仕入重量単価" & vbCrLf & "(税抜)"
                    .Width = 120
                End With
                With .Columns(103)
                    .Label = "標準仕入重量単価" & vbCrLf & "(税込)"
                    .Width = 120
                End With
                ' Columns 104 and 105 have only a tax-excluded variant and no tax-included
                ' partner.
                With .Columns(104)
                    .Label = "在庫単価" & vbCrLf & "(税抜)"
                    .Width = 120
                End With
                With .Columns(105)
                    .Label = "在庫重量単価" & vbCrLf & "(税抜)"
                    .Width = 120
                End With

                With .Columns(106)
                    .Label = "備考"
                    .Width = 300
                End With
                With .Columns(107)
                    .Label = "備考2"
                    .Width = 300
                End With
                With .Columns(108)
                    .Label = "備考3"
                    .Width = 300
                End With

                ' Column 109 is hidden with no label. Columns 110 and 111 that follow are visible.
                .Columns(109).Visible = False     '備考区分コード
                With .Columns(110)
                    .Label = "使用区分"
                    .Width = 100
                End With
                With .Columns(111)
                    .Label = "完成品/ｾｯﾄ品"
                    .Width = 100
                End With

                With .Columns(112)
                    .Label = "登録日時"
                    .Width = 140
                End With
                With .Columns(113)
                    .Label = "更新日時"
                    .Width = 140
                End With
                With .Columns(114)
                    .Label = "入力担当者"
                    .Width = 95
                End With
                With .Columns(115)
                    .Label = "更新回数"
                    .Width = 70
                End With
            End With

            ' These fields give the column roles to other members of the class and must match the
            ' layout above. For example, `m_cdCol` 3 is the 110-wide code column and `m_trkCol`
            ' 112 is the first timestamp column. `m_chgCol` 0 and `m_delCol` 2 point at the
            ' unlabelled columns at the left.
            Me.m_chgCol = 0
            Me.m_delCol = 2
            Me.m_cdCol = 3
            Me.m_nmCol = 4
            Me.m_rmCol = 7
            Me.m_trkCol = 112

            Dim intCol As Integer
            Dim itmThis As typItiranItem
            ' Both lists are created fresh on every call, so running the setup again replaces them
            ' rather than adding to them.
            m_itiranColList = New List(Of typItiranItem)
            m_itiranColHyojiOff = New List(Of typItiranItem)
            With spdMaster.ActiveSheet
                For intCol = 0 To .ColumnCount - 1
                    ' Columns 2, 3 and 4 and columns 52 to 55 are skipped. For example, column 3
                    ' (the code column) and column 53 are left out, while column 51 and the hidden
                    ' column 56 are kept. The other 109 of the 116 columns each go into exactly
                    ' one of the two lists.
                    If (intCol < 2 OrElse intCol > 4) _
                        AndAlso (intCol < 52 OrElse intCol > 55) Then
                        itmThis = New typItiranItem
                        ' Line breaks are removed from the label. For example, column 48's
                        ' two-line label becomes the single string "課税区分(売上)".
                        itmThis.Initialize(intCol, .Columns(intCol).Label.Replace(vbCrLf, ""))

                        ' Visibility is read at this moment, after all the settings-driven hiding
                        ' above. Columns whose visibility depends on `FK01`, such as 22, 39, 40 to
                        ' 46, 72 and 73, therefore move between the two lists with configuration.
                        If .Columns(intCol).Visible = False Then
                            m_itiranColHyojiOff.Add(itmThis)
                        Else
                            m_itiranColList.Add(itmThis)
                        End If
                    End If
                Next
            End With

            ' スプレッドシート定義は成功
            SetSpdDefine = 0
        Catch ex As Exception
            ' Frame 0 of a new `StackTrace` is this method, so the message adds the declaring type
            ' and method name after the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString _
                & vbCrLf & sf.GetMethod.Name
        Finally
            ' This block runs after every path: normal completion, early exit on a failed style,
            ' and an exception. The warning box appears whenever `strMSG` holds text, and the
            ' function result is not changed here.
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function
#End Region


End Class
