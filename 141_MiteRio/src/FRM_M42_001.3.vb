' Defines the column layout of the supplier master grid spdMaster and decides, row range by row
' range, which of its cells may be edited. SetSpdDefine sets grid behaviour, registers named cell
' styles and fixes 109 columns with labels, widths and visibility driven by FK01 settings and the
' m_canUse* flags, then stores key column indices in m_chgCol through m_trkCol. SetSpdCellLock
' takes a row range, reads column 105 of its first row and the m_kengen* rights, and opens or
' closes the delete, code and data columns. It then hands the range to SetSpdCellLock_ByLine and
' two further per-line routines that adjust single cells from hidden flag columns. Both lock
' methods return 0 on success and -255 otherwise, with the text in PO_ErrMsg; every fixed column
' index used in them must match the layout set by SetSpdDefine.
Option Explicit On

Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

Partial Public Class FRM_M42_001
    Inherits FRM_COM01_001

    '仕入先マスタ

#Region "定数定義"
    '#########################################################################################
    '   定数定義
    '#########################################################################################
    '-----------------------------------------------------------------------------------------
    '   機能　　: スプレッドの名前付きスタイル名
    '-----------------------------------------------------------------------------------------
#End Region

#Region "スプレッドカラム定数定義"
    '#########################################################################################
    '   スプレッドカラム定数定義
    '#########################################################################################
    '-----------------------------------------------------------------------------------------
    '   機能　　: スプレッドカラム 行更新フラグ
    '-----------------------------------------------------------------------------------------

#End Region

