' Builds the stock list (商品在庫一覧表) in the spread control spdMain. Sheet 0 is a hidden template, and
' each group row of m_dsGroup whose GetZaikoGroup result has rows gets its own copy of that
' template, filled with one row per item. Group totals (typTotalKei) and totals for all groups
' (typTotalGou) are summed as rows are written. A group subtotal row closes a sheet when a
' page-break key is set, and the company total is written once, on the sheet of the last group
' that has rows. SubChangeMode then moves the form between its init-error, init and display states
' by setting the menu panel, the function keys, focus and m_mode.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class FRM_LZ11_001
    Inherits FRM_COM01_001

#Region "メンバー変数"

#End Region

    ''' <summary>
    ''' Returns 0 once every group has been turned into sheets, and -255 otherwise. Failure covers a
    ''' GetZaikoGroup error, a failed sheet copy, a cancel, or an exception. Sheets already added
    ''' stay in spdMain after a failure. The code indexes new sheets with a running count from 1, so
    ''' it relies on the spread holding only the template sheet when it starts.
    ''' </summary>
    Private Function ShowData() As Integer

        ' An empty string means no message box in Finally. An Exit Try after a GetZaikoGroup
        ' failure leaves it empty, so that failure returns -255 without a message from this
        ' method.
        Dim strErrMsg As String = ""
        Dim lngMkSheet As Integer                                                   'シート作成数
        ' Stays -255 on every early exit, because it is only set to 0 after the group loop
        ' finishes.
        Dim intRet As Integer = -255

        Dim strHIN_NM() As String = New String() {}                                 '製品名
        Dim drInfos() As DataRow = New DataRow() {}
        ' Last group index for both loops. It is 0 when there is no group dataset, so one pass
        ' runs with r = 0. It is -1 for an empty group table, so no pass runs and no sheet is
        ' made.
        Dim lngCtMax As Integer = 0                                                 'ループ上限

        ' Summed per data row. This one is written and reset only inside the page-break subtotal
        ' branch.
        Dim typTotalKei As typTotal = New typTotal
        ' Summed over every data row of every sheet. It is written once, as the company total row.
        Dim typTotalGou As typTotal = New typTotal
        Dim strGroupKey As String = ""                                              'グループデータキー内容
        ' Number of summary rows at the bottom of the current sheet. It is used to freeze those
        ' trailing rows and colour them, and it goes back to 1 before the next sheet.
        Dim intSumCount As Integer = 1                                              '計行のカウント

        Try

            'SheetView(ワークシート)バッファ設定
            With spdMain.Sheets(0)
                ' The template stays hidden, so only the copies made below are seen. The copies
                ' take their styles, headers and this hidden state from it.
                .Visible = False
                .SheetName = "商品在庫一覧表"
            End With

            'デザイン用データの作成
            lngMkSheet = 0

            ' Without a group dataset the whole report is one group. GetZaikoGroup is still called
            ' with index 0, and the sheet is named after the company.
            If m_dsGroup Is Nothing Then
                lngCtMax = 0
            Else
                ' Example: a group table with 3 rows gives lngCtMax = 2, so groups 0, 1 and 2 are
                ' read.
                lngCtMax = m_dsGroup.Tables(0).Rows.Count - 1
            End If

            ' First pass: records the index of the last group that has rows. The company total is
            ' placed on that sheet. If every group is empty this stays -1 and no company total row
            ' is written. Each group is fetched twice, once here and once in the build loop.
            Dim lngLastData As Integer = -1
            For n As Integer = 0 To lngCtMax
                ' The code reads drInfos after each call, so the call hands back that group's rows
                ' through the argument. A negative return stops the whole build.
                If GetZaikoGroup(n, drInfos) < 0 Then Exit Try
                If drInfos.Length <> 0 Then lngLastData = n
            Next

            'ループ(シート数)
            For r As Integer = 0 To lngCtMax

                'グループデータをキーにデータ取得
                If GetZaikoGroup(r, drInfos) < 0 Then Exit Try

                ' Empty groups get no sheet, no progress step and no totals. The column-visibility
                ' settings after this block still run for them.
                If drInfos.Length <> 0 Then

                    'シートの複製
                    lngMkSheet = lngMkSheet + 1
                    Dim newSV As SheetView = Nothing
                    ' Writing the template to XML and reading it back gives a separate SheetView.
                    ' Rows added to it then leave sheet 0 untouched. "CopySheet" is the element
                    ' name used on both sides of the round trip.
                    newSV = FarPoint.Win.Serializer.LoadObjectXml(GetType(SheetView), FarPoint.Win.Serializer.GetObjectXml(spdMain.Sheets(0), "CopySheet"), "CopySheet")

                    If newSV Is Nothing Then
                        strErrMsg = "シートのコピーに失敗しました"
                        Exit Try
                    End If


                    '改ページキーがある場合
                    '////////////////////////

                    If m_dsGroup Is Nothing Then
                        ' With no group dataset the sheet name is the company name gstrKaiRyk,
                        ' passed through SpdComm.CheckSameSheetNm with the spread.
                        newSV.SheetName = SpdComm.CheckSameSheetNm(spdMain, gstrKaiRyk, False, 0)              'シート名称：改ページキーが無い場合には会社名とする
                    Else
                        ' Reset per sheet. After the last sheet it still holds that group's key,
                        ' which the subtotal label below reuses.
                        strGroupKey = ""

                        For q As Integer = 0 To m_dsGroup.Tables(0).Columns.Count - 1

                            ' Takes the even columns from index 2 on, joined with "_". Example: a
                            ' 5-column group table gives columns 2 and 4, so values "A " and " B"
                            ' produce "A_B". Columns 0 and 1 never enter the name.
                            If q > 1 AndAlso q Mod 2 = 0 Then               '2項目ずつ情報を保持していること前提
                                If strGroupKey = "" Then
                                    strGroupKey &= CStr(m_dsGroup.Tables(0).Rows(r)(q)).Trim
                                Else
                                    strGroupKey &= "_" & CStr(m_dsGroup.Tables(0).Rows(r)(q)).Trim
                                End If
                            End If
                        Next
                        ' The joined key, passed through SpdComm.CheckSameSheetNm, becomes the
                        ' sheet name. The same key later labels the subtotal row.
                        newSV.SheetName = SpdComm.CheckSameSheetNm(spdMain, strGroupKey, False, 0)             'シート名称：検索条件として設定された改ページキー連結
                    End If


                    '/////////////////

                    newSV.Visible = True

                    ' Added at the end of the collection. Index lngMkSheet then points at this
                    ' sheet, because the template sits at 0 and each earlier copy took the next
                    ' index.
                    spdMain.Sheets.Add(newSV)

                    ' Every data, subtotal and total write in this block goes to the sheet just
                    ' added.
                    With spdMain.Sheets(lngMkSheet)

                        'データを設定
                        Dim lngPoint_RowAdd As Integer = 0                                  'データ行追加後の行数
                        ' One spread row per DataRow, in the order GetZaikoGroup returned them.
                        ' Each is appended after any rows the template already had.
                        For i As Integer = 0 To drInfos.Length - 1

                            .AddRows(.RowCount, 1)
                            ' Index of the row just appended, and the target of every style and
                            ' value below.
                            lngPoint_RowAdd = .RowCount - 1

                            'Setting Style
                            '////////////////////////////////////////////////////////////////
                            .Cells(lngPoint_RowAdd, 0, lngPoint_RowAdd, 8).StyleName = C_STYLENAME_TEXT     'テキスト
                            ' Columns 0 to 8 are text and column 9 is unit price. The
                            ' C_DSN_COLS_LOT and C_DSN_COLS_HIN columns, plus 12, 16 and 18, are
                            ' quantities. Columns 11, 13, 15, 17 and 19 are weights, and column 20
                            ' is the amount. The subtotal and company-total rows repeat the same
                            ' style map.
                            .Cells(lngPoint_RowAdd, 9, lngPoint_RowAdd, 9).StyleName = C_STYLENAME_TANKA    '単価 / 在庫金額
                            .Cells(lngPoint_RowAdd, C_DSN_COLS_LOT, lngPoint_RowAdd, C_DSN_COLS_LOT).StyleName = C_STYLENAME_SUR    '数量
                            .Cells(lngPoint_RowAdd, 12, lngPoint_RowAdd, 12).StyleName = C_STYLENAME_SUR                    '数量
                            .Cells(lngPoint_RowAdd, C_DSN_COLS_HIN, lngPoint_RowAdd, C_DSN_COLS_HIN).StyleName = C_STYLENAME_SUR    '数量
                            .Cells(lngPoint_RowAdd, 16, lngPoint_RowAdd, 16).StyleName = C_STYLENAME_SUR                    '数量
                            .Cells(lngPoint_RowAdd, 18, lngPoint_RowAdd, 18).StyleName = C_STYLENAME_SUR                    '数量

                            .Cells(lngPoint_RowAdd, 11, lngPoint_RowAdd, 11).StyleName = C_STYLENAME_JUR                    '重量
                            .Cells(lngPoint_RowAdd, 13, lngPoint_RowAdd, 13).StyleName = C_STYLENAME_JUR                    '重量
                            .Cells(lngPoint_RowAdd, 15, lngPoint_RowAdd, 15).StyleName = C_STYLENAME_JUR                    '重量
                            .Cells(lngPoint_RowAdd, 17, lngPoint_RowAdd, 17).StyleName = C_STYLENAME_JUR                    '重量
                            .Cells(lngPoint_RowAdd, 19, lngPoint_RowAdd, 19).StyleName = C_STYLENAME_JUR                    '重量

                            .Cells(lngPoint_RowAdd, 20, lngPoint_RowAdd, 20).StyleName = C_STYLENAME_INTEGER                '数量(整数)



                            'データ設定
                            '///////////////////////////////////////////////////////////////////////////
                            .Cells(lngPoint_RowAdd, 0).Text = CStr(drInfos(i).Item("HIN_CD")).Trim   '品名コード
                            ' CStr on a DBNull field throws, which sends the whole build to the
                            ' Catch block. The same holds for each CStr, CDec and CInt read of a
                            ' field below.
                            .Cells(lngPoint_RowAdd, 1).Text = CStr(drInfos(i).Item("HIN_NM")).Trim   '品名
                            .Cells(lngPoint_RowAdd, 2).Text = CStr(drInfos(i).Item("HIN_BNR_NM")).Trim   '品分類
                            ' The flag text is shown as is in column 8. For the two valuation
                            ' methods below it also decides whether unit price is per quantity or
                            ' per weight.
                            .Cells(lngPoint_RowAdd, 8).Text = drInfos(i).Item("ZAI_TANKA_FL")

                            '帳票種別によって出力項目を切り分け
                            If m_Joken.Tyohyo = TyohyoSyu.Hin Then
                                ' Only the Hin report fills column 7. The Lot report hides columns
                                ' 7 and 8 further down.
                                .Cells(lngPoint_RowAdd, 7).Text = drInfos(i).Item("TANA_HOU") '棚卸時評価方法

                                ' Matched on the exact method text stored in TANA_HOU. Any other
                                ' text falls to Case Else and uses the stored TANKA.
                                Select Case CStr(drInfos(i).Item("TANA_HOU"))

                                    Case "ﾛｯﾄ原価", "倉庫別移動平均"
                                        '単価
                                        '数量保有の製品
                                        If CStr(drInfos(i).Item("ZAI_TANKA_FL")) = "数量" Then
                                            ' Unit price is taken from the balance rather than
                                            ' read. For example, ZAN_ZEIOFF 1500 with ZAN_SUR 12
                                            ' gives 125. A zero quantity gives 0 instead of a
                                            ' divide-by-zero error. The result is rounded to
                                            ' FK01.gKetaTANKA_SYOSU_CALC decimals using the UpDown
                                            ' mode.
                                            .Cells(lngPoint_RowAdd, 9).Value = Com07_RoundDecimal(If(CDec(drInfos(i).Item("ZAN_SUR")) = 0, 0D, CDec(drInfos(i).Item("ZAN_ZEIOFF")) / CDec(drInfos(i).Item("ZAN_SUR"))),
                                                                                                   FK01.gKetaTANKA_SYOSU_CALC,
                                                                                                   Com07.Com07_RoundKbn.UpDown,
                                                                                                   False)
                                        Else
                                            ' Any flag value other than "数量" divides by balance
                                            ' weight instead. For example, 1500 over 7.5 gives
                                            ' 200, and zero weight again gives 0.
                                            .Cells(lngPoint_RowAdd, 9).Value = Com07_RoundDecimal(If(CDec(drInfos(i).Item("ZAN_JUR")) = 0, 0D, CDec(drInfos(i).Item("ZAN_ZEIOFF")) / CDec(drInfos(i).Item("ZAN_JUR"))),
                                                                                                   FK01.gKetaTANKA_SYOSU_CALC,
                                                                                                   Com07.Com07_RoundKbn.UpDown,
                                                                                                   False)
                                        End If

                                    ' Other valuation methods show the stored TANKA, rounded the
                                    ' same way.
                                    Case Else
                                        '単価
                                        .Cells(lngPoint_RowAdd, 9).Value = Com07_RoundDecimal(CDec(drInfos(i).Item("TANKA")),
                                                                                               FK01.gKetaTANKA_SYOSU_CALC,
                                                                                               Com07.Com07_RoundKbn.UpDown,
                                                                                               False)
                                End Select

                            ElseIf m_Joken.Tyohyo = TyohyoSyu.Lot Then

                                ' Lot report only: lot number, serial, arrival date and
                                ' best-before date go into columns 3 to 6. Both dates pass through
                                ' Com06_DayFmt after trimming.
                                .Cells(lngPoint_RowAdd, 5).Text = Com06_DayFmt(CStr(drInfos(i).Item("LOT_IN_YMD")).Trim)  '入荷日
                                .Cells(lngPoint_RowAdd, 3).Text = CStr(drInfos(i).Item("LOT_NO")).Trim              'ロット番号
                                ' Set as an integer Value rather than Text, unlike the lot number
                                ' beside it.
                                .Cells(lngPoint_RowAdd, 4).Value = CInt(drInfos(i).Item("LOT_RENBAN"))               'ロット連番
                                .Cells(lngPoint_RowAdd, 6).Text = Com06_DayFmt(CStr(drInfos(i).Item("SELL_BY_YMD")).Trim)    '賞味期限

                                '単価
                                .Cells(lngPoint_RowAdd, 9).Value = Com07_RoundDecimal(CDec(drInfos(i).Item("TANKA")),
                                                                                       FK01.gKetaTANKA_SYOSU_CALC,
                                                                                       Com07.Com07_RoundKbn.UpDown,
                                                                                       False)
                            End If

                            '原因毎出力項目選択後の出力
                            .Cells(lngPoint_RowAdd, C_DSN_COLS_LOT).Value = CDec(drInfos(i).Item("KURI_SUR"))           '繰越：数量
                            ' The movement columns come in quantity and weight pairs: carry-over,
                            ' purchase, sales, other and balance. Column 20 holds the tax-excluded
                            ' stock amount. They are filled for every report type, and their
                            ' visibility is set per pair at the end of each group.
                            .Cells(lngPoint_RowAdd, 11).Value = CDec(drInfos(i).Item("KURI_JUR"))           '繰越：重量
                            .Cells(lngPoint_RowAdd, 12).Value = CDec(drInfos(i).Item("SIR_SUR"))            '仕入：数量
                            .Cells(lngPoint_RowAdd, 13).Value = CDec(drInfos(i).Item("SIR_JUR"))            '仕入：重量
                            .Cells(lngPoint_RowAdd, C_DSN_COLS_HIN).Value = CDec(drInfos(i).Item("URI_SUR"))            '売上：数量
                            .Cells(lngPoint_RowAdd, 15).Value = CDec(drInfos(i).Item("URI_JUR"))            '売上：重量
                            .Cells(lngPoint_RowAdd, 16).Value = CDec(drInfos(i).Item("OTH_SUR"))            '他　：数量
                            .Cells(lngPoint_RowAdd, 17).Value = CDec(drInfos(i).Item("OTH_JUR"))            '他　：重量
                            .Cells(lngPoint_RowAdd, 18).Value = CDec(drInfos(i).Item("ZAN_SUR"))            '残高：数量
                            .Cells(lngPoint_RowAdd, 19).Value = CDec(drInfos(i).Item("ZAN_JUR"))            '残高：重量
                            .Cells(lngPoint_RowAdd, 20).Value = CDec(drInfos(i).Item("ZAN_ZEIOFF"))             '在庫金額(税抜)

                            '『計』行を算出
                            '/////////////////////////////////////////////////////

                            '改ページ時にクリアされる計
                            '----------------------------------------
                            typTotalKei.Kuri_Sur += CDec(drInfos(i).Item("KURI_SUR"))           '繰越：数量
                            ' The same eleven values are added to the group totals and then to the
                            ' company totals. The two structures must stay in step, field for
                            ' field, with the cells written above.
                            typTotalKei.Kuri_Jur += CDec(drInfos(i).Item("KURI_JUR"))           '繰越：重量
                            typTotalKei.Sir_Sur += CDec(drInfos(i).Item("SIR_SUR"))            '仕入：数量
                            typTotalKei.Sir_Jur += CDec(drInfos(i).Item("SIR_JUR"))            '仕入：重量
                            typTotalKei.Uri_Sur += CDec(drInfos(i).Item("URI_SUR"))            '売上：数量
                            typTotalKei.Uri_Jur += CDec(drInfos(i).Item("URI_JUR"))            '売上：重量
                            typTotalKei.Oth_Sur += CDec(drInfos(i).Item("OTH_SUR"))            '他　：数量
                            typTotalKei.Oth_Jur += CDec(drInfos(i).Item("OTH_JUR"))            '他　：重量
                            typTotalKei.Zan_Sur += CDec(drInfos(i).Item("ZAN_SUR"))            '残高：数量
                            typTotalKei.Zan_Jur += CDec(drInfos(i).Item("ZAN_JUR"))            '残高：重量
                            typTotalKei.Zan_Kin += CDec(drInfos(i).Item("ZAN_ZEIOFF"))         '在庫金額(税抜)

                            '会社合計
                            '----------------------------------------
                            typTotalGou.Kuri_Sur += CDec(drInfos(i).Item("KURI_SUR"))           '繰越：数量
                            ' Runs across all sheets and is never cleared between groups. Its
                            ' single output is the company total on the last sheet created.
                            typTotalGou.Kuri_Jur += CDec(drInfos(i).Item("KURI_JUR"))           '繰越：重量
                            ' Kept as a separate running sum, so the per-group reset below does
                            ' not touch it.
                            typTotalGou.Sir_Sur += CDec(drInfos(i).Item("SIR_SUR"))            '仕入：数量
                            typTotalGou.Sir_Jur += CDec(drInfos(i).Item("SIR_JUR"))            '仕入：重量
                            typTotalGou.Uri_Sur += CDec(drInfos(i).Item("URI_SUR"))            '売上：数量
                            typTotalGou.Uri_Jur += CDec(drInfos(i).Item("URI_JUR"))            '売上：重量
                            typTotalGou.Oth_Sur += CDec(drInfos(i).Item("OTH_SUR"))            '他　：数量
                            typTotalGou.Oth_Jur += CDec(drInfos(i).Item("OTH_JUR"))            '他　：重量
                            typTotalGou.Zan_Sur += CDec(drInfos(i).Item("ZAN_SUR"))            '残高：数量
                            typTotalGou.Zan_Jur += CDec(drInfos(i).Item("ZAN_JUR"))            '残高：重量
                            typTotalGou.Zan_Kin += CDec(drInfos(i).Item("ZAN_ZEIOFF"))         '在庫金額(税抜)
                        Next

                        '改ページキーの指定がある場合には『計』行を付与
                        '///////////////////////////////////////////////////////////////
                        If m_Joken.KaiPage_Souko <> 0 Or _
                           m_Joken.KaiPage_Hinbnr <> 0 Then

                            ' A subtotal is written when either page-break key is nonzero. Both
                            ' flags are tested because the condition uses Or. The row goes after
                            ' the last data row of this sheet.
                            .AddRows(.RowCount, 1)
                            lngPoint_RowAdd = .RowCount - 1

                            'Setting Style
                            '////////////////////////////////////////////////////////////////
                            .Cells(lngPoint_RowAdd, 0, lngPoint_RowAdd, 8).StyleName = C_STYLENAME_TEXT     'テキスト
                            .Cells(lngPoint_RowAdd, 9, lngPoint_RowAdd, 9).StyleName = C_STYLENAME_TANKA    '単価 / 在庫金額
                            .Cells(lngPoint_RowAdd, C_DSN_COLS_LOT, lngPoint_RowAdd, C_DSN_COLS_LOT).StyleName = C_STYLENAME_SUR    '数量
                            .Cells(lngPoint_RowAdd, 12, lngPoint_RowAdd, 12).StyleName = C_STYLENAME_SUR                    '数量
                            .Cells(lngPoint_RowAdd, C_DSN_COLS_HIN, lngPoint_RowAdd, C_DSN_COLS_HIN).StyleName = C_STYLENAME_SUR    '数量
                            .Cells(lngPoint_RowAdd, 16, lngPoint_RowAdd, 16).StyleName = C_STYLENAME_SUR                    '数量
                            .Cells(lngPoint_RowAdd, 18, lngPoint_RowAdd, 18).StyleName = C_STYLENAME_SUR                    '数量

                            .Cells(lngPoint_RowAdd, 11, lngPoint_RowAdd, 11).StyleName = C_STYLENAME_JUR                    '重量
                            .Cells(lngPoint_RowAdd, 13, lngPoint_RowAdd, 13).StyleName = C_STYLENAME_JUR                    '重量
                            .Cells(lngPoint_RowAdd, 15, lngPoint_RowAdd, 15).StyleName = C_STYLENAME_JUR                    '重量
                            .Cells(lngPoint_RowAdd, 17, lngPoint_RowAdd, 17).StyleName = C_STYLENAME_JUR                    '重量
                            .Cells(lngPoint_RowAdd, 19, lngPoint_RowAdd, 19).StyleName = C_STYLENAME_JUR                    '重量

                            .Cells(lngPoint_RowAdd, 20, lngPoint_RowAdd, 20).StyleName = C_STYLENAME_INTEGER                '数量(整数)


                            'データ設定
                            '///////////////////////////////////////////////////////////////////////////
                            .Cells(lngPoint_RowAdd, 1).Text = strGroupKey & " 計"


                            ' The subtotal cells match the data columns one for one, so a column
                            ' added above needs a line here and in the company total.
                            .Cells(lngPoint_RowAdd, C_DSN_COLS_LOT).Value = typTotalKei.Kuri_Sur           '繰越：数量
                            .Cells(lngPoint_RowAdd, 11).Value = typTotalKei.Kuri_Jur           '繰越：重量
                            .Cells(lngPoint_RowAdd, 12).Value = typTotalKei.Sir_Sur            '仕入：数量
                            .Cells(lngPoint_RowAdd, 13).Value = typTotalKei.Sir_Jur            '仕入：重量
                            .Cells(lngPoint_RowAdd, C_DSN_COLS_HIN).Value = typTotalKei.Uri_Sur            '売上：数量
                            .Cells(lngPoint_RowAdd, 15).Value = typTotalKei.Uri_Jur            '売上：重量
                            .Cells(lngPoint_RowAdd, 16).Value = typTotalKei.Oth_Sur            '他　：数量
                            .Cells(lngPoint_RowAdd, 17).Value = typTotalKei.Oth_Jur            '他　：重量
                            .Cells(lngPoint_RowAdd, 18).Value = typTotalKei.Zan_Sur            '残高：数量
                            .Cells(lngPoint_RowAdd, 19).Value = typTotalKei.Zan_Jur            '残高：重量
                            .Cells(lngPoint_RowAdd, 20).Value = typTotalKei.Zan_Kin            '在庫金額(税抜)


                            'グループごとの計を初期化
                            '/////////////////////////////////////////////////////

                            typTotalKei.Initialize()

                            '行の背景色を調整
                            .FrozenTrailingRowCount = intSumCount
                            ' Freezing intSumCount trailing rows, 1 at this point, keeps the
                            ' subtotal on screen while scrolling. It also gives that row the total
                            ' colours across every column.
                            .Cells(.RowCount - intSumCount, 0, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorGokeiBack
                            .Cells(.RowCount - intSumCount, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = gcolorGokeiFore

                            '出力行数の加算
                            'シート数分計
                            '/////////////////////////////////////////////////////
                            intSumCount += 1
                        End If


                        'ループ(各、ループ、会社計)『最後に出す』
                        '///////////////////////////////////////////////////////////////
                        If r = lngLastData Then

                            ' The company total is added only on the sheet of the last group with rows.
                            ' It follows that sheet's subtotal and covers every group shown.
                            .AddRows(.RowCount, 1)
                            ' Appended after the subtotal when one exists, so it becomes the
                            ' sheet's last row.
                            lngPoint_RowAdd = .RowCount - 1

                            'Setting Style
                            '////////////////////////////////////////////////////////////////
                            .Cells(lngPoint_RowAdd, 0, lngPoint_RowAdd, 8).StyleName = C_STYLENAME_TEXT     'テキスト
                            .Cells(lngPoint_RowAdd, 9, lngPoint_RowAdd, 9).StyleName = C_STYLENAME_TANKA    '単価 / 在庫金額
                            .Cells(lngPoint_RowAdd, C_DSN_COLS_LOT, lngPoint_RowAdd, C_DSN_COLS_LOT).StyleName = C_STYLENAME_SUR    '数量
                            .Cells(lngPoint_RowAdd, 12, lngPoint_RowAdd, 12).StyleName = C_STYLENAME_SUR                    '数量
                            .Cells(lngPoint_RowAdd, C_DSN_COLS_HIN, lngPoint_RowAdd, C_DSN_COLS_HIN).StyleName = C_STYLENAME_SUR    '数量
                            .Cells(lngPoint_RowAdd, 16, lngPoint_RowAdd, 16).StyleName = C_STYLENAME_SUR                    '数量
                            .Cells(lngPoint_RowAdd, 18, lngPoint_RowAdd, 18).StyleName = C_STYLENAME_SUR                    '数量

                            .Cells(lngPoint_RowAdd, 11, lngPoint_RowAdd, 11).StyleName = C_STYLENAME_JUR                    '重量
                            .Cells(lngPoint_RowAdd, 13, lngPoint_RowAdd, 13).StyleName = C_STYLENAME_JUR                    '重量
                            .Cells(lngPoint_RowAdd, 15, lngPoint_RowAdd, 15).StyleName = C_STYLENAME_JUR                    '重量
                            .Cells(lngPoint_RowAdd, 17, lngPoint_RowAdd, 17).StyleName = C_STYLENAME_JUR                    '重量
                            .Cells(lngPoint_RowAdd, 19, lngPoint_RowAdd, 19).StyleName = C_STYLENAME_JUR                    '重量

                            .Cells(lngPoint_RowAdd, 20, lngPoint_RowAdd, 20).StyleName = C_STYLENAME_INTEGER                '数量(整数)


                            'データ設定
                            '///////////////////////////////////////////////////////////////////////////
                            'Modeがどのパターンであっても共通で出力する項目
                            .Cells(lngPoint_RowAdd, 1).Text = gstrKaiRyk & " 計"

                            '原因毎出力項目選択後の出力
                            .Cells(lngPoint_RowAdd, C_DSN_COLS_LOT).Value = typTotalGou.Kuri_Sur           '繰越：数量
                            ' Values come from typTotalGou, which holds the sums of every data row
                            ' written on all sheets so far.
                            .Cells(lngPoint_RowAdd, 11).Value = typTotalGou.Kuri_Jur           '繰越：重量
                            .Cells(lngPoint_RowAdd, 12).Value = typTotalGou.Sir_Sur            '仕入：数量
                            .Cells(lngPoint_RowAdd, 13).Value = typTotalGou.Sir_Jur            '仕入：重量
                            .Cells(lngPoint_RowAdd, C_DSN_COLS_HIN).Value = typTotalGou.Uri_Sur            '売上：数量
                            .Cells(lngPoint_RowAdd, 15).Value = typTotalGou.Uri_Jur            '売上：重量
                            .Cells(lngPoint_RowAdd, 16).Value = typTotalGou.Oth_Sur            '他　：数量
                            .Cells(lngPoint_RowAdd, 17).Value = typTotalGou.Oth_Jur            '他　：重量
                            .Cells(lngPoint_RowAdd, 18).Value = typTotalGou.Zan_Sur            '残高：数量
                            .Cells(lngPoint_RowAdd, 19).Value = typTotalGou.Zan_Jur            '残高：重量
                            .Cells(lngPoint_RowAdd, 20).Value = typTotalGou.Zan_Kin            '在庫金額(税抜)

                            'グループごとの計を初期化
                            '/////////////////////////////////////////////////////
                            typTotalGou.Initialize()

                            '行の背景色を調整
                            .FrozenTrailingRowCount = intSumCount
                            ' Example: with a page-break key, intSumCount is now 2, so the
                            ' subtotal and company total rows are both frozen and coloured.
                            ' Without a key it is 1, and only the total row is.
                            .Cells(.RowCount - intSumCount, 0, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorGokeiBack
                            .Cells(.RowCount - intSumCount, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = gcolorGokeiFore
                        End If


                        ' Reset for the next sheet. Each sheet's trailing summary rows are counted
                        ' from one.
                        intSumCount = 1                                                 '行追加のカウント(行番号 + 1 sum)


                        '印字モード別のカラム表示
                        '/////////////////////////////////////////////////////
                        If m_Joken.Tyohyo = TyohyoSyu.Hin Then
                            ' The Hin report hides lot columns 3 to 6 and shows valuation
                            ' columns 7 and 8. The Lot report does the reverse. Any other report
                            ' type keeps the template's visibility.
                            .Columns(3).Visible = False                                     'ロット番号 
                            .Columns(4).Visible = False                                     'ロット連番
                            .Columns(5).Visible = False                                     '入荷日
                            .Columns(6).Visible = False                                     '賞味期限

                            ' Columns 7 and 8 hold the valuation method and the stock unit-price
                            ' flag, filled only on Hin rows.
                            .Columns(7).Visible = True                                       '評価方法
                            .Columns(8).Visible = True                                      '在庫単価

                        ElseIf m_Joken.Tyohyo = TyohyoSyu.Lot Then
                            .Columns(3).Visible = True                                      'ロット番号 
                            .Columns(4).Visible = True                                      'ロット連番
                            .Columns(5).Visible = True                                      '入荷日
                            .Columns(6).Visible = True                                      '賞味期限

                            .Columns(7).Visible = False                                     '評価方法
                            .Columns(8).Visible = False                                     '在庫単価
                        End If


                        '品分類ヘッダー書き換え
                        '/////////////////////////////////////////////////////
                        For i As Integer = 0 To .ColumnHeaderRowCount - 1

                            ' Rewrites column 2's caption in every header row with the
                            ' product-class label matching TargetHinBnr. A value outside 1 to 6
                            ' leaves the template's caption.
                            Select Case m_Joken.TargetHinBnr
                                Case 1 : .ColumnHeader.Cells(i, 2).Text = gstrHIN_BNR1
                                Case 2 : .ColumnHeader.Cells(i, 2).Text = gstrHIN_BNR2
                                Case 3 : .ColumnHeader.Cells(i, 2).Text = gstrHIN_BNR3
                                Case 4 : .ColumnHeader.Cells(i, 2).Text = gstrHIN_BNR4
                                Case 5 : .ColumnHeader.Cells(i, 2).Text = gstrHIN_BNR5
                                Case 6 : .ColumnHeader.Cells(i, 2).Text = gstrHIN_BNR6
                            End Select
                        Next
                    End With

                    ' One progress step per sheet created. Empty groups do not advance it.
                    MDL_LZ11_Main.m_frmSyori.CountUp(1)
                    ' Lets the progress form process its cancel click before the flag is checked.
                    Application.DoEvents()

                    ' A cancel stops the loop after the current sheet is complete. The method
                    ' still returns -255, and the sheets already built stay in the spread.
                    If MDL_LZ11_Main.m_frmSyori.CancelClicked = True Then
                        strErrMsg = "処理を中止しました。"
                        Exit Try
                    End If

                End If


                ' 繰越・仕入枚の数量重量表示状態
                If MDL_LZ11_Main.m_Joken.Hyoji_Kuri Then
                    ' These settings sit outside the non-empty check, so they run for every group.
                    ' For an empty group they reapply to the most recently created sheet, or to
                    ' the template at index 0 if no sheet exists yet. Each flag shows or hides one
                    ' quantity and weight pair.
                    spdMain.Sheets(lngMkSheet).Columns(C_DSN_COLS_LOT).Visible = True
                    spdMain.Sheets(lngMkSheet).Columns(11).Visible = True
                Else
                    spdMain.Sheets(lngMkSheet).Columns(C_DSN_COLS_LOT).Visible = False
                    spdMain.Sheets(lngMkSheet).Columns(11).Visible = False
                End If
                If MDL_LZ11_Main.m_Joken.Hyoji_Sir Then
                    ' Purchase pair.
                    spdMain.Sheets(lngMkSheet).Columns(12).Visible = True
                    spdMain.Sheets(lngMkSheet).Columns(13).Visible = True
                Else
                    spdMain.Sheets(lngMkSheet).Columns(12).Visible = False
                    spdMain.Sheets(lngMkSheet).Columns(13).Visible = False
                End If

                If MDL_LZ11_Main.m_Joken.Hyoji_Uri Then
                    ' Sales pair, made of the C_DSN_COLS_HIN quantity column and weight column 15.
                    spdMain.Sheets(lngMkSheet).Columns(C_DSN_COLS_HIN).Visible = True
                    spdMain.Sheets(lngMkSheet).Columns(15).Visible = True
                Else
                    spdMain.Sheets(lngMkSheet).Columns(C_DSN_COLS_HIN).Visible = False
                    spdMain.Sheets(lngMkSheet).Columns(15).Visible = False
                End If

                If MDL_LZ11_Main.m_Joken.Hyoji_Oth Then
                    ' Other-movement pair.
                    spdMain.Sheets(lngMkSheet).Columns(16).Visible = True
                    spdMain.Sheets(lngMkSheet).Columns(17).Visible = True
                Else
                    spdMain.Sheets(lngMkSheet).Columns(16).Visible = False
                    spdMain.Sheets(lngMkSheet).Columns(17).Visible = False
                End If
            Next r

            'ファイル作成成功時変数再セット
            intRet = 0

        Catch ex As Exception

            ' Frame 0 of a new StackTrace is this method, so the message gives the exception text,
            ' the declaring type and the method name.
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally

            '終了処理
            If strErrMsg <> "" Then
                'エラー発生時、エラーメッセージ表示
                MessageBox.Show(strErrMsg, "商品在庫一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' 0 when the build finished, -255 otherwise. Any message has already been shown in
        ' Finally.
        Return intRet

    End Function

#Region "各種モード処理"
    ''' <summary>
    ''' モードチェンジ処理
    ''' </summary>
    ''' <param name="PI_Mode"></param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' A non-empty value after the Select, from an unknown mode or an exception, is shown in
        ' Finally.
        Dim strErrMsg As String = ""

        ' Each mode sets the visibility of pnl1 and spdMain, the state of function keys F5 to F11,
        ' and focus. Keys and panels not named in a branch keep their current state.
        Try
            '* 各モード毎の処理
            Select Case PI_Mode
                '* 初期化エラーモード
                Case MyMode.InitErr
                    '画面項目サイズ調整 ====================================
                    pnl1.Visible = False                'メニュー

                    '* ファンクションボタンのマスク
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    ' In the init-error state every function key from F5 to F11 is out of use, and
                    ' the menu panel is hidden.
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                    '* 初期化モード
                Case MyMode.Init
                    '画面項目サイズ調整 ====================================
                    pnl1.Visible = True                         'メニュー

                    '* ファンクションボタンのマスク
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    ' Same key mask as the init-error state, but the menu panel stays visible and
                    ' focus goes to the start-date box.
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                    '* カーソル位置
                    Me.ActiveControl = txtYmdFr     '日付FROM

                ' Display state, entered once the list is built.
                Case MyMode.Hyoji               '一覧表示中
                    '* ファンクションボタンのマスク
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    ' Only F10 and F11 are usable while the list is shown. F5 to F9 stay out of
                    ' use.
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.CanUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.CanUse)
                    spdMain.Visible = True
                    Me.ActiveControl = spdMain

                Case Else
                    ' An unknown mode only builds a message and changes no controls. m_mode is
                    ' still set to the value passed in, because that assignment follows the
                    ' Select.
                    strErrMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & CStr(CInt(PI_Mode)) & "  SubChangeModeプロシージャ"
            End Select

            '入力パラメータをモジュール側に保持
            m_mode = PI_Mode

        Catch ex As Exception

            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            '終了処理
            If strErrMsg <> "" Then
                'エラー発生時、エラーメッセージ表示
                MessageBox.Show(strErrMsg, "商品在庫一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

End Class
