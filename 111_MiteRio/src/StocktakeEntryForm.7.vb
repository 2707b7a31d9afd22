' Builds the stocktake read query and drives the stocktake detail grid, where each detail spans
' m_SpdInfo.DanSuu rows addressed through Fld(n).Dan and .Retu. MakeSqlRead returns item rows with
' summed quantity, weight and tax-excluded totals, per lot when LotRadio is checked, and
' SetSpdFromList writes typMeisai details into spd1_Main. Entering a counted quantity or weight
' recomputes the gap cells, with AutoCalc_Jur and m_Meisai supplying the weight for quantities.
' SpdSetCellState_OneLine reads those gap cells back, so it must run after they are written.
' LotRadio should not change between query and fill, as it drives both the SQL lot columns and
' grid columns 3 and 4.
Imports System.Data.SqlClient
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports MiteRio.LornefenComF2
Imports MiteRio.SpdComm2

Partial Public Class StocktakeEntryForm
    Inherits FRM_COM01_001

#Region "定数"
#End Region

#Region "変数"

#End Region

#Region "コントロール"
#End Region

    '機能：SQLの文字列リテラル用に単一引用符をエスケープ
    '引数：　PI_Value ： 値
    '戻値：  エスケープ後の値
    Private Function SqlEscape(ByVal PI_Value As String) As String
        ' A Nothing input yields an empty string, so callers can concatenate the result into a
        ' quoted literal without a null check.
        If PI_Value Is Nothing Then Return ""
        ' Each single quote is doubled so the value stays inside its surrounding quotes; for
        ' example A'B becomes A''B.
        Return PI_Value.Replace("'", "''")
    End Function

    '機能：表示SQL生成
    '引数：　なし
    '戻値：  SQL
    Private Function MakeSqlRead() As String
        Dim strSQL As New System.Text.StringBuilder
        strSQL.Length = 0

        ' Two stock unit-price columns are aliased, so a reader of the result sees Hin_SUR_ZAI_TNK
        ' and Hin_JUR_ZAI_TNK rather than the M52 column names.
        strSQL.AppendLine("　SELECT ")
        strSQL.AppendLine("　M52.HIN_CD, ")
        strSQL.AppendLine("　M52.HIN_NM, ")
        strSQL.AppendLine("　M52.HIN_NM2, ")
        strSQL.AppendLine("　M52.HIN_SYU_CD_NSK, ")
        strSQL.AppendLine("　M52.GENKA_HOU, ")
        strSQL.AppendLine("　M52.TANA_HOU, ")
        strSQL.AppendLine("　M52.TANI_JUR, ")
        strSQL.AppendLine("　M52.HIRI_SUR, ")
        strSQL.AppendLine("　M52.HGEN_TNK_NUKI, ")
        strSQL.AppendLine("　M52.ZAIKO_TNK_NUKI AS Hin_SUR_ZAI_TNK, ")
        strSQL.AppendLine("　M52.ZAIKO_JUR_TNK_NUKI AS Hin_JUR_ZAI_TNK, ")
        strSQL.AppendLine("　M52.HGEN_JUR_TNK_NUKI, ")
        strSQL.AppendLine("　M52.TANKA_FL, ")
        strSQL.AppendLine("　M52.KNG_HSU_FL, ")
        strSQL.AppendLine("　M52.G_TANKA_FL, ")
        strSQL.AppendLine("　M52.TANI_NM, ")

        'ロット情報を表示する場合
        If Me.LotRadio.Checked Then
            ' Lot columns come from the aggregate Z and the lot table P; P's G_TANKA_FL is aliased
            ' LOT_G_TANKA_FL so it does not collide with M52.G_TANKA_FL selected above.
            strSQL.AppendLine("　Z.LOT_NO, ")
            strSQL.AppendLine("　Z.LOT_RENBAN, ")
            strSQL.AppendLine("  P.G_TANKA_FL AS LOT_G_TANKA_FL, ")
            strSQL.AppendLine("  P.LOT_GENTANKA_SUR, ")
            strSQL.AppendLine("  P.LOT_GENTANKA_JUR, ")
        End If

        ' ISNULL turns missing totals into 0 for items that have no matching rows in the LEFT JOIN
        ' below, so in item mode such items can still appear with zero totals.
        strSQL.AppendLine("　ISNULL(Z.SUR,0) AS RUIKEI_SUR, ")
        strSQL.AppendLine("　ISNULL(Z.JUR,0) AS RUIKEI_JUR, ")
        strSQL.AppendLine("　ISNULL(Z.ZEIOFF,0) AS RUIKEI_ZEIOFF ")

        ' Z is built in two layers: the inner R unions the current-stock rows with the summed
        ' movements for the period, and the outer SELECT sums R again per company and item (and
        ' lot), giving one combined total per key.
        strSQL.AppendLine("　FROM M52_HIN AS M52 ")
        strSQL.AppendLine("　LEFT JOIN ")
        strSQL.AppendLine("　( ")
        '----------------------------------------------
        '棚卸日より以降の入出庫の集計の取得準備
        '----------------------------------------------
        strSQL.AppendLine("　SELECT  ")
        ' The key columns listed here must match the GROUP BY of this outer layer further down,
        ' including the lot columns in lot mode.
        strSQL.AppendLine("　R.KAISYA_CD, ")
        strSQL.AppendLine("　R.HIN_CD, ")
        If Me.LotRadio.Checked Then
            strSQL.AppendLine("　R.LOT_NO, ")
            strSQL.AppendLine("　R.LOT_RENBAN, ")
        End If
        strSQL.AppendLine("　SUM(R.SUR) AS SUR, ")
        strSQL.AppendLine("　SUM(R.JUR) AS JUR, ")
        strSQL.AppendLine("　SUM(R.ZEIOFF) AS ZEIOFF ")
        strSQL.AppendLine("　FROM  ")
        strSQL.AppendLine("　( ")
        '----------------------------------------------
        '棚卸を行う日の現在の数量を取得
        '（ここでは、棚卸行う日において未来の数量も差し引かれたものが返されている
        '----------------------------------------------
        strSQL.AppendLine("　SELECT  ")
        strSQL.AppendLine("　KAISYA_CD, ")
        strSQL.AppendLine("　HIN_CD, ")
        If Me.LotRadio.Checked Then
            strSQL.AppendLine("　LOT_NO, ")
            strSQL.AppendLine("　LOT_RENBAN, ")
        End If
        strSQL.AppendLine("　SUR, ")
        strSQL.AppendLine("　JUR, ")
        strSQL.AppendLine("　ZEIOFF ")
        strSQL.AppendLine("　FROM R31_SOUKO_HIN ")
        strSQL.AppendLine("　WHERE  ")
        ' The warehouse code is trimmed and escaped; the same expression is repeated in the second
        ' union branch so both branches filter the same warehouse.
        strSQL.AppendLine("　SOUKO_CD = '" & SqlEscape(Trim(Me.txtSoukoCd.Text)) & "' AND  ")
        strSQL.AppendLine("　DEN_BNR_CD ='' AND DATA_NO  =0 AND  ")    '//日付指定が未入力・・・現在の在庫と言う意味
        strSQL.AppendLine("　KAISYA_CD ='" & SqlEscape(FK01.gstrKaiCd) & "' ")

        '----------------------------------------------
        '棚卸を行う日より先の日までの入出庫の全集計
        '----------------------------------------------
        strSQL.AppendLine("　UNION ALL ")
        ' Second branch: movements summed per company and item (and lot), so several movements for
        ' one key collapse into one row before the outer sum. Example: a current SUR of 100 plus
        ' movement totals of -30 gives RUIKEI_SUR 70.
        strSQL.AppendLine("　SELECT  ")
        strSQL.AppendLine("　KAISYA_CD, ")
        strSQL.AppendLine("　HIN_CD, ")
        If Me.LotRadio.Checked Then
            strSQL.AppendLine("　LOT_NO, ")
            strSQL.AppendLine("　LOT_RENBAN, ")
        End If


        ' The three summed columns must keep the same order and count as the first branch's SUR,
        ' JUR, ZEIOFF, because UNION ALL pairs columns by position.
        strSQL.AppendLine("　SUM(SUR) AS SUR, ")
        strSQL.AppendLine("　SUM(JUR) AS JUR, ")
        strSQL.AppendLine("　SUM(ZEIOFF) AS ZEIOFF ")
        strSQL.AppendLine("　FROM R31_SOUKO_HIN ")
        strSQL.AppendLine("　WHERE  ")
        strSQL.AppendLine("　SOUKO_CD = '" & SqlEscape(Trim(Me.txtSoukoCd.Text)) & "' AND  ")

        'データ入力モードが月別（日付）処理の場合
        If FK01.gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd Then
            strSQL.AppendLine("　INOUT_YMD > '" & SqlEscape(FK01.gunyZAIKO_KAISI_YMD) & "' AND  ")
            strSQL.AppendLine("　INOUT_YMD <= '" & SqlEscape(Me.txtDenYmd.Text) & "' AND  ")
        Else
            strSQL.AppendLine("　DEN_YMD > '" & SqlEscape(FK01.gunyZAIKO_KAISI_YMD) & "' AND  ")
            strSQL.AppendLine("　DEN_YMD <= '" & SqlEscape(Me.txtDenYmd.Text) & "' AND  ")
        End If

        ' The company condition closes the WHERE chain, which is why each date condition above
        ' ends with AND.
        strSQL.AppendLine("　KAISYA_CD ='" & SqlEscape(FK01.gstrKaiCd) & "' ")

        ' In lot mode LOT_NO and LOT_RENBAN are added after a leading comma, since HIN_CD is
        ' written without a trailing one.
        strSQL.AppendLine("　GROUP BY  ")
        strSQL.AppendLine("　KAISYA_CD, ")
        strSQL.AppendLine("　HIN_CD ")

        If Me.LotRadio.Checked Then
            strSQL.AppendLine("　,LOT_NO, ")
            strSQL.AppendLine("　LOT_RENBAN ")
        End If

        '----------------------------------------------
        '棚卸を行う日より先の日までの入出庫の全集計最終集計
        '----------------------------------------------
        strSQL.AppendLine("　) AS R ")
        ' This outer grouping mirrors the key list selected at the top of Z, so each key yields
        ' one summed row.
        strSQL.AppendLine("　GROUP BY  ")
        strSQL.AppendLine("　R.KAISYA_CD, ")
        strSQL.AppendLine("　R.HIN_CD ")

        If Me.LotRadio.Checked Then
            strSQL.AppendLine("　,LOT_NO, ")
            strSQL.AppendLine("　LOT_RENBAN ")
        End If


        ' Z is joined on item and company only; in lot mode one item can therefore yield several
        ' result rows, one per lot key in Z.
        strSQL.AppendLine("　) AS Z ON ")
        strSQL.AppendLine("　Z.HIN_CD = M52.HIN_CD AND  ")
        strSQL.AppendLine("　Z.KAISYA_CD = M52.KAISYA_CD ")

        'ロット情報を表示する場合
        If Me.LotRadio.Checked Then
            ' The lot table is matched by LOT_RENBAN and the logged-in company code alone, with a
            ' LEFT JOIN so a lot without a P row still appears with NULL P columns.
            strSQL.AppendLine(" LEFT JOIN R33_LOT AS P ON ")
            strSQL.AppendLine(" P.LOT_RENBAN = Z.LOT_RENBAN AND ")
            strSQL.AppendLine(" P.KAISYA_CD = '" & SqlEscape(FK01.gstrKaiCd) & "' ")
        End If


        ' Every optional filter below ends with AND, and the mandatory company condition ends the
        ' chain; a new filter added here must follow the same pattern.
        strSQL.AppendLine("　WHERE  ")

        ' Filters that are blank after Trim are left out entirely, so empty category or range
        ' fields match every item; both range bounds are inclusive.
        If Trim(Me.txtHinBnrCd.Text) <> "" Then
            strSQL.AppendLine("  M52.HIN_BNR_CD1 = '" & SqlEscape(Trim(Me.txtHinBnrCd.Text)) & "' AND ")
        End If

        If Trim(Me.txtHinCd_Fr.Text) <> "" Then
            strSQL.AppendLine("  M52.HIN_CD >= '" & SqlEscape(Trim(Me.txtHinCd_Fr.Text)) & "' AND ")
        End If

        If Trim(Me.txtHinCd_To.Text) <> "" Then
            strSQL.AppendLine("  M52.HIN_CD <= '" & SqlEscape(Trim(Me.txtHinCd_To.Text)) & "' AND ")
        End If

        ' Enum values are written as integers, so only items whose stock-required and usage flags
        ' equal the Use members are listed.
        strSQL.AppendLine("　M52.ZAIKO_YOUHI = " & CInt(Com07.Com07_ZaikoYouhi.Use) & " AND  ")
        strSQL.AppendLine("　M52.SIYO_KBN = " & CInt(Com07.Com07_SiyouKbnKbn.Use) & " AND  ") '使用区分

        'ロット情報を表示する場合
        If Me.LotRadio.Checked Then
            ' In lot mode only lot-managed items are kept, and rows without a lot number or with
            ' LOT_RENBAN 0 are dropped, which also removes items the LEFT JOIN left without Z
            ' rows; item mode keeps only items not under lot management.
            strSQL.AppendLine("　M52.LOT_FL = " & CInt(Com07.Com07_LotFl.Use) & " AND  ") 'ロットフラグ(ロット管理を行う)
            strSQL.AppendLine("　Z.LOT_NO IS NOT NULL AND  ")
            strSQL.AppendLine("　Z.LOT_RENBAN <> 0 AND  ")
        Else
            strSQL.AppendLine("　M52.LOT_FL = " & CInt(Com07.Com07_LotFl.UseNo) & " AND  ") 'ロットフラグ(ロット管理を行わない)
        End If

        strSQL.AppendLine("　M52.KAISYA_CD = '" & SqlEscape(FK01.gstrKaiCd) & "' ")

        'ロット情報を表示する場合
        If Me.LotRadio.Checked Then
            ' Only lot mode adds an ORDER BY; in item mode the query sets no row order.
            strSQL.AppendLine("　ORDER BY HIN_CD,LOT_NO,LOT_RENBAN ")
        End If

        Return strSQL.ToString
    End Function

    '機能：      明細項目の表示
    '引数：      PI_Bd    ：明細
    '            PO_ErrMsg：エラーメッセージ
    '戻値：      0：正常　-255：エラー
    Private Function SetSpdFromList(ByVal PI_Bd As List(Of typMeisai), ByRef PO_ErrMsg As String) As Integer

        ' The result stays -255 unless every step in the Try completes, in which case it is set to
        ' 0 just before the Catch.
        Dim RtnInt As Integer = -255

        Try
            PO_ErrMsg = ""

            ' Each detail occupies m_SpdInfo.DanSuu grid rows and RowPos is the first of them;
            ' with DanSuu 2, the detail at index 3 starts at row 6, and each field sits at RowPos
            ' plus its Fld(n).Dan.
            Dim RowPos As Integer   'SPREAD上の行位置

            '2回目以降のSPREADの初期化
            spd1_Main.RowCount = 0


            'ロットの情報を表示しない場合（非表示の場合がある）
            If Me.LotRadio.Checked = True Then
                'ロット№
                spd1_Main.Columns(3).Visible = True
                ' Grid columns 3 and 4 are shown or hidden with LotRadio; the lot values from
                ' Fld(3) and Fld(4) are written for every detail either way.
                spd1_Main.Columns(4).Visible = True
            Else
                'ロット№
                spd1_Main.Columns(3).Visible = False
                spd1_Main.Columns(4).Visible = False
            End If


            '-------------------------------------------
            'SPREADにデータをセット
            '-------------------------------------------
            With m_SpdInfo
                ' An empty list adds no rows, skips the lock and cursor steps below, and still
                ' returns 0; a Nothing list raises on Count and returns -255.
                For ii As Integer = 0 To PI_Bd.Count - 1

                    ' RowPos below assumes the rows for detail ii begin at ii * DanSuu, which
                    ' needs RowCount reset to 0 before the loop.
                    SpdComm2.AddNewRow(m_SpdInfo, spd1_Main, spd1_Main.RowCount, SpdComm2.cellBorderType.None, Nothing)  'Spreadに行追加

                    'Spd上の行番号
                    RowPos = ii * .DanSuu

                    '品番
                    SpdComm.SetCellValue_String(spd1_Main, RowPos + .Fld(0).Dan, .Fld(0).Retu, PI_Bd(ii).HIN_CD, False)
                    '品名１
                    SpdComm.SetCellValue_String(spd1_Main, RowPos + .Fld(1).Dan, .Fld(1).Retu, PI_Bd(ii).HIN_NM1, False)


                    'ロット№
                    SpdComm.SetCellValue_String(spd1_Main, RowPos + .Fld(3).Dan, .Fld(3).Retu, PI_Bd(ii).LOT_NO, False)

                    'ロット連番
                    SpdComm.SetCellValue_Integer(spd1_Main, RowPos + .Fld(4).Dan, .Fld(4).Retu, PI_Bd(ii).LOT_RENBAN, False)

                    '規格
                    SpdComm.SetCellValue_String(spd1_Main, RowPos + .Fld(2).Dan, .Fld(2).Retu, PI_Bd(ii).KIKAKU, False)


                    '単位
                    SpdComm.SetCellValue_String(spd1_Main, RowPos + .Fld(5).Dan, .Fld(5).Retu, PI_Bd(ii).TANI_NM, False)
                    '帳簿数量
                    SpdComm.SetCellValue_Decimal(spd1_Main, RowPos + .Fld(6).Dan, .Fld(6).Retu, PI_Bd(ii).TYOUBO_SUR, False)
                    '棚卸数量
                    SpdComm.SetCellValue_Decimal(spd1_Main, RowPos + .Fld(7).Dan, .Fld(7).Retu, PI_Bd(ii).TANA_SUR, False)
                    '差異数量
                    SpdComm.SetCellValue_Decimal(spd1_Main, RowPos + .Fld(8).Dan, .Fld(8).Retu, PI_Bd(ii).GAP_SUR, False)
                    '帳簿重量
                    SpdComm.SetCellValue_Decimal(spd1_Main, RowPos + .Fld(9).Dan, .Fld(9).Retu, PI_Bd(ii).TYOUBO_JUR, False)
                    '棚卸重量
                    SpdComm.SetCellValue_Decimal(spd1_Main, RowPos + .Fld(10).Dan, .Fld(10).Retu, PI_Bd(ii).TANA_JUR, False)
                    '差異重量
                    SpdComm.SetCellValue_Decimal(spd1_Main, RowPos + .Fld(11).Dan, .Fld(11).Retu, PI_Bd(ii).GAP_JUR, False)


                    '原価法
                    SpdComm.SetCellValue_String(spd1_Main, RowPos + .Fld(12).Dan, .Fld(12).Retu, PI_Bd(ii).GENKA_HOU_NM, False)

                    '備考
                    SpdComm.SetCellValue_String(spd1_Main, RowPos + .Fld(13).Dan, .Fld(13).Retu, PI_Bd(ii).BIKOU, False)

                    'チェックボックス(在庫無し)
                    SpdComm.SetCellValue_Boolean(spd1_Main, RowPos + .Fld(14).Dan, .Fld(14).Retu, PI_Bd(ii).CHECK_MK, False)

                    'セルの状態の設定
                    Call SpdSetCellState_OneLine(RowPos)
                Next
            End With

            '---------------------------------------------
            '表示権限がない場合ロックする
            '---------------------------------------------
            If m_GamenKyoka.EditValue = False Then
                ' Without edit permission the whole displayed area, rows 0 to RowCount-1 and
                ' columns 0 to ColCnt_Dsp-1, is locked and marked UnEditable_Skip; this runs after
                ' the loop so it overrides the per-row states just set.
                With spd1_Main
                    ' The guard avoids a range ending at row -1 when no details were loaded.
                    If .RowCount > 0 Then
                        '------------------------------------
                        '全体セルをﾛｯｸ
                        'ﾛｯｸしないとｶｰｿﾙが移動出来る為
                        '------------------------------------
                        .Cells(0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1).Locked = True

                        '------------------------------------
                        '全体セルをロック
                        '------------------------------------
                        SpdComm.SetCellState(spd1_Main, _
                                             0, 0, _
                                             .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1, _
                                             SpdComm.genmCellState.UnEditable_Skip)
                    End If
                End With
            End If

            '初期位置にカーソルを移動
            If spd1_Main.RowCount > 0 Then

                ' The cursor first goes to the first cell past any frozen rows and columns, so one
                ' frozen row and two frozen columns give (1, 2), and is scrolled into view before
                ' the editable-cell search.
                With Spread
                    With .ActiveSheet
                        Dim Row_ As Integer = 0
                        Dim Col_ As Integer = 0

                        If .FrozenRowCount > 0 Then
                            Row_ = .FrozenRowCount
                        End If
                        If .FrozenColumnCount > 0 Then
                            Col_ = .FrozenColumnCount
                        End If

                        .SetActiveCell(Row_, Col_)
                    End With
                    'カーソルが見える位置にスクロール
                    .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
                End With

                '初期セルの選択
                SpdComm2.SearchNextCell(m_SpdInfo, _
                               Spread.ActiveSheet, _
                               0, _
                               0, _
                               SpdComm2.SearchDirection.NextEditableNoSkip, _
                               m_curRow, _
                               m_curCol)
                ' SearchNextCell starts from (0, 0) with NextEditableNoSkip and returns its target
                ' in the fields m_curRow and m_curCol, which are then made active, scrolled to and
                ' opened with ShowEditor.
                Spread.ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                Spread.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

                'エディタ表示
                ShowEditor(m_curRow, m_curCol, False, False)


            End If

            RtnInt = 0
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message carries the exception
            ' text followed by this class and method name; the caller receives it through
            ' PO_ErrMsg together with -255.
            Dim Trace As New StackTrace()
            Dim ErrorPoint = Trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & ErrorPoint.GetMethod.ReflectedType.ToString & vbCrLf & ErrorPoint.GetMethod.Name
        End Try

        Return RtnInt

    End Function

    ''' <summary>
    ''' 棚卸数量を入力したときのイベント
    ''' </summary>
    ''' <param name="PI_FirstRow"></param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_TanaSur(ByVal PI_FirstRow As Integer)

        ' ErrMsg stays empty on success; the Finally block shows a warning box only when the Catch
        ' filled it, so leaving through Exit Sub shows nothing.
        Dim ErrMsg As String = ""

        Try
            Dim HIN_CD_NO As Integer
            Dim CHOUBO_SUR As Decimal
            Dim TANA_SUR As Decimal
            Dim CHOUBO_JUR As Decimal
            Dim GAP_SUR As Decimal
            Dim GAP_JUR As Decimal
            Dim AutoCalcJur As Decimal

            ' Integer division maps the detail's first grid row to its index in m_Meisai; with
            ' DanSuu 2, row 6 gives index 3, and row 7 would also give 3.
            HIN_CD_NO = PI_FirstRow \ m_SpdInfo.DanSuu

            With m_SpdInfo
                With .Fld(6)       '帳簿数量
                    CHOUBO_SUR = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                With .Fld(7)       '棚卸数量
                    TANA_SUR = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                With .Fld(9)       '帳簿重量
                    CHOUBO_JUR = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                '数量の差異の計算
                GAP_SUR = CHOUBO_SUR - TANA_SUR
                '棚卸数量から重量を計算
                Call AutoCalc_Jur(m_Meisai(HIN_CD_NO).Hin_TANI_JUR, TANA_SUR, AutoCalcJur)
                '重量の差異の計算
                GAP_JUR = CHOUBO_JUR - AutoCalcJur

                ' Worked case: book quantity 10, counted 8, unit weight 1.5 and book weight 15
                ' give a quantity gap of 2, a computed counted weight of 12 and a weight gap of 3;
                ' a gap is book minus counted, so a shortage is positive.
                With .Fld(8)       '数量の差異
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, GAP_SUR, False)
                End With
                ' The counted-weight cell is overwritten with the weight derived from the
                ' quantity, replacing any weight typed earlier for this detail.
                With .Fld(10)      '棚卸重量
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, AutoCalcJur, False)
                End With
                With .Fld(11)       '重量の差異
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, GAP_JUR, False)
                End With

                '差異がなければ備考とチェックをクリアする
                If GAP_SUR = 0 AndAlso GAP_JUR = 0 Then
                    '備考クリア
                    'チェッククリア
                    With .Fld(13)         '備考
                        ' Remark and check are cleared only when both gaps are zero, before
                        ' SpdSetCellState_OneLine locks those cells, so no old remark stays behind
                        ' a locked cell.
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                    End With

                    With .Fld(14)         'チェックマーク
                        SpdComm.SetCellValue_Boolean(spd1_Main, PI_FirstRow + .Dan, .Retu, False, False)
                    End With
                End If
            End With

            'セルの状態の設定(全体)
            SpdSetCellState_OneLine(PI_FirstRow)

            Exit Sub
        Catch ex As Exception
            Dim Trace As New StackTrace()
            Dim ErrorPoint = Trace.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & ErrorPoint.GetMethod.ReflectedType.ToString & vbCrLf & ErrorPoint.GetMethod.Name
            Return
        Finally
            If ErrMsg <> "" Then Call MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    ''' <summary>
    ''' 重量を入力したときのイベント
    ''' </summary>
    ''' <param name="PI_FirstRow"></param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_TanaJur(ByVal PI_FirstRow As Integer)

        Dim ErrMsg As String = ""

        Try
            Dim CHOUBO_SUR As Decimal
            Dim TANA_SUR As Decimal
            Dim CHOUBO_JUR As Decimal
            Dim TANA_JUR As Decimal
            Dim GAP_SUR As Decimal
            Dim GAP_JUR As Decimal


            ' Unlike the quantity handler, this one takes the counted weight as entered and does
            ' not use m_Meisai or AutoCalc_Jur.
            With m_SpdInfo
                With .Fld(6)       '帳簿数量
                    CHOUBO_SUR = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                With .Fld(7)       '棚卸数量
                    TANA_SUR = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                With .Fld(9)         '帳簿重量
                    CHOUBO_JUR = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                With .Fld(10)        '棚卸重量
                    TANA_JUR = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                '数量の差異の計算
                GAP_SUR = CHOUBO_SUR - TANA_SUR
                '重量の差異の計算
                GAP_JUR = CHOUBO_JUR - TANA_JUR
                ' Only the weight gap cell is written; GAP_SUR is recomputed from the quantity
                ' cells solely for the zero test below. Example: book weight 15 and counted weight
                ' 14.5 give a weight gap of 0.5, which keeps remark and check editable even when
                ' quantities match.
                With .Fld(11)       '重量の差異
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, GAP_JUR, False)
                End With

                '差異がなければ備考とチェックをクリアする
                If GAP_SUR = 0 AndAlso GAP_JUR = 0 Then
                    '備考クリア
                    'チェッククリア
                    With .Fld(13)         '備考
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                    End With
                    With .Fld(14)         'チェックマーク
                        SpdComm.SetCellValue_Boolean(spd1_Main, PI_FirstRow + .Dan, .Retu, False, False)
                    End With
                End If
            End With

            'セルの状態の設定(全体)
            SpdSetCellState_OneLine(PI_FirstRow)

            Exit Sub
        Catch ex As Exception
            Dim Trace As New StackTrace()
            Dim ErrorPoint = Trace.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & ErrorPoint.GetMethod.ReflectedType.ToString & vbCrLf & ErrorPoint.GetMethod.Name
            Return
        Finally
            If ErrMsg <> "" Then Call MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    ''' <summary>
    ''' 1明細分のセルの状態の設定
    ''' </summary>
    ''' <param name="PI_FirstRow"></param>
    ''' <remarks></remarks>
    Private Sub SpdSetCellState_OneLine(ByVal PI_FirstRow As Integer)

        Dim ErrMsg As String = ""

        Try
            Dim GAP_SUR As Decimal
            Dim GAP_JUR As Decimal

            With m_SpdInfo
                With .Fld(8)       '数量の差異
                    ' The editable state is derived from the gap cells as stored in the grid
                    ' rather than from parameters, so callers must write the gaps first.
                    GAP_SUR = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                With .Fld(11)      '重量の差異
                    GAP_JUR = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                With .Fld(7)       '棚卸数量
                    ' Counted quantity and counted weight are made editable on every call,
                    ' whatever the gaps.
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                End With
                With .Fld(10)      '棚卸重量
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                End With

                ' Both gaps zero locks the remark and the check; a nonzero gap of either sign in
                ' either one unlocks them.
                If GAP_SUR = 0 AndAlso GAP_JUR = 0 Then
                    '差異がない場合は備考とチェックを入力不可
                    With .Fld(13)         '備考
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                    End With
                    With .Fld(14)         'チェックマーク
                        ' The check cell's Locked flag is set directly in addition to the SpdComm
                        ' editable state, and set back to False in the else branch, so both
                        ' settings move together.
                        spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = True
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                    End With
                Else
                    With .Fld(13)         '備考
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                    End With
                    With .Fld(14)         'チェックマーク
                        spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = False
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                    End With
                End If
            End With

            Exit Sub
        Catch ex As Exception
            Dim Trace As New StackTrace()
            Dim ErrorPoint = Trace.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & ErrorPoint.GetMethod.ReflectedType.ToString & vbCrLf & ErrorPoint.GetMethod.Name
            Return
        Finally
            If ErrMsg <> "" Then Call MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    '機能：　　　数量からの重量の自動計算
    '引数：　　　PI_TaniJur: 荷姿重量　(単位重量)
    '　　　　　　PI_Sur　： 数量
    '　　　　　　PO_Jur　： 計算された重量
    '戻値：      なし
    Private Sub AutoCalc_Jur(ByVal PI_TaniJur As Decimal, _
                             ByVal PI_Sur As Decimal, _
                             ByRef PO_Jur As Decimal)

        ' ErrMsg and BoolCalcErr separate two failure kinds: an overflow or out-of-range result is
        ' silent, while any other exception raises a warning box.
        Dim ErrMsg As String = ""
        Dim BoolCalcErr As Boolean = False
        Dim Jur As Decimal = 0

        Try

            ' Weight is quantity times unit weight, rounded to FK01.gKetaJUR_SYOSU_CALC decimal
            ' places with Com07_RoundKbn.UpDown; for example 12.5 times 2.4 is 30 before rounding.
            Jur = CDec(Com07.COM07_RoundDecimal(PI_Sur * PI_TaniJur, FK01.gKetaJUR_SYOSU_CALC, Com07.Com07_RoundKbn.UpDown, False))

            ' Results below -9999999 or above 9999999 are treated as errors, so the caller gets 0
            ' rather than the out-of-range value.
            If -9999999 > Jur OrElse Jur > 9999999 Then BoolCalcErr = True

        Catch exo As System.OverflowException
            ' An overflow in the multiplication or conversion also zeroes the result, without a
            ' message.
            BoolCalcErr = True

        Catch ex As Exception
            Dim Trace As New StackTrace()
            Dim ErrorPoint = Trace.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & ErrorPoint.GetMethod.ReflectedType.ToString & vbCrLf & ErrorPoint.GetMethod.Name
        Finally
            If BoolCalcErr Then Jur = 0
            If ErrMsg <> "" Then Call MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        ' PO_Jur is assigned on each path that returns, including after a caught exception, when
        ' Jur still holds its initial 0 because the assignment did not complete.
        PO_Jur = Jur

    End Sub


End Class