#Region "スプレッドの設定"
    '#########################################################################################
    '   スプレッドの設定
    '#########################################################################################
    '-----------------------------------------------------------------------------------------
    '   機能　　: スプレッド定義
    '   戻り値　: 0=正常　負数=エラー
    '-----------------------------------------------------------------------------------------
    Private Function SetSpdDefine() As Integer
        ' Collects error text. The Finally block shows it in a message box whenever it is
        ' non-empty as the method leaves, so the caller itself gets only the return code, never
        ' the text.
        Dim L_ErrMsg As String = ""      'エラーメッセージ

        ' Starts at -255 so that every early Exit Function after a failed style call, and every
        ' caught exception, reports failure; only the last statement of the Try sets 0.
        SetSpdDefine = -255
        Try

            '<<<UPD 2019/07/09>>>
            '   STR
            '複数タブ設定
            With Me.spdMaster
                ' Always shows the sheet tab strip, even while the grid holds a single sheet.
                .TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            End With
            '   END
            '<<<UPD 2019/07/09>>>

            'フォーカスインジケータ設定
            Call SpdComm.SetFocusIndicator(Me.spdMaster)

            'IME制御
            Call SpdComm.ChangeInputmap(Me.spdMaster)

            '選択モード
            Me.spdMaster.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None

            'セル番地の設定
            Me.spdMaster.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            ' Together with SelectionBlockOptions.None above, a Single policy with Cell as the
            ' unit limits selection to one cell at a time, so the user can never select a block of
            ' cells.
            With Me.spdMaster.ActiveSheet.Models.Selection
                '選択ブロック設定
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                ' Each style call below returns 0 on success; any other value ends the method at
                ' once with -255, and the columns are then never laid out.
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            End With

            'シートの保護はしない
            Me.spdMaster.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            '名前付きスタイルの作成----------------------------------------------------------------------
            '種別：ﾁｪｯｸ
            If SpdComm.AddNamedStyle_CheckBox(Me.spdMaster, C_STYLENAME_DELCHK, L_ErrMsg, False, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Function
            '種別：文字（左寄せ）
            If SpdComm.AddNamedStyle_Text(Me.spdMaster, C_STYLENAME_TEXT, L_ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Function
            '種別：文字（右寄せ）
            If SpdComm.AddNamedStyle_Text(Me.spdMaster, C_STYLENAME_TEXT_RIGHT, L_ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Function
            '種別：日付（年月日）
            If SpdComm.AddNamedStyle_DateTime(Me.spdMaster, C_STYLENAME_YMD, L_ErrMsg, FarPoint.Win.Spread.CellType.DateTimeFormat.LongDate, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Function
            '金額算設定###UPD 2018.02.28 金額計算精度(多通貨対応）
            If SpdComm.AddNamedStyle_Currency(Me.spdMaster, C_STYLENAME_INTEGER, 0, 0, 999999999.0, True, L_ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Function

            '--------------------------------------------------------------------------------------------------------------------
            'スプレッドシートのセル設定（列には上記で作成した名前を設定）
            With Me.spdMaster.ActiveSheet

                '列数
                .ColumnCount = 109
                ' RowCount 0 clears any rows left from an earlier call. ColumnCount 109 gives
                ' indices 0 to 108, the highest index labelled below and used by SetSpdCellLock,
                ' so adding a column means raising this count and rechecking every fixed index in
                ' both methods.
                .RowCount = 0

                '1行目  =============================================================================================
                '項目見出し設定
                '0.行更新フラグ------------------------------------------------------------------------------------------------
                .Columns(0).Visible = False

                '2.コード-----------------------------------------------------------------------------------------------------
                With .Columns(2)
                    ' Column 1, later stored as m_delCol, gets no label or width in this method
                    ' and keeps the grid's default header and width.
                    .Label = "ｺｰﾄﾞ"
                    .Width = 110
                End With

                '3.名称１-----------------------------------------------------------------------------------------------------
                With .Columns(3)
                    .Label = "名称１"
                    .Width = 290
                End With

                '4.名称２-----------------------------------------------------------------------------------------------------
                With .Columns(4)
                    .Label = "名称２"
                    .Width = 290
                End With

                '5.敬称-----------------------------------------------------------------------------------------------------
                With .Columns(5)
                    .Label = "敬称"
                    .Width = 60
                End With

                '6.略名-----------------------------------------------------------------------------------------------------
                With .Columns(6)
                    .Label = "略名"
                    .Width = 150
                End With

                '7.カナ-----------------------------------------------------------------------------------------------------
                With .Columns(7)
                    .Label = "カナ"
                    .Width = 180
                End With

                '8.国内/海外(M12T)-------------------------------------------------------------------------------------------
                .Columns(8).Visible = False

                '9.国内/海外-------------------------------------------------------------------------------------------------
                With .Columns(9)
                    .Label = "国内/海外"
                    .Width = 80
                End With

                '10.通貨-----------------------------------------------------------------------------------------------------
                With .Columns(10)
                    .Label = "通貨"
                    ' Column 10 is the cell that SetSpdCellLock_ByLine opens or locks per row from
                    ' hidden column 8 of the same row.
                    .Width = 70
                End With

                '11.国名表示順(M12T)-----------------------------------------------------------------------------------------
                .Columns(11).Visible = False

                '【国内/海外 なしの場合】
                If FK01.gunyGAIKOKU_RIYO = 0 Then
                    '国内/海外
                    .Columns(9).Visible = False
                    '通貨
                    .Columns(10).Visible = False
                    '住所３
                    .Columns(15).Visible = False
                    '住所４
                    .Columns(16).Visible = False
                End If


                '12.郵便番号--------------------------------------------------------------------------------------------------
                With .Columns(12)
                    .Label = "郵便番号"
                    .Width = 70
                End With

                '13.住所１----------------------------------------------------------------------------------------------------
                With .Columns(13)
                    .Label = "住所１"
                    .Width = 290
                End With

                '14.住所２----------------------------------------------------------------------------------------------------
                With .Columns(14)
                    .Label = "住所２"
                    .Width = 290
                End With

                '15.住所3----------------------------------------------------------------------------------------------------
                With .Columns(15)
                    ' Hiding 9, 10, 15 and 16 above survives the With blocks that follow, because
                    ' they only set Label and Width and nothing in this method turns visibility
                    ' back on; with gunyGAIKOKU_RIYO at 0 these four columns stay hidden.
                    .Label = "住所３"
                    .Width = 290
                End With

                '16.住所4----------------------------------------------------------------------------------------------------
                With .Columns(16)
                    .Label = "住所４"
                    .Width = 290
                End With

                '17.電話番号--------------------------------------------------------------------------------------------------
                With .Columns(17)
                    .Label = "電話番号"
                    .Width = 170
                End With

                '18.FAX-------------------------------------------------------------------------------------------------------
                With .Columns(18)
                    .Label = "FAX"
                    .Width = 170
                End With

                '19.メール----------------------------------------------------------------------------------------------------
                With .Columns(19)
                    .Label = "メール"
                    .Width = 200
                End With

                '20.URL-------------------------------------------------------------------------------------------------------
                With .Columns(20)
                    .Label = "URL"
                    .Width = 200
                End With

                '21.備考------------------------------------------------------------------------------------------------------
                With .Columns(21)
                    .Label = "備考"
                    .Width = 290
                End With

                '22.備考2------------------------------------------------------------------------------------------------------
                With .Columns(22)
                    .Label = "備考2"
                    .Width = 290
                End With

                '23.備考3-----------------------------------------------------------------------------------------------------
                With .Columns(23)
                    .Label = "備考3"
                    .Width = 290
                End With

                '24.～28.仕入先区分(M_42追加)-------------------------------------------------------------------------------------------
                .ColumnHeader.Cells(0, 24).ColumnSpan = 5
                ' The header cell of column 24 spans five columns, so one caption covers columns
                ' 24 to 28, each 25 wide, 125 in all; the label on column 24 is the text shown
                ' across the span.
                With .Columns(24)
                    .Label = "仕入先区分1～5"
                    .Width = 25
                End With
                .Columns(25).Width = 25
                .Columns(26).Width = 25
                .Columns(27).Width = 25
                .Columns(28).Width = 25
                'Columns(29)は非表示（孫コード）
                .Columns(29).Visible = False

                '30.事業所区分(M_42追加)------------------------------------------------------------------------------------------
                With .Columns(30)
                    .Label = "事業所"
                    .Width = 100
                End With
                '31.仕入先分類１(M_42追加)------------------------------------------------------------------------------------------
                .ColumnHeader.Cells(0, 31).ColumnSpan = 2
                ' Like the four pairs after it, this header spans two columns: the labelled one,
                ' 60 wide, and the next, 150 wide. SetSpdCellLock relocks the second column of
                ' each pair, 32, 34, 36, 38 and 40, after its broad unlock.
                With .Columns(31)
                    .Label = "仕入先分類１"
                    .Width = 60
                End With
                .Columns(32).Width = 150

                '33.仕入先分類２(M_42追加)------------------------------------------------------------------------------------------
                .ColumnHeader.Cells(0, 33).ColumnSpan = 2
                With .Columns(33)
                    .Label = "仕入先分類２"
                    .Width = 60
                End With
                .Columns(34).Width = 150

                '35.仕入先分類３(M_42追加)------------------------------------------------------------------------------------------
                .ColumnHeader.Cells(0, 35).ColumnSpan = 2
                With .Columns(35)
                    .Label = "仕入先分類３"
                    .Width = 60
                End With
                .Columns(36).Width = 150

                '37.仕入先分類４(M_42追加)------------------------------------------------------------------------------------------
                .ColumnHeader.Cells(0, 37).ColumnSpan = 2
                With .Columns(37)
                    .Label = "仕入先分類４"
                    .Width = 60
                End With
                .Columns(38).Width = 150

                '39.仕入先分類５(M_42追加)------------------------------------------------------------------------------------------
                .ColumnHeader.Cells(0, 39).ColumnSpan = 2
                With .Columns(39)
                    .Label = "仕入先分類５"
                    .Width = 60
                End With
                .Columns(40).Width = 150

                '41.営業担当(M42より追加)------------------------------------------------------------------------------------------
                .ColumnHeader.Cells(0, 41).ColumnSpan = 2
                ' Same two-column header for 41 and 42. Column 42 is relocked by SetSpdCellLock,
                ' and the hidden column 43 after it is set row by row in SetSpdCellLock_ByLine.
                With .Columns(41)
                    .Label = "営業担当"
                    .Width = 60
                End With
                .Columns(42).Width = 100

                '＜使い回し注意＞
                'Columns(43)は【営業担当】の末尾に付加している
                .Columns(43).Visible = False


                '44.仕入先種別(M_42より追加)---------------------------------------------------------------------------------------------------------------
                With .Columns(44)
                    .Label = "仕入先種別"
                    .Width = 95
                End With


                '45.地区(M42より追加)------------------------------------------------------------------------------------------
                .ColumnHeader.Cells(0, 45).ColumnSpan = 2
                ' Columns 45 and 46 share one header. Hidden column 47 after them is the value
                ' SetSpdCellLock_ByLine reads to decide, per row, whether column 49 or the group
                ' 8, 9, 43, 44, 50, 51, 78, 80 to 82 and 85 to 103 is editable.
                With .Columns(45)
                    .Label = "地区"
                    .Width = 60
                End With
                .Columns(46).Width = 100

                '＜使い回し注意＞
                'Columns(47)は【地区】の末尾に付加している
                .Columns(47).Visible = False

                '48.支払先として使用(M_42追加)------------------------------------------------------------------------------------------
                With .Columns(48)
                    .Label = "支払先として使用"
                    .Width = 100
                End With


                '49.支払先(M12Tより追加)------------------------------------------------------------------------------------------------
                With .Columns(49)
                    ' Column 49 is editable on a row only while that row's column 47 value
                    ' converts to 0; in every other case SetSpdCellLock_ByLine locks it.
                    .Label = "支払先"
                    .Width = 125
                End With

                '51.締切形式(M12Tより追加)-----------------------------------------------------------------------------------------------
                With .Columns(51)
                    ' Column 51 is set before 50 and 52 are hidden; each statement touches one
                    ' column only, so this order has no effect on the result.
                    .Label = "締切形式"
                    .Width = 300
                End With

                '使用しない 2013/04/23 追加
                .Columns(50).Visible = False

                '使用しない 2013/04/23 追加
                .Columns(52).Visible = False

                '53.支払日(M12Tより追加)-----------------------------------------------------------------------------------------------
                .Columns(53).Visible = False
                '54.オフセット開始月(M12Tより追加)-------------------------------------------------------------------------------------------
                .Columns(54).Visible = False
                '55.オフセット月数(M12Tより追加)---------------------------------------------------------------------------------------------
                .Columns(55).Visible = False

                '56.手形(M12Tより追加)------------------------------------------------------------------------------------------
                .Columns(56).Visible = False

                '57.現金(M12Tより追加)------------------------------------------------------------------------------------------
                .Columns(57).Visible = False

                '58.振込(M12Tより追加)------------------------------------------------------------------------------------------
                .Columns(58).Visible = False

                '59.その他(M12Tより追加)-----------------------------------------------------------------------------------------
                '使用しない 2013/04/23 追加
                .Columns(59).Visible = False

                '60.振込手数料負担区分(M_42追加)------------------------------------------------------------------------------------------
                .Columns(60).Visible = False

                '61.振込コード(M12Tより追加)-----------------------------------------------------------------------------------------
                .Columns(61).Visible = False
                '62.銀行コード(M12Tより追加)-----------------------------------------------------------------------------------------
                .Columns(62).Visible = False
                '63.支店コード(M12Tより追加)-----------------------------------------------------------------------------------------
                .Columns(63).Visible = False

                '64.税処理区分(M12Tより追加)-----------------------------------------------------------------------------------------
                With .Columns(64)
                    ' Columns 64, 66 and 68 are each followed by a hidden column, 65, 67 and 69.
                    ' Hiding only affects display; those cells still exist and still receive the
                    ' states set over column ranges in SetSpdCellLock.
                    .Label = "税処理区分"
                    .Width = 110
                End With
                '＜使い回し注意＞
                'Columns(65)は【税処理区分】の末尾に付加している
                .Columns(65).Visible = False

                '66.税端数区分(M12Tより追加)-----------------------------------------------------------------------------------------
                With .Columns(66)
                    .Label = "税端数区分"
                    .Width = 90
                End With

                '＜使い回し注意＞
                'Columns(67)は【税端数区分】の末尾に付加している
                .Columns(67).Visible = False

                '68.金額端数区分(M_42追加)-----------------------------------------------------------------------------------------
                With .Columns(68)
                    .Label = "金額端数区分"
                    .Width = 95
                End With

                '＜使い回し注意＞
                'Columns(69)は【金額端数区分】の末尾に付加している
                .Columns(69).Visible = False


                '70.単価種類(M12Tより追加)------------------------------------------------------------------------------------------
                With .Columns(70)
                    .Label = "単価種類"
                    .Width = 120
                End With

                '71.単価掛率
                With .Columns(71)
                    .Label = "単価掛率"
                    .Width = 70
                End With

                '72.先方担当者(M_42より追加)-----------------------------------------------------
                With .Columns(72)
                    .Label = "先方担当者"
                    .Width = 100
                End With


                '73.法人(M12Tより追加)------------------------------------------------------------------------------------------
                .Columns(73).Visible = False


                '74.手数料負担区分(M12Tより追加)------------------------------------------------------------------------------------------
                .ColumnHeader.Cells(0, 74).VerticalAlignment = CellVerticalAlignment.Bottom
                ' The caption for column 74 is split over two lines by vbCrLf, and the header cell
                ' is bottom-aligned so both lines sit at the foot of the header row.
                With .Columns(74)
                    .Label = "手数料" & vbCrLf & "負担区分"
                    .Width = 85
                End With

                '75.手形サイト(M12Tより追加)-----------------------------------------------------------------------------------------
                With .Columns(75)
                    .Label = "手形ｻｲﾄ"
                    .Width = 60
                End With

                '76.取引口座(M_42より追加)-----------------------------------------------------------------------------------------
                .ColumnHeader.Cells(0, 76).ColumnSpan = 2
                ' Columns 76 and 77 share one header, as do 78 and 79 below. SetSpdCellLock
                ' relocks 77 and 79 after its broad unlock, while 78 is set per row by
                ' SetSpdCellLock_ByLine.
                With .Columns(76)
                    .Label = "取引口座"
                    .Width = 80
                End With
                .Columns(77).Width = 220

                '78.相殺得意先(M_42より追加)----------------------------------------------------------------------------------------
                .ColumnHeader.Cells(0, 78).ColumnSpan = 2
                With .Columns(78)
                    .Label = "相殺得意先"
                    .Width = 110
                End With
                .Columns(79).Width = 140

                '80.弥生補助(仕入先)----------------------------------------------------------------------------------------------------
                With .Columns(80)
                    .Label = "弥生補助"
                    .Width = 200
                End With
                ' Visibility of 80, 81 and 82 follows m_canUseYayoi, m_canUseBugyo_i and
                ' m_canUseDaijin. Those flags must hold their values before this method runs,
                ' because nothing here applies them again later.
                .Columns(80).Visible = m_canUseYayoi


                '81.奉行取引先(仕入先)----------------------------------------------------------------------------------------------------
                With .Columns(81)
                    .Label = "奉行取引先"
                    .Width = 130
                End With
                .Columns(81).Visible = m_canUseBugyo_i

                '82.大蔵大臣補助(得意先)----------------------------------------------------------------------------------------------------
                With .Columns(82)
                    .Label = "大蔵大臣補助"
                    .Width = 100
                End With
                .Columns(82).Visible = m_canUseDaijin


                '83.代理、代行入力担当(M_42T)------------------------------------------------------------------------------------------
                '代理入力機能は 2013~ 仕様変更
                .Columns(83).Visible = False

                '84.使用区分----------------------------------------------------------------------------------------------------
                With .Columns(84)
                    .Label = "使用区分"
                    .Width = 100
                End With

                '2013 ﾌｧｲﾙﾊﾞﾝｸ問題対応
                If FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then

                    '＜使い回し注意＞
                    'Columns(85)は【使用区分】の末尾に付加している
                    .Columns(85).Visible = False

                    '86.FB作成区分(M_42追加)-----------------------------------------------------------------------------------------------
                    With .Columns(86)
                        ' Only in this branch do columns 86 to 103 get labels and widths; 85, 94,
                        ' 97, 99 and 102 are hidden in both branches.
                        .Label = "FB作成区分"
                        .Width = 100
                    End With

                    '87.FB取引銀行番号()-----------------------------------------------------------------------------------------------
                    With .Columns(87)
                        .Label = "FB取引銀行番号"
                        .Width = 80
                    End With

                    '88.FB銀行名()-----------------------------------------------------------------------------------------------
                    With .Columns(88)
                        .Label = "FB銀行名"
                        .Width = 220
                    End With

                    '89.FB銀行カナ()-----------------------------------------------------------------------------------------------
                    With .Columns(89)
                        .Label = "FB銀行カナ"
                        .Width = 120
                    End With

                    '90.FB支店番号()-----------------------------------------------------------------------------------------------
                    With .Columns(90)
                        .Label = "FB銀行支店番号"
                        .Width = 80
                    End With

                    '91.FB銀行支店名()-----------------------------------------------------------------------------------------------
                    With .Columns(91)
                        .Label = "FB銀行支店名"
                        .Width = 220
                    End With

                    '92.FB銀行支店カナ()-----------------------------------------------------------------------------------------------
                    With .Columns(92)
                        .Label = "FB銀行支店カナ"
                        .Width = 120
                    End With

                    '93.FB口座番号()-----------------------------------------------------------------------------------------------
                    With .Columns(93)
                        .Label = "FB口座番号"
                        .Width = 100
                    End With

                    '94.FB依頼人コード()-----------------------------------------------------------------------------------------------
                    .Columns(94).Visible = False

                    '95.FB口座種別()-----------------------------------------------------------------------------------------------
                    With .Columns(95)
                        .Label = "FB口座種別"
                        .Width = 100
                    End With

                    '96.FB口座名義カナ()-----------------------------------------------------------------------------------------------
                    With .Columns(96)
                        .Label = "FB口座名義カナ"
                        .Width = 120
                    End With

                    '97.非表示-----------------------------------------------------------------------------------------------
                    .Columns(97).Visible = False

                    '98.自社口座との関係()-----------------------------------------------------------------------------------------------
                    With .Columns(98)
                        .Label = "自社口座との関係"
                        .Width = 120
                    End With

                    '99.依頼人コード後ろ１０桁()-----------------------------------------------------------------------------------------------
                    .Columns(99).Visible = False

                    '100.FB手数料計算区分()-----------------------------------------------------------------------------------------------
                    With .Columns(100)
                        .Label = "FB手数料計算区分"
                        .Width = 120
                    End With

                    '101.FB手数料()-----------------------------------------------------------------------------------------------
                    With .Columns(101)
                        .Label = "FB手数料"
                        .Width = 100
                    End With

                    '102.FB決済科目番号
                    .Columns(102).Visible = False

                    '103.FB振込方法
                    With .Columns(103)
                        .Label = "FB振込方法"
                        .Width = 100
                    End With

                Else
                    '2013 ﾌｧｲﾙ囲み対応
                    .Columns(85).Visible = False
                    ' Without that option the whole block 85 to 103 is hidden, but the cells
                    ' remain, so SetSpdCellLock_ByLine still sets their state row by row.
                    .Columns(86).Visible = False
                    .Columns(86).Visible = False
                    .Columns(87).Visible = False
                    .Columns(88).Visible = False
                    .Columns(89).Visible = False
                    .Columns(90).Visible = False
                    .Columns(91).Visible = False
                    .Columns(92).Visible = False
                    .Columns(93).Visible = False
                    .Columns(94).Visible = False
                    .Columns(95).Visible = False
                    .Columns(96).Visible = False
                    .Columns(97).Visible = False
                    .Columns(98).Visible = False
                    .Columns(99).Visible = False
                    .Columns(100).Visible = False
                    .Columns(101).Visible = False
                    .Columns(102).Visible = False
                    .Columns(103).Visible = False
                End If

                '104.最終支払締切日()-----------------------------------------------------------------------------------------------
                With .Columns(104)
                    ' Columns 104 to 108 are labelled in every case. SetSpdCellLock always locks
                    ' this range on rows it opens for editing, and it tests the text of column 105
                    ' to choose between the add-right and edit-right paths.
                    .Label = "最終支払締切日"
                    .Width = 200
                End With

                '105.登録日時-----------------------------------------------------------------------------------------------------
                With .Columns(105)
                    .Label = "登録日時"
                    .Width = 140
                End With

                '106.更新日時-----------------------------------------------------------------------------------------------------
                With .Columns(106)
                    .Label = "更新日時"
                    .Width = 140
                End With

                '107.入力担当者-----------------------------------------------------------------------------------------------------
                With .Columns(107)
                    .Label = "入力担当者"
                    .Width = 95
                End With

                '108.更新回数-----------------------------------------------------------------------------------------------------
                With .Columns(108)
                    .Label = "更新回数"
                    ' Column 108 is the last index ColumnCount 109 allows; a further column would
                    ' fall outside the sheet unless the count is raised first.
                    .Width = 70
                End With


            End With

            '処理列の設定
            '0.行更新フラグ(表示されない）----------------------------------------------------------------------------------------------------
            m_chgCol = 0

            '1.行削除チェック-----------------------------------------------------------------------------------------------------
            m_delCol = 1

            '2.コード-----------------------------------------------------------------------------------------------------
            m_cdCol = 2

            '3.名称----------------------------------------------------------------------------------------------------------------
            m_nmCol = 3

            '6.略名-----------------------------------------------------------------------------------------------------
            m_rmCol = 6

            '105.登録日時------------------------------------------------------------------------------------------------------------------
            m_trkCol = 105

            ' The m_chgCol to m_trkCol assignments just above run only on this success path; after
            ' an early exit they keep whatever values they had before. m_trkCol names column 105,
            ' the same column SetSpdCellLock tests by its literal index.
            SetSpdDefine = 0

        Catch ex As Exception
            ' GetFrame(0) of a stack trace taken here is this method's own frame, so the message
            ' ends with the form's type name and the method name.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            L_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                   st.GetMethod.ReflectedType.ToString & vbCrLf & _
                   st.GetMethod.Name
        Finally
            ' Runs on every exit, including the Exit Function lines after a failed style call, so
            ' any text left in L_ErrMsg is shown once here under the title 仕入先登録 while the return
            ' value stays -255.
            If L_ErrMsg <> "" Then
                MessageBox.Show(L_ErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function


    '-----------------------------------------------------------------------------------------
    '   機能　　: スプレッド項目のロック設定
    '   戻り値　: 0=正常　負数=エラー
    '-----------------------------------------------------------------------------------------
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer,
                                      ByVal PI_LastRow As Integer,
                                      ByRef PO_ErrMsg As String) As Integer

        '対象列の開始列、終了列
        Dim L_SPDPoint_Start As Integer
        ' L_SPDPoint_End is set only for the 104 to 108 range; every single-column relock passes
        ' L_SPDPoint_Start as both its first and its last column.
        Dim L_SPDPoint_End As Integer

        Dim L_Editable_SkipPoints As New List(Of Point)
        Dim L_Editable_NoSkipPoints As New List(Of Point)

        ' Defaults to -255 so any exit before the final assignment, from an exception or from a
        ' helper that returned a negative value, reports failure.
        SetSpdCellLock = -255
        Try

            ' Cleared first so a caller that reuses the same string sees no old text after a
            ' successful call.
            PO_ErrMsg = ""

            '古いデータのロック解除を行う----------------------------------------------------------------------------------------------
            If m_kengenDel Or spdMaster.ActiveSheet.Cells(PI_FirstRow, 105).Text = "" Then
                ' The whole range follows its first row: both tests read only column 105 of
                ' PI_FirstRow, so for rows 3 to 5 with row 3 empty in column 105 all three rows
                ' get the new-row treatment. With the delete right, or on such a row, column 1 is
                ' opened here.
                Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 1, PI_LastRow, 1, SpdComm.genmCellState.Editable_Skip)      'Ver.1.75.2.0 d.05.e
                '※フォーカスは残したいのでスキップ中
                spdMaster.ActiveSheet.Cells(PI_FirstRow, 1, PI_LastRow, 1).Locked = False
            Else
                ' Without the delete right, an existing row gets UnEditable_Skip on column 1 and
                ' its Locked flag is set to True right after.
                Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 1, PI_LastRow, 1, SpdComm.genmCellState.UnEditable_Skip)      'Ver.1.75.2.0 d.05.e
                spdMaster.ActiveSheet.Cells(PI_FirstRow, 1, PI_LastRow, 1).Locked = True
            End If

            'コードを除き編集可にする---------------------------------------------------------------------------------------------------------
            If (m_kengenAdd And spdMaster.ActiveSheet.Cells(PI_FirstRow, 105).Text = "") Or
               (m_kengenEdt And spdMaster.ActiveSheet.Cells(PI_FirstRow, 105).Text <> "") Then
                ' Opens every column from 2 to the last one, hidden ones included, as a base that
                ' the steps below narrow. Order matters: moving this call after them would reopen
                ' the cells they lock.
                Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 2, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)

                '既存データはコードを表示のみ
                If spdMaster.ActiveSheet.Cells(PI_FirstRow, 105).Text <> "" Then
                    'CL_テーブルにデータがある場合	は非編集とする
                    Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 2, PI_LastRow, 2, SpdComm.genmCellState.UnEditable_Skip)
                End If

                ' Relocks the second column of each paired header, here 42, 32, 34, 36, 38, 40,
                ' 46, 77 and 79, one call per column covering all rows of the range.
                L_SPDPoint_Start = 42
                Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, L_SPDPoint_Start, PI_LastRow, L_SPDPoint_Start, SpdComm.genmCellState.UnEditable_Skip)
                L_SPDPoint_Start = 32
                Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, L_SPDPoint_Start, PI_LastRow, L_SPDPoint_Start, SpdComm.genmCellState.UnEditable_Skip)
                L_SPDPoint_Start = 34
                Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, L_SPDPoint_Start, PI_LastRow, L_SPDPoint_Start, SpdComm.genmCellState.UnEditable_Skip)
                L_SPDPoint_Start = 36
                Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, L_SPDPoint_Start, PI_LastRow, L_SPDPoint_Start, SpdComm.genmCellState.UnEditable_Skip)
                L_SPDPoint_Start = 38
                Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, L_SPDPoint_Start, PI_LastRow, L_SPDPoint_Start, SpdComm.genmCellState.UnEditable_Skip)
                ' Column 40 is locked the same way as the columns around it. Column 39 is not
                ' relocked here, so it stays editable from the broad unlock above.
                L_SPDPoint_Start = 40
                Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, L_SPDPoint_Start, PI_LastRow, L_SPDPoint_Start, SpdComm.genmCellState.UnEditable_Skip)


                L_SPDPoint_Start = 46
                Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, L_SPDPoint_Start, PI_LastRow, L_SPDPoint_Start, SpdComm.genmCellState.UnEditable_Skip)

                '（仮）
                L_SPDPoint_Start = 77
                Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, L_SPDPoint_Start, PI_LastRow, L_SPDPoint_Start, SpdComm.genmCellState.UnEditable_Skip)

                '（仮）
                L_SPDPoint_Start = 79
                Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, L_SPDPoint_Start, PI_LastRow, L_SPDPoint_Start, SpdComm.genmCellState.UnEditable_Skip)

                '-------------------------------------------------------------------------------------------------------------------------------

                '最終支払締切日～更新回数
                L_SPDPoint_Start = 104
                ' Columns 104 to 108 are read-only on every row this branch opens; with
                ' ColumnCount at 109 this range ends at the last column.
                L_SPDPoint_End = 108
                Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, L_SPDPoint_Start, PI_LastRow, L_SPDPoint_End, SpdComm.genmCellState.UnEditable_Skip)

                '-------------------------------------------------------------------------------------------------------------------------------


                If SetSpdCellLock_ByLine(PI_FirstRow, PI_LastRow, PO_ErrMsg) < 0 Then Exit Function
                ' The per-line routines run last, so their per-cell settings override the
                ' column-wide ones above. On a negative return the method leaves with -255 and
                ' whatever text the routine put in PO_ErrMsg, and the routines after it do not
                ' run.
                If SetSpdCellLock_ByLine_Tesu(PI_FirstRow, PI_LastRow, PO_ErrMsg) < 0 Then Exit Function
                If SetSpdCellLock_ByLine_FBTesu(PI_FirstRow, PI_LastRow, PO_ErrMsg) < 0 Then Exit Function

            Else
                '編集権限なしの場合ロック-----------------------------------------------------------------------------------------------------------
                Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 2, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
            End If
            ' 0 is returned only here. When the user lacks the add right for a new row or the edit
            ' right for an existing one, the Else branch sets UnEditable_Skip from column 2
            ' onward, so the delete check keeps the state set above.
            SetSpdCellLock = 0

        Catch ex As Exception
            ' No message box here; the caller receives the text through PO_ErrMsg together with
            ' the -255 return.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                   st.GetMethod.ReflectedType.ToString & vbCrLf &
                   st.GetMethod.Name
        End Try

    End Function

    '-----------------------------------------------------------------------------------------
    '   機能　　: スプレッド項目のロック設定（行単位）
    '   戻り値　: 0=正常　負数=エラー
    '-----------------------------------------------------------------------------------------
    Private Function SetSpdCellLock_ByLine(ByVal PI_FirstRow As Integer,
                                      ByVal PI_LastRow As Integer,
                                      ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 until both apply loops have finished.
        SetSpdCellLock_ByLine = -255
        ' Each Point holds the column in X and the row in Y. Cells in L_Editable_SkipPoints are
        ' set to UnEditable_Skip, and cells in L_Editable_NoSkipPoints to Editable_NoSkip.
        Dim L_Editable_SkipPoints As New List(Of Point)
        Dim L_Editable_NoSkipPoints As New List(Of Point)
        Try
            PO_ErrMsg = ""

            ' Each row is decided on its own, unlike SetSpdCellLock, which reads only the first
            ' row of the range. If PI_LastRow is below PI_FirstRow the loop does not run, both
            ' lists stay empty and the method still returns 0.
            For i As Integer = PI_FirstRow To PI_LastRow

                'ロック解除データとメモしたセルのみ編集可にする------------------------------------------------------------------------------
                If CInt(spdMaster.ActiveSheet.Cells(i, 47).Value) = 0 Then
                    ' Taken when column 47 converts to 0. An empty cell has a Nothing value, which
                    ' CInt turns into 0, so blank rows take this branch too; text that is not a
                    ' number throws and ends the method with -255. Here column 49 opens and the
                    ' rest of the list is locked.
                    L_Editable_NoSkipPoints.Add(New Point(49, i))              '★ロック解除データとメモしたセル
                    L_Editable_SkipPoints.Add(New Point(8, i))              '国内/海外
                    L_Editable_SkipPoints.Add(New Point(9, i))              '国内/海外
                    L_Editable_SkipPoints.Add(New Point(50, i))
                    L_Editable_SkipPoints.Add(New Point(51, i))              '締切形式
                    L_Editable_SkipPoints.Add(New Point(43, i))
                    L_Editable_SkipPoints.Add(New Point(44, i))              '仕入先種別
                    L_Editable_SkipPoints.Add(New Point(78, i))              '相殺得意先
                    L_Editable_SkipPoints.Add(New Point(80, i))              '弥生補助
                    L_Editable_SkipPoints.Add(New Point(81, i))              '奉行取引先
                    L_Editable_SkipPoints.Add(New Point(82, i))              '大蔵大臣補助
                    L_Editable_SkipPoints.Add(New Point(85, i))              '使用区分
                    L_Editable_SkipPoints.Add(New Point(86, i))              'FB関連
                    L_Editable_SkipPoints.Add(New Point(87, i))              'FB関連
                    L_Editable_SkipPoints.Add(New Point(88, i))              'FB関連
                    L_Editable_SkipPoints.Add(New Point(89, i))              'FB関連
                    L_Editable_SkipPoints.Add(New Point(90, i))              'FB関連
                    L_Editable_SkipPoints.Add(New Point(91, i))              'FB関連
                    L_Editable_SkipPoints.Add(New Point(92, i))              'FB関連
                    L_Editable_SkipPoints.Add(New Point(93, i))              'FB関連
                    L_Editable_SkipPoints.Add(New Point(94, i))              'FB関連
                    L_Editable_SkipPoints.Add(New Point(95, i))              'FB関連
                    L_Editable_SkipPoints.Add(New Point(96, i))              'FB関連
                    L_Editable_SkipPoints.Add(New Point(97, i))              'FB関連
                    L_Editable_SkipPoints.Add(New Point(98, i))              'FB関連
                    L_Editable_SkipPoints.Add(New Point(99, i))              'FB関連
                    L_Editable_SkipPoints.Add(New Point(100, i))              'FB関連
                    L_Editable_SkipPoints.Add(New Point(101, i))              'FB関連
                    L_Editable_SkipPoints.Add(New Point(102, i))              'FB関連
                    L_Editable_SkipPoints.Add(New Point(103, i))              'FB関連
                Else
                    ' The mirror case: every column locked in the branch above is opened and
                    ' column 49 is locked. Each cell goes into exactly one list, so the two apply
                    ' loops never touch the same cell and their order does not change the result.
                    L_Editable_NoSkipPoints.Add(New Point(8, i))              '国内/海外
                    L_Editable_NoSkipPoints.Add(New Point(9, i))              '国内/海外
                    L_Editable_NoSkipPoints.Add(New Point(50, i))
                    L_Editable_NoSkipPoints.Add(New Point(51, i))              '締切形式
                    L_Editable_NoSkipPoints.Add(New Point(43, i))
                    L_Editable_NoSkipPoints.Add(New Point(44, i))              '仕入先種別
                    L_Editable_NoSkipPoints.Add(New Point(78, i))              '相殺得意先
                    L_Editable_NoSkipPoints.Add(New Point(80, i))              '弥生補助
                    L_Editable_NoSkipPoints.Add(New Point(81, i))              '奉行取引先
                    L_Editable_NoSkipPoints.Add(New Point(82, i))              '大蔵大臣補助
                    L_Editable_SkipPoints.Add(New Point(49, i))              '支払先
                    L_Editable_NoSkipPoints.Add(New Point(85, i))              '使用区分
                    L_Editable_NoSkipPoints.Add(New Point(86, i))              'FB関連
                    L_Editable_NoSkipPoints.Add(New Point(87, i))              'FB関連
                    L_Editable_NoSkipPoints.Add(New Point(88, i))              'FB関連
                    L_Editable_NoSkipPoints.Add(New Point(89, i))              'FB関連
                    L_Editable_NoSkipPoints.Add(New Point(90, i))              'FB関連
                    L_Editable_NoSkipPoints.Add(New Point(91, i))              'FB関連
                    L_Editable_NoSkipPoints.Add(New Point(92, i))              'FB関連
                    L_Editable_NoSkipPoints.Add(New Point(93, i))              'FB関連
                    L_Editable_NoSkipPoints.Add(New Point(94, i))              'FB関連
                    L_Editable_NoSkipPoints.Add(New Point(95, i))              'FB関連
                    L_Editable_NoSkipPoints.Add(New Point(96, i))              'FB関連
                    L_Editable_NoSkipPoints.Add(New Point(97, i))              'FB関連
                    L_Editable_NoSkipPoints.Add(New Point(98, i))              'FB関連
                    L_Editable_NoSkipPoints.Add(New Point(99, i))              'FB関連
                    L_Editable_NoSkipPoints.Add(New Point(100, i))              'FB関連
                    L_Editable_NoSkipPoints.Add(New Point(101, i))              'FB関連
                    L_Editable_NoSkipPoints.Add(New Point(102, i))              'FB関連
                    L_Editable_NoSkipPoints.Add(New Point(103, i))              'FB関連
                End If

                ' Column 10 depends on hidden column 8 of the same row. A value converting to 0,
                ' an empty cell included, locks it, and any other number opens it. For a row with
                ' 0 in column 47 and 1 in column 8, columns 49 and 10 end up editable, while 8, 9,
                ' 43, 44, 50, 51, 78, 80 to 82 and 85 to 103 are locked.
                If CInt(spdMaster.ActiveSheet.Cells(i, 8).Value) = 0 Then
                    L_Editable_SkipPoints.Add(New Point(10, i))              '通貨
                Else
                    L_Editable_NoSkipPoints.Add(New Point(10, i))              '通貨
                End If
            Next

            ' All locking calls run first, then all opening calls; each call sets the state of the
            ' single cell at row Y, column X.
            For ii As Integer = 0 To L_Editable_SkipPoints.Count - 1
                Call SpdComm.SetCellState(spdMaster.ActiveSheet, L_Editable_SkipPoints(ii).Y, L_Editable_SkipPoints(ii).X, SpdComm.genmCellState.UnEditable_Skip)
            Next
            For ii As Integer = 0 To L_Editable_NoSkipPoints.Count - 1
                Call SpdComm.SetCellState(spdMaster.ActiveSheet, L_Editable_NoSkipPoints(ii).Y, L_Editable_NoSkipPoints(ii).X, SpdComm.genmCellState.Editable_NoSkip)
            Next
            ' Reached only after both lists were applied; SetSpdCellLock then goes on to its
            ' remaining per-line routines.
            SetSpdCellLock_ByLine = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the text names SetSpdCellLock_ByLine; the caller passes
            ' it on unchanged with its own -255 return.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                   st.GetMethod.ReflectedType.ToString & vbCrLf &
                   st.GetMethod.Name
        End Try

    End Function


#End Region

End Class
